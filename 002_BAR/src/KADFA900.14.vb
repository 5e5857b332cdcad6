' Drives keyboard entry for the field column DD_V06 to DD_V20, the e-mail dialog, and the box for
' adding a user on this partial form. Each DD_V field follows the same cycle. Enter sets the
' active colour pair and a status hint, Leave restores the display colours and clears the hint,
' and KeyDown moves focus to the next field. F3 opens the new-user box prefilled from DD_USER.
' Leaving USER_NEU looks the login up in ADUSER over cnnPGMDBIBS; on a hit it fills and locks the
' full name and jumps to B_NEU.
Imports System.Data.Odbc

Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Restores the display colour pair FARBE_ANZ_V/FARBE_ANZ_H that every Leave handler in this
    ''' file uses, and empties the status line so this field's hint does not stay visible after
    ''' focus has moved away.
    ''' </summary>
    Private Sub DD_V06_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V06.Leave

        ' FocusFarben zurücksetzen
        DD_V06.ForeColor = FARBE_ANZ_V
        DD_V06.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    ''' <summary>
    ''' All DD_V Enter handlers show the same hint text, so the status line does not tell the user
    ''' which of the fields is active; only the colour pair marks it.
    ''' </summary>
    Private Sub DD_V07_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V07.Enter

        ' FocusFarben setzen
        DD_V07.ForeColor = FARBE_AKT_V
        DD_V07.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Enter moves focus to DD_V08 as the next link in the chain. Key value 127 clicks F7, so
    ''' whatever F7's Click handler does runs exactly as if the button were pressed. The arrow,
    ''' page-down, Pos 1 and Ende cases are listed but do nothing here.
    ''' </summary>
    Private Sub DD_V07_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V07.KeyDown

        ' Compared against raw key codes: 37 to 40 are the arrow keys, 34 page down, 35 end, 36
        ' home, 13 Enter and 9 Tab.
        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                DD_V08.Focus()

            Case 127 : ' Entf
                ' PerformClick goes through F7's Click event instead of calling code directly, so
                ' any handler attached to F7 decides what this key does in every field.
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V07_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V07.Leave

        ' FocusFarben zurücksetzen
        DD_V07.ForeColor = FARBE_ANZ_V
        DD_V07.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    ''' <summary>
    ''' Same colour and hint logic as the other DD_V Enter handlers; only the control whose colours
    ''' change differs.
    ''' </summary>
    Private Sub DD_V08_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V08.Enter

        ' FocusFarben setzen
        DD_V08.ForeColor = FARBE_AKT_V
        DD_V08.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Enter hands focus on to DD_V09. Reordering the fields means changing these Focus targets,
    ''' because the chain is coded per handler and not taken from the form's tab order.
    ''' </summary>
    Private Sub DD_V08_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V08.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                DD_V09.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V08_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V08.Leave

        ' FocusFarben zurücksetzen
        DD_V08.ForeColor = FARBE_ANZ_V
        DD_V08.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V09_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V09.Enter

        ' FocusFarben setzen
        DD_V09.ForeColor = FARBE_AKT_V
        DD_V09.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Unlike DD_V07 and DD_V08, this handler routes both Tab and Enter to DD_V10, so either key
    ''' lands on the same next field.
    ''' </summary>
    Private Sub DD_V09_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V09.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 9 : ' Tab
                ' Same target as the Enter case below, so both keys lead to DD_V10.
                DD_V10.Focus()

            Case 13 : ' Enter
                DD_V10.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V09_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V09.Leave

        ' FocusFarben zurücksetzen
        DD_V09.ForeColor = FARBE_ANZ_V
        DD_V09.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V10_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V10.Enter

        ' FocusFarben setzen
        DD_V10.ForeColor = FARBE_AKT_V
        DD_V10.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Enter moves on to DD_V11; Tab is not handled here and is left to the form's default
    ''' behaviour.
    ''' </summary>
    Private Sub DD_V10_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V10.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                DD_V11.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V10_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V10.Leave

        ' FocusFarben zurücksetzen
        DD_V10.ForeColor = FARBE_ANZ_V
        DD_V10.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V11_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V11.Enter

        ' FocusFarben setzen
        DD_V11.ForeColor = FARBE_AKT_V
        DD_V11.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Continues the chain: Enter goes to DD_V12, and key value 127 clicks F7 like in every field.
    ''' </summary>
    Private Sub DD_V11_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V11.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                DD_V12.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V11_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V11.Leave

        ' FocusFarben zurücksetzen
        DD_V11.ForeColor = FARBE_ANZ_V
        DD_V11.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V12_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V12.Enter

        ' FocusFarben setzen
        DD_V12.ForeColor = FARBE_AKT_V
        DD_V12.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Continues the chain: Enter goes to DD_V13.
    ''' </summary>
    Private Sub DD_V12_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V12.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                DD_V13.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V12_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V12.Leave

        ' FocusFarben zurücksetzen
        DD_V12.ForeColor = FARBE_ANZ_V
        DD_V12.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V13_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V13.Enter

        ' FocusFarben setzen
        DD_V13.ForeColor = FARBE_AKT_V
        DD_V13.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Like DD_V09, this field sends both Tab and Enter to the next field, here DD_V14.
    ''' </summary>
    Private Sub DD_V13_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V13.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 9 : ' Tab
                DD_V14.Focus()

            Case 13 : ' Enter
                DD_V14.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V13_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V13.Leave

        ' FocusFarben zurücksetzen
        DD_V13.ForeColor = FARBE_ANZ_V
        DD_V13.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V14_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V14.Enter

        ' FocusFarben setzen
        DD_V14.ForeColor = FARBE_AKT_V
        DD_V14.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Continues the chain: Enter goes to DD_V15.
    ''' </summary>
    Private Sub DD_V14_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V14.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                DD_V15.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V14_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V14.Leave

        ' FocusFarben zurücksetzen
        DD_V14.ForeColor = FARBE_ANZ_V
        DD_V14.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V15_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V15.Enter

        ' FocusFarben setzen
        DD_V15.ForeColor = FARBE_AKT_V
        DD_V15.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Continues the chain: Enter goes to DD_V16.
    ''' </summary>
    Private Sub DD_V15_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V15.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                DD_V16.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V15_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V15.Leave

        ' FocusFarben zurücksetzen
        DD_V15.ForeColor = FARBE_ANZ_V
        DD_V15.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V16_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V16.Enter

        ' FocusFarben setzen
        DD_V16.ForeColor = FARBE_AKT_V
        DD_V16.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Continues the chain: Enter goes to DD_V17.
    ''' </summary>
    Private Sub DD_V16_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V16.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                DD_V17.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V16_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V16.Leave

        ' FocusFarben zurücksetzen
        DD_V16.ForeColor = FARBE_ANZ_V
        DD_V16.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V17_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V17.Enter

        ' FocusFarben setzen
        DD_V17.ForeColor = FARBE_AKT_V
        DD_V17.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Like DD_V09 and DD_V13, Tab and Enter both move focus, here to DD_V18.
    ''' </summary>
    Private Sub DD_V17_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V17.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 9 : ' Tab
                DD_V18.Focus()

            Case 13 : ' Enter
                DD_V18.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V17_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V17.Leave

        ' FocusFarben zurücksetzen
        DD_V17.ForeColor = FARBE_ANZ_V
        DD_V17.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V18_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V18.Enter

        ' FocusFarben setzen
        DD_V18.ForeColor = FARBE_AKT_V
        DD_V18.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Continues the chain: Enter goes to DD_V19.
    ''' </summary>
    Private Sub DD_V18_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V18.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                DD_V19.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V18_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V18.Leave

        ' FocusFarben zurücksetzen
        DD_V18.ForeColor = FARBE_ANZ_V
        DD_V18.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V19_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V19.Enter

        ' FocusFarben setzen
        DD_V19.ForeColor = FARBE_AKT_V
        DD_V19.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' Continues the chain: Enter goes to DD_V20.
    ''' </summary>
    Private Sub DD_V19_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V19.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                DD_V20.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V19_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V19.Leave

        ' FocusFarben zurücksetzen
        DD_V19.ForeColor = FARBE_ANZ_V
        DD_V19.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    Private Sub DD_V20_Enter(sender As System.Object, e As System.EventArgs) Handles DD_V20.Enter

        ' FocusFarben setzen
        DD_V20.ForeColor = FARBE_AKT_V
        DD_V20.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")

    End Sub

    ''' <summary>
    ''' DD_V20 ends the field chain, so Enter leaves the column and moves focus to the F8 button.
    ''' </summary>
    Private Sub DD_V20_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_V20.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch

            Case 40 : ' Runter

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                ' Lands on F8 but does not click it. The user still confirms with a further key or
                ' a click.
                F8.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    Private Sub DD_V20_Leave(sender As System.Object, e As System.EventArgs) Handles DD_V20.Leave

        ' FocusFarben zurücksetzen
        DD_V20.ForeColor = FARBE_ANZ_V
        DD_V20.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

    ''' <summary>
    ''' Opens the EMAIL form modally for the user currently in DD_USER. This form stays disabled
    ''' while the dialog is open and is re-enabled whatever happens.
    ''' </summary>
    Private Sub B_EMAIL_Click(sender As System.Object, e As System.EventArgs) Handles B_EMAIL.Click

        Cursor.Current = Cursors.WaitCursor

        ' The user is handed over through EMAIL_USER before ShowDialog, so the dialog already has
        ' it when it loads.
        Dim mEMAIL As New EMAIL
        mEMAIL.EMAIL_USER = DD_USER.Value
        mEMAIL.ShowInTaskbar = False

        Try
            ' Disabling the caller before ShowDialog blocks clicks on it while the dialog is up.
            ' The Finally block reverses this, so an exception cannot leave the form locked.
            Me.Enabled = False
            mEMAIL.ShowDialog()
            ' Reached only when ShowDialog returns without throwing; on an exception the EMAIL
            ' instance is not disposed here.
            mEMAIL.Dispose()
        Catch Excep As Exception
            Dim myST As New StackTrace()
            ' The caught exception and a stack trace built at this point are passed to
            ' GL.Fehlermeldung; the created object is not used afterwards.
            Dim f As New GL.Fehlermeldung(myST, Excep, False, "")
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Shows the new-user box and prefills the login with the current DD_USER value, trimmed, so an
    ''' existing user can serve as the starting point.
    ''' </summary>
    Private Sub F3_Click(sender As System.Object, e As System.EventArgs) Handles F3.Click

        ' neu-Box anzeigen
        USER_NEU.Visible = True
        USER_NEU_LB.Visible = True
        USER_NEU_NAME.Visible = True
        ' Re-enabled each time, because a previous lookup in USER_NEU_Leave may have disabled the
        ' name field after finding an existing user.
        USER_NEU_NAME.Enabled = True
        B_NEU.Visible = True
        USER_NEU.Value = (GL.GLModule.iBSStr(DD_USER.Value)).Trim
        ' Focusing USER_NEU starts the box's own focus chain: USER_NEU, then USER_NEU_NAME, then
        ' B_NEU.
        USER_NEU.Focus()

    End Sub

    ''' <summary>
    ''' The hint names F7 as abort, matching the key-value-127 case that clicks F7.
    ''' </summary>
    Private Sub USER_NEU_Enter(sender As System.Object, e As System.EventArgs) Handles USER_NEU.Enter

        ' FocusFarben setzen
        USER_NEU.ForeColor = FARBE_AKT_V
        USER_NEU.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Benutzeranmeldename/F7:Abbruch.")

    End Sub

    ''' <summary>
    ''' Down, Enter and Tab all go to USER_NEU_NAME; Up stays on USER_NEU itself, since this is the
    ''' first field of the box.
    ''' </summary>
    Private Sub USER_NEU_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles USER_NEU.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch
                USER_NEU.Focus()

            Case 40 : ' Runter
                USER_NEU_NAME.Focus()

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                ' Leaving USER_NEU here fires its Leave handler, which may redirect focus straight
                ' to B_NEU when the login already exists in ADUSER.
                USER_NEU_NAME.Focus()

            Case 9 : ' tab
                USER_NEU_NAME.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    ''' <summary>
    ''' Besides resetting colours, checks on every exit whether the typed login already exists in
    ''' ADUSER. On a hit it takes over the stored name, locks that field and skips ahead to B_NEU.
    ''' With no hit the name field stays editable for entry.
    ''' </summary>
    Private Sub USER_NEU_Leave(sender As System.Object, e As System.EventArgs) Handles USER_NEU.Leave

        ' FocusFarben zurücksetzen
        USER_NEU.ForeColor = FARBE_ANZ_V
        USER_NEU.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

        ' Created outside the Try so the Finally block can dispose it whether or not the query
        ' succeeds.
        Dim cmdDB As New OdbcCommand

        Try
            cmdDB.Connection = cnnPGMDBIBS
            cmdDB.Parameters.Clear()

            ' The ODBC driver binds "?" placeholders by position, so the single parameter added
            ' below fills it; the name "BENUTZER" does not bind it.
            cmdDB.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
            ' Passing the login as a parameter keeps the typed text out of the SQL string itself;
            ' it is bound as a Char value.
            cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = USER_NEU.Value
            cmdDB.CommandType = CommandType.Text
            daADUSER.SelectCommand = cmdDB
            ' A fresh DataTable per lookup means rows from an earlier login cannot mix with this
            ' result.
            dtADUSER = New DataTable
            daADUSER.Fill(dtADUSER)

            ' Zero rows (unknown login) changes nothing, so the name typed or left by F3 stays
            ' editable.
            If dtADUSER.Rows.Count > 0 Then
                ' Only the first matching row is used; NAME is trimmed the same way as the prefill
                ' in F3_Click.
                USER_NEU_NAME.Value = (GL.GLModule.iBSStr(dtADUSER.Rows(0).Item("NAME"))).Trim

                ' Locking the field stops the user from overwriting the name of an existing user;
                ' F3 unlocks it again the next time the box is opened.
                USER_NEU_NAME.Enabled = False
                ' Moving focus from inside the Leave handler sends the user past the now-locked
                ' name field directly to B_NEU.
                B_NEU.Focus()
            End If

        Catch Excep As System.Exception
        Finally
            ' Any exception from the connection, query or Fill is caught without a message; this
            ' block then releases the command.
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The hint adds F8 as OK alongside F7 as abort, because this is the last input field of the
    ''' new-user box.
    ''' </summary>
    Private Sub USER_NEU_NAME_Enter(sender As System.Object, e As System.EventArgs) Handles USER_NEU_NAME.Enter

        ' FocusFarben setzen
        USER_NEU_NAME.ForeColor = FARBE_AKT_V
        USER_NEU_NAME.BackColor = FARBE_AKT_H

        ' Statustext setzen
        iBS_SetStatusText("Vollständiger Benutzername/F7:Abbruch/F8:OK.")

    End Sub

    ''' <summary>
    ''' Up returns to USER_NEU, which runs the ADUSER lookup again when focus leaves it. Down goes
    ''' to F8, and Enter goes to B_NEU.
    ''' </summary>
    Private Sub USER_NEU_NAME_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles USER_NEU_NAME.KeyDown

        Select Case e.KeyValue
            Case 38 : ' Hoch
                USER_NEU.Focus()

            Case 40 : ' Runter
                F8.Focus()

            Case 39 : ' Rechts

            Case 37 : ' Links

            Case 34 : ' Page down

            Case 36 : ' Pos 1

            Case 13 : ' Enter
                ' Enter confirms toward B_NEU, while the Down arrow leads to F8 instead, so the
                ' two keys end on different buttons.
                B_NEU.Focus()

            Case 127 : ' Entf
                F7.PerformClick()

            Case 35 : ' Ende

        End Select

    End Sub

    ''' <summary>
    ''' No lookup here: only USER_NEU triggers the ADUSER query, so editing the full name never
    ''' changes which user was found.
    ''' </summary>
    Private Sub USER_NEU_NAME_Leave(sender As System.Object, e As System.EventArgs) Handles USER_NEU_NAME.Leave

        ' FocusFarben zurücksetzen
        USER_NEU_NAME.ForeColor = FARBE_ANZ_V
        USER_NEU_NAME.BackColor = FARBE_ANZ_H

        ' Statustext löschen
        iBS_SetStatusText("")

    End Sub

End Class
