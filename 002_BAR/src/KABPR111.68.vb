' Keeps three groups of sound menu items under tsm_TON working like radio buttons: the
' end-of-program items tsm_TON_ENDE_T00 to T12, the login items tsm_TON_LOGIN_T00 to T11, and the
' favourite items tsm_TON_PROFAV_T00 to T11. Each Click handler here first tests its own item's
' Checked state. An unchecked item is checked again, the menus are reopened, and nothing else
' changes. A checked item is applied: its sound name, where it has one, goes to KASOUT.SOUND; the
' end and favourite handlers also store their choice in BAR_Global; and every other item of the
' same group is unchecked. All paths end by calling ShowDropDown from tsm_PROGRAMME down to the
' group's own submenu, so the menu chain is open again after each click.
Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Applies the "Blop" end-of-program sound. The handlers tsm_TON_ENDE_T05 to T12 below follow
    ''' the same steps and differ only in their sound name and in which item they leave checked.
    ''' </summary>
    Private Sub tsm_TON_ENDE_T04_Click(sender As Object, e As EventArgs) Handles tsm_TON_ENDE_T04.Click

        ' The Then branch is empty on purpose, so a checked item falls through to the code after
        ' End If. Only an item that reaches this test unchecked takes the Else branch.
        If tsm_TON_ENDE_T04.Checked = True Then
            'geht nicht
        Else
            ' Setting Checked back to True means a click never leaves the item unchecked. The
            ' Return skips the sound, the stored setting and the clearing of the other items, so
            ' the current selection stays as it is; only the menus are reopened.
            tsm_TON_ENDE_T04.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Return
        End If

        ' The sound name is passed to KASOUT.SOUND before it is stored, and the same literal is
        ' used on both lines.
        KASOUT.SOUND("Blop", 0)
        ' BAR_Global.TonProgrammEnde receives exactly the string just passed to KASOUT.SOUND, so
        ' the saved end sound matches the one the user just heard. Keep the two literals identical
        ' when renaming a sound.
        BAR_Global.TonProgrammEnde = "Blop"

        ' Every other end item, T00 to T12, is cleared by hand. T04 is skipped because it is the
        ' clicked item; the gap after T03 marks its place in the list.
        tsm_TON_ENDE_T00.Checked = False
        tsm_TON_ENDE_T01.Checked = False
        tsm_TON_ENDE_T02.Checked = False
        tsm_TON_ENDE_T03.Checked = False

        tsm_TON_ENDE_T05.Checked = False
        tsm_TON_ENDE_T06.Checked = False
        tsm_TON_ENDE_T07.Checked = False
        tsm_TON_ENDE_T08.Checked = False
        tsm_TON_ENDE_T09.Checked = False
        tsm_TON_ENDE_T10.Checked = False
        tsm_TON_ENDE_T11.Checked = False
        tsm_TON_ENDE_T12.Checked = False

        ' The calls run from the outermost menu inward, tsm_PROGRAMME, tsm_EIN, tsm_KADFA900,
        ' tsm_TON and then tsm_TON_ENDE, so the end-sound submenu shows again at the same place.
        ' Changing the order or leaving out a level would not rebuild the same path.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same steps as the T04 handler, applied with "Throw_Knife".
    ''' </summary>
    Private Sub tsm_TON_ENDE_T05_Click(sender As Object, e As EventArgs) Handles tsm_TON_ENDE_T05.Click

        ' Example: T05 arrives checked while T02 was the old choice. The guard passes, and
        ' "Throw_Knife" is passed to KASOUT.SOUND and stored.
        If tsm_TON_ENDE_T05.Checked = True Then
            'geht nicht
        Else
            ' If T05 arrives unchecked, it is checked again, the menus are reopened, and the end
            ' setting and the other items keep their previous state.
            tsm_TON_ENDE_T05.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Return
        End If

        ' Sound name and stored value are the same literal, as in every end handler here.
        KASOUT.SOUND("Throw_Knife", 0)
        BAR_Global.TonProgrammEnde = "Throw_Knife"

        ' The list runs from T00 to T12 without T05, twelve items in all, so after this block only
        ' T05 can be checked.
        tsm_TON_ENDE_T00.Checked = False
        tsm_TON_ENDE_T01.Checked = False
        tsm_TON_ENDE_T02.Checked = False
        tsm_TON_ENDE_T03.Checked = False
        tsm_TON_ENDE_T04.Checked = False

        tsm_TON_ENDE_T06.Checked = False
        tsm_TON_ENDE_T07.Checked = False
        tsm_TON_ENDE_T08.Checked = False
        tsm_TON_ENDE_T09.Checked = False
        tsm_TON_ENDE_T10.Checked = False
        tsm_TON_ENDE_T11.Checked = False
        tsm_TON_ENDE_T12.Checked = False

        ' Reopens the menu chain down to tsm_TON_ENDE, as in the other end handlers.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()

    End Sub

    ''' <summary>
    ''' End-sound handler for "Reload"; same guard, store and clear pattern as T04.
    ''' </summary>
    Private Sub tsm_TON_ENDE_T06_Click(sender As Object, e As EventArgs) Handles tsm_TON_ENDE_T06.Click

        If tsm_TON_ENDE_T06.Checked = True Then
            'geht nicht
        Else
            ' Restores the check mark and returns early, leaving BAR_Global.TonProgrammEnde
            ' unchanged.
            tsm_TON_ENDE_T06.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Return
        End If

        ' Example: clicking T06 while T09 was selected passes "Reload" to KASOUT.SOUND, sets
        ' TonProgrammEnde to "Reload", and then clears T09 along with the other items.
        KASOUT.SOUND("Reload", 0)
        BAR_Global.TonProgrammEnde = "Reload"

        ' Every end item except T06 is unchecked here. An item added to the group must also be
        ' added to this list and to every sibling handler's list.
        tsm_TON_ENDE_T00.Checked = False
        tsm_TON_ENDE_T01.Checked = False
        tsm_TON_ENDE_T02.Checked = False
        tsm_TON_ENDE_T03.Checked = False
        tsm_TON_ENDE_T04.Checked = False
        tsm_TON_ENDE_T05.Checked = False

        tsm_TON_ENDE_T07.Checked = False
        tsm_TON_ENDE_T08.Checked = False
        tsm_TON_ENDE_T09.Checked = False
        tsm_TON_ENDE_T10.Checked = False
        tsm_TON_ENDE_T11.Checked = False
        tsm_TON_ENDE_T12.Checked = False

        ' Final menu reopen, the same five calls on both paths through the handler.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()

    End Sub

    ''' <summary>
    ''' End-sound handler for "Flyby".
    ''' </summary>
    Private Sub tsm_TON_ENDE_T07_Click(sender As Object, e As EventArgs) Handles tsm_TON_ENDE_T07.Click

        If tsm_TON_ENDE_T07.Checked = True Then
            'geht nicht
        Else
            ' The early-return path only restores the check mark and the open menus.
            tsm_TON_ENDE_T07.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Return
        End If

        ' "Flyby" is sent to KASOUT.SOUND and saved as the end-of-program sound.
        KASOUT.SOUND("Flyby", 0)
        BAR_Global.TonProgrammEnde = "Flyby"

        ' Clears T00 to T06 and T08 to T12, leaving T07 the only checked end item.
        tsm_TON_ENDE_T00.Checked = False
        tsm_TON_ENDE_T01.Checked = False
        tsm_TON_ENDE_T02.Checked = False
        tsm_TON_ENDE_T03.Checked = False
        tsm_TON_ENDE_T04.Checked = False
        tsm_TON_ENDE_T05.Checked = False
        tsm_TON_ENDE_T06.Checked = False

        tsm_TON_ENDE_T08.Checked = False
        tsm_TON_ENDE_T09.Checked = False
        tsm_TON_ENDE_T10.Checked = False
        tsm_TON_ENDE_T11.Checked = False
        tsm_TON_ENDE_T12.Checked = False

        ' Keeps the end submenu visible after the click.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()

    End Sub

    ''' <summary>
    ''' End-sound handler for "Woosh".
    ''' </summary>
    Private Sub tsm_TON_ENDE_T08_Click(sender As Object, e As EventArgs) Handles tsm_TON_ENDE_T08.Click

        If tsm_TON_ENDE_T08.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T08 without touching the stored setting.
            tsm_TON_ENDE_T08.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Return
        End If

        ' Stores "Woosh" in BAR_Global.TonProgrammEnde right after passing it to KASOUT.SOUND.
        KASOUT.SOUND("Woosh", 0)
        BAR_Global.TonProgrammEnde = "Woosh"

        ' Unchecks every end item except T08.
        tsm_TON_ENDE_T00.Checked = False
        tsm_TON_ENDE_T01.Checked = False
        tsm_TON_ENDE_T02.Checked = False
        tsm_TON_ENDE_T03.Checked = False
        tsm_TON_ENDE_T04.Checked = False
        tsm_TON_ENDE_T05.Checked = False
        tsm_TON_ENDE_T06.Checked = False
        tsm_TON_ENDE_T07.Checked = False

        tsm_TON_ENDE_T09.Checked = False
        tsm_TON_ENDE_T10.Checked = False
        tsm_TON_ENDE_T11.Checked = False
        tsm_TON_ENDE_T12.Checked = False

        ' Reopens the chain from tsm_PROGRAMME to tsm_TON_ENDE.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()

    End Sub

    ''' <summary>
    ''' End-sound handler for "A_Tone".
    ''' </summary>
    Private Sub tsm_TON_ENDE_T09_Click(sender As Object, e As EventArgs) Handles tsm_TON_ENDE_T09.Click

        If tsm_TON_ENDE_T09.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T09 and returns with the selection unchanged.
            tsm_TON_ENDE_T09.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Return
        End If

        ' Applies "A_Tone" to both KASOUT.SOUND and the stored end setting.
        KASOUT.SOUND("A_Tone", 0)
        BAR_Global.TonProgrammEnde = "A_Tone"

        ' Clears every end item except T09, which is skipped between T08 and T10.
        tsm_TON_ENDE_T00.Checked = False
        tsm_TON_ENDE_T01.Checked = False
        tsm_TON_ENDE_T02.Checked = False
        tsm_TON_ENDE_T03.Checked = False
        tsm_TON_ENDE_T04.Checked = False
        tsm_TON_ENDE_T05.Checked = False
        tsm_TON_ENDE_T06.Checked = False
        tsm_TON_ENDE_T07.Checked = False
        tsm_TON_ENDE_T08.Checked = False

        tsm_TON_ENDE_T10.Checked = False
        tsm_TON_ENDE_T11.Checked = False
        tsm_TON_ENDE_T12.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()

    End Sub

    ''' <summary>
    ''' End-sound handler for "Button_Click_Off".
    ''' </summary>
    Private Sub tsm_TON_ENDE_T10_Click(sender As Object, e As EventArgs) Handles tsm_TON_ENDE_T10.Click

        If tsm_TON_ENDE_T10.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T10 and returns early.
            tsm_TON_ENDE_T10.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Return
        End If

        ' "Button_Click_Off" is played and saved in the same two steps as the other end handlers.
        KASOUT.SOUND("Button_Click_Off", 0)
        BAR_Global.TonProgrammEnde = "Button_Click_Off"

        ' Twelve items are cleared, every end item except T10.
        tsm_TON_ENDE_T00.Checked = False
        tsm_TON_ENDE_T01.Checked = False
        tsm_TON_ENDE_T02.Checked = False
        tsm_TON_ENDE_T03.Checked = False
        tsm_TON_ENDE_T04.Checked = False
        tsm_TON_ENDE_T05.Checked = False
        tsm_TON_ENDE_T06.Checked = False
        tsm_TON_ENDE_T07.Checked = False
        tsm_TON_ENDE_T08.Checked = False
        tsm_TON_ENDE_T09.Checked = False

        tsm_TON_ENDE_T11.Checked = False
        tsm_TON_ENDE_T12.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()

    End Sub

    ''' <summary>
    ''' End-sound handler for "bubbling". The lower-case literal is passed unchanged to KASOUT.SOUND
    ''' and BAR_Global.
    ''' </summary>
    Private Sub tsm_TON_ENDE_T11_Click(sender As Object, e As EventArgs) Handles tsm_TON_ENDE_T11.Click

        If tsm_TON_ENDE_T11.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T11 and returns early.
            tsm_TON_ENDE_T11.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Return
        End If

        ' Passes "bubbling" to KASOUT.SOUND and stores the same string.
        KASOUT.SOUND("bubbling", 0)
        BAR_Global.TonProgrammEnde = "bubbling"

        ' Unchecks every end item except T11. T12 stands alone after the gap left for T11.
        tsm_TON_ENDE_T00.Checked = False
        tsm_TON_ENDE_T01.Checked = False
        tsm_TON_ENDE_T02.Checked = False
        tsm_TON_ENDE_T03.Checked = False
        tsm_TON_ENDE_T04.Checked = False
        tsm_TON_ENDE_T05.Checked = False
        tsm_TON_ENDE_T06.Checked = False
        tsm_TON_ENDE_T07.Checked = False
        tsm_TON_ENDE_T08.Checked = False
        tsm_TON_ENDE_T09.Checked = False
        tsm_TON_ENDE_T10.Checked = False

        tsm_TON_ENDE_T12.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Last end-sound handler, for "bomb". T12 is the highest index in the end group.
    ''' </summary>
    Private Sub tsm_TON_ENDE_T12_Click(sender As Object, e As EventArgs) Handles tsm_TON_ENDE_T12.Click

        If tsm_TON_ENDE_T12.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T12 and returns before anything else changes.
            tsm_TON_ENDE_T12.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Return
        End If

        ' Passes "bomb" to KASOUT.SOUND and stores it as the end-of-program sound.
        KASOUT.SOUND("bomb", 0)
        BAR_Global.TonProgrammEnde = "bomb"

        ' Clears T00 to T11, so T12 is the only checked end item afterwards.
        tsm_TON_ENDE_T00.Checked = False
        tsm_TON_ENDE_T01.Checked = False
        tsm_TON_ENDE_T02.Checked = False
        tsm_TON_ENDE_T03.Checked = False
        tsm_TON_ENDE_T04.Checked = False
        tsm_TON_ENDE_T05.Checked = False
        tsm_TON_ENDE_T06.Checked = False
        tsm_TON_ENDE_T07.Checked = False
        tsm_TON_ENDE_T08.Checked = False
        tsm_TON_ENDE_T09.Checked = False
        tsm_TON_ENDE_T10.Checked = False
        tsm_TON_ENDE_T11.Checked = False

        ' Reopens the menu chain down to the end submenu.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()

    End Sub

    ''' <summary>
    ''' First login-sound handler. Unlike the end handlers, the login handlers shown here do not
    ''' write the choice to BAR_Global; only the check marks show it. T00 also passes no sound to
    ''' KASOUT.SOUND.
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T00_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T00.Click
        ' Same guard as the end handlers: only a checked T00 goes on to clear the others.
        If tsm_TON_LOGIN_T00.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T00 and reopens the chain down to tsm_TON_LOGIN, not tsm_TON_ENDE, before
            ' returning.
            tsm_TON_LOGIN_T00.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If

        ' Clears login items T01 to T11. The login group has twelve items, T00 to T11, one fewer
        ' than the end group.
        tsm_TON_LOGIN_T01.Checked = False
        tsm_TON_LOGIN_T02.Checked = False
        tsm_TON_LOGIN_T03.Checked = False
        tsm_TON_LOGIN_T04.Checked = False
        tsm_TON_LOGIN_T05.Checked = False
        tsm_TON_LOGIN_T06.Checked = False
        tsm_TON_LOGIN_T07.Checked = False
        tsm_TON_LOGIN_T08.Checked = False
        tsm_TON_LOGIN_T09.Checked = False
        tsm_TON_LOGIN_T10.Checked = False
        tsm_TON_LOGIN_T11.Checked = False
        tsm_PROGRAMME.ShowDropDown()

        ' Reopens the menus from tsm_PROGRAMME down to tsm_TON_LOGIN. The call just above already
        ' opened tsm_PROGRAMME, and this line opens it again before the rest of the chain.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Login handler for the sound "pfft".
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T01_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T01.Click
        If tsm_TON_LOGIN_T01.Checked = True Then
            'geht nicht
        Else
            ' Restores the check mark on T01 and returns without calling KASOUT.SOUND.
            tsm_TON_LOGIN_T01.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If

        ' Only a checked T01 reaches this call. The name is not stored anywhere in this handler.
        KASOUT.SOUND("pfft", 0)
        ' Unchecks every login item except T01.
        tsm_TON_LOGIN_T00.Checked = False
        tsm_TON_LOGIN_T02.Checked = False
        tsm_TON_LOGIN_T03.Checked = False
        tsm_TON_LOGIN_T04.Checked = False
        tsm_TON_LOGIN_T05.Checked = False
        tsm_TON_LOGIN_T06.Checked = False
        tsm_TON_LOGIN_T07.Checked = False
        tsm_TON_LOGIN_T08.Checked = False
        tsm_TON_LOGIN_T09.Checked = False
        tsm_TON_LOGIN_T10.Checked = False
        tsm_TON_LOGIN_T11.Checked = False
        tsm_PROGRAMME.ShowDropDown()

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Login handler for "Big_door_closed".
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T02_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T02.Click
        If tsm_TON_LOGIN_T02.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T02 and reopens the login submenu chain.
            tsm_TON_LOGIN_T02.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If

        ' Example: T02 arrives checked while T07 was selected. "Big_door_closed" goes to
        ' KASOUT.SOUND, and T07 is then cleared in the list below.
        KASOUT.SOUND("Big_door_closed", 0)
        ' Every login item except T02 is set unchecked.
        tsm_TON_LOGIN_T00.Checked = False
        tsm_TON_LOGIN_T01.Checked = False
        tsm_TON_LOGIN_T03.Checked = False
        tsm_TON_LOGIN_T04.Checked = False
        tsm_TON_LOGIN_T05.Checked = False
        tsm_TON_LOGIN_T06.Checked = False
        tsm_TON_LOGIN_T07.Checked = False
        tsm_TON_LOGIN_T08.Checked = False
        tsm_TON_LOGIN_T09.Checked = False
        tsm_TON_LOGIN_T10.Checked = False
        tsm_TON_LOGIN_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Login handler for "plop".
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T03_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T03.Click
        If tsm_TON_LOGIN_T03.Checked = True Then
            'geht nicht
        Else
            ' Early-return path: T03 is re-checked and the menus reopened.
            tsm_TON_LOGIN_T03.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If


        ' Passes "plop" to KASOUT.SOUND; nothing is stored for the login group.
        KASOUT.SOUND("plop", 0)
        ' Clears the other eleven login items.
        tsm_TON_LOGIN_T00.Checked = False
        tsm_TON_LOGIN_T01.Checked = False
        tsm_TON_LOGIN_T02.Checked = False
        tsm_TON_LOGIN_T04.Checked = False
        tsm_TON_LOGIN_T05.Checked = False
        tsm_TON_LOGIN_T06.Checked = False
        tsm_TON_LOGIN_T07.Checked = False
        tsm_TON_LOGIN_T08.Checked = False
        tsm_TON_LOGIN_T09.Checked = False
        tsm_TON_LOGIN_T10.Checked = False
        tsm_TON_LOGIN_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Login handler for "Blop", the same name that the end handler for T04 uses.
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T04_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T04.Click
        If tsm_TON_LOGIN_T04.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T04 and returns before any sound.
            tsm_TON_LOGIN_T04.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If

        ' Passes "Blop" to KASOUT.SOUND. Unlike the end handler for T04, the name is not written
        ' to BAR_Global.
        KASOUT.SOUND("Blop", 0)
        ' Unchecks every login item except T04.
        tsm_TON_LOGIN_T00.Checked = False
        tsm_TON_LOGIN_T01.Checked = False
        tsm_TON_LOGIN_T02.Checked = False
        tsm_TON_LOGIN_T03.Checked = False
        tsm_TON_LOGIN_T05.Checked = False
        tsm_TON_LOGIN_T06.Checked = False
        tsm_TON_LOGIN_T07.Checked = False
        tsm_TON_LOGIN_T08.Checked = False
        tsm_TON_LOGIN_T09.Checked = False
        tsm_TON_LOGIN_T10.Checked = False
        tsm_TON_LOGIN_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Login handler for "Throw_Knife".
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T05_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T05.Click
        If tsm_TON_LOGIN_T05.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T05 and reopens the menus.
            tsm_TON_LOGIN_T05.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If


        ' Passes "Throw_Knife" to KASOUT.SOUND.
        KASOUT.SOUND("Throw_Knife", 0)
        ' Clears every login item except T05, then reopens the chain.
        tsm_TON_LOGIN_T00.Checked = False
        tsm_TON_LOGIN_T01.Checked = False
        tsm_TON_LOGIN_T02.Checked = False
        tsm_TON_LOGIN_T03.Checked = False
        tsm_TON_LOGIN_T04.Checked = False
        tsm_TON_LOGIN_T06.Checked = False
        tsm_TON_LOGIN_T07.Checked = False
        tsm_TON_LOGIN_T08.Checked = False
        tsm_TON_LOGIN_T09.Checked = False
        tsm_TON_LOGIN_T10.Checked = False
        tsm_TON_LOGIN_T11.Checked = False
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Login handler for "Reload".
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T06_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T06.Click
        If tsm_TON_LOGIN_T06.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T06 and returns early.
            tsm_TON_LOGIN_T06.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If


        ' Passes "Reload" to KASOUT.SOUND.
        KASOUT.SOUND("Reload", 0)
        ' Unchecks every login item except T06.
        tsm_TON_LOGIN_T00.Checked = False
        tsm_TON_LOGIN_T01.Checked = False
        tsm_TON_LOGIN_T02.Checked = False
        tsm_TON_LOGIN_T03.Checked = False
        tsm_TON_LOGIN_T04.Checked = False
        tsm_TON_LOGIN_T05.Checked = False
        tsm_TON_LOGIN_T07.Checked = False
        tsm_TON_LOGIN_T08.Checked = False
        tsm_TON_LOGIN_T09.Checked = False
        tsm_TON_LOGIN_T10.Checked = False
        tsm_TON_LOGIN_T11.Checked = False
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Login handler for "Flyby".
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T07_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T07.Click
        If tsm_TON_LOGIN_T07.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T07 and returns without a sound.
            tsm_TON_LOGIN_T07.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If


        ' Passes "Flyby" to KASOUT.SOUND.
        KASOUT.SOUND("Flyby", 0)
        ' Clears every login item except T07.
        tsm_TON_LOGIN_T00.Checked = False
        tsm_TON_LOGIN_T01.Checked = False
        tsm_TON_LOGIN_T02.Checked = False
        tsm_TON_LOGIN_T03.Checked = False
        tsm_TON_LOGIN_T04.Checked = False
        tsm_TON_LOGIN_T05.Checked = False
        tsm_TON_LOGIN_T06.Checked = False
        tsm_TON_LOGIN_T08.Checked = False
        tsm_TON_LOGIN_T09.Checked = False
        tsm_TON_LOGIN_T10.Checked = False
        tsm_TON_LOGIN_T11.Checked = False
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Login handler for "Woosh".
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T08_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T08.Click
        If tsm_TON_LOGIN_T08.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T08 and returns early.
            tsm_TON_LOGIN_T08.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If


        ' Passes "Woosh" to KASOUT.SOUND.
        KASOUT.SOUND("Woosh", 0)
        ' Unchecks every login item except T08.
        tsm_TON_LOGIN_T00.Checked = False
        tsm_TON_LOGIN_T01.Checked = False
        tsm_TON_LOGIN_T02.Checked = False
        tsm_TON_LOGIN_T03.Checked = False
        tsm_TON_LOGIN_T04.Checked = False
        tsm_TON_LOGIN_T05.Checked = False
        tsm_TON_LOGIN_T06.Checked = False
        tsm_TON_LOGIN_T07.Checked = False
        tsm_TON_LOGIN_T09.Checked = False
        tsm_TON_LOGIN_T10.Checked = False
        tsm_TON_LOGIN_T11.Checked = False
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Login handler for "A_Tone".
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T09_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T09.Click
        If tsm_TON_LOGIN_T09.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T09 and reopens the login chain.
            tsm_TON_LOGIN_T09.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If


        ' Passes "A_Tone" to KASOUT.SOUND.
        KASOUT.SOUND("A_Tone", 0)
        ' Clears every login item except T09.
        tsm_TON_LOGIN_T00.Checked = False
        tsm_TON_LOGIN_T01.Checked = False
        tsm_TON_LOGIN_T02.Checked = False
        tsm_TON_LOGIN_T03.Checked = False
        tsm_TON_LOGIN_T04.Checked = False
        tsm_TON_LOGIN_T05.Checked = False
        tsm_TON_LOGIN_T06.Checked = False
        tsm_TON_LOGIN_T07.Checked = False
        tsm_TON_LOGIN_T08.Checked = False
        tsm_TON_LOGIN_T10.Checked = False
        tsm_TON_LOGIN_T11.Checked = False
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Login handler for "Button_Click_Off".
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T10_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T10.Click
        If tsm_TON_LOGIN_T10.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T10 and returns early.
            tsm_TON_LOGIN_T10.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If


        ' Passes "Button_Click_Off" to KASOUT.SOUND.
        KASOUT.SOUND("Button_Click_Off", 0)
        ' Unchecks every login item except T10.
        tsm_TON_LOGIN_T00.Checked = False
        tsm_TON_LOGIN_T01.Checked = False
        tsm_TON_LOGIN_T02.Checked = False
        tsm_TON_LOGIN_T03.Checked = False
        tsm_TON_LOGIN_T04.Checked = False
        tsm_TON_LOGIN_T05.Checked = False
        tsm_TON_LOGIN_T06.Checked = False
        tsm_TON_LOGIN_T07.Checked = False
        tsm_TON_LOGIN_T08.Checked = False
        tsm_TON_LOGIN_T09.Checked = False
        tsm_TON_LOGIN_T11.Checked = False
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Last login handler, for "bubbling". T11 is the highest login index.
    ''' </summary>
    Private Sub tsm_TON_LOGIN_T11_Click(sender As Object, e As EventArgs) Handles tsm_TON_LOGIN_T11.Click
        If tsm_TON_LOGIN_T11.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T11 and returns before any sound.
            tsm_TON_LOGIN_T11.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_LOGIN.ShowDropDown()
            Return
        End If


        ' Passes "bubbling" to KASOUT.SOUND.
        KASOUT.SOUND("bubbling", 0)
        ' Clears T00 to T10, leaving T11 the only checked login item.
        tsm_TON_LOGIN_T00.Checked = False
        tsm_TON_LOGIN_T01.Checked = False
        tsm_TON_LOGIN_T02.Checked = False
        tsm_TON_LOGIN_T03.Checked = False
        tsm_TON_LOGIN_T04.Checked = False
        tsm_TON_LOGIN_T05.Checked = False
        tsm_TON_LOGIN_T06.Checked = False
        tsm_TON_LOGIN_T07.Checked = False
        tsm_TON_LOGIN_T08.Checked = False
        tsm_TON_LOGIN_T09.Checked = False
        tsm_TON_LOGIN_T10.Checked = False
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_LOGIN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' First favourite handler. It follows the same guard and clear pattern but plays nothing and
    ''' writes to BAR_Global.TonProgrammFavorit instead of TonProgrammEnde.
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T00_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T00.Click
        If tsm_TON_PROFAV_T00.Checked = True Then
            'geht nicht
        Else
            ' Re-checks T00 and reopens the chain down to tsm_TON_PROFAV before returning.
            tsm_TON_PROFAV_T00.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Return
        End If
        ' A checked T00 stores an empty string in BAR_Global.TonProgrammFavorit, with no call to
        ' KASOUT.SOUND.
        BAR_Global.TonProgrammFavorit = ""
        ' Clears favourite items T01 to T11 so that T00 is the only checked item in this group.
        tsm_TON_PROFAV_T01.Checked = False
        tsm_TON_PROFAV_T02.Checked = False
        tsm_TON_PROFAV_T03.Checked = False
        tsm_TON_PROFAV_T04.Checked = False
        tsm_TON_PROFAV_T05.Checked = False
        tsm_TON_PROFAV_T06.Checked = False
        tsm_TON_PROFAV_T07.Checked = False
        tsm_TON_PROFAV_T08.Checked = False
        tsm_TON_PROFAV_T09.Checked = False
        tsm_TON_PROFAV_T10.Checked = False
        tsm_TON_PROFAV_T11.Checked = False
        ' Reopens the menus from tsm_PROGRAMME down to tsm_TON_PROFAV.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()

    End Sub

End Class
