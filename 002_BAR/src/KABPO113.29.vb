' Sets up the unit grid H_ME, handles several option-menu clicks, and checks the level-number
' fields H_ST5 down to H_ST2. The grid layout styles every column of its first band, shows only
' the ME__, BEZ_ and KZME columns in that order, and hides all others. Menu handlers keep one item
' of each group checked and reopen tsm_OPTIONEN and the submenu, so the menu stays open after a
' click. Focus moves through the level fields from H_ST5 down to H_ST1; each field highlights
' while active and, on leave, rejects a '.' and left-pads with zeros to its G_OZSTn digit count.
' Messages are built into the shared ASKText with PutItemID under keys T0–T5, B0–B5 and BI, then
' shown through ASK, with DollarStatus set to 0 before the call.
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " H_ME "

    ''' <summary>
    ''' Formats the grid when its layout is built: common styling for every column of band 0,
    ''' caption, width and colours for three keyed columns, then a fixed column order. Any exception
    ''' thrown in here is caught and handed to Fehlermeldung, so it does not leave the layout event.
    ''' </summary>
    Private Sub H_ME_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)

        Dim COL As Infragistics.Win.UltraWinGrid.UltraGridColumn

        Try

            Dim B1 As UltraGridBand

            B1 = e.Layout.Bands(0)

            With H_ME

                ' The hot-track colours go on the grid-wide Override, so they apply to every band,
                ' not just band 0.
                .DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue

                .DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            End With

            With B1

                .ColHeadersVisible = True

                ' The header alignment, header colour and cell alignment are set before the key
                ' check, so hidden columns get them too.
                For Each COL In B1.Columns

                    With COL

                        .Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle

                        .Header.Appearance.BackColor = HeaderFarbe

                        .CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                        ' Keys are compared in lower case, so "ME__", "me__" and "Me__" all reach
                        ' the same branch.
                        Select Case .Key.ToLower

                            Case "me__"

                                .Header.Caption = "ME"

                                .Width = 60

                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                                .CellAppearance.ForeColor = FARBE_ANZ_V

                                .CellAppearance.BackColor = FARBE_ANZ_H

                            Case "bez_"

                                .Header.Caption = "Bezeichnung"

                                .Width = 100

                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                                .CellAppearance.ForeColor = FARBE_ANZ_V

                                .CellAppearance.BackColor = FARBE_ANZ_H

                            Case "kzme"

                                .Header.Caption = "Nr"

                                .Width = 30

                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                                .CellAppearance.ForeColor = FARBE_ANZ_V

                                .CellAppearance.BackColor = FARBE_ANZ_H

                            ' Every column not named above is hidden, so the grid shows exactly
                            ' these three columns whenever they exist.
                            Case Else

                                .Hidden = True

                        End Select

                    End With

                Next COL

            End With

            ' POS_I starts at -1 and is raised before each assignment, giving ME__ position 0,
            ' BEZ_ 1 and KZME 2. Swapping these lines changes the display order. An extra visible
            ' column needs one more line of the same form.
            Dim POS_I As Integer = -1

            POS_I = POS_I + 1 : e.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = POS_I

            POS_I = POS_I + 1 : e.Layout.Bands(0).Columns("BEZ_").Header.VisiblePosition = POS_I

            POS_I = POS_I + 1 : e.Layout.Bands(0).Columns("KZME").Header.VisiblePosition = POS_I


        Catch ex As Exception

            Dim ERROREXCEPTION As New Fehlermeldung(New StackTrace, ex, False, "")

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Puts the values held in the WieVor_ fields back into the input fields and returns focus to
    ''' H_TEXT.
    ''' </summary>
    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click

        H_TEXT.Value = WieVor_TEXT

        ' An empty WieVor_ME leaves the current unit unchanged instead of clearing it.
        If WieVor_ME <> "" Then H_ME.Value = WieVor_ME

        ' RTF_AKTIV decides which editor receives the long text: the RTF control's Content or the
        ' plain H_LANG field.
        If RTF_AKTIV Then

            RTF_TEXT.Content = WieVor_LANG

        Else

            H_LANG.Value = WieVor_LANG

        End If

        H_TEXT.Focus()

    End Sub

    ''' <summary>
    ''' Shows a one-line instruction with a single OK button, then moves focus to REANZ so the arrow
    ''' keys act on the reference list there.
    ''' </summary>
    Private Sub tsm_REF_Click(sender As Object, e As EventArgs) Handles tsm_REF.Click

        ' ASKText is emptied first, so it holds only the items set below. Every text slot T0–T5
        ' and button slot B0–B5 is filled, with unused ones left empty.
        ASKText = ""

        PutItemID(ASKText, "T0", "Das Referenzprojekt jetzt mit den Pfeiltasten (↑ ↓) auswählen, dann mit 'Enter' übernehmen.")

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

        Call ASK()

        REANZ.Focus()

    End Sub

    ''' <summary>
    ''' tsm_08 to tsm_12 form one group. Checking an item unchecks the other four.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click

        If tsm_08.Checked Then

            tsm_09.Checked = False

            tsm_10.Checked = False

            tsm_11.Checked = False

            tsm_12.Checked = False

            tsm_OPTIONEN.ShowDropDown()

            tsm_GRAD.ShowDropDown()

        Else

            tsm_08.Checked = True

            tsm_OPTIONEN.ShowDropDown()

            tsm_GRAD.ShowDropDown()

        End If

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, for tsm_09. Each of the five handlers names the other four, so
    ''' adding an item to the group means editing all of them.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click

        If tsm_09.Checked Then

            tsm_08.Checked = False

            tsm_10.Checked = False

            tsm_11.Checked = False

            tsm_12.Checked = False

            tsm_OPTIONEN.ShowDropDown()

            tsm_GRAD.ShowDropDown()

        Else

            tsm_09.Checked = True

            tsm_OPTIONEN.ShowDropDown()

            tsm_GRAD.ShowDropDown()

        End If

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, for tsm_10.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click

        If tsm_10.Checked Then

            tsm_08.Checked = False

            tsm_09.Checked = False

            tsm_11.Checked = False

            tsm_12.Checked = False

            tsm_OPTIONEN.ShowDropDown()

            tsm_GRAD.ShowDropDown()

        Else

            tsm_10.Checked = True

            tsm_OPTIONEN.ShowDropDown()

            tsm_GRAD.ShowDropDown()

        End If

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, for tsm_11.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click

        If tsm_11.Checked Then

            tsm_08.Checked = False

            tsm_09.Checked = False

            tsm_10.Checked = False

            tsm_12.Checked = False

            tsm_OPTIONEN.ShowDropDown()

            tsm_GRAD.ShowDropDown()

        Else

            tsm_11.Checked = True

            tsm_OPTIONEN.ShowDropDown()

            tsm_GRAD.ShowDropDown()

        End If

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, for tsm_12.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click

        If tsm_12.Checked Then

            tsm_08.Checked = False

            tsm_09.Checked = False

            tsm_10.Checked = False

            tsm_11.Checked = False

            tsm_OPTIONEN.ShowDropDown()

            tsm_GRAD.ShowDropDown()

        Else

            tsm_12.Checked = True

            tsm_OPTIONEN.ShowDropDown()

            tsm_GRAD.ShowDropDown()

        End If

    End Sub

    ''' <summary>
    ''' Checking tsm_EXAUS clears tsm_NUSTU and tsm_NAKT. Unchecking it changes neither. The tree is
    ''' then rebuilt and the display is repositioned.
    ''' </summary>
    Private Sub tsm_EXAUS_Click(sender As Object, e As EventArgs) Handles tsm_EXAUS.Click

        Cursor.Current = Cursors.WaitCursor

        If tsm_EXAUS.Checked Then

            tsm_NUSTU.Checked = False

            tsm_NAKT.Checked = False

        End If

        ' LEPO is read before L_OZ_TREE runs, so L_ANZ_OZ gets the position that was current
        ' before the rebuild.
        Dim Position As String = LEPO

        L_OZ_TREE()

        L_ANZ_OZ(Position)

    End Sub

    ''' <summary>
    ''' Only reopens the menus, so the menu stays open after choosing this export type.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click

        tsm_OPTIONEN.ShowDropDown()

        tsm_EXART.ShowDropDown()

    End Sub

    ''' <summary>
    ''' tsm_215 and tsm_220 are a pair: a click leaves the clicked item checked and clears the other
    ''' one, so exactly one stays checked after either click.
    ''' </summary>
    Private Sub tsm_215_Click(sender As Object, e As EventArgs) Handles tsm_215.Click

        If tsm_215.Checked = False Then tsm_215.Checked = True

        tsm_OPTIONEN.ShowDropDown()

        tsm_KAL.ShowDropDown()

        tsm_220.Checked = False

    End Sub

    ''' <summary>
    ''' Mirror of tsm_215_Click, with the roles of the two items swapped.
    ''' </summary>
    Private Sub tsm_220_Click(sender As Object, e As EventArgs) Handles tsm_220.Click

        If tsm_220.Checked = False Then tsm_220.Checked = True

        tsm_OPTIONEN.ShowDropDown()

        tsm_KAL.ShowDropDown()

        tsm_215.Checked = False

    End Sub

    ''' <summary>
    ''' Sets P_TREE and rebuilds the tree through L_OZ_TREE, then reopens the menus. The check state
    ''' of the item is not changed here.
    ''' </summary>
    Private Sub tsm_OZANZ_LV_Click(sender As Object, e As EventArgs) Handles tsm_OZANZ_LV.Click

        P_TREE = True

        L_OZ_TREE()

        tsm_OPTIONEN.ShowDropDown()

        tsm_OZANZ.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same steps as tsm_OZANZ_LV_Click; both items lead to the same P_TREE value and tree rebuild.
    ''' </summary>
    Private Sub tsm_OZANZ_EP_Click(sender As Object, e As EventArgs) Handles tsm_OZANZ_EP.Click

        P_TREE = True

        L_OZ_TREE()

        tsm_OPTIONEN.ShowDropDown()

        tsm_OZANZ.ShowDropDown()

    End Sub

#Region " H_ST5 "

    ''' <summary>
    ''' Entering level 5 empties level 4, so a lower level must be entered again after a higher one
    ''' is changed. The status bar shows the required digit count from G_OZST5.
    ''' </summary>
    Private Sub H_ST5_Enter(sender As Object, e As EventArgs) Handles H_ST5.Enter

        DollarStatus = 0

        H_ST4.Value = ""

        H_ST5.Appearance.ForeColor = FARBE_AKT_V

        H_ST5.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Stufe 5: Stellenanzahl=" & G_OZST5 & " Stelle(n)")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Level 5 is the top field, so Up keeps focus here. Down and Enter move to level 4, and the
    ''' other listed keys do nothing.
    ''' </summary>
    Private Sub H_ST5_KeyDown(sender As Object, e As KeyEventArgs) Handles H_ST5.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                H_ST5.Focus()

            Case Keys.Down

                H_ST4.Focus()

            Case Keys.Left

            Case Keys.Right

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                H_ST4.Focus()

            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Restores the idle colours and clears the status text before validating. An empty value is
    ''' accepted without further checks.
    ''' </summary>
    Private Sub H_ST5_Leave(sender As Object, e As EventArgs) Handles H_ST5.Leave

        H_ST5.Appearance.ForeColor = FARBE_WIF_V

        H_ST5.Appearance.BackColor = FARBE_WIF_H

        Me.iBS_SetStatusText("")

        Me.Refresh()

        If CObj(H_ST5.Value) = "" Then Exit Sub

        Dim AnzChar As Integer

        AnzChar = 0

        ' IndexOf returns -1 when there is no '.', so any value of 0 or more means a dot somewhere
        ' in the text.
        AnzChar = H_ST5.Text.IndexOf(".")

        If AnzChar >= 0 Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' enthalten.")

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

            Call ASK()

            ' After the message, DollarStatus is set to -1 and focus returns to the field. The
            ' value is kept so the user can correct it.
            DollarStatus = -1

            H_ST5.Focus()

        Else

            ' Shorter values are left-padded with zeros. Example: G_OZST5 = 3 and input "7" gives
            ' "07", then "007", after which AnzChar is 3 and the loop ends.
            AnzChar = H_ST5.Text.Length

            If AnzChar < G_OZST5 Then

                Do Until AnzChar >= G_OZST5

                    H_ST5.Text = "0" & H_ST5.Text

                    AnzChar = AnzChar + 1

                Loop

            End If

            ' Only a value longer than G_OZST5 can still exceed it after padding. Such a value is
            ' reported, cleared and refocused, while a value of exactly G_OZST5 characters passes
            ' unchanged.
            If AnzChar > G_OZST5 Then

                ASKText = ""

                PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST5 & "' Stellen lang sein!")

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

                Call ASK()

                DollarStatus = -1

                H_ST5.Value = ""

                H_ST5.Focus()

            Else

            End If

        End If

    End Sub

#End Region

#Region " H_ST4 "

    ''' <summary>
    ''' Unlike H_ST5_Enter, entering level 4 clears no other field. The status bar shows G_OZST4 as
    ''' the required digit count.
    ''' </summary>
    Private Sub H_ST4_Enter(sender As Object, e As EventArgs) Handles H_ST4.Enter

        DollarStatus = 0

        H_ST4.Appearance.ForeColor = FARBE_AKT_V

        H_ST4.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Stufe 4: Stellenanzahl=" & G_OZST4 & " Stelle(n)")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up empties level 4 before returning to level 5, so stepping back up discards the level being
    ''' left. Down and Enter move on to level 3.
    ''' </summary>
    Private Sub H_ST4_KeyDown(sender As Object, e As KeyEventArgs) Handles H_ST4.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                H_ST4.Value = ""

                H_ST5.Focus()

            Case Keys.Down

                H_ST3.Focus()

            Case Keys.Left

            Case Keys.Right

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                H_ST3.Focus()

            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Same checks as H_ST5_Leave against G_OZST4. Example: G_OZST4 = 2 and "5" becomes "05", while
    ''' "123" is rejected and cleared.
    ''' </summary>
    Private Sub H_ST4_Leave(sender As Object, e As EventArgs) Handles H_ST4.Leave

        H_ST4.Appearance.ForeColor = FARBE_WIF_V

        H_ST4.Appearance.BackColor = FARBE_WIF_H

        Me.iBS_SetStatusText("")

        Me.Refresh()

        If CObj(H_ST4.Value) = "" Then Exit Sub

        Dim AnzChar As Integer

        AnzChar = 0

        AnzChar = H_ST4.Text.IndexOf(".")

        If AnzChar >= 0 Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' enthalten.")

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

            Call ASK()

            DollarStatus = -1

            H_ST4.Focus()

        Else

            AnzChar = H_ST4.Text.Length

            If AnzChar < G_OZST4 Then

                Do Until AnzChar >= G_OZST4

                    H_ST4.Text = "0" & H_ST4.Text

                    AnzChar = AnzChar + 1

                Loop

            End If

            If AnzChar > G_OZST4 Then

                ASKText = ""

                PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST4 & "' Stellen lang sein!")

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

                Call ASK()

                DollarStatus = -1

                H_ST4.Value = ""

                H_ST4.Focus()

            Else

            End If

        End If

    End Sub

#End Region

#Region " H_ST3 "

    ''' <summary>
    ''' Highlights level 3 and shows G_OZST3 as the required digit count.
    ''' </summary>
    Private Sub H_ST3_Enter(sender As Object, e As EventArgs) Handles H_ST3.Enter

        DollarStatus = 0

        H_ST3.Appearance.ForeColor = FARBE_AKT_V

        H_ST3.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Stufe 3: Stellenanzahl=" & G_OZST3 & " Stelle(n)")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up empties level 3 and returns to level 4. Down and Enter move on to level 2.
    ''' </summary>
    Private Sub H_ST3_KeyDown(sender As Object, e As KeyEventArgs) Handles H_ST3.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                H_ST3.Value = ""

                H_ST4.Focus()

            Case Keys.Down

                H_ST2.Focus()

            Case Keys.Left

            Case Keys.Right

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                H_ST2.Focus()

            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Same checks as H_ST5_Leave against G_OZST3: a dot is refused and the value kept, short
    ''' values get leading zeros, and longer values are cleared.
    ''' </summary>
    Private Sub H_ST3_Leave(sender As Object, e As EventArgs) Handles H_ST3.Leave

        H_ST3.Appearance.ForeColor = FARBE_WIF_V

        H_ST3.Appearance.BackColor = FARBE_WIF_H

        Me.iBS_SetStatusText("")

        Me.Refresh()

        If CObj(H_ST3.Value) = "" Then Exit Sub

        Dim AnzChar As Integer

        AnzChar = 0

        AnzChar = H_ST3.Text.IndexOf(".")

        If AnzChar >= 0 Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' enthalten.")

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

            Call ASK()

            DollarStatus = -1

            H_ST3.Focus()

        Else

            AnzChar = H_ST3.Text.Length

            If AnzChar < G_OZST3 Then

                Do Until AnzChar >= G_OZST3

                    H_ST3.Text = "0" & H_ST3.Text

                    AnzChar = AnzChar + 1

                Loop

            End If

            If AnzChar > G_OZST3 Then

                ASKText = ""

                PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST3 & "' Stellen lang sein!")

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

                Call ASK()

                DollarStatus = -1

                H_ST3.Value = ""

                H_ST3.Focus()

            Else

            End If

        End If

    End Sub

#End Region

#Region " H_ST2 "

    ''' <summary>
    ''' Highlights level 2 and shows G_OZST2 as the required digit count in the status text.
    ''' </summary>
    Private Sub H_ST2_Enter(sender As Object, e As EventArgs) Handles H_ST2.Enter

        DollarStatus = 0

        H_ST2.Appearance.ForeColor = FARBE_AKT_V

        H_ST2.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Stufe 2 [z.B. Los]: Stellenanzahl=" & G_OZST2 & " Stelle(n)")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up empties level 2 and returns to level 3. Down and Enter move on to H_ST1, the field after
    ''' level 2.
    ''' </summary>
    Private Sub H_ST2_KeyDown(sender As Object, e As KeyEventArgs) Handles H_ST2.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                H_ST2.Value = ""

                H_ST3.Focus()

            Case Keys.Down

                H_ST1.Focus()

            Case Keys.Left

            Case Keys.Right

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                H_ST1.Focus()

            Case Keys.End

        End Select

    End Sub

#End Region

End Class
