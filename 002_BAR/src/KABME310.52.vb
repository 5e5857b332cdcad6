' Handles clicks in the options menu that pick a background color for the sum row (tsm_SUM items),
' the help rows (tsm_HIL items) and the comment row (tsm_KOM items), and that pick the row count
' (tsm_POLI items). Every handler follows the same two-branch pattern. If its own item is
' unchecked when the handler runs, the handler only checks that item. If the item is already
' checked, it unchecks every sibling in its group, calls a refresh routine, and reopens
' tsm_OPTIONEN followed by the group's submenu. The color groups refresh through L_ME_ANZ, while
' the row-count handlers first store 25 or 50 in ozanz_zh and then call L_OZ_LIST. Neither refresh
' call takes an argument, so these handlers change only the Checked flags and ozanz_zh.
Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Menüleiste"

    'Backcolor für SUM-TSM
    Private Sub tsm_SUM_LightYellow_Click(sender As Object, e As EventArgs) Handles tsm_SUM_LightYellow.Click

        'Wenn Farbe neu angeklickt wird!
        If Not tsm_SUM_LightYellow.Checked Then
            ' Only this flag is set in this branch. The other SUM items, L_ME_ANZ and the menu
            ' reopening are all left for the Else branch, so a run that ends here clears no
            ' sibling and calls no refresh.
            tsm_SUM_LightYellow.Checked = True

            'Alle anderen Farben auf False
        Else
            ' This branch is reached when LightYellow is already checked as the handler runs.
            ' Clearing the eleven other SUM colors leaves LightYellow as the single checked item
            ' among the twelve listed, and L_ME_ANZ below is called in that state.
            tsm_SUM_Standard.Checked = False
            tsm_SUM_Honeydew.Checked = False
            tsm_SUM_LightBlue.Checked = False
            tsm_SUM_LightGray.Checked = False
            tsm_SUM_LightGreen.Checked = False
            tsm_SUM_Pink.Checked = False
            tsm_SUM_WhiteSmoke.Checked = False
            tsm_SUM_LavenderBlush.Checked = False
            tsm_SUM_Violet.Checked = False
            tsm_SUM_Wheat.Checked = False
            ' MintCream is the last sibling cleared. A SUM color added to the menu has to be added
            ' to this list and to the matching list in every other SUM handler; otherwise it keeps
            ' its Checked flag next to the new choice.
            tsm_SUM_MintCream.Checked = False

            'Label anpassen, damit Datagridview entsprechend formartiert wird
            L_ME_ANZ()

            'Optionen und Summenzeile auswählen
            tsm_OPTIONEN.ShowDropDown()
            ' The SUM submenu is opened after its parent tsm_OPTIONEN, so the menu reappears at
            ' the level the user came from and another color can be picked without navigating down
            ' again.
            tsm_SUM.ShowDropDown()

        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the LightYellow handler, applied to Pink. The first branch only checks Pink;
    ''' the second clears the other eleven SUM items and then refreshes.
    ''' </summary>
    Private Sub tsm_SUM_Pink_Click(sender As Object, e As EventArgs) Handles tsm_SUM_Pink.Click

        If Not tsm_SUM_Pink.Checked Then
            tsm_SUM_Pink.Checked = True

        Else
            ' The cleared list is every SUM item except Pink, with LightYellow included. The lists
            ' of the SUM handlers differ only in which item is left out.
            tsm_SUM_Standard.Checked = False
            tsm_SUM_Honeydew.Checked = False
            tsm_SUM_LightBlue.Checked = False
            tsm_SUM_LightGray.Checked = False
            tsm_SUM_LightGreen.Checked = False
            tsm_SUM_LightYellow.Checked = False
            tsm_SUM_WhiteSmoke.Checked = False
            tsm_SUM_LavenderBlush.Checked = False
            tsm_SUM_Violet.Checked = False
            tsm_SUM_Wheat.Checked = False
            tsm_SUM_MintCream.Checked = False

            ' L_ME_ANZ runs after all siblings are cleared, so at the time of the call Pink is the
            ' only one of the twelve SUM items with Checked True.
            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_SUM.ShowDropDown()

        End If
    End Sub

    ''' <summary>
    ''' WhiteSmoke handler. For example, with WhiteSmoke and LavenderBlush both True when the
    ''' handler runs, the Else branch sets LavenderBlush to False and calls L_ME_ANZ once, leaving
    ''' WhiteSmoke as the only checked SUM color.
    ''' </summary>
    Private Sub tsm_SUM_WhiteSmoke_Click(sender As Object, e As EventArgs) Handles tsm_SUM_WhiteSmoke.Click

        If Not tsm_SUM_WhiteSmoke.Checked Then
            tsm_SUM_WhiteSmoke.Checked = True

        Else
            tsm_SUM_Standard.Checked = False
            tsm_SUM_Honeydew.Checked = False
            tsm_SUM_LightBlue.Checked = False
            tsm_SUM_LightGray.Checked = False
            tsm_SUM_LightGreen.Checked = False
            tsm_SUM_LightYellow.Checked = False
            tsm_SUM_Pink.Checked = False
            tsm_SUM_LavenderBlush.Checked = False
            tsm_SUM_Violet.Checked = False
            tsm_SUM_Wheat.Checked = False
            tsm_SUM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_SUM.ShowDropDown()

        End If
    End Sub

    ''' <summary>
    ''' LavenderBlush handler with the same two branches. The list below covers the eleven SUM items
    ''' other than LavenderBlush, Standard among them, so this choice also drops a previous Standard
    ''' selection.
    ''' </summary>
    Private Sub tsm_SUM_LavenderBlush_Click(sender As Object, e As EventArgs) Handles tsm_SUM_LavenderBlush.Click

        If Not tsm_SUM_LavenderBlush.Checked Then
            tsm_SUM_LavenderBlush.Checked = True

        Else
            tsm_SUM_Standard.Checked = False
            tsm_SUM_Honeydew.Checked = False
            tsm_SUM_LightBlue.Checked = False
            tsm_SUM_LightGray.Checked = False
            tsm_SUM_LightGreen.Checked = False
            tsm_SUM_LightYellow.Checked = False
            tsm_SUM_Pink.Checked = False
            tsm_SUM_WhiteSmoke.Checked = False
            tsm_SUM_Violet.Checked = False
            tsm_SUM_Wheat.Checked = False
            tsm_SUM_MintCream.Checked = False

            ' The handler refreshes first and then reopens tsm_OPTIONEN and tsm_SUM in that order,
            ' exactly as the other SUM handlers do.
            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_SUM.ShowDropDown()

        End If
    End Sub

    ''' <summary>
    ''' Violet handler. If Violet is unchecked when the handler runs, only its flag changes; the
    ''' siblings keep whatever flags they had in that call.
    ''' </summary>
    Private Sub tsm_SUM_Violet_Click(sender As Object, e As EventArgs) Handles tsm_SUM_Violet.Click

        If Not tsm_SUM_Violet.Checked Then
            tsm_SUM_Violet.Checked = True

        Else
            tsm_SUM_Standard.Checked = False
            tsm_SUM_Honeydew.Checked = False
            tsm_SUM_LightBlue.Checked = False
            tsm_SUM_LightGray.Checked = False
            tsm_SUM_LightGreen.Checked = False
            tsm_SUM_LightYellow.Checked = False
            tsm_SUM_Pink.Checked = False
            tsm_SUM_WhiteSmoke.Checked = False
            tsm_SUM_LavenderBlush.Checked = False
            tsm_SUM_Wheat.Checked = False
            tsm_SUM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_SUM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Wheat handler. In the Else branch it clears the eleven other SUM items, including MintCream,
    ''' and then refreshes through L_ME_ANZ.
    ''' </summary>
    Private Sub tsm_SUM_Wheat_Click(sender As Object, e As EventArgs) Handles tsm_SUM_Wheat.Click

        If Not tsm_SUM_Wheat.Checked Then
            tsm_SUM_Wheat.Checked = True

        Else
            tsm_SUM_Standard.Checked = False
            tsm_SUM_Honeydew.Checked = False
            tsm_SUM_LightBlue.Checked = False
            tsm_SUM_LightGray.Checked = False
            tsm_SUM_LightGreen.Checked = False
            tsm_SUM_LightYellow.Checked = False
            tsm_SUM_Pink.Checked = False
            tsm_SUM_WhiteSmoke.Checked = False
            tsm_SUM_LavenderBlush.Checked = False
            tsm_SUM_Violet.Checked = False
            tsm_SUM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_SUM.ShowDropDown()

        End If
    End Sub

    ''' <summary>
    ''' MintCream handler, the last of the SUM group here. Its Else branch clears every listed SUM
    ''' color except MintCream before refreshing.
    ''' </summary>
    Private Sub tsm_SUM_MintCream_Click(sender As Object, e As EventArgs) Handles tsm_SUM_MintCream.Click

        If Not tsm_SUM_MintCream.Checked Then
            tsm_SUM_MintCream.Checked = True

        Else
            tsm_SUM_Standard.Checked = False
            tsm_SUM_Honeydew.Checked = False
            tsm_SUM_LightBlue.Checked = False
            tsm_SUM_LightGray.Checked = False
            tsm_SUM_LightGreen.Checked = False
            tsm_SUM_LightYellow.Checked = False
            tsm_SUM_Pink.Checked = False
            tsm_SUM_WhiteSmoke.Checked = False
            tsm_SUM_LavenderBlush.Checked = False
            tsm_SUM_Violet.Checked = False
            tsm_SUM_Wheat.Checked = False

            ' This is the same refresh-and-reopen tail used by every SUM handler; changing what
            ' happens after a color choice means changing it in each handler.
            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_SUM.ShowDropDown()
        End If

    End Sub


    'Backcolor für Hilfe-Zeilen
    Private Sub tsm_HIL_Standard_Click(sender As Object, e As EventArgs) Handles tsm_HIL_Standard.Click

        'Wenn Farbe neu angeklickt wird!
        If Not tsm_HIL_Standard.Checked Then
            ' As in the SUM group, this branch only sets Standard. It clears no sibling and calls
            ' neither L_ME_ANZ nor ShowDropDown.
            tsm_HIL_Standard.Checked = True

            'Alle anderen Farben auf False
        Else
            ' Standard is treated like any other color here: the twelve other HIL items are
            ' cleared, so Standard becomes the only checked help-row color. The item name
            ' tsm_HIL_LigthGreen is used as it is declared.
            tsm_HIL_Gray.Checked = False
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_Wheat.Checked = False
            tsm_HIL_MintCream.Checked = False

            'Label anpassen, damit Datagridview entsprechend formartiert wird
            L_ME_ANZ()

            'Optionen und Hilfszeile auswählen
            tsm_OPTIONEN.ShowDropDown()
            ' This reopens the help-row submenu tsm_HIL, not tsm_SUM. Each group reopens its own
            ' submenu after the shared tsm_OPTIONEN.
            tsm_HIL.ShowDropDown()

        End If

    End Sub

    ''' <summary>
    ''' Gray handler for the help rows. The HIL group has thirteen items, so each Else branch here
    ''' clears twelve.
    ''' </summary>
    Private Sub tsm_HIL_Gray_Click(sender As Object, e As EventArgs) Handles tsm_HIL_Gray.Click

        If Not tsm_HIL_Gray.Checked Then
            tsm_HIL_Gray.Checked = True

        Else
            ' Twelve items are cleared, Standard among them, so choosing Gray also drops a
            ' previous Standard choice for the help rows.
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_Standard.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_Wheat.Checked = False
            tsm_HIL_MintCream.Checked = False

            ' L_ME_ANZ is the same call the SUM and KOM handlers make. It takes no argument, so
            ' which group changed is not passed to it.
            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()

        End If
    End Sub

    ''' <summary>
    ''' LightGray handler. Its list clears Gray as well, so the two gray shades never stay checked
    ''' together after this Else branch.
    ''' </summary>
    Private Sub tsm_HIL_LightGray_Click(sender As Object, e As EventArgs) Handles tsm_HIL_LightGray.Click

        If Not tsm_HIL_LightGray.Checked Then
            tsm_HIL_LightGray.Checked = True

        Else
            tsm_HIL_Gray.Checked = False
            tsm_HIL_Standard.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_Wheat.Checked = False
            tsm_HIL_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handler for the item declared as tsm_HIL_LigthGreen. The name is referenced with this
    ''' spelling in every HIL list, so it has to stay consistent across all of them.
    ''' </summary>
    Private Sub tsm_HIL_LigthGreen_Click(sender As Object, e As EventArgs) Handles tsm_HIL_LigthGreen.Click

        If Not tsm_HIL_LigthGreen.Checked Then
            tsm_HIL_LigthGreen.Checked = True

        Else
            tsm_HIL_Standard.Checked = False
            tsm_HIL_Gray.Checked = False
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_Wheat.Checked = False
            tsm_HIL_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Pink handler for the help rows. It is separate from tsm_SUM_Pink, and clearing flags here
    ''' never touches the SUM or KOM groups.
    ''' </summary>
    Private Sub tsm_HIL_Pink_Click(sender As Object, e As EventArgs) Handles tsm_HIL_Pink.Click

        If Not tsm_HIL_Pink.Checked Then
            tsm_HIL_Pink.Checked = True

        Else
            tsm_HIL_Standard.Checked = False
            tsm_HIL_Gray.Checked = False
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_Wheat.Checked = False
            tsm_HIL_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Red handler. For example, with Red already checked and Yellow also checked, the Else branch
    ''' sets Yellow to False, calls L_ME_ANZ and reopens tsm_OPTIONEN and then tsm_HIL.
    ''' </summary>
    Private Sub tsm_HIL_Red_Click(sender As Object, e As EventArgs) Handles tsm_HIL_Red.Click

        If Not tsm_HIL_Red.Checked Then
            tsm_HIL_Red.Checked = True

        Else
            tsm_HIL_Standard.Checked = False
            tsm_HIL_Gray.Checked = False
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_Wheat.Checked = False
            tsm_HIL_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Yellow handler with the same structure. Its list covers the twelve HIL items other than
    ''' Yellow.
    ''' </summary>
    Private Sub tsm_HIL_Yellow_Click(sender As Object, e As EventArgs) Handles tsm_HIL_Yellow.Click

        If Not tsm_HIL_Yellow.Checked Then
            tsm_HIL_Yellow.Checked = True

        Else
            tsm_HIL_Standard.Checked = False
            tsm_HIL_Gray.Checked = False
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_Wheat.Checked = False
            tsm_HIL_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' CornflowerBlue handler. This color appears in the HIL and KOM groups but not in the SUM
    ''' group.
    ''' </summary>
    Private Sub tsm_HIL_CornflowerBlue_Click(sender As Object, e As EventArgs) Handles tsm_HIL_CornflowerBlue.Click

        If Not tsm_HIL_CornflowerBlue.Checked Then
            tsm_HIL_CornflowerBlue.Checked = True

        Else
            tsm_HIL_Standard.Checked = False
            tsm_HIL_Gray.Checked = False
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_Wheat.Checked = False
            tsm_HIL_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Violet handler for the help rows. Its Else branch clears the other twelve items before the
    ''' single refresh call.
    ''' </summary>
    Private Sub tsm_HIL_Violet_Click(sender As Object, e As EventArgs) Handles tsm_HIL_Violet.Click

        If Not tsm_HIL_Violet.Checked Then
            tsm_HIL_Violet.Checked = True

        Else
            tsm_HIL_Standard.Checked = False
            tsm_HIL_Gray.Checked = False
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_Wheat.Checked = False
            tsm_HIL_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Honeydew handler. Only its own flag is set when it is found unchecked; refreshing waits for
    ''' a run in which it is already checked.
    ''' </summary>
    Private Sub tsm_HIL_Honeydew_Click(sender As Object, e As EventArgs) Handles tsm_HIL_Honeydew.Click

        If Not tsm_HIL_Honeydew.Checked Then
            tsm_HIL_Honeydew.Checked = True

        Else
            tsm_HIL_Standard.Checked = False
            tsm_HIL_Gray.Checked = False
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_Wheat.Checked = False
            tsm_HIL_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' WhiteSmoke handler. Its Else branch clears every HIL item except WhiteSmoke and then
    ''' refreshes.
    ''' </summary>
    Private Sub tsm_HIL_WhiteSmoke_Click(sender As Object, e As EventArgs) Handles tsm_HIL_WhiteSmoke.Click

        If Not tsm_HIL_WhiteSmoke.Checked Then
            tsm_HIL_WhiteSmoke.Checked = True

        Else
            tsm_HIL_Standard.Checked = False
            tsm_HIL_Gray.Checked = False
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_Wheat.Checked = False
            tsm_HIL_MintCream.Checked = False


            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Wheat handler. Its list clears MintCream, the item after Wheat in the group, along with the
    ''' rest.
    ''' </summary>
    Private Sub tsm_HIL_Wheat_Click(sender As Object, e As EventArgs) Handles tsm_HIL_Wheat.Click

        If Not tsm_HIL_Wheat.Checked Then
            tsm_HIL_Wheat.Checked = True

        Else
            tsm_HIL_Standard.Checked = False
            tsm_HIL_Gray.Checked = False
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' MintCream handler, the last of the help-row colors. Like the others, it clears twelve
    ''' siblings and refreshes through L_ME_ANZ.
    ''' </summary>
    Private Sub tsm_HIL_MintCream_Click(sender As Object, e As EventArgs) Handles tsm_HIL_MintCream.Click

        If Not tsm_HIL_MintCream.Checked Then
            tsm_HIL_MintCream.Checked = True

        Else
            tsm_HIL_Standard.Checked = False
            tsm_HIL_Gray.Checked = False
            tsm_HIL_LightGray.Checked = False
            tsm_HIL_LigthGreen.Checked = False
            tsm_HIL_Pink.Checked = False
            tsm_HIL_Red.Checked = False
            tsm_HIL_Yellow.Checked = False
            tsm_HIL_CornflowerBlue.Checked = False
            tsm_HIL_Violet.Checked = False
            tsm_HIL_Honeydew.Checked = False
            tsm_HIL_WhiteSmoke.Checked = False
            tsm_HIL_Wheat.Checked = False


            ' This is the shared tail for the HIL group: the refresh happens before the menus are
            ' reopened, in the same order as in the SUM and KOM handlers.
            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_HIL.ShowDropDown()
        End If
    End Sub

    'Backcolor für Kommentarzeile
    Private Sub tsm_KOM_Standard_Click(sender As Object, e As EventArgs) Handles tsm_KOM_Standard.Click

        'Wenn Farbe neu angeklickt wird!
        If Not tsm_KOM_Standard.Checked Then
            ' As in the other groups, this branch only checks Standard. The comment-row siblings
            ' and the refresh are handled in the Else branch.
            tsm_KOM_Standard.Checked = True

            'Alle anderen Farben auf False
        Else
            ' The KOM group has the same thirteen colors as the HIL group, including the
            ' LigthGreen spelling. This branch clears the twelve besides Standard.
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_Wheat.Checked = False
            tsm_KOM_MintCream.Checked = False

            'Label anpassen, damit Datagridview entsprechend formartiert wird
            L_ME_ANZ()

            'Optionen und Kommentarzeile auswählen
            tsm_OPTIONEN.ShowDropDown()
            ' This reopens the comment-row submenu tsm_KOM after tsm_OPTIONEN, so the user returns
            ' to the list that was just used.
            tsm_KOM.ShowDropDown()

        End If
    End Sub

    ''' <summary>
    ''' Gray handler for the comment row. It is independent of tsm_HIL_Gray: a help-row color and a
    ''' comment-row color can be checked at the same time.
    ''' </summary>
    Private Sub tsm_KOM_Gray_Click(sender As Object, e As EventArgs) Handles tsm_KOM_Gray.Click

        If Not tsm_KOM_Gray.Checked Then
            tsm_KOM_Gray.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_Wheat.Checked = False
            tsm_KOM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' LightGray handler. Its Else branch clears Standard, Gray and the other ten KOM items before
    ''' refreshing.
    ''' </summary>
    Private Sub tsm_KOM_LightGray_Click(sender As Object, e As EventArgs) Handles tsm_KOM_LightGray.Click

        If Not tsm_KOM_LightGray.Checked Then
            tsm_KOM_LightGray.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_Wheat.Checked = False
            tsm_KOM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Handler for tsm_KOM_LigthGreen, named as it is declared. It clears the twelve other
    ''' comment-row colors in its Else branch.
    ''' </summary>
    Private Sub tsm_KOM_LigthGreen_Click(sender As Object, e As EventArgs) Handles tsm_KOM_LigthGreen.Click

        If Not tsm_KOM_LigthGreen.Checked Then
            tsm_KOM_LigthGreen.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_Wheat.Checked = False
            tsm_KOM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Pink handler for the comment row. The Else branch leaves Pink as the only checked KOM item
    ''' when L_ME_ANZ is called.
    ''' </summary>
    Private Sub tsm_KOM_Pink_Click(sender As Object, e As EventArgs) Handles tsm_KOM_Pink.Click

        If Not tsm_KOM_Pink.Checked Then
            tsm_KOM_Pink.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_Wheat.Checked = False
            tsm_KOM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Red handler. For example, with Red already checked and Standard also checked, Standard is
    ''' set to False, L_ME_ANZ runs, and tsm_OPTIONEN and then tsm_KOM open again.
    ''' </summary>
    Private Sub tsm_KOM_Red_Click(sender As Object, e As EventArgs) Handles tsm_KOM_Red.Click

        If Not tsm_KOM_Red.Checked Then
            tsm_KOM_Red.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_Wheat.Checked = False
            tsm_KOM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()

        End If
    End Sub

    ''' <summary>
    ''' Yellow handler. Its list covers every KOM color except Yellow.
    ''' </summary>
    Private Sub tsm_KOM_Yellow_Click(sender As Object, e As EventArgs) Handles tsm_KOM_Yellow.Click

        If Not tsm_KOM_Yellow.Checked Then
            tsm_KOM_Yellow.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_Wheat.Checked = False
            tsm_KOM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' CornflowerBlue handler for the comment row. Its Else branch follows the same
    ''' clear-refresh-reopen order as the others.
    ''' </summary>
    Private Sub tsm_KOM_CornflowerBlue_Click(sender As Object, e As EventArgs) Handles tsm_KOM_CornflowerBlue.Click

        If Not tsm_KOM_CornflowerBlue.Checked Then
            tsm_KOM_CornflowerBlue.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_Wheat.Checked = False
            tsm_KOM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Violet handler. Only its own flag changes when it is found unchecked.
    ''' </summary>
    Private Sub tsm_KOM_Violet_Click(sender As Object, e As EventArgs) Handles tsm_KOM_Violet.Click

        If Not tsm_KOM_Violet.Checked Then
            tsm_KOM_Violet.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_Wheat.Checked = False
            tsm_KOM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Honeydew handler. Its Else branch clears twelve siblings, including WhiteSmoke, Wheat and
    ''' MintCream.
    ''' </summary>
    Private Sub tsm_KOM_Honeydew_Click(sender As Object, e As EventArgs) Handles tsm_KOM_Honeydew.Click

        If Not tsm_KOM_Honeydew.Checked Then
            tsm_KOM_Honeydew.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_Wheat.Checked = False
            tsm_KOM_MintCream.Checked = False

            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' WhiteSmoke handler. Its list clears Honeydew, Wheat and MintCream along with the earlier
    ''' colors.
    ''' </summary>
    Private Sub tsm_KOM_WhiteSmoke_Click(sender As Object, e As EventArgs) Handles tsm_KOM_WhiteSmoke.Click

        If Not tsm_KOM_WhiteSmoke.Checked Then
            tsm_KOM_WhiteSmoke.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_Wheat.Checked = False
            tsm_KOM_MintCream.Checked = False


            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Wheat handler. It clears the twelve other KOM items and then calls L_ME_ANZ.
    ''' </summary>
    Private Sub tsm_KOM_Wheat_Click(sender As Object, e As EventArgs) Handles tsm_KOM_Wheat.Click

        If Not tsm_KOM_Wheat.Checked Then
            tsm_KOM_Wheat.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_MintCream.Checked = False


            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' MintCream handler, the last comment-row color. Adding a KOM color means extending this list
    ''' and every other KOM list.
    ''' </summary>
    Private Sub tsm_KOM_MintCream_Click(sender As Object, e As EventArgs) Handles tsm_KOM_MintCream.Click

        If Not tsm_KOM_MintCream.Checked Then
            tsm_KOM_MintCream.Checked = True

        Else
            tsm_KOM_Standard.Checked = False
            tsm_KOM_Gray.Checked = False
            tsm_KOM_LightGray.Checked = False
            tsm_KOM_LigthGreen.Checked = False
            tsm_KOM_Pink.Checked = False
            tsm_KOM_Red.Checked = False
            tsm_KOM_Yellow.Checked = False
            tsm_KOM_CornflowerBlue.Checked = False
            tsm_KOM_Violet.Checked = False
            tsm_KOM_Honeydew.Checked = False
            tsm_KOM_WhiteSmoke.Checked = False
            tsm_KOM_Wheat.Checked = False


            L_ME_ANZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KOM.ShowDropDown()
        End If

    End Sub

    'Anzahl Zeilen
    Private Sub tsm_POLI_25_Click(sender As Object, e As EventArgs) Handles tsm_POLI_25.Click

        ' Not binds more loosely than =, so this reads Not (Checked = True), the same test as Not
        ' Checked in the color handlers. An unchecked item is only checked here, and ozanz_zh is
        ' not changed.
        If Not tsm_POLI_25.Checked = True Then
            tsm_POLI_25.Checked = True

        Else

            ' Checked() with empty parentheses is the same property as Checked. Clearing 50 and
            ' VAR makes 25 the only checked row-count item.
            tsm_POLI_50.Checked() = False
            tsm_POLI_VAR.Checked() = False
            ' The count is stored in ozanz_zh before L_OZ_LIST is called, so the new value is
            ' already in place during that call. For example, switching from 50 to 25 leaves
            ' ozanz_zh at 25 when L_OZ_LIST starts.
            ozanz_zh = 25

            'Label anpassen, damit Datagridview entsprechend formartiert wird
            L_OZ_LIST()

            'Optionen und Anzahl Zeilen auswählen
            tsm_OPTIONEN.ShowDropDown()
            ' This reopens the row-count submenu tsm_POLI after tsm_OPTIONEN, the same reopen
            ' order as in the color groups.
            tsm_POLI.ShowDropDown()
        End If

    End Sub

    ''' <summary>
    ''' This mirrors the 25-row handler for 50 rows, but uses the plain Not Checked test instead of
    ''' comparing with True.
    ''' </summary>
    Private Sub tsm_POLI_50_Click(sender As Object, e As EventArgs) Handles tsm_POLI_50.Click
        If Not tsm_POLI_50.Checked Then
            tsm_POLI_50.Checked = True
        Else
            ' This clears 25 and VAR. In the handlers here, tsm_POLI_VAR only has its flag
            ' cleared; no count is assigned for it.
            tsm_POLI_25.Checked() = False
            tsm_POLI_VAR.Checked() = False
            ' The count is set before L_OZ_LIST, as in the 25-row handler. With 25 checked
            ' beforehand, a pass through this branch ends with ozanz_zh at 50 and tsm_POLI_50 as
            ' the only checked item of the three.
            ozanz_zh = 50

            'Label anpassen, damit Datagridview entsprechend formartiert wird
            L_OZ_LIST()

            'Optionen und Anzahl Zeilen auswählen
            tsm_OPTIONEN.ShowDropDown()
            tsm_POLI.ShowDropDown()
        End If
    End Sub


#End Region


End Class
