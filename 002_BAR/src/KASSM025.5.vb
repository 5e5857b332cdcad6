' Manages focus, keyboard navigation and the confirm step of a dialog in which several schemes
' (ma, tl, ge, lo) each have five level fields holding a digit count per level, plus four
' checkboxes. Enter and Leave handlers recolour the focused control and set or clear the status
' line. Each level field's Leave also calls L_RECHNEN. KeyDown handlers link the controls into one
' Up/Down chain running from the ge levels through the lo levels and the checkboxes to F8.
' F8_Click validates the four schemes in a fixed order and only then calls L_SETZE_VG and closes
' the form.
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule
Imports GL.UFModule
Partial Public Class KASSM025
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub ge_st3_Enter(sender As Object, e As System.EventArgs) Handles ge_st3.Enter
        ' Enter sets the FARBE_AKT pair and Leave restores the FARBE_ANZ pair. Every level field
        ' follows this pattern, so a new field needs both handlers.
        ge_st3.Appearance.ForeColor = FARBE_AKT_V
        ge_st3.Appearance.BackColor = FARBE_AKT_H
        ' The status text names only the level number, not the scheme, so the lo fields show the
        ' same texts as the ge fields for levels 3, 2 and 1.
        iBS_SetStatusText("Stellenanzahl der Stufe 3.")
    End Sub

    Private Sub ge_st3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ge_st3.KeyDown
        ' Up moves to the next higher level; Down and Enter move to the next lower one. The empty
        ' cases do nothing, and since e.Handled is never set, every key also keeps its default
        ' handling.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                ' Level fields are ordered top-down from 5 to 1, so Up from level 3 goes to
                ' ge_st4, the field above it in the chain.
                ge_st4.Focus()
            Case System.Windows.Forms.Keys.Down
                ge_st2.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                ge_st2.Focus()
            Case System.Windows.Forms.Keys.Tab
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Colours and status are restored before L_RECHNEN runs. Leave fires however focus moves
    ''' (arrow key, Tab or mouse), so the recalculation runs on every exit from the field, whether
    ''' or not the value changed.
    ''' </summary>
    Private Sub ge_st3_Leave(sender As Object, e As System.EventArgs) Handles ge_st3.Leave
        ge_st3.Appearance.ForeColor = FARBE_ANZ_V
        ge_st3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    ''' <summary>
    ''' The level 2 handlers mirror level 3 and differ only in their neighbours: Up goes to ge_st3,
    ''' and Down and Enter go to ge_st1.
    ''' </summary>
    Private Sub ge_st2_Enter(sender As Object, e As System.EventArgs) Handles ge_st2.Enter
        ge_st2.Appearance.ForeColor = FARBE_AKT_V
        ge_st2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 2.")
    End Sub

    Private Sub ge_st2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ge_st2.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                ge_st3.Focus()
            Case System.Windows.Forms.Keys.Down
                ge_st1.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                ge_st1.Focus()
            Case System.Windows.Forms.Keys.Tab
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub

    Private Sub ge_st2_Leave(sender As Object, e As System.EventArgs) Handles ge_st2.Leave
        ge_st2.Appearance.ForeColor = FARBE_ANZ_V
        ge_st2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Level 2 has no extra step after L_RECHNEN; only the level 1 fields change a checkbox on
        ' Leave.
        L_RECHNEN()
    End Sub

    Private Sub ge_st1_Enter(sender As Object, e As System.EventArgs) Handles ge_st1.Enter
        ge_st1.Appearance.ForeColor = FARBE_AKT_V
        ge_st1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 1.")
    End Sub

    Private Sub ge_st1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ge_st1.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                ge_st2.Focus()
            Case System.Windows.Forms.Keys.Down
                ' Down or Enter from level 1 continues into lo at level 5, and Up from lo_st5
                ' comes back here, so the fields form one chain across schemes.
                lo_st5.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                lo_st5.Focus()
            Case System.Windows.Forms.Keys.Tab
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub

    Private Sub ge_st1_Leave(sender As Object, e As System.EventArgs) Handles ge_st1.Leave
        ge_st1.Appearance.ForeColor = FARBE_ANZ_V
        ge_st1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
        ' Same rule as for lo_st1: a nonzero level 1 unchecks CB_GE, after L_RECHNEN has run.
        If ge_st1.Value > 0 Then CB_GE.Checked = False
    End Sub

    ''' <summary>
    ''' The lo scheme starts here, directly below ge level 1 in the chain. Its Enter and Leave
    ''' handlers use the same colour pairs and status texts as the ge fields.
    ''' </summary>
    Private Sub lo_st5_Enter(sender As Object, e As System.EventArgs) Handles lo_st5.Enter
        lo_st5.Appearance.ForeColor = FARBE_AKT_V
        lo_st5.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 5.")
    End Sub
    Private Sub lo_st5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lo_st5.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                ' Up from the top lo field returns to the bottom ge field rather than to another
                ' lo level.
                ge_st1.Focus()
            Case System.Windows.Forms.Keys.Down
                ' Down and Enter walk the lo levels in descending order: 5, 4, 3, 2, then 1.
                lo_st4.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                lo_st4.Focus()
            Case System.Windows.Forms.Keys.Tab
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub
    Private Sub lo_st5_Leave(sender As Object, e As System.EventArgs) Handles lo_st5.Leave
        lo_st5.Appearance.ForeColor = FARBE_ANZ_V
        lo_st5.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Leaving level 5 recalculates through L_RECHNEN like every other level, but no checkbox
        ' changes here, even when the value is nonzero.
        L_RECHNEN()
    End Sub
    Private Sub lo_st4_Enter(sender As Object, e As System.EventArgs) Handles lo_st4.Enter
        lo_st4.Appearance.ForeColor = FARBE_AKT_V
        lo_st4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 4.")
    End Sub
    Private Sub lo_st4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lo_st4.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                lo_st5.Focus()
            Case System.Windows.Forms.Keys.Down
                lo_st3.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                lo_st3.Focus()
            Case System.Windows.Forms.Keys.Tab
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub
    Private Sub lo_st4_Leave(sender As Object, e As System.EventArgs) Handles lo_st4.Leave
        lo_st4.Appearance.ForeColor = FARBE_ANZ_V
        lo_st4.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    Private Sub lo_st3_Enter(sender As Object, e As System.EventArgs) Handles lo_st3.Enter
        lo_st3.Appearance.ForeColor = FARBE_AKT_V
        lo_st3.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 3.")
    End Sub
    Private Sub lo_st3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lo_st3.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                lo_st4.Focus()
            Case System.Windows.Forms.Keys.Down
                lo_st2.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                lo_st2.Focus()
            Case System.Windows.Forms.Keys.Tab
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Levels 3 and 2 of lo follow the same Enter, KeyDown and Leave pattern; only the focus
    ''' targets and status texts differ.
    ''' </summary>
    Private Sub lo_st3_Leave(sender As Object, e As System.EventArgs) Handles lo_st3.Leave
        lo_st3.Appearance.ForeColor = FARBE_ANZ_V
        lo_st3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    Private Sub lo_st2_Enter(sender As Object, e As System.EventArgs) Handles lo_st2.Enter
        lo_st2.Appearance.ForeColor = FARBE_AKT_V
        lo_st2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stellenanzahl der Stufe 2.")
    End Sub
    Private Sub lo_st2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lo_st2.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                lo_st3.Focus()
            Case System.Windows.Forms.Keys.Down
                lo_st1.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                lo_st1.Focus()
            Case System.Windows.Forms.Keys.Tab
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub
    Private Sub lo_st2_Leave(sender As Object, e As System.EventArgs) Handles lo_st2.Leave
        lo_st2.Appearance.ForeColor = FARBE_ANZ_V
        lo_st2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
    End Sub

    Private Sub lo_st1_Enter(sender As Object, e As System.EventArgs) Handles lo_st1.Enter
        lo_st1.Appearance.ForeColor = FARBE_AKT_V
        lo_st1.Appearance.BackColor = FARBE_AKT_H
        ' The level 1 status text matches ge_st1's. The Leave handler below adds the CB_LO rule.
        iBS_SetStatusText("Stellenanzahl der Stufe 1.")
    End Sub

    Private Sub lo_st1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lo_st1.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                lo_st2.Focus()
            Case System.Windows.Forms.Keys.Down
                ' The chain leaves the level fields here and runs through CB_TL, CB_MA, CB_GE and
                ' CB_LO to F8.
                CB_TL.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                CB_TL.Focus()
            Case System.Windows.Forms.Keys.Tab
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub
    Private Sub lo_st1_Leave(sender As Object, e As System.EventArgs) Handles lo_st1.Leave
        lo_st1.Appearance.ForeColor = FARBE_ANZ_V
        lo_st1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        L_RECHNEN()
        ' A nonzero level 1 unchecks CB_LO. L_RECHNEN has already run by then, while the box still
        ' had its old state.
        If lo_st1.Value > 0 Then CB_LO.Checked = False
    End Sub

    ''' <summary>
    ''' The checkbox Enter handlers put a status line describing the effect of a checked box, then
    ''' highlight only the background with FARBE_AKT_H. Unlike the level fields, the foreground
    ''' colour is left as it is.
    ''' </summary>
    Private Sub CB_TL_Enter(sender As Object, e As System.EventArgs) Handles CB_TL.Enter
        iBS_SetStatusText("Aktiviert: Die Stammteilleistungen werden über TL Gruppen geordnet.")
        ' Refresh repaints the form at once with the new status text. The BackColor change that
        ' follows is painted on the next normal repaint.
        Me.Refresh()
        CB_TL.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_TL_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_TL.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                ' Up from CB_TL returns to lo_st1, the last level field, so the whole chain can be
                ' walked in both directions.
                lo_st1.Focus()
            Case System.Windows.Forms.Keys.Down
                CB_MA.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                CB_MA.Focus()
            ' F16 on any of the four checkboxes triggers F7's click.
            Case System.Windows.Forms.Keys.F16
                ' PerformClick raises F7's Click event as though the button had been clicked with
                ' the mouse.
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub
    Private Sub CB_TL_Leave(sender As Object, e As System.EventArgs) Handles CB_TL.Leave
        iBS_SetStatusText("")
        ' Refresh runs before the colour reset, in the same order as in the Enter handler.
        Me.Refresh()
        ' Restores the resting background, an opaque light grey (alpha 255, RGB 240/240/240),
        ' replacing FARBE_AKT_H set on Enter. All four checkboxes use this same value, so change
        ' them together.
        CB_TL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' CB_MA, CB_GE and CB_LO repeat CB_TL's Enter and Leave steps, each with its own status text.
    ''' </summary>
    Private Sub CB_MA_Enter(sender As Object, e As System.EventArgs) Handles CB_MA.Enter
        iBS_SetStatusText("Aktiviert: Der Materialstamm wird über Warengruppen geordnet.")
        Me.Refresh()
        CB_MA.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_MA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_MA.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                CB_TL.Focus()
            Case System.Windows.Forms.Keys.Down
                CB_GE.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                CB_GE.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub
    Private Sub CB_MA_Leave(sender As Object, e As System.EventArgs) Handles CB_MA.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_MA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' CB_GE is also changed from code: ge_st1_Leave unchecks it whenever ge level 1 is nonzero.
    ''' </summary>
    Private Sub CB_GE_Enter(sender As Object, e As System.EventArgs) Handles CB_GE.Enter
        iBS_SetStatusText("Aktiviert: Die Geräte werden über Gerätegruppen geordnet.")
        Me.Refresh()
        CB_GE.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_GE_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_GE.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                CB_MA.Focus()
            Case System.Windows.Forms.Keys.Down
                CB_LO.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                CB_LO.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End

        End Select
    End Sub
    Private Sub CB_GE_Leave(sender As Object, e As System.EventArgs) Handles CB_GE.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_GE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' CB_LO is also changed from code: lo_st1_Leave unchecks it whenever lo level 1 is nonzero.
    ''' </summary>
    Private Sub CB_LO_Enter(sender As Object, e As System.EventArgs) Handles CB_LO.Enter
        iBS_SetStatusText("Aktiviert: Die Lohndaten werden über Lohngruppen geordnet.")
        Me.Refresh()
        CB_LO.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_LO_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_LO.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                CB_GE.Focus()
            Case System.Windows.Forms.Keys.Down
                ' Down or Enter on the last checkbox only moves focus to F8; it does not confirm.
                F8.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                F8.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End


        End Select
    End Sub
    Private Sub CB_LO_Leave(sender As Object, e As System.EventArgs) Handles CB_LO.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_LO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Confirm handler. Each of the four schemes is read from level 5 down to level 1. A scheme
    ''' whose levels sum to zero counts as unused and passes; otherwise its level 1 must be nonzero.
    ''' The first scheme that fails shows one warning, moves focus to its level 1 field and leaves
    ''' the handler, so nothing after it runs and the dialog stays open.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As System.EventArgs) Handles F8.Click
        ' F8 flashes F8Farbe and then returns to F8_FARBE_H before any check runs. This happens on
        ' every click, including clicks that end in a warning.
        F8.BackColor = F8Farbe
        Me.Refresh()
        ' Sleep blocks the UI thread, so the Refresh just before it is what paints F8Farbe for the
        ' 200 ms. Without that Refresh only the final color would ever show.
        System.Threading.Thread.Sleep(200)
        F8.BackColor = F8_FARBE_H
        Me.Refresh()

        ' The five counters and gesamt are reused for all four schemes. Each scheme overwrites all
        ' five before gesamt is computed, so nothing carries over from the scheme checked before
        ' it.
        Dim eins As Integer = 0
        Dim zwei As Integer = 0
        Dim drei As Integer = 0
        Dim vier As Integer = 0
        Dim fuenf As Integer = 0
        Dim gesamt As Integer = 0
        ' The ma scheme is checked first, then tl, ge and lo. When several schemes fail, this
        ' order decides which warning and which focus target the user gets.
        eins = iBSInt(ma_st5.Value)
        zwei = iBSInt(ma_st4.Value)
        drei = iBSInt(ma_st3.Value)
        vier = iBSInt(ma_st2.Value)
        fuenf = iBSInt(ma_st1.Value)
        ' Only zero versus nonzero matters here. The addends are whole numbers, so the rounding
        ' leaves the sum unchanged: level 5 = 0, 4 = 2, 3 = 0, 2 = 0 and 1 = 3 gives 5.
        gesamt = CInt(Math.Round(CDec(eins + zwei + drei + vier + fuenf), 0, MidpointRounding.AwayFromZero))
        ' Empty branch: a scheme with every level at zero is accepted with no further check.
        If gesamt = 0 Then

        Else
            ' fuenf holds st1, which is level 1. The variables are named in reading order starting
            ' from st5, so eins is level 5.
            If fuenf = 0 Then
                ' Cleared first so the prompt holds only the items set below: one text line and a
                ' single OK button.
                ASKText = ""
                ' All four failure branches set the same thirteen items (T0 to T5, B0 to B5 and
                ' BI) in the same order, so a change to the warning has to be made in each branch.
                PutItemID(ASKText, "T0", "Der Maskenaufbau ist nicht plausibel!")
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
                PutItemID(ASKText, "BI", "W")

                ' ASK takes no arguments here; ASKText and DollarStatus are assigned immediately
                ' before it in every failure branch.
                DollarStatus = 0
                ' No result from ASK is read. After it returns, the handler always refocuses and
                ' exits.
                ASK()
                ' Focus lands on the level 1 field the rule requires, so the user can fill it in
                ' at once.
                ma_st1.Focus()
                ' Exit Sub skips the remaining scheme checks as well as L_SETZE_VG and Me.Close.
                Exit Sub
            End If
        End If
        ' Reached only when ma passed, either because all its levels are zero or because ma_st1 is
        ' nonzero.
        eins = iBSInt(tl_st5.Value)
        zwei = iBSInt(tl_st4.Value)
        drei = iBSInt(tl_st3.Value)
        vier = iBSInt(tl_st2.Value)
        fuenf = iBSInt(tl_st1.Value)
        gesamt = CInt(Math.Round(CDec(eins + zwei + drei + vier + fuenf), 0, MidpointRounding.AwayFromZero))
        If gesamt = 0 Then

        Else
            ' Example: tl levels 5 to 1 = 0, 0, 2, 0, 0 give gesamt 2 and fuenf 0. This branch
            ' therefore warns and focuses tl_st1, and the ge and lo checks never run.
            If fuenf = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Maskenaufbau ist nicht plausibel!")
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
                PutItemID(ASKText, "BI", "W")

                DollarStatus = 0
                ASK()
                tl_st1.Focus()
                Exit Sub
            End If
        End If
        ' Third check, the ge scheme. Example: levels 5 to 1 = 1, 0, 0, 0, 2 give gesamt 3 with
        ' fuenf 2, so the scheme passes and the lo check follows.
        eins = iBSInt(ge_st5.Value)
        zwei = iBSInt(ge_st4.Value)
        drei = iBSInt(ge_st3.Value)
        vier = iBSInt(ge_st2.Value)
        fuenf = iBSInt(ge_st1.Value)
        gesamt = CInt(Math.Round(CDec(eins + zwei + drei + vier + fuenf), 0, MidpointRounding.AwayFromZero))
        If gesamt = 0 Then

        Else
            If fuenf = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Maskenaufbau ist nicht plausibel!")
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
                PutItemID(ASKText, "BI", "W")

                DollarStatus = 0
                ASK()
                ' Moving focus to ge_st1 raises its Enter handler, so the field is highlighted and
                ' shows the level 1 status text.
                ge_st1.Focus()
                Exit Sub
            End If
        End If
        ' Last check, the lo scheme. Levels 0, 0, 0, 0, 0 give gesamt 0 and pass, even though
        ' lo_st1 is zero.
        eins = iBSInt(lo_st5.Value)
        zwei = iBSInt(lo_st4.Value)
        drei = iBSInt(lo_st3.Value)
        vier = iBSInt(lo_st2.Value)
        fuenf = iBSInt(lo_st1.Value)
        gesamt = CInt(Math.Round(CDec(eins + zwei + drei + vier + fuenf), 0, MidpointRounding.AwayFromZero))

        If gesamt = 0 Then

        Else
            If fuenf = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Maskenaufbau ist nicht plausibel!")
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
                PutItemID(ASKText, "BI", "W")

                DollarStatus = 0
                ASK()
                ' Focusing lo_st1 raises its Enter handler. Leaving the field later runs L_RECHNEN
                ' and unchecks CB_LO if the corrected value is nonzero.
                lo_st1.Focus()
                Exit Sub
            End If
        End If
        ' Reached only when all four schemes passed; the form closes right after.
        L_SETZE_VG()

        Me.Close()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As System.EventArgs) Handles tsm_ENDE.Click
        ' Closes without the level checks and without L_SETZE_VG.
        Me.Close()
    End Sub


End Class
