' Event handlers for a project form: a sound-favourite menu group, a button that reopens the last
' variant, a project combo box that loads the chosen project, and two address-number fields. Each
' sound item needs two clicks: the first only ticks it and reopens the menu chain, and the second
' plays the sound, stores its name in TonProgrammFavorit and unticks the rest of the group. The
' address fields share one pattern: Enter switches ebene from 1 to 2 once and marks the field
' active through AKT_FELD, ADNR and the colours. Leave looks the number up with L_LESE_ADI and
' reads the result from DollarStatus and from row 0 of dtGLADRES. Dialogs are built by clearing
' ASKText, filling it with PutItemID and then calling ASK, with DollarStatus set to 0 just before
' the call.
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "1. Maske (LPROJEKT)"

    ''' <summary>
    ''' When the item is not yet ticked, the click only ticks it and returns without playing
    ''' anything. A click on an item that is already ticked plays "pfft", saves it as the favourite
    ''' and unticks every other item from T00 to T11.
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T01_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T01.Click
        If tsm_TON_PROFAV_T01.Checked = False Then
            tsm_TON_PROFAV_T01.Checked = True

            ' Clicking a menu item normally closes its drop-downs. Reopening them from the
            ' outermost menu down to the sound submenu keeps the list on screen, so the user can
            ' click again or try another sound. Each level opens after its parent.
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Exit Sub
        End If

        ' The name passed to SOUND and the name stored in TonProgrammFavorit are the same literal,
        ' so whatever later reads the favourite gets the name of the sound just heard. Keep the
        ' two in step when changing a sound.
        KASOUT.SOUND("pfft", 0)
        TonProgrammFavorit = "pfft"

        ' Unticking all eleven other items leaves this one as the only ticked entry in the group
        ' once its sound has been confirmed.
        tsm_TON_PROFAV_T00.Checked = False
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

        ' The menu chain is reopened after the confirming click too, so the submenu stays open
        ' whichever branch ran.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same two-step pattern as T01. The first click ticks the item and the second plays and stores
    ''' "Big_door_closed".
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T02_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T02.Click
        If tsm_TON_PROFAV_T02.Checked = False Then
            tsm_TON_PROFAV_T02.Checked = True

            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Exit Sub
        End If

        ' The favourite is replaced only here, on the confirming click, and not on the ticking
        ' click above.
        KASOUT.SOUND("Big_door_closed", 0)
        TonProgrammFavorit = "Big_door_closed"

        tsm_TON_PROFAV_T00.Checked = False
        tsm_TON_PROFAV_T01.Checked = False
        tsm_TON_PROFAV_T03.Checked = False
        tsm_TON_PROFAV_T04.Checked = False
        tsm_TON_PROFAV_T05.Checked = False
        tsm_TON_PROFAV_T06.Checked = False
        tsm_TON_PROFAV_T07.Checked = False
        tsm_TON_PROFAV_T08.Checked = False
        tsm_TON_PROFAV_T09.Checked = False
        tsm_TON_PROFAV_T10.Checked = False
        tsm_TON_PROFAV_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same two-step pattern, for the sound "plop". T03 is the item left out of the unticking list
    ''' below.
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T03_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T03.Click
        If tsm_TON_PROFAV_T03.Checked = False Then
            tsm_TON_PROFAV_T03.Checked = True

            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Exit Sub
        End If

        ' Both the lower-case "plop" here and "Blop" in the T04 handler are passed as written, so
        ' the two must not be merged by case.
        KASOUT.SOUND("plop", 0)
        TonProgrammFavorit = "plop"

        tsm_TON_PROFAV_T00.Checked = False
        tsm_TON_PROFAV_T01.Checked = False
        tsm_TON_PROFAV_T02.Checked = False
        tsm_TON_PROFAV_T04.Checked = False
        tsm_TON_PROFAV_T05.Checked = False
        tsm_TON_PROFAV_T06.Checked = False
        tsm_TON_PROFAV_T07.Checked = False
        tsm_TON_PROFAV_T08.Checked = False
        tsm_TON_PROFAV_T09.Checked = False
        tsm_TON_PROFAV_T10.Checked = False
        tsm_TON_PROFAV_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same two-step pattern, for "Blop". The list below unticks every item except T04.
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T04_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T04.Click
        If tsm_TON_PROFAV_T04.Checked = False Then
            tsm_TON_PROFAV_T04.Checked = True

            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Exit Sub
        End If

        KASOUT.SOUND("Blop", 0)
        TonProgrammFavorit = "Blop"

        tsm_TON_PROFAV_T00.Checked = False
        tsm_TON_PROFAV_T01.Checked = False
        tsm_TON_PROFAV_T02.Checked = False
        tsm_TON_PROFAV_T03.Checked = False
        tsm_TON_PROFAV_T05.Checked = False
        tsm_TON_PROFAV_T06.Checked = False
        tsm_TON_PROFAV_T07.Checked = False
        tsm_TON_PROFAV_T08.Checked = False
        tsm_TON_PROFAV_T09.Checked = False
        tsm_TON_PROFAV_T10.Checked = False
        tsm_TON_PROFAV_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same two-step pattern, for "Throw_Knife". The confirming click leaves only T05 ticked.
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T05_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T05.Click
        If tsm_TON_PROFAV_T05.Checked = False Then
            tsm_TON_PROFAV_T05.Checked = True

            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Exit Sub
        End If

        KASOUT.SOUND("Throw_Knife", 0)
        TonProgrammFavorit = "Throw_Knife"

        tsm_TON_PROFAV_T00.Checked = False
        tsm_TON_PROFAV_T01.Checked = False
        tsm_TON_PROFAV_T02.Checked = False
        tsm_TON_PROFAV_T03.Checked = False
        tsm_TON_PROFAV_T04.Checked = False
        tsm_TON_PROFAV_T06.Checked = False
        tsm_TON_PROFAV_T07.Checked = False
        tsm_TON_PROFAV_T08.Checked = False
        tsm_TON_PROFAV_T09.Checked = False
        tsm_TON_PROFAV_T10.Checked = False
        tsm_TON_PROFAV_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same two-step pattern, for "Reload". The confirming click leaves only T06 ticked.
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T06_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T06.Click
        If tsm_TON_PROFAV_T06.Checked = False Then
            tsm_TON_PROFAV_T06.Checked = True

            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Exit Sub
        End If

        KASOUT.SOUND("Reload", 0)
        TonProgrammFavorit = "Reload"

        tsm_TON_PROFAV_T00.Checked = False
        tsm_TON_PROFAV_T01.Checked = False
        tsm_TON_PROFAV_T02.Checked = False
        tsm_TON_PROFAV_T03.Checked = False
        tsm_TON_PROFAV_T04.Checked = False
        tsm_TON_PROFAV_T05.Checked = False
        tsm_TON_PROFAV_T07.Checked = False
        tsm_TON_PROFAV_T08.Checked = False
        tsm_TON_PROFAV_T09.Checked = False
        tsm_TON_PROFAV_T10.Checked = False
        tsm_TON_PROFAV_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same two-step pattern, for "Flyby". The confirming click leaves only T07 ticked.
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T07_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T07.Click
        If tsm_TON_PROFAV_T07.Checked = False Then
            tsm_TON_PROFAV_T07.Checked = True

            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Exit Sub
        End If

        KASOUT.SOUND("Flyby", 0)
        TonProgrammFavorit = "Flyby"

        tsm_TON_PROFAV_T00.Checked = False
        tsm_TON_PROFAV_T01.Checked = False
        tsm_TON_PROFAV_T02.Checked = False
        tsm_TON_PROFAV_T03.Checked = False
        tsm_TON_PROFAV_T04.Checked = False
        tsm_TON_PROFAV_T05.Checked = False
        tsm_TON_PROFAV_T06.Checked = False
        tsm_TON_PROFAV_T08.Checked = False
        tsm_TON_PROFAV_T09.Checked = False
        tsm_TON_PROFAV_T10.Checked = False
        tsm_TON_PROFAV_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same two-step pattern, for "Woosh". The confirming click leaves only T08 ticked.
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T08_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T08.Click
        If tsm_TON_PROFAV_T08.Checked = False Then
            tsm_TON_PROFAV_T08.Checked = True

            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Exit Sub
        End If

        KASOUT.SOUND("Woosh", 0)
        TonProgrammFavorit = "Woosh"

        tsm_TON_PROFAV_T00.Checked = False
        tsm_TON_PROFAV_T01.Checked = False
        tsm_TON_PROFAV_T02.Checked = False
        tsm_TON_PROFAV_T03.Checked = False
        tsm_TON_PROFAV_T04.Checked = False
        tsm_TON_PROFAV_T05.Checked = False
        tsm_TON_PROFAV_T06.Checked = False
        tsm_TON_PROFAV_T07.Checked = False
        tsm_TON_PROFAV_T09.Checked = False
        tsm_TON_PROFAV_T10.Checked = False
        tsm_TON_PROFAV_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same two-step pattern, for "A_Tone". The confirming click leaves only T09 ticked.
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T09_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T09.Click
        If tsm_TON_PROFAV_T09.Checked = False Then
            tsm_TON_PROFAV_T09.Checked = True

            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Exit Sub
        End If

        KASOUT.SOUND("A_Tone", 0)
        TonProgrammFavorit = "A_Tone"

        tsm_TON_PROFAV_T00.Checked = False
        tsm_TON_PROFAV_T01.Checked = False
        tsm_TON_PROFAV_T02.Checked = False
        tsm_TON_PROFAV_T03.Checked = False
        tsm_TON_PROFAV_T04.Checked = False
        tsm_TON_PROFAV_T05.Checked = False
        tsm_TON_PROFAV_T06.Checked = False
        tsm_TON_PROFAV_T07.Checked = False
        tsm_TON_PROFAV_T08.Checked = False
        tsm_TON_PROFAV_T10.Checked = False
        tsm_TON_PROFAV_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same two-step pattern, for "Button_Click_Off". The confirming click leaves only T10 ticked.
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T10_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T10.Click
        If tsm_TON_PROFAV_T10.Checked = False Then
            tsm_TON_PROFAV_T10.Checked = True

            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Exit Sub
        End If

        KASOUT.SOUND("Button_Click_Off", 0)
        TonProgrammFavorit = "Button_Click_Off"

        tsm_TON_PROFAV_T00.Checked = False
        tsm_TON_PROFAV_T01.Checked = False
        tsm_TON_PROFAV_T02.Checked = False
        tsm_TON_PROFAV_T03.Checked = False
        tsm_TON_PROFAV_T04.Checked = False
        tsm_TON_PROFAV_T05.Checked = False
        tsm_TON_PROFAV_T06.Checked = False
        tsm_TON_PROFAV_T07.Checked = False
        tsm_TON_PROFAV_T08.Checked = False
        tsm_TON_PROFAV_T09.Checked = False
        tsm_TON_PROFAV_T11.Checked = False

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same two-step pattern, for "Bubbling". A new item added to this group also needs a line in
    ''' the unticking list of every handler, or two items can stay ticked after confirmation.
    ''' </summary>
    Private Sub tsm_TON_PROFAV_T11_Click(sender As Object, e As EventArgs) Handles tsm_TON_PROFAV_T11.Click
        If tsm_TON_PROFAV_T11.Checked = False Then
            tsm_TON_PROFAV_T11.Checked = True

            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_PROFAV.ShowDropDown()
            Exit Sub
        End If

        KASOUT.SOUND("Bubbling", 0)
        TonProgrammFavorit = "Bubbling"

        tsm_TON_PROFAV_T00.Checked = False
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

        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' A LetzteVariante of 0 means there is nothing to reopen, so the user gets a one-button
    ''' notice. Any other value is passed straight to L_FOLGE.
    ''' </summary>
    Private Sub tsb_KABKA215_Click(sender As Object, e As EventArgs) Handles tsb_KABKA215.Click
        If LetzteVariante = 0 Then
            ' ASKText is emptied before PutItemID fills it, so no text or button from an earlier
            ' dialog carries over. Every text slot T0–T5 and button slot B0–B5 is written
            ' explicitly, with only T0, B0 and BI given content.
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine 'Letzte Variante' vorhanden.")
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
            PutItemID(ASKText, "BI", "!")
            ' DollarStatus is set to 0 just before ASK, following the same order used for the
            ' dialog in BAUHERR1_Leave.
            DollarStatus = 0
            ASK()
        Else
            ' The wait cursor is set before L_FOLGE, which may take a while to load the variant.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            L_FOLGE(LetzteVariante)
        End If
    End Sub
    ''' <summary>
    ''' The combo text has the form "KB · BEZEICHNUNG". Only the part before the first "·", trimmed,
    ''' is used as the project number. For example, "4711 · Neubau Halle" gives tmp(0) = "4711 " and
    ''' the key "4711".
    ''' </summary>
    Private Sub tscb_LPROJEKT_TextChanged(sender As Object, e As EventArgs) Handles tscb_LPROJEKT.TextChanged
        'aufbau: KB · BEZEICHNUNG
        Dim tmp() As String
        ' Split on "·" still yields one element when the text has no separator, so tmp(0) is then
        ' the whole text.
        tmp = Split(tscb_LPROJEKT.Text, "·")

        ' TextChanged also fires when the text changes without selecting a different project.
        ' Comparing against H_NUMMER.Value stops the project from being reloaded when the key is
        ' unchanged.
        If GL.GLModule.iBSStr(tmp(0)).Trim = H_NUMMER.Value Then Exit Sub

        ' H_NUMMER is updated before loading, so L_ANZ_PRO receives the new key. A repeat event
        ' with the same key is then stopped by the check above.
        H_NUMMER.Value = GL.GLModule.iBSStr(tmp(0)).Trim
        L_ANZ_PRO(H_NUMMER.Value)
        L_PR_AKT("N")

        ' The functions menu is closed once the new project has been loaded.
        tsm_FUNKTIONEN.HideDropDown()
    End Sub

    ''' <summary>
    ''' The first field entered while ebene is 1 moves the form to ebene 2 and calls L_SCHALTEN
    ''' once. Later entries skip this because ebene is no longer 1.
    ''' </summary>
    Private Sub BAUHERR1_Enter(sender As Object, e As EventArgs) Handles BAUHERR1.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD records which field has focus by name, and ADNR is reset to 0 on every entry.
        AKT_FELD = "BAUHERR1"

        ADNR = 0

        ' Active-field colours are set here and reset to the display colours in BAUHERR1_Leave.
        BAUHERR1.Appearance.ForeColor = FARBE_AKT_V
        BAUHERR1.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Identnummer des Bauherrn für dieses Projekt")
        ' The form is redrawn so the highlight and status text are visible before L_GRID_EA runs.
        Refresh()

        L_GRID_EA()
    End Sub
    ''' <summary>
    ''' Up and Down move between UPROVON, this field and BAUHERR2, and Enter acts like Down. The
    ''' other listed keys are caught but do nothing, so new key behaviour for this field belongs in
    ''' those branches.
    ''' </summary>
    Private Sub BAUHERR1_KeyDown(sender As Object, e As KeyEventArgs) Handles BAUHERR1.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                UPROVON.Focus()

            Case Keys.Down
                BAUHERR2.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Tab

            Case Keys.Enter
                BAUHERR2.Focus()

            Case Keys.F16

            Case Keys.End

        End Select
    End Sub
    ''' <summary>
    ''' On leaving, the field loses its highlight and the entered identnumber is resolved into the
    ''' read-only BAUHERR text.
    ''' </summary>
    Private Sub BAUHERR1_Leave(sender As Object, e As EventArgs) Handles BAUHERR1.Leave
        BAUHERR1.Appearance.ForeColor = FARBE_ANZ_V
        BAUHERR1.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' A value that converts to 0 counts as "no builder": both fields are cleared and no lookup
        ' is made.
        If GL.GLModule.iBSInt(BAUHERR1.Value) = 0 Then
            BAUHERR1.Value = ""
            BAUHERR.Value = ""
            Exit Sub
        End If

        ' DollarStatus is cleared before the lookup because it is read afterwards as the result. 0
        ' means found with data in dtGLADRES, and -1 means not found. Any other value leaves both
        ' fields unchanged.
        DollarStatus = 0
        L_LESE_ADI(GL.GLModule.iBSInt(BAUHERR1.Value))

        ' The text includes name lines up to the last filled one among NAME4, NAME3 and NAME2,
        ' checked in that order. Lower lines stay in even when empty, so an empty NAME2 with a
        ' filled NAME3 still produces an empty segment between separators.
        If DollarStatus = 0 Then                                                   ' gelesene Identnummer gefunden" --> GLADRES-Info
            If GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim <> "" Then
                ' Example: NAME1 "Meier", NAME2 "Bau", NAME3 "", NAME4 "", STR "Weg 1", PLZ_STR
                ' "12345", ORT "Ort" fails the first two checks and falls to the NAME2 branch.
                ' That gives "Meier · Bau · Weg 1 · 12345 Ort".
                BAUHERR.Value = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim _
                              & " " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim

            ElseIf GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim <> "" Then
                ' NAME4 is empty here, so the text stops after NAME3 before the street.
                BAUHERR.Value = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim _
                              & " " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim

            ElseIf GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim <> "" Then
                ' NAME3 and NAME4 are empty here, so only NAME1 and NAME2 come before the street.
                BAUHERR.Value = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim _
                              & " " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            Else
                ' None of NAME2–NAME4 is filled, so only NAME1 comes before the address. Postcode
                ' and town are always joined by one space rather than " · ".
                BAUHERR.Value = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim _
                              & " · " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim _
                              & " " & GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            End If
        ElseIf DollarStatus = -1 Then
            ' The notice quotes the number exactly as typed in BAUHERR1.Value. Both fields are
            ' cleared after ASK returns, so a number that was not found is never kept.
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Identnummer '" & BAUHERR1.Value & "' gefunden!")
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
            BAUHERR1.Value = ""
            BAUHERR.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Mirrors BAUHERR1_Enter for the planning-address field. Only the field name stored in
    ''' AKT_FELD and the status text differ, and the ebene switch likewise happens only on the first
    ''' entry at ebene 1.
    ''' </summary>
    Private Sub BAUHERR2_Enter(sender As Object, e As EventArgs) Handles BAUHERR2.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BAUHERR2"

        ADNR = 0

        ' The same active colours as BAUHERR1 are used, so any field-highlighting change must be
        ' made in both Enter handlers.
        BAUHERR2.Appearance.ForeColor = FARBE_AKT_V
        BAUHERR2.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Identnummer der Planungsadresse für dieses Projekt")
        Refresh()

        L_GRID_EA()
    End Sub
    ''' <summary>
    ''' Up returns to BAUHERR1, while Down and Enter move on to BIETER. This continues the vertical
    ''' order UPROVON, BAUHERR1, BAUHERR2, BIETER.
    ''' </summary>
    Private Sub BAUHERR2_KeyDown(sender As Object, e As KeyEventArgs) Handles BAUHERR2.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BAUHERR1.Focus()

            Case Keys.Down
                BIETER.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Tab

            Case Keys.Enter
                BIETER.Focus()

            Case Keys.F16

            Case Keys.End

        End Select
    End Sub

#End Region

End Class
