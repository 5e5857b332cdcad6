' Lets the user open the TP001 program as a modal dialog and pick one of up to ten entries from a
' drop-down list. Before TP001 opens, if tsm_Programmauswahl is checked, the user is asked whether
' to delete the saved KAVOR row for the current user and TP001, and the row is deleted by ODBC if
' they agree. The drop-down entries tstb_01 to tstb_10 show only when they hold text, swap colours
' on hover, and on click or Enter load the number before the first "·" into H_NUMMER. Loading then
' runs L_ANZ_PRO and L_PR_AKT("N") in that order. The KeyDown handlers move focus up and down the
' list, and StartMerker blocks all of them.
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule
Imports GL.UFModule
Imports System.Data.Odbc
Partial Friend Class KABPR111
    Inherits iBSForm

    ''' <summary>
    ''' Opens TP001 modally. When tsm_Programmauswahl is checked it first asks whether to delete
    ''' this user's KAVOR row for TP001, so the program can start from a clean state if something
    ''' goes wrong.
    ''' </summary>
    Private Sub tsm_TP001_Click(sender As Object, e As EventArgs) Handles tsm_TP001.Click
        Cursor.Current = Cursors.WaitCursor

        ' Programm starten
        ' ----------------
        Dim newTP001 As New System.Windows.Forms.Form
        newTP001 = TP001

        newTP001.ShowInTaskbar = False 'für den Bereich unten

        ' ---------------------------------------------------
        ' Abfrage ob der User die Vorgabe löschen soll
        If tsm_Programmauswahl.Checked = True Then ' neues 23.01.2022
            ' ASKText is cleared first so that keys left over from an earlier prompt cannot show
            ' up in this one.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'TP001' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            ' T3 to T5 and B2 to B5 are set to empty strings, so the prompt has three text lines
            ' and two buttons, "Nein" and "Ja (Löschen)".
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
            ' DollarStatus is reset before ASK so that a value left from an earlier dialog cannot
            ' trigger the delete by mistake.
            DollarStatus = 0
            ASK()
            ' The code reads DollarStatus = 2 as the "Ja (Löschen)" choice; any other value skips
            ' the delete and goes straight to opening TP001.
            If DollarStatus = 2 Then
                Using cmd As New OdbcCommand
                    Try
                        With cmd
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            ' ODBC placeholders are positional, so the two parameters must be
                            ' added in this order, BENUTZER then PROGRAMM; the names passed to Add
                            ' are not matched against the SQL.
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "TP001"

                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        ' A failed delete is reported through GL.Fehlermeldung with the stack
                        ' trace and the exception, and TP001 is still opened afterwards.
                        Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    End Try
                End Using
            End If
        End If

        Dim newFORM As New Form
        newFORM = TP001

        newFORM.ShowInTaskbar = False

        Try
            ' The calling form is disabled while the modal TP001 window is open, so it cannot take
            ' input in the meantime.
            Enabled = False
            ' ShowDialog blocks until TP001 closes, and the form is disposed straight after, so
            ' each menu click works on the form returned by TP001 at that moment.
            newFORM.ShowDialog()
            newFORM.Dispose()
        Catch ex As Exception

        Finally
            ' Re-enabling sits in Finally so that the calling form becomes usable again even if
            ' ShowDialog or Dispose throws.
            Enabled = True
        End Try
    End Sub
    Private Sub tsm_L10_Click(sender As Object, e As EventArgs) Handles tsm_L10.Click
        ' PerformClick runs tsddb_X_Click first, which sets the visibility of each entry, and only
        ' then is the list opened.
        tsddb_X.PerformClick()
        tsddb_X.ShowDropDown()
        ' Putting focus on the first entry lets the arrow, Tab and Enter handlers below be used
        ' right away.
        tstb_01.Focus()
    End Sub
    Private Sub tsddb_X_Click(sender As Object, e As EventArgs) Handles tsddb_X.Click
        ' Each of the ten entries is shown only when it holds text, so empty slots never appear in
        ' the list. This runs on every click of tsddb_X, so changed texts are picked up the next
        ' time the list opens.
        If tstb_01.Text = "" Then
            tstb_01.Visible = False
        Else
            tstb_01.Visible = True
        End If

        If tstb_02.Text = "" Then
            tstb_02.Visible = False
        Else
            tstb_02.Visible = True
        End If

        If tstb_03.Text = "" Then
            tstb_03.Visible = False
        Else
            tstb_03.Visible = True
        End If

        If tstb_04.Text = "" Then
            tstb_04.Visible = False
        Else
            tstb_04.Visible = True
        End If

        If tstb_05.Text = "" Then
            tstb_05.Visible = False
        Else
            tstb_05.Visible = True
        End If

        If tstb_06.Text = "" Then
            tstb_06.Visible = False
        Else
            tstb_06.Visible = True
        End If

        If tstb_07.Text = "" Then
            tstb_07.Visible = False
        Else
            tstb_07.Visible = True
        End If

        If tstb_08.Text = "" Then
            tstb_08.Visible = False
        Else
            tstb_08.Visible = True
        End If

        If tstb_09.Text = "" Then
            tstb_09.Visible = False
        Else
            tstb_09.Visible = True
        End If

        ' The tenth entry is the last slot checked, and the same empty-means-hidden rule applies.
        If tstb_10.Text = "" Then
            tstb_10.Visible = False
        Else
            tstb_10.Visible = True
        End If
    End Sub
    Private Sub tstb_01_MouseHover(sender As Object, e As EventArgs) Handles tstb_01.MouseHover
        ' While the mouse hovers, FARBE_AKT_V becomes the text colour and FARBE_AKT_H the
        ' background colour.
        tstb_01.ForeColor = FARBE_AKT_V
        tstb_01.BackColor = FARBE_AKT_H
    End Sub
    Private Sub tstb_01_MouseLeave(sender As Object, e As EventArgs) Handles tstb_01.MouseLeave
        ' On leave, the entry goes back to the FARBE_ANZ_V and FARBE_ANZ_H pair. Each entry has
        ' its own hover and leave pair using the same four colour fields.
        tstb_01.ForeColor = FARBE_ANZ_V
        tstb_01.BackColor = FARBE_ANZ_H
    End Sub

    Private Sub tstb_01_Click(sender As Object, e As EventArgs) Handles tstb_01.Click
        ' The entry text is split on the middle dot "·" and only the first part is used. For
        ' example "4711 · Text" gives Wert(0) = "4711 ", which becomes "4711" after Trim. Text
        ' without a "·" is used whole.
        Dim Wert() As String = tstb_01.Text.Split("·"c)
        ' tstb_SUEIN and tss_SUEIN are hidden first and shown again only if tsm_F_PERM is checked,
        ' so their visibility always follows the current check state.
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False

        If tsm_F_PERM.Checked = True Then
            tstb_SUEIN.Visible = True
            tss_SUEIN.Visible = True
        End If

        ' The list closes and the visibility is set before the early exit, so both happen even
        ' when the chosen entry is already the loaded one.
        tsddb_X.HideDropDown()
        ' If the chosen number equals H_NUMMER.Value, nothing is reloaded.
        If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
            Exit Sub
        End If
        ' H_NUMMER must be set before the two load calls. L_ANZ_PRO gets the new number, and
        ' L_PR_AKT("N") runs after it.
        H_NUMMER.Value = iBSStr(Wert(0)).Trim
        L_ANZ_PRO(H_NUMMER.Value)
        Call L_PR_AKT("N")
    End Sub
    Private Sub tstb_01_KeyDown(sender As Object, e As KeyEventArgs) Handles tstb_01.KeyDown
        ' While StartMerker is True, every key is ignored, including Enter.
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            ' Up on the first entry keeps focus on itself, because there is no entry above it.
            Case Keys.Up
                tstb_01.Focus()
            Case Keys.Down
                tstb_02.Focus()
            Case Keys.Right
            ' Right, Left, PageDown, PageUp, Home and End are listed but do nothing.
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Tab
                tstb_02.Focus()
            ' Enter does exactly what a click on this entry does.
            Case Keys.Enter
                Dim Wert() As String = tstb_01.Text.Split("·"c)
                tstb_SUEIN.Visible = False
                tss_SUEIN.Visible = False

                If tsm_F_PERM.Checked = True Then
                    tstb_SUEIN.Visible = True
                    tss_SUEIN.Visible = True
                End If

                tsddb_X.HideDropDown()
                If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
                    ' Exit Select leaves the handler here just as Exit Sub does in the click
                    ' handler, because nothing follows End Select.
                    Exit Select
                End If
                H_NUMMER.Value = iBSStr(Wert(0)).Trim
                L_ANZ_PRO(H_NUMMER.Value)
                Call L_PR_AKT("N")
            Case Keys.End
        End Select
    End Sub

    Private Sub tstb_02_MouseHover(sender As Object, e As EventArgs) Handles tstb_02.MouseHover
        tstb_02.ForeColor = FARBE_AKT_V
        tstb_02.BackColor = FARBE_AKT_H
    End Sub
    Private Sub tstb_02_MouseLeave(sender As Object, e As EventArgs) Handles tstb_02.MouseLeave
        tstb_02.ForeColor = FARBE_ANZ_V
        tstb_02.BackColor = FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' Same selection logic as tstb_01_Click, applied to the text of the second entry.
    ''' </summary>
    Private Sub tstb_02_Click(sender As Object, e As EventArgs) Handles tstb_02.Click
        Dim Wert() As String = tstb_02.Text.Split("·"c)
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False

        If tsm_F_PERM.Checked = True Then
            tstb_SUEIN.Visible = True
            tss_SUEIN.Visible = True
        End If

        tsddb_X.HideDropDown()
        If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
            Exit Sub
        End If
        H_NUMMER.Value = iBSStr(Wert(0)).Trim
        L_ANZ_PRO(H_NUMMER.Value)
        Call L_PR_AKT("N")
    End Sub
    ''' <summary>
    ''' Up goes to the entry above, and Down or Tab go to the entry below. The same pattern holds
    ''' for entries three to seven.
    ''' </summary>
    Private Sub tstb_02_KeyDown(sender As Object, e As KeyEventArgs) Handles tstb_02.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
                tstb_01.Focus()
            Case Keys.Down
                tstb_03.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Tab
                tstb_03.Focus()
            Case Keys.Enter
                Dim Wert() As String = tstb_02.Text.Split("·"c)
                tstb_SUEIN.Visible = False
                tss_SUEIN.Visible = False

                If tsm_F_PERM.Checked = True Then
                    tstb_SUEIN.Visible = True
                    tss_SUEIN.Visible = True
                End If

                tsddb_X.HideDropDown()
                ' If the selected number is unchanged, the reload is skipped.
                If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
                    Exit Select
                End If
                H_NUMMER.Value = iBSStr(Wert(0)).Trim
                L_ANZ_PRO(H_NUMMER.Value)
                Call L_PR_AKT("N")
            Case Keys.End
        End Select
    End Sub
    Private Sub tstb_03_MouseHover(sender As Object, e As EventArgs) Handles tstb_03.MouseHover
        tstb_03.ForeColor = FARBE_AKT_V
        tstb_03.BackColor = FARBE_AKT_H
    End Sub
    Private Sub tstb_03_MouseLeave(sender As Object, e As EventArgs) Handles tstb_03.MouseLeave
        tstb_03.ForeColor = FARBE_ANZ_V
        tstb_03.BackColor = FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' The number from the third entry replaces H_NUMMER only when it differs from the current
    ''' value.
    ''' </summary>
    Private Sub tstb_03_Click(sender As Object, e As EventArgs) Handles tstb_03.Click
        Dim Wert() As String = tstb_03.Text.Split("·"c)
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False

        If tsm_F_PERM.Checked = True Then
            tstb_SUEIN.Visible = True
            tss_SUEIN.Visible = True
        End If

        tsddb_X.HideDropDown()
        If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
            Exit Sub
        End If
        H_NUMMER.Value = iBSStr(Wert(0)).Trim
        L_ANZ_PRO(H_NUMMER.Value)
        Call L_PR_AKT("N")
    End Sub
    ''' <summary>
    ''' Up goes to tstb_02, and Down or Tab go to tstb_04.
    ''' </summary>
    Private Sub tstb_03_KeyDown(sender As Object, e As KeyEventArgs) Handles tstb_03.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
                tstb_02.Focus()
            Case Keys.Down
                tstb_04.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Tab
                tstb_04.Focus()
            Case Keys.Enter
                Dim Wert() As String = tstb_03.Text.Split("·"c)
                tstb_SUEIN.Visible = False
                tss_SUEIN.Visible = False

                If tsm_F_PERM.Checked = True Then
                    tstb_SUEIN.Visible = True
                    tss_SUEIN.Visible = True
                End If

                tsddb_X.HideDropDown()
                ' Only a different number leads to the calls to L_ANZ_PRO and L_PR_AKT("N").
                If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
                    Exit Select
                End If
                H_NUMMER.Value = iBSStr(Wert(0)).Trim
                L_ANZ_PRO(H_NUMMER.Value)
                Call L_PR_AKT("N")
            Case Keys.End
        End Select
    End Sub
    Private Sub tstb_04_MouseHover(sender As Object, e As EventArgs) Handles tstb_04.MouseHover
        tstb_04.ForeColor = FARBE_AKT_V
        tstb_04.BackColor = FARBE_AKT_H
    End Sub
    Private Sub tstb_04_MouseLeave(sender As Object, e As EventArgs) Handles tstb_04.MouseLeave
        tstb_04.ForeColor = FARBE_ANZ_V
        tstb_04.BackColor = FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' Clicking the fourth entry sets the tstb_SUEIN and tss_SUEIN visibility, closes the list and
    ''' loads its number if it changed.
    ''' </summary>
    Private Sub tstb_04_Click(sender As Object, e As EventArgs) Handles tstb_04.Click
        Dim Wert() As String = tstb_04.Text.Split("·"c)
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False

        If tsm_F_PERM.Checked = True Then
            tstb_SUEIN.Visible = True
            tss_SUEIN.Visible = True
        End If

        tsddb_X.HideDropDown()
        If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
            Exit Sub
        End If
        H_NUMMER.Value = iBSStr(Wert(0)).Trim
        L_ANZ_PRO(H_NUMMER.Value)
        Call L_PR_AKT("N")
    End Sub
    ''' <summary>
    ''' Up goes to tstb_03, and Down or Tab go to tstb_05.
    ''' </summary>
    Private Sub tstb_04_KeyDown(sender As Object, e As KeyEventArgs) Handles tstb_04.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
                tstb_03.Focus()
            Case Keys.Down
                tstb_05.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Tab
                tstb_05.Focus()
            Case Keys.Enter
                Dim Wert() As String = tstb_04.Text.Split("·"c)
                tstb_SUEIN.Visible = False
                tss_SUEIN.Visible = False

                If tsm_F_PERM.Checked = True Then
                    tstb_SUEIN.Visible = True
                    tss_SUEIN.Visible = True
                End If

                tsddb_X.HideDropDown()
                If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
                    Exit Select
                End If
                H_NUMMER.Value = iBSStr(Wert(0)).Trim
                L_ANZ_PRO(H_NUMMER.Value)
                Call L_PR_AKT("N")
            Case Keys.End
        End Select
    End Sub
    Private Sub tstb_05_MouseHover(sender As Object, e As EventArgs) Handles tstb_05.MouseHover
        tstb_05.ForeColor = FARBE_AKT_V
        tstb_05.BackColor = FARBE_AKT_H
    End Sub
    Private Sub tstb_05_MouseLeave(sender As Object, e As EventArgs) Handles tstb_05.MouseLeave
        tstb_05.ForeColor = FARBE_ANZ_V
        tstb_05.BackColor = FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' The fifth entry follows the same split, compare and load steps.
    ''' </summary>
    Private Sub tstb_05_Click(sender As Object, e As EventArgs) Handles tstb_05.Click
        Dim Wert() As String = tstb_05.Text.Split("·"c)
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False

        If tsm_F_PERM.Checked = True Then
            tstb_SUEIN.Visible = True
            tss_SUEIN.Visible = True
        End If

        tsddb_X.HideDropDown()
        If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
            Exit Sub
        End If
        H_NUMMER.Value = iBSStr(Wert(0)).Trim
        L_ANZ_PRO(H_NUMMER.Value)
        Call L_PR_AKT("N")
    End Sub
    ''' <summary>
    ''' Up goes to tstb_04, and Down or Tab go to tstb_06.
    ''' </summary>
    Private Sub tstb_05_KeyDown(sender As Object, e As KeyEventArgs) Handles tstb_05.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
                tstb_04.Focus()
            Case Keys.Down
                tstb_06.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Tab
                tstb_06.Focus()
            Case Keys.Enter
                Dim Wert() As String = tstb_05.Text.Split("·"c)
                tstb_SUEIN.Visible = False
                tss_SUEIN.Visible = False

                If tsm_F_PERM.Checked = True Then
                    tstb_SUEIN.Visible = True
                    tss_SUEIN.Visible = True
                End If

                tsddb_X.HideDropDown()
                If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
                    Exit Select
                End If
                H_NUMMER.Value = iBSStr(Wert(0)).Trim
                L_ANZ_PRO(H_NUMMER.Value)
                Call L_PR_AKT("N")
            Case Keys.End
        End Select
    End Sub
    Private Sub tstb_06_MouseHover(sender As Object, e As EventArgs) Handles tstb_06.MouseHover
        tstb_06.ForeColor = FARBE_AKT_V
        tstb_06.BackColor = FARBE_AKT_H
    End Sub
    Private Sub tstb_06_MouseLeave(sender As Object, e As EventArgs) Handles tstb_06.MouseLeave
        tstb_06.ForeColor = FARBE_ANZ_V
        tstb_06.BackColor = FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' The text of the sixth entry is split on "·", and its trimmed first field is the candidate
    ''' number.
    ''' </summary>
    Private Sub tstb_06_Click(sender As Object, e As EventArgs) Handles tstb_06.Click
        Dim Wert() As String = tstb_06.Text.Split("·"c)
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False

        If tsm_F_PERM.Checked = True Then
            tstb_SUEIN.Visible = True
            tss_SUEIN.Visible = True
        End If

        tsddb_X.HideDropDown()
        If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
            Exit Sub
        End If
        H_NUMMER.Value = iBSStr(Wert(0)).Trim
        L_ANZ_PRO(H_NUMMER.Value)
        Call L_PR_AKT("N")
    End Sub
    ''' <summary>
    ''' Up goes to tstb_05, and Down or Tab go to tstb_07.
    ''' </summary>
    Private Sub tstb_06_KeyDown(sender As Object, e As KeyEventArgs) Handles tstb_06.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
                tstb_05.Focus()
            Case Keys.Down
                tstb_07.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Tab
                tstb_07.Focus()
            Case Keys.Enter
                Dim Wert() As String = tstb_06.Text.Split("·"c)
                tstb_SUEIN.Visible = False
                tss_SUEIN.Visible = False

                If tsm_F_PERM.Checked = True Then
                    tstb_SUEIN.Visible = True
                    tss_SUEIN.Visible = True
                End If

                tsddb_X.HideDropDown()
                If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
                    Exit Select
                End If
                H_NUMMER.Value = iBSStr(Wert(0)).Trim
                L_ANZ_PRO(H_NUMMER.Value)
                Call L_PR_AKT("N")
            Case Keys.End
        End Select
    End Sub
    Private Sub tstb_07_MouseHover(sender As Object, e As EventArgs) Handles tstb_07.MouseHover
        tstb_07.ForeColor = FARBE_AKT_V
        tstb_07.BackColor = FARBE_AKT_H
    End Sub
    Private Sub tstb_07_MouseLeave(sender As Object, e As EventArgs) Handles tstb_07.MouseLeave
        tstb_07.ForeColor = FARBE_ANZ_V
        tstb_07.BackColor = FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' The seventh entry uses the same steps. A click on an already loaded number still closes the
    ''' list.
    ''' </summary>
    Private Sub tstb_07_Click(sender As Object, e As EventArgs) Handles tstb_07.Click
        Dim Wert() As String = tstb_07.Text.Split("·"c)
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False

        If tsm_F_PERM.Checked = True Then
            tstb_SUEIN.Visible = True
            tss_SUEIN.Visible = True
        End If

        tsddb_X.HideDropDown()
        If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
            Exit Sub
        End If
        H_NUMMER.Value = iBSStr(Wert(0)).Trim
        L_ANZ_PRO(H_NUMMER.Value)
        Call L_PR_AKT("N")
    End Sub
    ''' <summary>
    ''' Up goes to tstb_06, and Down or Tab go to tstb_08.
    ''' </summary>
    Private Sub tstb_07_KeyDown(sender As Object, e As KeyEventArgs) Handles tstb_07.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
                tstb_06.Focus()
            Case Keys.Down
                tstb_08.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Tab
                tstb_08.Focus()
            Case Keys.Enter
                Dim Wert() As String = tstb_07.Text.Split("·"c)
                tstb_SUEIN.Visible = False
                tss_SUEIN.Visible = False

                If tsm_F_PERM.Checked = True Then
                    tstb_SUEIN.Visible = True
                    tss_SUEIN.Visible = True
                End If

                tsddb_X.HideDropDown()
                If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
                    Exit Select
                End If
                ' The new number is stored before L_ANZ_PRO and L_PR_AKT("N") run, in the same
                ' order as in the click handlers.
                H_NUMMER.Value = iBSStr(Wert(0)).Trim
                L_ANZ_PRO(H_NUMMER.Value)
                Call L_PR_AKT("N")
            Case Keys.End
        End Select
    End Sub
    Private Sub tstb_08_MouseHover(sender As Object, e As EventArgs) Handles tstb_08.MouseHover
        tstb_08.ForeColor = FARBE_AKT_V
        tstb_08.BackColor = FARBE_AKT_H
    End Sub
    Private Sub tstb_08_MouseLeave(sender As Object, e As EventArgs) Handles tstb_08.MouseLeave
        tstb_08.ForeColor = FARBE_ANZ_V
        tstb_08.BackColor = FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' Clicking the eighth entry loads its number only when it differs from H_NUMMER.Value.
    ''' </summary>
    Private Sub tstb_08_Click(sender As Object, e As EventArgs) Handles tstb_08.Click
        Dim Wert() As String = tstb_08.Text.Split("·"c)
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False

        If tsm_F_PERM.Checked = True Then
            tstb_SUEIN.Visible = True
            tss_SUEIN.Visible = True
        End If

        tsddb_X.HideDropDown()
        If iBSStr(Wert(0)).Trim = H_NUMMER.Value Then
            Exit Sub
        End If
        ' For example, with H_NUMMER.Value = "100" and entry text "200 · Text", H_NUMMER becomes
        ' "200", L_ANZ_PRO("200") runs, and then L_PR_AKT("N").
        H_NUMMER.Value = iBSStr(Wert(0)).Trim
        L_ANZ_PRO(H_NUMMER.Value)
        Call L_PR_AKT("N")
    End Sub
End Class
