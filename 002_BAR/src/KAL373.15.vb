' Event handlers of the KAL373 form that move keyboard focus through a fixed chain of input fields
' and check boxes, highlight the control that has focus, and normalise what was typed when it is
' left. The level fields ST4_BIS down to ST1_BIS and POS_BIS take their maximum length from the
' shared values G_OZST4 to G_OZST1 and G_OZPOS on entry, and are left-padded with zeros to that
' length on leave. A level whose length value is 0 is passed over by moving focus on to the next
' one. The text and sheet fields call L_SCHALTEN first on entry, and every control shows a hint
' through iBS_SetStatusText while it has focus. The check boxes CB_SOLL_LV/CB_SOLL_VA and
' CB_IST_MAS/CB_IST_SFA are handled as pairs, and CB_MIT_PE copies its state into the MARK column
' of the UPANZ grid.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports GLEXT = GL.GLModule
Imports GL.GLModule
Imports combit.ListLabel27

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Events"
#Region "ST4_BIS"
    ''' <summary>
    ''' Entering ST4_BIS either gives the field the highlight colours and length limit or, when it
    ''' has no length, hands focus straight on. Highlight and hint are undone again in
    ''' ST4_BIS_Leave.
    ''' </summary>
    Private Sub ST4_BIS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST4_BIS.Enter

        ' L_SCHALTEN runs before the length test, so it is called even when the field is skipped
        ' at once.
        L_SCHALTEN()

        ' A zero G_OZST4 passes focus to ST3_BIS, whose Enter handler makes the same test. A run
        ' of zero-length levels is therefore skipped down to POS_BIS. The skip always goes
        ' downward: pressing Up from ST3_BIS into a zero-length ST4_BIS lands back on ST3_BIS.
        If G_OZST4 = 0 Then
            ST3_BIS.Focus()

        Else
            iBS_SetStatusText("Positionsnummer")

            ST4_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST4_BIS.Appearance.BackColor = FARBE_AKT_H
            ' MaxLength is set again on every entry, so a changed G_OZST4 takes effect the next
            ' time the field is entered.
            ST4_BIS.MaxLength = G_OZST4
        End If

    End Sub
    ''' <summary>
    ''' Up and Down step to the neighbouring level field, and Enter moves on like Down. The arrow,
    ''' page and Home/End cases are listed but empty. Because e.Handled is never set, the control
    ''' still processes every key itself.
    ''' </summary>
    Private Sub ST4_BIS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST4_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                ST5_BIS.Focus()

            Case Keys.Down ' Pfeil nach unten
                ST3_BIS.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter ' entspricht Return

                ST3_BIS.Focus()

            Case Keys.F16

                ' F16 is forwarded as a simulated click on the F7 button, so it runs whatever F7
                ' does without leaving the field.
                F7.PerformClick()


        End Select

    End Sub
    ''' <summary>
    ''' Restores the display colours FARBE_ANZ_V/FARBE_ANZ_H and pads the entry to the level length.
    ''' </summary>
    Private Sub ST4_BIS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST4_BIS.Leave

        iBS_SetStatusText("")

        ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST4_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' An empty value stays empty; only text that was entered is padded.
        If ST4_BIS.Value <> "" Then

            ' Zeros are prepended one at a time until the text reaches G_OZST4 characters. With
            ' G_OZST4 = 3, "7" becomes "07" and then "007". Text that is already that long or
            ' longer is left as it is, and with G_OZST4 = 0 the loop never runs.
            Do Until ST4_BIS.TextLength >= G_OZST4

                ' The & operator joins the number 0 as the text "0" in front of the value; it does
                ' not add numerically.
                ST4_BIS.Value = 0 & ST4_BIS.Value

            Loop

        End If

    End Sub
#End Region

#Region "ST3_BIS"
    ''' <summary>
    ''' Same pattern as ST4_BIS one level lower, using G_OZST3 for the skip test and the length
    ''' limit.
    ''' </summary>
    Private Sub ST3_BIS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST3_BIS.Enter

        L_SCHALTEN()

        If G_OZST3 = 0 Then
            ' A zero G_OZST3 passes focus on to ST2_BIS.
            ST2_BIS.Focus()

        Else
            iBS_SetStatusText("Positionsnummer")

            ST3_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST3_BIS.Appearance.BackColor = FARBE_AKT_H
            ST3_BIS.MaxLength = G_OZST3
        End If


    End Sub
    ''' <summary>
    ''' Up returns to ST4_BIS (which may bounce straight back here if G_OZST4 is 0). Down and Enter
    ''' continue to ST2_BIS.
    ''' </summary>
    Private Sub ST3_BIS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST3_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                ST4_BIS.Focus()

            Case Keys.Down ' Pfeil nach unten
                ST2_BIS.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter ' entspricht Return

                ST2_BIS.Focus()

            Case Keys.F16

                F7.PerformClick()


        End Select

    End Sub
    ''' <summary>
    ''' Pads a non-empty ST3_BIS value with leading zeros to G_OZST3 characters, for example "12"
    ''' with G_OZST3 = 4 becomes "0012".
    ''' </summary>
    Private Sub ST3_BIS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST3_BIS.Leave

        iBS_SetStatusText("")

        ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST3_BIS.Appearance.BackColor = FARBE_ANZ_H

        If ST3_BIS.Value <> "" Then

            Do Until ST3_BIS.TextLength >= G_OZST3

                ST3_BIS.Value = 0 & ST3_BIS.Value

            Loop

        End If


    End Sub
#End Region

#Region "ST2_BIS"
    ''' <summary>
    ''' Third level of the chain, driven by G_OZST2 in the same way as the levels above it.
    ''' </summary>
    Private Sub ST2_BIS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST2_BIS.Enter

        L_SCHALTEN()

        If G_OZST2 = 0 Then
            ' A zero G_OZST2 passes focus on to ST1_BIS.
            ST1_BIS.Focus()

        Else
            iBS_SetStatusText("Positionsnummer")

            ST2_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST2_BIS.Appearance.BackColor = FARBE_AKT_H
            ST2_BIS.MaxLength = G_OZST2
        End If


    End Sub
    ''' <summary>
    ''' Up goes to ST3_BIS, while Down and Enter go to ST1_BIS. F16 clicks F7.
    ''' </summary>
    Private Sub ST2_BIS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST2_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                ST3_BIS.Focus()

            Case Keys.Down ' Pfeil nach unten
                ST1_BIS.Focus()


            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter ' entspricht Return

                ST1_BIS.Focus()

            Case Keys.F16

                F7.PerformClick()


        End Select

    End Sub
    ''' <summary>
    ''' Pads a non-empty ST2_BIS value with zeros to G_OZST2 characters.
    ''' </summary>
    Private Sub ST2_BIS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST2_BIS.Leave

        iBS_SetStatusText("")

        ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST2_BIS.Appearance.BackColor = FARBE_ANZ_H

        If ST2_BIS.Value <> "" Then

            Do Until ST2_BIS.TextLength >= G_OZST2

                ST2_BIS.Value = 0 & ST2_BIS.Value

            Loop

        End If


    End Sub
#End Region

#Region "ST1_BIS"
    ''' <summary>
    ''' Last level field, which is skipped when G_OZST1 is 0.
    ''' </summary>
    Private Sub ST1_BIS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST1_BIS.Enter

        L_SCHALTEN()

        If G_OZST1 = 0 Then

            ' POS_BIS has no zero-length test, so this is where any chain of skipped levels always
            ' stops.
            POS_BIS.Focus()

        Else
            iBS_SetStatusText("Positionsnummer")

            ST1_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST1_BIS.Appearance.BackColor = FARBE_AKT_H
            ST1_BIS.MaxLength = G_OZST1
        End If


    End Sub
    ''' <summary>
    ''' Up goes to ST2_BIS, while Down and Enter lead to POS_BIS.
    ''' </summary>
    Private Sub ST1_BIS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST1_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                ST2_BIS.Focus()

            Case Keys.Down ' Pfeil nach unten
                POS_BIS.Focus()


            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter ' entspricht Return

                POS_BIS.Focus()

            Case Keys.F16

                F7.PerformClick()


        End Select

    End Sub
    ''' <summary>
    ''' Pads a non-empty ST1_BIS value with zeros to G_OZST1 characters.
    ''' </summary>
    Private Sub ST1_BIS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ST1_BIS.Leave

        iBS_SetStatusText("")

        ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST1_BIS.Appearance.BackColor = FARBE_ANZ_H

        If ST1_BIS.Value <> "" Then

            Do Until ST1_BIS.TextLength >= G_OZST1

                ST1_BIS.Value = 0 & ST1_BIS.Value

            Loop

        End If


    End Sub
#End Region

#Region "POS_BIS"
    ''' <summary>
    ''' Unlike the level fields, POS_BIS always accepts focus, and its length limit comes from
    ''' G_OZPOS.
    ''' </summary>
    Private Sub POS_BIS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles POS_BIS.Enter

        L_SCHALTEN()

        iBS_SetStatusText("Positionsnummer")

        POS_BIS.Appearance.ForeColor = FARBE_AKT_V
        POS_BIS.Appearance.BackColor = FARBE_AKT_H
        POS_BIS.MaxLength = G_OZPOS

    End Sub
    ''' <summary>
    ''' Up leaves the ST levels and goes to POS_VON, while Down and Enter go to IND_BIS. The F16
    ''' case is empty here, so F16 does not reach F7 from this field.
    ''' </summary>
    Private Sub POS_BIS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles POS_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                POS_VON.Focus()

            Case Keys.Down ' Pfeil nach unten
                IND_BIS.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter ' entspricht Return

                IND_BIS.Focus()

            Case Keys.F16

        End Select

    End Sub
    ''' <summary>
    ''' Pads a non-empty position with zeros to G_OZPOS characters. For example, G_OZPOS = 4 turns
    ''' "15" into "0015".
    ''' </summary>
    Private Sub POS_BIS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles POS_BIS.Leave

        iBS_SetStatusText("")

        POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        POS_BIS.Appearance.BackColor = FARBE_ANZ_H

        If POS_BIS.Value <> "" Then

            Do Until POS_BIS.TextLength >= G_OZPOS

                POS_BIS.Value = 0 & POS_BIS.Value

            Loop

        End If

    End Sub
#End Region

#Region "IND_BIS"
    ''' <summary>
    ''' The index field is limited to G_OZIND characters and has no skip test.
    ''' </summary>
    Private Sub IND_BIS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IND_BIS.Enter

        L_SCHALTEN()

        iBS_SetStatusText("Index")

        IND_BIS.Appearance.ForeColor = FARBE_AKT_V
        IND_BIS.Appearance.BackColor = FARBE_AKT_H
        IND_BIS.MaxLength = G_OZIND

    End Sub
    ''' <summary>
    ''' Up goes to POS_BIS, while Down and Enter go to H_BLVON. F16 clicks F7.
    ''' </summary>
    Private Sub IND_BIS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IND_BIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                POS_BIS.Focus()

            Case Keys.Down ' Pfeil nach unten
                H_BLVON.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter ' entspricht Return

                H_BLVON.Focus()

            Case Keys.F16

                F7.PerformClick()


        End Select

    End Sub
    ''' <summary>
    ''' Only colours and hint are reset; unlike the position fields, the index is not zero-padded.
    ''' </summary>
    Private Sub IND_BIS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IND_BIS.Leave

        iBS_SetStatusText("")

        IND_BIS.Appearance.ForeColor = FARBE_ANZ_V
        IND_BIS.Appearance.BackColor = FARBE_ANZ_H

    End Sub
#End Region

#Region "H_BLVON"
    ''' <summary>
    ''' H_BLVON and H_BLBIS take their colours through ForeColor/BackColor directly instead of an
    ''' Appearance object, but use the same FARBE_AKT pair.
    ''' </summary>
    Private Sub H_BLVON_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_BLVON.Enter

        L_SCHALTEN()

        H_BLVON.ForeColor = FARBE_AKT_V
        H_BLVON.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Die Mengen werden ab diesem Aufmaßblatt/Abrechnungseinheit berücksichtigt.")

    End Sub
    ''' <summary>
    ''' Up returns to POS_BIS rather than IND_BIS, and Down and Enter go to H_BLBIS. The F16 case is
    ''' empty.
    ''' </summary>
    Private Sub H_BLVON_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_BLVON.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                POS_BIS.Focus()

            Case Keys.Down ' Pfeil nach unten
                H_BLBIS.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter ' entspricht Return

                H_BLBIS.Focus()

            Case Keys.F16

        End Select

    End Sub
    ''' <summary>
    ''' Resets the colours to the FARBE_ANZ pair and clears the hint.
    ''' </summary>
    Private Sub H_BLVON_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_BLVON.Leave

        H_BLVON.ForeColor = FARBE_ANZ_V
        H_BLVON.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

    End Sub
#End Region

#Region "H_BLBIS"
    Private Sub H_BLBIS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_BLBIS.Enter

        L_SCHALTEN()

        H_BLBIS.ForeColor = FARBE_AKT_V
        H_BLBIS.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Die Mengen werden bis zu diesem Aufmaßblatt/Abrechnungseinheit berücksichtigt.")


    End Sub
    ''' <summary>
    ''' Down and Enter lead into the check boxes, starting at CB_SOLL_LV. Up goes back to H_BLVON.
    ''' </summary>
    Private Sub H_BLBIS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_BLBIS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                H_BLVON.Focus()

            Case Keys.Down ' Pfeil nach unten
                CB_SOLL_LV.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter ' entspricht Return

                CB_SOLL_LV.Focus()

            Case Keys.F16

        End Select

    End Sub
    Private Sub H_BLBIS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_BLBIS.Leave

        H_BLBIS.ForeColor = FARBE_ANZ_V
        H_BLBIS.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

    End Sub
#End Region

#Region "CB_SOLL_LV"
    ''' <summary>
    ''' For a standard auto-check box, Checked already holds the toggled state when Click is raised.
    ''' A click that unchecked CB_SOLL_LV is undone by checking it again, and a click that checked
    ''' it clears CB_SOLL_VA. Setting Checked in code does not raise Click on the partner box, so
    ''' the two handlers never call each other. Example: LV checked and VA clear, and the user
    ''' clicks LV; it toggles off, is set back on, and VA stays clear.
    ''' </summary>
    Private Sub CB_SOLL_LV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SOLL_LV.Click

        If CB_SOLL_LV.Checked = False Then
            CB_SOLL_LV.Checked = True
        Else
            CB_SOLL_VA.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' The check boxes do not call L_SCHALTEN. The form is repainted with Refresh before the box
    ''' gets the highlight back colour FARBE_AKT_H.
    ''' </summary>
    Private Sub CB_SOLL_LV_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SOLL_LV.Enter

        iBS_SetStatusText("Aktiviert: Als Sollmenge wird die LV Menge der Positionen genommen.")

        Refresh()

        CB_SOLL_LV.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up returns to H_BLBIS, while Down and Enter go to CB_SOLL_VA. F16 has no case in the check
    ''' box handlers.
    ''' </summary>
    Private Sub CB_SOLL_LV_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_SOLL_LV.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                H_BLBIS.Focus()

            Case Keys.Down ' Pfeil nach unten
                CB_SOLL_VA.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.Enter ' entspricht Return

                CB_SOLL_VA.Focus()

            Case Keys.End



        End Select

    End Sub
    Private Sub CB_SOLL_LV_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SOLL_LV.Leave

        iBS_SetStatusText("")

        Refresh()

        ' The box returns to a fixed opaque light grey (ARGB 255, 240, 240, 240), not to the
        ' FARBE_ANZ_H used by the text fields.
        CB_SOLL_LV.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "CB_SOLL_VA"
    ''' <summary>
    ''' Mirror of CB_SOLL_LV_Click. A click that clears CB_SOLL_VA re-checks it, and a click that
    ''' checks it clears CB_SOLL_LV. Starting from at most one checked box, the pair ends every
    ''' click with exactly one checked; if both start checked, a click only re-checks the clicked
    ''' box.
    ''' </summary>
    Private Sub CB_SOLL_VA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SOLL_VA.Click

        If CB_SOLL_VA.Checked = False Then
            CB_SOLL_VA.Checked = True
        Else
            CB_SOLL_LV.Checked = False
        End If

    End Sub
    Private Sub CB_SOLL_VA_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SOLL_VA.Enter

        iBS_SetStatusText("Aktiviert: Als Sollmenge wird die VA Menge der Positionen genommen..")

        Refresh()

        CB_SOLL_VA.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down and Enter move to CB_IST_MAS, and Up goes to H_BLBIS.
    ''' </summary>
    Private Sub CB_SOLL_VA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_SOLL_VA.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                H_BLBIS.Focus()

            Case Keys.Down ' Pfeil nach unten
                CB_IST_MAS.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.Enter ' entspricht Return

                CB_IST_MAS.Focus()

            Case Keys.End


        End Select

    End Sub
    Private Sub CB_SOLL_VA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SOLL_VA.Leave

        iBS_SetStatusText("")

        Refresh()

        ' Resets to the same fixed grey as the other check boxes.
        CB_SOLL_VA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


#End Region

#Region "CB_IST_MAS"
    ''' <summary>
    ''' Same one-of-two rule for the Ist pair: a click can never leave CB_IST_MAS unchecked, and
    ''' checking it clears CB_IST_SFA.
    ''' </summary>
    Private Sub CB_IST_MAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_IST_MAS.Click

        If CB_IST_MAS.Checked = False Then
            CB_IST_MAS.Checked = True
        Else
            CB_IST_SFA.Checked = False
        End If

    End Sub
    Private Sub CB_IST_MAS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_IST_MAS.Enter

        iBS_SetStatusText("Aktiviert: Als Istmenge wird die Mengenermittlung genommen..")

        Refresh()

        CB_IST_MAS.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up goes to H_BLBIS, while Down and Enter go to CB_IST_SFA.
    ''' </summary>
    Private Sub CB_IST_MAS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_IST_MAS.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                H_BLBIS.Focus()

            Case Keys.Down ' Pfeil nach unten
                CB_IST_SFA.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.Enter ' entspricht Return

                CB_IST_SFA.Focus()

            Case Keys.End



        End Select

    End Sub
    Private Sub CB_IST_MAS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_IST_MAS.Leave

        iBS_SetStatusText("")

        Refresh()

        CB_IST_MAS.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "CB_IST_SFA"
    ''' <summary>
    ''' Partner of CB_IST_MAS_Click: the box re-checks itself if a click cleared it, otherwise it
    ''' clears CB_IST_MAS.
    ''' </summary>
    Private Sub CB_IST_SFA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_IST_SFA.Click

        If CB_IST_SFA.Checked = False Then
            CB_IST_SFA.Checked = True
        Else
            CB_IST_MAS.Checked = False
        End If

    End Sub
    Private Sub CB_IST_SFA_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_IST_SFA.Enter

        iBS_SetStatusText("Aktiviert: Als Istmenge wird die Schnellfaktura genommen.")

        Refresh()

        CB_IST_SFA.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up returns to CB_IST_MAS, while Down and Enter continue to CB_MIT_PE.
    ''' </summary>
    Private Sub CB_IST_SFA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_IST_SFA.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                CB_IST_MAS.Focus()

            Case Keys.Down ' Pfeil nach unten
                CB_MIT_PE.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.Enter ' entspricht Return

                CB_MIT_PE.Focus()

            Case Keys.End

        End Select

    End Sub
    Private Sub CB_IST_SFA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_IST_SFA.Leave

        iBS_SetStatusText("")

        Refresh()

        CB_IST_SFA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "CB_MIT_PE"
    ''' <summary>
    ''' Highlights CB_MIT_PE after a repaint and shows what checking it does.
    ''' </summary>
    Private Sub CB_MIT_PE_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_MIT_PE.Enter

        iBS_SetStatusText("Aktiviert: Ausgabe jeder (Unterprojekt)position. Deaktiviert: Es wird je Position nur eine Druckzeile ausgegeben.")

        Refresh()

        CB_MIT_PE.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up goes to CB_IST_SFA, while Down and Enter go to CB_SOL.
    ''' </summary>
    Private Sub CB_MIT_PE_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_MIT_PE.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                CB_IST_SFA.Focus()

            Case Keys.Down ' Pfeil nach unten
                CB_SOL.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.Enter ' entspricht Return

                CB_SOL.Focus()

            Case Keys.End

        End Select

    End Sub
    Private Sub CB_MIT_PE_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_MIT_PE.Leave

        iBS_SetStatusText("")

        Refresh()

        CB_MIT_PE.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


    ''' <summary>
    ''' Copies the new checked state into the MARK cell of every UPANZ row whose trimmed NUMMER
    ''' differs from PROJEKT_NR. A row matching PROJEKT_NR keeps its MARK as it was. Example: with
    ''' rows "100", "100-1 " and "100-2", PROJEKT_NR "100" and the box just checked, the second and
    ''' third rows get True and the first is untouched.
    ''' </summary>
    Private Sub CB_MIT_PE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_MIT_PE.Click


        If UPANZ.Rows.Count > 0 Then
            For i = 0 To UPANZ.Rows.Count - 1

                Try
                    ' Only NUMMER is trimmed before the comparison; PROJEKT_NR is compared as it
                    ' stands.
                    If iBSStr(UPANZ.Rows(i).Cells("NUMMER").Value).Trim <> PROJEKT_NR Then

                        If CB_MIT_PE.Checked = True Then
                            UPANZ.Rows(i).Cells("MARK").Value = True
                        Else

                            UPANZ.Rows(i).Cells("MARK").Value = False

                        End If

                    End If

                Catch ex As Exception

                    ' Any exception ends the loop without a message. Rows already processed keep
                    ' their new MARK, and the remaining rows stay unchanged.
                    Exit For

                End Try

            Next
        End If

    End Sub

#End Region

#Region "CB_NUR_VOB"
    ''' <summary>
    ''' Highlights CB_NUR_VOB and explains the filter in the status line.
    ''' </summary>
    Private Sub CB_NUR_VOB_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_NUR_VOB.Enter

        iBS_SetStatusText("Aktiviert: Es werden nur diejenigen Positionen ausgegeben, deren abgerechnete Mengen im VOB Bereich (+10%/-10%) Über/Unterschreitung liegen")

        Refresh()

        CB_NUR_VOB.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down goes to CB_PDF but Enter goes to MIME, so the two keys leave this box in different
    ''' directions. Up returns to CB_IST_MAS.
    ''' </summary>
    Private Sub CB_NUR_VOB_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_NUR_VOB.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                CB_IST_MAS.Focus()

            Case Keys.Down ' Pfeil nach unten
                CB_PDF.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.Enter ' entspricht Return

                MIME.Focus()

            Case Keys.End

        End Select

    End Sub
    Private Sub CB_NUR_VOB_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_NUR_VOB.Leave

        iBS_SetStatusText("")

        Refresh()

        ' Resets to the fixed grey used by all check boxes here.
        CB_NUR_VOB.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "MIME"
    ''' <summary>
    ''' MIME makes no L_SCHALTEN call and sets no MaxLength; only the colours and the hint change.
    ''' </summary>
    Private Sub MIME_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIME.Enter

        iBS_SetStatusText("Prozenteingabe für die Mindermengen.")

        MIME.Appearance.ForeColor = FARBE_AKT_V

        MIME.Appearance.BackColor = FARBE_AKT_H


    End Sub
    ''' <summary>
    ''' Up goes to CB_NUR_VOB, while Down and Enter go to MEME. F16 clicks F7.
    ''' </summary>
    Private Sub MIME_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MIME.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                CB_NUR_VOB.Focus()

            Case Keys.Down ' Pfeil nach unten
                MEME.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter ' entspricht Return

                MEME.Focus()

            Case Keys.F16
                F7.PerformClick()


        End Select

    End Sub
    Private Sub MIME_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MIME.Leave

        iBS_SetStatusText("")

        MIME.Appearance.ForeColor = FARBE_ANZ_V
        MIME.Appearance.BackColor = FARBE_ANZ_H

        ' The entry is converted with iBSDec and written back with two decimals and at least one
        ' integer digit, using the current culture's decimal separator. For example, 7.5 becomes
        ' "7.50" and .5 becomes "0.50".
        MIME.Value = CStr(iBSDec(MIME.Value).ToString("#0.00"))


    End Sub
#End Region

#Region "MEME"

    ''' <summary>
    ''' Highlights MEME with the same colour pair and hint pattern as MIME.
    ''' </summary>
    Private Sub MEME_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEME.Enter

        iBS_SetStatusText("Prozenteingabe für die Mehrmengen.")

        MEME.Appearance.ForeColor = FARBE_AKT_V

        MEME.Appearance.BackColor = FARBE_AKT_H

    End Sub
    ''' <summary>
    ''' Up goes to CB_NUR_VOB, not MIME, while Down and Enter move to CB_MIT_NA. F16 clicks F7.
    ''' </summary>
    Private Sub MEME_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MEME.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' Pfeil nach oben
                CB_NUR_VOB.Focus()

            Case Keys.Down ' Pfeil nach unten
                CB_MIT_NA.Focus()

            Case Keys.Right ' Pfeil nach rechts

            Case Keys.Left ' Pfeil nach links

            Case Keys.PageDown ' Bild runter

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter ' entspricht Return

                CB_MIT_NA.Focus()

            Case Keys.F16

                F7.PerformClick()


        End Select

    End Sub

#End Region



#End Region
End Class
