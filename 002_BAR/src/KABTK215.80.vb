' Handles clicks in the tsm_OPTIONEN menu and loads the ten user-chosen function slots of the
' toolbar. Each menu handler does its work and then reopens tsm_OPTIONEN, and where needed the
' submenu, because clicking an item closes the menu. The tsm_POLI_ and tsm_ERG_ colour handlers
' here each clear the checks of their siblings before calling L_OZ_LIST or L_ANZ_TL(LEPO), so each
' group is kept single-choice. L_HOLE_FF fills the ten tscb_FXX_nn combo boxes with one fixed list
' of names. It then reads this form's KAVOR row for the current user and, from its DRVOR text,
' sets each combo's text and shows or hides the matching tsb_Fnn button and tss_Fnn separator.
' tsm_TON_Click shows a message through ASK when SoundOnOff is False, then calls SOUND in every
' case.
Imports GL, GL.UFModule
Imports iBSWindowsControls2.WinFormControls
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports BAR.KASOUT
Imports BAR.BAR_FKM

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs L_ANZ_TL with the form's LEPO value, then reopens tsm_OPTIONEN and after it tsm_EIN,
    ''' parent first, so the submenu opens under its parent again after the click closed both.
    ''' </summary>
    Private Sub tsm_EIN_FETT_Click(sender As Object, e As EventArgs) Handles tsm_EIN_FETT.Click
        L_ANZ_TL(LEPO)
        tsm_OPTIONEN.ShowDropDown()
        tsm_EIN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same steps as tsm_EIN_FETT_Click: L_ANZ_TL(LEPO), then tsm_OPTIONEN and tsm_EIN are shown
    ''' again.
    ''' </summary>
    Private Sub tsm_RWE_FETT_Click(sender As Object, e As EventArgs) Handles tsm_RWE_FETT.Click
        L_ANZ_TL(LEPO)
        tsm_OPTIONEN.ShowDropDown()
        tsm_EIN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Reopens the same two drop-downs as the two handlers above, tsm_OPTIONEN and then tsm_EIN.
    ''' </summary>
    Private Sub tsm_ERG_FETT_Click(sender As Object, e As EventArgs) Handles tsm_ERG_FETT.Click
        L_ANZ_TL(LEPO)
        tsm_OPTIONEN.ShowDropDown()
        tsm_EIN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' An item that is unchecked at click time is only checked again and nothing else happens, so
    ''' these clicks never leave it cleared; the work runs only when the item is checked at click
    ''' time.
    ''' </summary>
    Private Sub tsm_POLI_25_Click(sender As Object, e As EventArgs) Handles tsm_POLI_25.Click
        If Not tsm_POLI_25.Checked Then
            tsm_POLI_25.Checked = True
        Else
            ' Clearing tsm_POLI_50 and tsm_POLI_VAR leaves exactly one of the three tsm_POLI_
            ' items checked.
            tsm_POLI_50.Checked = False
            tsm_POLI_VAR.Checked = False
            ' ozanz_zh is set before L_OZ_LIST runs, so the list is rebuilt with ozanz_zh already
            ' at 25.
            ozanz_zh = 25
            L_OZ_LIST()
            ' tsm_OPTIONEN and then tsm_POLI are reopened so the submenu is back on screen after
            ' the click.
            tsm_OPTIONEN.ShowDropDown()
            tsm_POLI.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' Mirror of tsm_POLI_25_Click with ozanz_zh = 50; a click on the unchecked item just re-checks
    ''' it.
    ''' </summary>
    Private Sub tsm_POLI_50_Click(sender As Object, e As EventArgs) Handles tsm_POLI_50.Click
        If Not tsm_POLI_50.Checked Then
            tsm_POLI_50.Checked = True
        Else
            tsm_POLI_25.Checked = False
            tsm_POLI_VAR.Checked = False
            ozanz_zh = 50
            L_OZ_LIST()
            tsm_OPTIONEN.ShowDropDown()
            tsm_POLI.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' Same single-choice handling as the 25 and 50 items, but nothing is written to ozanz_zh.
    ''' </summary>
    Private Sub tsm_POLI_VAR_Click(sender As Object, e As EventArgs) Handles tsm_POLI_VAR.Click
        If Not tsm_POLI_VAR.Checked Then
            tsm_POLI_VAR.Checked = True
        Else
            tsm_POLI_25.Checked = False
            tsm_POLI_50.Checked = False
            ' ozanz_zh keeps the value it already held when L_OZ_LIST runs, for example still 50
            ' after an earlier tsm_POLI_50 choice unless other code changed it.
            L_OZ_LIST()
            tsm_OPTIONEN.ShowDropDown()
            tsm_POLI.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' Every colour handler below follows one pattern: an unchecked item is re-checked and nothing
    ''' more; a checked one clears the other eleven tsm_ERG_ colour items so only it stays checked,
    ''' then L_ANZ_TL(LEPO) runs and tsm_OPTIONEN and tsm_ERG are reopened.
    ''' </summary>
    Private Sub tsm_ERG_LightGreen_Click(sender As Object, e As EventArgs) Handles tsm_ERG_LightGreen.Click
        If Not tsm_ERG_LightGreen.Checked Then
            tsm_ERG_LightGreen.Checked = True
        Else
            tsm_ERG_Standard.Checked = False
            tsm_ERG_Honeydew.Checked = False
            tsm_ERG_LightBlue.Checked = False
            tsm_ERG_LightGray.Checked = False

            tsm_ERG_LightYellow.Checked = False
            tsm_ERG_Pink.Checked = False
            tsm_ERG_WhiteSmoke.Checked = False
            tsm_ERG_LavenderBlush.Checked = False
            tsm_ERG_Violet.Checked = False
            tsm_ERG_Wheat.Checked = False
            tsm_ERG_MintCream.Checked = False

            ' L_ANZ_TL is called only after all sibling checks are cleared, so it runs with
            ' exactly one colour item checked.
            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_ERG.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' LightYellow version of the tsm_ERG_LightGreen_Click pattern; here LightGreen is among the
    ''' eleven items cleared.
    ''' </summary>
    Private Sub tsm_ERG_LightYellow_Click(sender As Object, e As EventArgs) Handles tsm_ERG_LightYellow.Click
        If Not tsm_ERG_LightYellow.Checked Then
            tsm_ERG_LightYellow.Checked = True
        Else
            tsm_ERG_Standard.Checked = False
            tsm_ERG_Honeydew.Checked = False
            tsm_ERG_LightBlue.Checked = False
            tsm_ERG_LightGray.Checked = False
            tsm_ERG_LightGreen.Checked = False
            tsm_ERG_Pink.Checked = False
            tsm_ERG_WhiteSmoke.Checked = False
            tsm_ERG_LavenderBlush.Checked = False
            tsm_ERG_Violet.Checked = False
            tsm_ERG_Wheat.Checked = False
            tsm_ERG_MintCream.Checked = False
            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_ERG.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' Pink version; its clearing list differs from the others only by leaving Pink out.
    ''' </summary>
    Private Sub tsm_ERG_Pink_Click(sender As Object, e As EventArgs) Handles tsm_ERG_Pink.Click
        If Not tsm_ERG_Pink.Checked Then
            tsm_ERG_Pink.Checked = True
        Else
            tsm_ERG_Standard.Checked = False
            tsm_ERG_Honeydew.Checked = False
            tsm_ERG_LightBlue.Checked = False
            tsm_ERG_LightGray.Checked = False
            tsm_ERG_LightGreen.Checked = False
            tsm_ERG_LightYellow.Checked = False
            tsm_ERG_WhiteSmoke.Checked = False
            tsm_ERG_LavenderBlush.Checked = False
            tsm_ERG_Violet.Checked = False
            tsm_ERG_Wheat.Checked = False
            tsm_ERG_MintCream.Checked = False
            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_ERG.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' WhiteSmoke version; a colour item added to the menu needs a line in every handler's clearing
    ''' list, or the group stops being single-choice.
    ''' </summary>
    Private Sub tsm_ERG_WhiteSmoke_Click(sender As Object, e As EventArgs) Handles tsm_ERG_WhiteSmoke.Click
        If Not tsm_ERG_WhiteSmoke.Checked Then
            tsm_ERG_WhiteSmoke.Checked = True
        Else
            tsm_ERG_Standard.Checked = False
            tsm_ERG_Honeydew.Checked = False
            tsm_ERG_LightBlue.Checked = False
            tsm_ERG_LightGray.Checked = False
            tsm_ERG_LightGreen.Checked = False
            tsm_ERG_LightYellow.Checked = False
            tsm_ERG_Pink.Checked = False
            tsm_ERG_LavenderBlush.Checked = False
            tsm_ERG_Violet.Checked = False
            tsm_ERG_Wheat.Checked = False
            tsm_ERG_MintCream.Checked = False
            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_ERG.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' LavenderBlush version of the single-choice colour handler.
    ''' </summary>
    Private Sub tsm_ERG_LavenderBlush_Click(sender As Object, e As EventArgs) Handles tsm_ERG_LavenderBlush.Click
        If Not tsm_ERG_LavenderBlush.Checked Then
            tsm_ERG_LavenderBlush.Checked = True
        Else
            tsm_ERG_Standard.Checked = False
            tsm_ERG_Honeydew.Checked = False
            tsm_ERG_LightBlue.Checked = False
            tsm_ERG_LightGray.Checked = False
            tsm_ERG_LightGreen.Checked = False
            tsm_ERG_LightYellow.Checked = False
            tsm_ERG_Pink.Checked = False
            tsm_ERG_WhiteSmoke.Checked = False
            tsm_ERG_Violet.Checked = False
            tsm_ERG_Wheat.Checked = False
            tsm_ERG_MintCream.Checked = False
            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_ERG.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' Violet version; apart from the item names the body matches the handlers above.
    ''' </summary>
    Private Sub tsm_ERG_Violet_Click(sender As Object, e As EventArgs) Handles tsm_ERG_Violet.Click
        If Not tsm_ERG_Violet.Checked Then
            tsm_ERG_Violet.Checked = True
        Else
            tsm_ERG_Standard.Checked = False
            tsm_ERG_Honeydew.Checked = False
            tsm_ERG_LightBlue.Checked = False
            tsm_ERG_LightGray.Checked = False
            tsm_ERG_LightGreen.Checked = False
            tsm_ERG_LightYellow.Checked = False
            tsm_ERG_Pink.Checked = False
            tsm_ERG_WhiteSmoke.Checked = False
            tsm_ERG_LavenderBlush.Checked = False
            tsm_ERG_Wheat.Checked = False
            tsm_ERG_MintCream.Checked = False
            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_ERG.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' Wheat version of the same handler.
    ''' </summary>
    Private Sub tsm_ERG_Wheat_Click(sender As Object, e As EventArgs) Handles tsm_ERG_Wheat.Click
        If Not tsm_ERG_Wheat.Checked Then
            tsm_ERG_Wheat.Checked = True
        Else
            tsm_ERG_Standard.Checked = False
            tsm_ERG_Honeydew.Checked = False
            tsm_ERG_LightBlue.Checked = False
            tsm_ERG_LightGray.Checked = False
            tsm_ERG_LightGreen.Checked = False
            tsm_ERG_LightYellow.Checked = False
            tsm_ERG_Pink.Checked = False
            tsm_ERG_WhiteSmoke.Checked = False
            tsm_ERG_LavenderBlush.Checked = False
            tsm_ERG_Violet.Checked = False
            tsm_ERG_MintCream.Checked = False
            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_ERG.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' MintCream version, the last of the colour handlers here.
    ''' </summary>
    Private Sub tsm_ERG_MintCream_Click(sender As Object, e As EventArgs) Handles tsm_ERG_MintCream.Click
        If Not tsm_ERG_MintCream.Checked Then
            tsm_ERG_MintCream.Checked = True
        Else
            tsm_ERG_Standard.Checked = False
            tsm_ERG_Honeydew.Checked = False
            tsm_ERG_LightBlue.Checked = False
            tsm_ERG_LightGray.Checked = False
            tsm_ERG_LightGreen.Checked = False
            tsm_ERG_LightYellow.Checked = False
            tsm_ERG_Pink.Checked = False
            tsm_ERG_WhiteSmoke.Checked = False
            tsm_ERG_LavenderBlush.Checked = False
            tsm_ERG_Violet.Checked = False
            tsm_ERG_Wheat.Checked = False
            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_ERG.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' Public and rebuilds all ten slots from scratch, the lists first and the saved choices from
    ''' KAVOR second; the Clear calls make a repeated call give the same lists instead of doubled
    ''' ones.
    ''' </summary>
    Public Sub L_HOLE_FF()

        tscb_FXX_01.Items.Clear()
        tscb_FXX_02.Items.Clear()
        tscb_FXX_03.Items.Clear()
        tscb_FXX_04.Items.Clear()
        tscb_FXX_05.Items.Clear()
        tscb_FXX_06.Items.Clear()
        tscb_FXX_07.Items.Clear()
        tscb_FXX_08.Items.Clear()
        tscb_FXX_09.Items.Clear()
        tscb_FXX_10.Items.Clear()

        ' This order is the order each combo shows, 25 entries in all; "Keine Funktion" comes
        ' first and is also the text the slot logic below treats as an unused slot.
        tscb_FXX_01.Items.Add("Keine Funktion")
        tscb_FXX_01.Items.Add("Mittellohnberechnung")
        tscb_FXX_01.Items.Add("Baustellengemeinkosten")
        tscb_FXX_01.Items.Add("Projektsummen/Zuschlagsfaktoren")
        tscb_FXX_01.Items.Add("Preisaktualisierung/Suchen nach EKT's")
        tscb_FXX_01.Items.Add("Positionsumsatzabgaben")
        tscb_FXX_01.Items.Add("Umlageverteilung-->Positionen")
        tscb_FXX_01.Items.Add("Zielwertsuche")
        tscb_FXX_01.Items.Add("Nachtragsoptimierung")
        tscb_FXX_01.Items.Add("Positionsfaktoren")
        tscb_FXX_01.Items.Add("Referenzprojekte")
        tscb_FXX_01.Items.Add("Projektwechsel")
        tscb_FXX_01.Items.Add("Positionsverwaltung")
        tscb_FXX_01.Items.Add("Kopieren von Positionen")
        tscb_FXX_01.Items.Add("Kostenabgleich von Positionen")
        tscb_FXX_01.Items.Add("Umbenennen Positionen")
        tscb_FXX_01.Items.Add("Globaländerungen Positionen")
        tscb_FXX_01.Items.Add("Sammeländerung Positionen")
        tscb_FXX_01.Items.Add("Suchen Positionen")
        tscb_FXX_01.Items.Add("Drucken Positionen")
        tscb_FXX_01.Items.Add("Drucken Angebot")
        tscb_FXX_01.Items.Add("Drucken Urkalkulation")
        tscb_FXX_01.Items.Add("Drucken EFB 1a")
        tscb_FXX_01.Items.Add("Drucken EFB 2")
        tscb_FXX_01.Items.Add("Drucken Nachunternehmerleistungen")

        ' All ten combos get FavoritenFarbe as background, whatever is read from KAVOR later.
        tscb_FXX_01.BackColor = FavoritenFarbe
        tscb_FXX_02.BackColor = FavoritenFarbe
        tscb_FXX_03.BackColor = FavoritenFarbe
        tscb_FXX_04.BackColor = FavoritenFarbe
        tscb_FXX_05.BackColor = FavoritenFarbe
        tscb_FXX_06.BackColor = FavoritenFarbe
        tscb_FXX_07.BackColor = FavoritenFarbe
        tscb_FXX_08.BackColor = FavoritenFarbe
        tscb_FXX_09.BackColor = FavoritenFarbe
        tscb_FXX_10.BackColor = FavoritenFarbe

        ' Copying from tscb_FXX_01 gives tscb_FXX_02 to tscb_FXX_10 the same 25 entries in the
        ' same order, so a name added to the list above reaches all ten.
        For Each item As String In tscb_FXX_01.Items
            tscb_FXX_02.Items.Add(item)
            tscb_FXX_03.Items.Add(item)
            tscb_FXX_04.Items.Add(item)
            tscb_FXX_05.Items.Add(item)
            tscb_FXX_06.Items.Add(item)
            tscb_FXX_07.Items.Add(item)
            tscb_FXX_08.Items.Add(item)
            tscb_FXX_09.Items.Add(item)
            tscb_FXX_10.Items.Add(item)
        Next

        Dim KAVOR_READ As New OdbcCommand

        KAVOR_READ.Parameters.Clear()
        With KAVOR_READ
            Try
                ' The adapter's Fill opens cnnPGMKAIBS itself if it is closed and returns it to
                ' the state it found it in.
                .Connection = cnnPGMKAIBS

                ' ODBC binds the ? placeholders by position, not by name, so the first parameter
                ' added fills PROGRAMM and the second BENUTZER; swapping the two Add calls would
                ' swap the values.
                .CommandText = "SELECT * FROM KAVOR" &
                " WHERE PROGRAMM = ? and BENUTZER = ?"
                ' Me.Name ties the row to this form, so rows stored under other PROGRAMM values
                ' are not read.
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

                .CommandType = CommandType.Text
                ' daKAVOR and dtKAVOR are form members; this command replaces any earlier select
                ' command, and dtKAVOR is cleared so that Rows(0) below comes from this query and
                ' not from an earlier Fill.
                daKAVOR.SelectCommand = KAVOR_READ
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim DRVOR As String = ""
                ' When this user has no KAVOR row for this form, DRVOR stays empty and every slot
                ' shows "Keine Funktion". A DBNull DRVOR fails the String assignment, so control
                ' jumps to the Catch, and no combo text and no shortcut button below is set.
                If dtKAVOR.Rows.Count > 0 Then DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

                ' Each of the ten slot blocks reads its key FXX_nn from DRVOR through GetItemID
                ' and iBSStr; example: if the FXX_01 entry is "Zielwertsuche", tscb_FXX_01 shows
                ' that text and tsb_F01 and tss_F01 become visible, with tooltip "Zielwertsuche".
                If iBSStr(GetItemID(DRVOR, "FXX_01")) = "" Then
                    tscb_FXX_01.Text = "Keine Funktion"
                    tsb_F01.Visible = False
                    tss_F01.Visible = False
                Else
                    ' An explicitly stored "Keine Funktion" gives the same result as an empty
                    ' entry: the combo shows that text and the button and separator are hidden.
                    If iBSStr(GetItemID(DRVOR, "FXX_01")) = "Keine Funktion" Then
                        tscb_FXX_01.Text = "Keine Funktion"
                        tsb_F01.Visible = False
                        tss_F01.Visible = False
                    Else
                        ' The stored text goes into the combo as read, and the tooltip is then
                        ' copied from the combo's Text, so button and combo show the same name.
                        tscb_FXX_01.Text = iBSStr(GetItemID(DRVOR, "FXX_01"))
                        tsb_F01.Visible = True
                        tsb_F01.ToolTipText = tscb_FXX_01.Text
                        tss_F01.Visible = True
                    End If

                End If

                ' Slot 2 repeats the slot 1 logic with FXX_02, tscb_FXX_02, tsb_F02 and tss_F02;
                ' slots 3 to 10 follow with their own numbers.
                If iBSStr(GetItemID(DRVOR, "FXX_02")) = "" Then
                    tscb_FXX_02.Text = "Keine Funktion"
                    tsb_F02.Visible = False
                    tss_F02.Visible = False
                Else
                    If iBSStr(GetItemID(DRVOR, "FXX_02")) = "Keine Funktion" Then
                        tscb_FXX_02.Text = "Keine Funktion"
                        tsb_F02.Visible = False
                        tss_F02.Visible = False
                    Else
                        tscb_FXX_02.Text = iBSStr(GetItemID(DRVOR, "FXX_02"))
                        tsb_F02.Visible = True
                        tsb_F02.ToolTipText = tscb_FXX_02.Text
                        tss_F02.Visible = True
                    End If

                End If

                ' Slot 3; the blocks do not depend on each other, so one slot's entry has no
                ' effect on any other slot.
                If iBSStr(GetItemID(DRVOR, "FXX_03")) = "" Then
                    tscb_FXX_03.Text = "Keine Funktion"
                    tsb_F03.Visible = False
                    tss_F03.Visible = False
                Else
                    If iBSStr(GetItemID(DRVOR, "FXX_03")) = "Keine Funktion" Then
                        tscb_FXX_03.Text = "Keine Funktion"
                        tsb_F03.Visible = False
                        tss_F03.Visible = False
                    Else
                        tscb_FXX_03.Text = iBSStr(GetItemID(DRVOR, "FXX_03"))
                        tsb_F03.Visible = True
                        tsb_F03.ToolTipText = tscb_FXX_03.Text
                        tss_F03.Visible = True
                    End If

                End If

                If iBSStr(GetItemID(DRVOR, "FXX_04")) = "" Then
                    tscb_FXX_04.Text = "Keine Funktion"
                    tsb_F04.Visible = False
                    tss_F04.Visible = False
                Else
                    If iBSStr(GetItemID(DRVOR, "FXX_04")) = "Keine Funktion" Then
                        tscb_FXX_04.Text = "Keine Funktion"
                        tsb_F04.Visible = False
                        tss_F04.Visible = False
                    Else
                        tscb_FXX_04.Text = iBSStr(GetItemID(DRVOR, "FXX_04"))
                        tsb_F04.Visible = True
                        tsb_F04.ToolTipText = tscb_FXX_04.Text
                        tss_F04.Visible = True
                    End If

                End If

                If iBSStr(GetItemID(DRVOR, "FXX_05")) = "" Then
                    tscb_FXX_05.Text = "Keine Funktion"
                    tsb_F05.Visible = False
                    tss_F05.Visible = False
                Else
                    If iBSStr(GetItemID(DRVOR, "FXX_05")) = "Keine Funktion" Then
                        tscb_FXX_05.Text = "Keine Funktion"
                        tsb_F05.Visible = False
                        tss_F05.Visible = False
                    Else
                        tscb_FXX_05.Text = iBSStr(GetItemID(DRVOR, "FXX_05"))
                        tsb_F05.Visible = True
                        tsb_F05.ToolTipText = tscb_FXX_05.Text
                        tss_F05.Visible = True
                    End If

                End If

                If iBSStr(GetItemID(DRVOR, "FXX_06")) = "" Then
                    tscb_FXX_06.Text = "Keine Funktion"
                    tsb_F06.Visible = False
                    tss_F06.Visible = False
                Else
                    If iBSStr(GetItemID(DRVOR, "FXX_06")) = "Keine Funktion" Then
                        tscb_FXX_06.Text = "Keine Funktion"
                        tsb_F06.Visible = False
                        tss_F06.Visible = False
                    Else
                        tscb_FXX_06.Text = iBSStr(GetItemID(DRVOR, "FXX_06"))
                        tsb_F06.Visible = True
                        tsb_F06.ToolTipText = tscb_FXX_06.Text
                        tss_F06.Visible = True
                    End If

                End If


                ' Slot 7, same logic with FXX_07 and the F07 button and separator.
                If iBSStr(GetItemID(DRVOR, "FXX_07")) = "" Then
                    tscb_FXX_07.Text = "Keine Funktion"
                    tsb_F07.Visible = False
                    tss_F07.Visible = False
                Else
                    If iBSStr(GetItemID(DRVOR, "FXX_07")) = "Keine Funktion" Then
                        tscb_FXX_07.Text = "Keine Funktion"
                        tsb_F07.Visible = False
                        tss_F07.Visible = False
                    Else
                        tscb_FXX_07.Text = iBSStr(GetItemID(DRVOR, "FXX_07"))
                        tsb_F07.Visible = True
                        tsb_F07.ToolTipText = tscb_FXX_07.Text
                        tss_F07.Visible = True
                    End If

                End If


                If iBSStr(GetItemID(DRVOR, "FXX_08")) = "" Then
                    tscb_FXX_08.Text = "Keine Funktion"
                    tsb_F08.Visible = False
                    tss_F08.Visible = False
                Else
                    If iBSStr(GetItemID(DRVOR, "FXX_08")) = "Keine Funktion" Then
                        tscb_FXX_08.Text = "Keine Funktion"
                        tsb_F08.Visible = False
                        tss_F08.Visible = False
                    Else
                        tscb_FXX_08.Text = iBSStr(GetItemID(DRVOR, "FXX_08"))
                        tsb_F08.Visible = True
                        tsb_F08.ToolTipText = tscb_FXX_08.Text
                        tss_F08.Visible = True
                    End If

                End If

                ' Slot 9, same logic with FXX_09.
                If iBSStr(GetItemID(DRVOR, "FXX_09")) = "" Then
                    tscb_FXX_09.Text = "Keine Funktion"
                    tsb_F09.Visible = False
                    tss_F09.Visible = False
                Else
                    If iBSStr(GetItemID(DRVOR, "FXX_09")) = "Keine Funktion" Then
                        tscb_FXX_09.Text = "Keine Funktion"
                        tsb_F09.Visible = False
                        tss_F09.Visible = False
                    Else
                        tscb_FXX_09.Text = iBSStr(GetItemID(DRVOR, "FXX_09"))
                        tsb_F09.Visible = True
                        tsb_F09.ToolTipText = tscb_FXX_09.Text
                        tss_F09.Visible = True
                    End If

                End If


                ' Slot 10, the last; once it is done every combo text and button visibility has
                ' been set from DRVOR.
                If iBSStr(GetItemID(DRVOR, "FXX_10")) = "" Then
                    tscb_FXX_10.Text = "Keine Funktion"
                    tsb_F10.Visible = False
                    tss_F10.Visible = False
                Else
                    If iBSStr(GetItemID(DRVOR, "FXX_10")) = "Keine Funktion" Then
                        tscb_FXX_10.Text = "Keine Funktion"
                        tsb_F10.Visible = False
                        tss_F10.Visible = False
                    Else
                        tscb_FXX_10.Text = iBSStr(GetItemID(DRVOR, "FXX_10"))
                        tsb_F10.Visible = True
                        tsb_F10.ToolTipText = tscb_FXX_10.Text
                        tss_F10.Visible = True
                    End If

                End If

            Catch ex As Exception
                ' On any exception the error goes to Fehlermeldung with the current stack trace
                ' and the method exits; slots handled before the failure keep their new settings,
                ' later slots are not set by this call, and the lists filled above stay in place.
                Dim st As New StackTrace()
                Dim excp As Fehlermeldung = New Fehlermeldung(st, ex)
                Exit Sub
            Finally
            End Try
        End With

    End Sub

    ''' <summary>
    ''' When SoundOnOff is False the user first gets a message that sound output was turned off at
    ''' login; SOUND is then called either way and the menu is reopened.
    ''' </summary>
    Private Sub tsm_TON_Click(sender As Object, e As EventArgs) Handles tsm_TON.Click

        If SoundOnOff = False Then
            ' ASKText is emptied first so the dialog is built only from the keys set below.
            ASKText = ""
            ' Keys T0 to T5 get the message text and B0 to B5 the button texts; only T0 and B0
            ' receive non-empty values.
            PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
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
            ' ASK is called only after ASKText and DollarStatus are both set; the SOUND call below
            ' follows it.
            Call ASK()
        End If

        ' This call lies outside the If, so it runs whether SoundOnOff is True or False, after the
        ' message in the False case.
        Call SOUND(TonProgrammEnde, 1000)

        ' Only the tsm_OPTIONEN drop-down is shown again; no submenu is reopened here.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

End Class
