' Handlers for the main menu form's toolbar and menu items. Most of them open a child form modally
' with this form disabled, report exceptions through Fehlermeldung, and re-enable the form in
' Finally; some then reload the data the dialog may have changed. Project choice is passed through
' BAR_Global.PROZUF_NR: a marker value is stored before the search dialog opens, and afterwards an
' unchanged marker or an empty string counts as a cancel. Message boxes are built by filling
' BAR_Global.ASKText with keyed entries through PutItemID, zeroing DollarStatus and calling
' BAR_Subs.ASK. While StartMerker is True, the search-box key handler ignores input.
Option Explicit On

Imports iBS.Windows.Functions.Forms
Imports iBS.Collections.Generic
Imports iBS.Windows.Controls
Imports iBS
Imports iBS.Base.Functions

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports iBS.Base.Functions.Forms

Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class iBSMENU : Inherits CYLARIA.ENTW.iBS.iBSForm

    '..............................

#Region "Menüzeile und Toolstrip"

    ''' <summary>
    ''' Opens the project search. If the dialog replaced the marker with a real number, that number
    ''' becomes the current project and L_PR_AKT("N") loads it. An exception from the dialog exits
    ''' before the current project is touched.
    ''' </summary>
    Private Sub tsb_PRSUCH_Click(sender As Object, e As EventArgs) Handles tsb_PRSUCH.Click
        Cursor.Current = Cursors.WaitCursor
        Dim GSPRSUCH As Form = New PRSUCH With {.ShowInTaskbar = False}

        ' After the dialog, a value still equal to this marker means no project was picked.
        BAR_Global.PROZUF_NR = "PROZUF_NR" 'damit in ASK abfragbar

        Try
            ' Disabling the form blocks clicks on the menu while the modal dialog runs; Finally
            ' turns it back on even when ShowDialog throws.
            Me.Enabled = False
            GSPRSUCH.ShowDialog()
            GSPRSUCH.Dispose()
        Catch ex As Exception
            Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        '... Projektauswahl prüfen
        If BAR_Global.PROZUF_NR = "" Or BAR_Global.PROZUF_NR = "PROZUF_NR" Then  'oder abbruch
            ' The marker is cleared so it is never taken for a project number later.
            BAR_Global.PROZUF_NR = ""
            Exit Sub
        End If

        ' For example, if the dialog left "4711" in PROZUF_NR, PROJEKT_NR becomes "4711" before
        ' L_PR_AKT runs.
        BAR_Global.PROJEKT_NR = BAR_Global.PROZUF_NR

        L_PR_AKT("N")

    End Sub

    ''' <summary>
    ''' Find is only offered for the plain project list. In grouped display (tsm_GRUPPE checked) an
    ''' information message is shown and nothing else happens; otherwise focus moves to the search
    ''' box SUEIN.
    ''' </summary>
    Private Sub tsm_F_Click(sender As Object, e As EventArgs) Handles tsm_F.Click

        If tsm_GRUPPE.Checked Then

            ' The message text starts empty and gets one keyed entry per PutItemID call; here only
            ' T0, B0 and BI carry values.
            BAR_Global.ASKText = ""
            Call PutItemID(BAR_Global.ASKText, "T0", "Die Funktion 'Finden' funktioniert nur bei der Projektliste [Nicht bei Anzeige nach Gruppe]!")
            Call PutItemID(BAR_Global.ASKText, "T1", "")
            Call PutItemID(BAR_Global.ASKText, "T2", "")
            Call PutItemID(BAR_Global.ASKText, "T3", "")
            Call PutItemID(BAR_Global.ASKText, "T4", "")
            Call PutItemID(BAR_Global.ASKText, "T5", "")
            Call PutItemID(BAR_Global.ASKText, "B0", "OK")
            Call PutItemID(BAR_Global.ASKText, "B1", "")
            Call PutItemID(BAR_Global.ASKText, "B2", "")
            Call PutItemID(BAR_Global.ASKText, "B3", "")
            Call PutItemID(BAR_Global.ASKText, "B4", "")
            Call PutItemID(BAR_Global.ASKText, "B5", "")
            Call PutItemID(BAR_Global.ASKText, "BI", "I")   '! ? I E

            ' DollarStatus is zeroed before ASK so that no result of an earlier message is left in
            ' it; this handler does not read the result.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            Exit Sub

        End If

        ' Entering SUEIN sets the status-bar hint in SUEIN_Enter.
        SUEIN.Focus()

    End Sub

#End Region

    '----------------------------------------------------------------------------------------------
    ' Suchbegriff
    '----------------------------------------------------------------------------------------------
    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        iBS_SetStatusText("Suchbegriff eingeben, dann mit 'Enter' auslösen.") : Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down moves focus to the PRANZ list and hides the search box, and Enter rebuilds the list
    ''' through L_PR_LIST. The other navigation keys listed do nothing.
    ''' </summary>
    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown

        ' tsm_PRLIST_Click raises StartMerker around its own L_PR_LIST call, so keys arriving
        ' during that reload are ignored here.
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue

            Case Keys.Down
                PRANZ.Focus()
                SUEIN.Visible = False

            Case Keys.Left

            Case Keys.Up

            Case Keys.Right

            Case Keys.PageUp

            Case Keys.PageDown
            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                Call L_PR_LIST()

        End Select

    End Sub
    '-----------------------------------------------------------------------------------------------
    Private Sub tsm_PRLIST_Click(sender As Object, e As EventArgs) Handles tsm_PRLIST.Click

        ' The Optionen drop-down is opened again after the item click.
        tsm_OPTIONEN.ShowDropDown()

        ' The list is rebuilt only when tsm_PRLIST reads as unchecked at this point. StartMerker
        ' is True just for that call.
        If Not tsm_PRLIST.Checked Then
            StartMerker = True
            L_PR_LIST()
            StartMerker = False
        End If

    End Sub
    '-----------------------------------------------------------------------------------------------
    Private Sub tsb_POSUCH_Click(sender As Object, e As EventArgs) Handles tsb_POSUCH.Click

        Cursor.Current = Cursors.WaitCursor

        ' Opens the position search for the current project.
        Dim GSPOSUCH As Form = New POSUCH With {.ShowInTaskbar = False}

        BAR_Global.PROZUF_NR = "PROZUF_NR" 'damit in ASK abfragbar

        Try
            ' This needs dtKABPRO to hold at least one row (with no current project the error is
            ' reported, and Finally clears the marker). For example, project " 123 " with KUBEZ1
            ' "Neubau " gives "123 | Neubau".
            BAR_Global.PROJEKT_ANZ = iBSStr(BAR_Global.PROJEKT_NR).Trim & " | " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim

            Me.Enabled = False
            GSPOSUCH.ShowDialog()
            GSPOSUCH.Dispose()
            GSPOSUCH.MinimizeBox = False

            ' Exit Sub inside Try still runs Finally, so the form is re-enabled and the marker
            ' cleaned up on the normal path too.
            Exit Sub

        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")

            Exit Sub
        Finally
            Me.Enabled = True
            ' The marker left by the dialog (no project chosen in it) is no project number.
            If BAR_Global.PROZUF_NR = "PROZUF_NR" Then BAR_Global.PROZUF_NR = ""
        End Try

    End Sub

    ''' <summary>
    ''' The construction-information form is shown non-modally with its own taskbar entry. This form
    ''' stays enabled, and the child is not disposed here; Activate brings it to the front.
    ''' </summary>
    Private Sub tsm_BIS_Click(sender As System.Object, e As System.EventArgs) Handles tsm_BIS.Click
        '***************************************************
        '*
        '*   Gehe zu Bauinfosystem
        '*
        '***************************************************
        Dim GSBIS As Form = New BIS990 With {.ShowInTaskbar = True}

        Try
            GSBIS.Show()
            GSBIS.Activate()
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally

        End Try
    End Sub

    Private Sub DD_AKTIV_Enter(sender As Object, e As EventArgs) Handles DD_AKTIV.Enter
        iBS_SetStatusText("Momentan aktive Benutzer der Bauauftragsrechnung. Zum Löschen des Eintrages: Mit Links anklicken, dann Rechtsclick!")
    End Sub

    ''' <summary>
    ''' A right click on the active-user list asks for confirmation, deletes that user's KAVOR row
    ''' for program BARSTART, confirms the deletion and reloads the list with L_AKTIVE_USER.
    ''' </summary>
    Private Sub DD_AKTIV_MouseDown(sender As Object, e As MouseEventArgs) Handles DD_AKTIV.MouseDown
        Dim cmd As OdbcCommand

        If e.Button = Windows.Forms.MouseButtons.Right Then
            'Benutzer aus Liste entfernen...

            BAR_Global.ASKText = ""
            Call PutItemID(BAR_Global.ASKText, "T0", "Soll der Eintrag '" & Me.DD_AKTIV.Text & "' entfernt werden?")
            Call PutItemID(BAR_Global.ASKText, "T1", "")
            Call PutItemID(BAR_Global.ASKText, "T2", "")
            Call PutItemID(BAR_Global.ASKText, "T3", "")
            Call PutItemID(BAR_Global.ASKText, "T4", "")
            Call PutItemID(BAR_Global.ASKText, "T5", "")
            Call PutItemID(BAR_Global.ASKText, "B0", "Nein")
            Call PutItemID(BAR_Global.ASKText, "B1", "Ja")
            Call PutItemID(BAR_Global.ASKText, "B2", "")
            Call PutItemID(BAR_Global.ASKText, "B3", "")
            Call PutItemID(BAR_Global.ASKText, "B4", "")
            Call PutItemID(BAR_Global.ASKText, "B5", "")
            Call PutItemID(BAR_Global.ASKText, "BI", "?")   '! ? I E
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            ' Only a result of 1 (the "Ja" button in B1) leads to the deletion; any other result
            ' leaves the entry alone.
            If BAR_Global.DollarStatus = 1 Then

                cmd = New OdbcCommand

                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.Parameters.Clear()
                    ' ODBC binds the ? placeholders by position, so the two Add calls must stay in
                    ' the same order as the placeholders.
                    cmd.CommandText = "DELETE KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                    cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BARSTART"
                    cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = Me.DD_AKTIV.Text
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    ' On a database error, neither the success message nor the list reload
                    ' happens.
                    Exit Sub
                Finally
                    ' The command is disposed on both paths, while the shared connection
                    ' cnnPGMKAIBS is used as is and neither opened nor closed here.
                    If cmd IsNot Nothing Then cmd.Dispose()
                End Try

                BAR_Global.ASKText = ""
                Call PutItemID(BAR_Global.ASKText, "T0", "Der Eintrag '" & Me.DD_AKTIV.Text & "' wurde entfernt!")
                Call PutItemID(BAR_Global.ASKText, "T1", "")
                Call PutItemID(BAR_Global.ASKText, "T2", "")
                Call PutItemID(BAR_Global.ASKText, "T3", "")
                Call PutItemID(BAR_Global.ASKText, "T4", "")
                Call PutItemID(BAR_Global.ASKText, "T5", "")
                Call PutItemID(BAR_Global.ASKText, "B0", "OK")
                Call PutItemID(BAR_Global.ASKText, "B1", "")
                Call PutItemID(BAR_Global.ASKText, "B2", "")
                Call PutItemID(BAR_Global.ASKText, "B3", "")
                Call PutItemID(BAR_Global.ASKText, "B4", "")
                Call PutItemID(BAR_Global.ASKText, "B5", "")
                Call PutItemID(BAR_Global.ASKText, "BI", "!")   '! ? I E
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()

                L_AKTIVE_USER()

            End If
        End If
    End Sub

#Region "Grunddaten"

    ''' <summary>
    ''' Opens the KADFA900 dialog. Unless it leaves DollarStatus at -1, the handler reloads the user
    ''' data, rebuilds the project list, refetches this form's KAVOR rows for the signed-in user and
    ''' finally runs L_HOLE_PF.
    ''' </summary>
    Private Sub tsm_KADFA900_Click(sender As Object, e As EventArgs) Handles tsm_KADFA900.Click

        Cursor.Current = Cursors.WaitCursor

        Dim iAnzahl As Integer = BAR_Global.PunktAnzahl
        Dim GSKADFA900 As Form = New KADFA900 With {.ShowInTaskbar = False}

        Try
            Me.Enabled = False
            GSKADFA900.ShowDialog()
            GSKADFA900.Dispose()
        Catch ex As Exception
            Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' A DollarStatus of -1 after the dialog skips all reloading.
        If BAR_Global.DollarStatus = -1 Then Exit Sub
        Call LADE_USER()

        ' das Menü neu laden
        Call L_PR_LIST()

        Dim cmd As OdbcCommand = New OdbcCommand
        cmd.Parameters.Clear()
        cmd.Connection = cnnPGMKAIBS
        cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
        ' Here the program key is this form's Name, whereas the delete in DD_AKTIV_MouseDown uses
        ' the literal "BARSTART".
        cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
        cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
        cmd.CommandType = CommandType.Text
        daKAVOR.SelectCommand = cmd
        ' Clear comes before Fill so dtKAVOR holds only this query's rows instead of gaining them
        ' on top of older ones.
        dtKAVOR.Clear()
        daKAVOR.Fill(dtKAVOR)

        ' L_HOLE_PF runs only after dtKAVOR has been refilled.
        L_HOLE_PF()

    End Sub

    ''' <summary>
    ''' After KADGL920 closes, LADE_GLOBAL reloads the changed data and spreads it to the display;
    ''' an exception exits first and skips that reload.
    ''' </summary>
    Private Sub tsm_KADGL920_Click(sender As Object, e As EventArgs) Handles tsm_KADGL920.Click

        Cursor.Current = Cursors.WaitCursor

        Dim GSKADFA9930 As Form = New KADGL920 With {.ShowInTaskbar = False}

        Try
            Me.Enabled = False
            GSKADFA9930.ShowDialog()
            GSKADFA9930.Dispose()
        Catch ex As Exception
            Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        '... geänderte Daten laden und Anzeige verteilen
        Call LADE_GLOBAL()

    End Sub


    ''' <summary>
    ''' KADPP995 is shown modally, and nothing is reloaded afterwards.
    ''' </summary>
    Private Sub tsm_KADPP995_Click(sender As Object, e As EventArgs) Handles tsm_KADPP995.Click
        '********************************************************************************
        '*
        '*   alle Bezugszeichen wählen
        '*
        '********************************************************************************
        Cursor.Current = Cursors.WaitCursor

        Dim GSKADFA9992 As Form = New KADPP995 With {.ShowInTaskbar = False}

        Try
            Me.Enabled = False
            GSKADFA9992.ShowDialog()
            GSKADFA9992.Dispose()
        Catch ex As Exception
            Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' After the translation editor closes, the translation is initialised again for AppVar.Sprache
    ''' and reapplied to this form, so edits show at once. This also runs when the dialog threw,
    ''' because the Catch does not exit.
    ''' </summary>
    Private Sub tsm_GLTRANSLATE_Click(sender As Object, e As EventArgs) Handles tsm_GLTRANSLATE.Click

        Cursor.Current = Cursors.WaitCursor
        Dim GS As Form = New GLTRANSLATE With {.ShowInTaskbar = False}
        Try
            Me.Enabled = False
            GS.ShowDialog()
            GS.Dispose()
        Catch ex As Exception
            Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try

        iBSTranslateInit(AppVar.Sprache)
        iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Modal dialog for customer abbreviations; nothing is reloaded afterwards.
    ''' </summary>
    Private Sub tsm_GLKUNDENKUERZEL_Click(sender As Object, e As EventArgs) Handles tsm_GLKUNDENKUERZEL.Click
        Cursor.Current = Cursors.WaitCursor
        Dim GL920 As Form = New GL.GLKUNDENKUERZEL() With {.ShowInTaskbar = False}
        Try
            Me.Enabled = False
            GL920.ShowDialog()
            GL920.Dispose()
        Catch ex As Exception
            Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Modal settings dialog; this form does not reload anything after it closes.
    ''' </summary>
    Private Sub tsm_GLEINSTELLUNGEN_Click(sender As Object, e As EventArgs) Handles tsm_GLEINSTELLUNGEN.Click
        Cursor.Current = Cursors.WaitCursor
        Dim GSEINSTELL As Form = New GLEinstellungen() With {.ShowInTaskbar = False}
        Try
            Me.Enabled = False
            GSEINSTELL.ShowDialog()
            GSEINSTELL.Dispose()
        Catch ex As Exception
            Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Modal licence dialog, following the same disable, show, dispose and re-enable pattern as the
    ''' other items.
    ''' </summary>
    Private Sub tsm_GLLIZENZ_Click(sender As Object, e As EventArgs) Handles tsm_GLLIZENZ.Click
        Cursor.Current = Cursors.WaitCursor
        Dim GSLIZENZ As Form = New GLLIZENZ() With {.ShowInTaskbar = False}
        Try
            Me.Enabled = False
            GSLIZENZ.ShowDialog()
            GSLIZENZ.Dispose()
        Catch ex As Exception
            Dim _Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try
    End Sub

End Class
