' Click handlers for the form's option menu items, each of which reads the Checked state of the
' item that raised it and applies that state to form controls or to a form-level field. The WIF
' items switch a field's background between WIFFarbe and FARBE_ANZ_H. The AUS items hide or show a
' field together with its label and, where there is one, its button. The ADR_IDENT item slides
' three fields aside to reveal companion fields. Other items keep a setting in SCHRIST, RTF_AKTIV
' or TonProgrammEnde, and the program-end sound items act as a single-choice group. Most handlers
' then reopen the chain of drop-downs that leads to their item, so the menu stays open for further
' clicks.
Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The stored style and the caption font are set to opposites: when the item is checked,
    ''' SCHRIST becomes "Bold" while the item's own caption is drawn Regular, and the reverse
    ''' happens when it is unchecked.
    ''' </summary>
    Private Sub tsm_SCHRIST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.Click
        If tsm_SCHRIST.Checked = True Then
            SCHRIST = "Bold"
            tsm_SCHRIST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
            ' Keeps tsm_SCHRIST1 at the same Checked state as this item. The guard means the
            ' assignment only happens when the two differ.
            If tsm_SCHRIST1.Checked = False Then tsm_SCHRIST1.Checked = True
        Else
            SCHRIST = "Regular"
            tsm_SCHRIST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            If tsm_SCHRIST1.Checked = True Then tsm_SCHRIST1.Checked = False
        End If

        ' L_SCHRIST runs after SCHRIST has been assigned in both branches, so it sees the new
        ' value. Moving the call above the If would hand it the previous style.
        L_SCHRIST()
        ' Clicking an item closes the menu. Reopening PROGRAMME, then EIN, then KADFA900, parent
        ' before child, rebuilds the path down to this item so the user stays at the same place.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
    End Sub

    ''' <summary>
    ''' RTF_AKTIV ends up True after every click, whatever the Checked state. With Checked False and
    ''' the flag True, the handler exits with the flag unchanged. With Checked False and the flag
    ''' False, the Else branch sets it. With Checked True, the flag is either already True or is set
    ''' to True.
    ''' </summary>
    Private Sub tsm_RTF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_RTF.Click
        ' The Options drop-down is reopened before the flag test, so it reappears even when the
        ' Exit Sub path is taken.
        tsm_OPTIONEN.ShowDropDown()
        If tsm_RTF.Checked = False And RTF_AKTIV = True Then
            Exit Sub
        Else
            If RTF_AKTIV = False Then
                RTF_AKTIV = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each WIF handler pairs one menu item with one field. Checked paints the field's
    ''' Appearance.BackColor with WIFFarbe, and unchecked puts back FARBE_ANZ_H. The colour is
    ''' applied only at the moment of the click.
    ''' </summary>
    Private Sub tsm_WIF_STA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_STA.Click
        If tsm_WIF_STA.Checked = True Then
            DD_STATUS.Appearance.BackColor = WIFFarbe
        Else
            DD_STATUS.Appearance.BackColor = FARBE_ANZ_H
        End If
        ' Reopens Options and then its WIF submenu, parent first, so several fields can be marked
        ' in one visit to the menu.
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()

    End Sub

    ''' <summary>
    ''' KUERZEL is also shown and hidden by tsm_AUS_KUE. Colour and visibility are set
    ''' independently, so a hidden field keeps whatever colour it had.
    ''' </summary>
    Private Sub tsm_WIF_KUE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_KUE.Click
        If tsm_WIF_KUE.Checked = True Then
            KUERZEL.Appearance.BackColor = WIFFarbe
        Else
            KUERZEL.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_UPR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_UPR.Click
        If tsm_WIF_UPR.Checked = True Then
            UPROVON.Appearance.BackColor = WIFFarbe
        Else
            UPROVON.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' BAUHERR and PLANUNG are also the fields that tsm_ADR_IDENT_Click shifts and narrows. Here
    ''' only their colour changes.
    ''' </summary>
    Private Sub tsm_WIF_BAU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_BAU.Click
        If tsm_WIF_BAU.Checked = True Then
            BAUHERR.Appearance.BackColor = WIFFarbe
        Else
            BAUHERR.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_PLA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_PLA.Click
        If tsm_WIF_PLA.Checked = True Then
            PLANUNG.Appearance.BackColor = WIFFarbe
        Else
            PLANUNG.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The item targets H_BIETER, the field that the address animation narrows, not the BIETER
    ''' companion field.
    ''' </summary>
    Private Sub tsm_WIF_BIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_BIE.Click
        If tsm_WIF_BIE.Checked = True Then
            H_BIETER.Appearance.BackColor = WIFFarbe
        Else
            H_BIETER.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_KAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_KAL.Click
        If tsm_WIF_KAL.Checked = True Then
            KALKULATOR.Appearance.BackColor = WIFFarbe
        Else
            KALKULATOR.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_BLE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_BLE.Click
        If tsm_WIF_BLE.Checked = True Then
            BAULEITER.Appearance.BackColor = WIFFarbe
        Else
            BAULEITER.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_SUB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_SUB.Click
        If tsm_WIF_SUB.Checked = True Then
            SUBMISSION.Appearance.BackColor = WIFFarbe
        Else
            SUBMISSION.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_REF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_REF.Click
        If tsm_WIF_REF.Checked = True Then
            REFERENZ.Appearance.BackColor = WIFFarbe
        Else
            REFERENZ.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_GRU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_GRU.Click
        If tsm_WIF_GRU.Checked = True Then
            GRUPPE.Appearance.BackColor = WIFFarbe
        Else
            GRUPPE.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The five text items TE1 to TE5 map in order onto AD_TEXT1 to AD_TEXT5. The same numbering
    ''' holds for TE2 to TE5 below.
    ''' </summary>
    Private Sub tsm_WIF_TE1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_TE1.Click
        If tsm_WIF_TE1.Checked = True Then
            AD_TEXT1.Appearance.BackColor = WIFFarbe
        Else
            AD_TEXT1.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_TE2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_TE2.Click
        If tsm_WIF_TE2.Checked = True Then
            AD_TEXT2.Appearance.BackColor = WIFFarbe
        Else
            AD_TEXT2.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_TE3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_TE3.Click
        If tsm_WIF_TE3.Checked = True Then
            AD_TEXT3.Appearance.BackColor = WIFFarbe
        Else
            AD_TEXT3.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_TE4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_TE4.Click
        If tsm_WIF_TE4.Checked = True Then
            AD_TEXT4.Appearance.BackColor = WIFFarbe
        Else
            AD_TEXT4.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_TE5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_TE5.Click
        If tsm_WIF_TE5.Checked = True Then
            AD_TEXT5.Appearance.BackColor = WIFFarbe
        Else
            AD_TEXT5.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' BRIEFBOGEN is coloured alone. Its button B_BRIEFBOGEN is left untouched, unlike in the AUS
    ''' handler.
    ''' </summary>
    Private Sub tsm_WIF_BBO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_BBO.Click
        If tsm_WIF_BBO.Checked = True Then
            BRIEFBOGEN.Appearance.BackColor = WIFFarbe
        Else
            BRIEFBOGEN.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The BAK item colours H_BAUAKTE.
    ''' </summary>
    Private Sub tsm_WIF_BAK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_BAK.Click
        If tsm_WIF_BAK.Checked = True Then
            H_BAUAKTE.Appearance.BackColor = WIFFarbe
        Else
            H_BAUAKTE.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_ART_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_ART.Click
        If tsm_WIF_ART.Checked = True Then
            DD_ART.Appearance.BackColor = WIFFarbe
        Else
            DD_ART.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' This is the last WIF handler. ART and UST act on DD_ART and DD_UST in the same way as the
    ''' fields above.
    ''' </summary>
    Private Sub tsm_WIF_UST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WIF_UST.Click
        If tsm_WIF_UST.Checked = True Then
            DD_UST.Appearance.BackColor = WIFFarbe
        Else
            DD_UST.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' In the AUS handlers the logic is reversed: checked hides the field. The field and its label
    ''' are set together in both branches, so they stay in step.
    ''' </summary>
    Private Sub tsm_AUS_KUE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_KUE.Click
        If tsm_AUS_KUE.Checked = True Then
            KUERZEL.Visible = False
            LB_KUERZEL.Visible = False
        Else
            KUERZEL.Visible = True
            LB_KUERZEL.Visible = True
        End If
        ' Reopens Options and then its AUS submenu, so the next field can be hidden without
        ' navigating again.
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_UPR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_UPR.Click
        If tsm_AUS_UPR.Checked = True Then
            UPROVON.Visible = False
            LB_UPROVON.Visible = False
        Else
            UPROVON.Visible = True
            LB_UPROVON.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_KAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_KAL.Click
        If tsm_AUS_KAL.Checked = True Then
            KALKULATOR.Visible = False
            LB_KALKULATOR.Visible = False
        Else
            KALKULATOR.Visible = True
            LB_KALKULATOR.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_BLE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_BLE.Click
        If tsm_AUS_BLE.Checked = True Then
            BAULEITER.Visible = False
            LB_BAULEITER.Visible = False
        Else
            BAULEITER.Visible = True
            LB_BAULEITER.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_SUB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_SUB.Click
        If tsm_AUS_SUB.Checked = True Then
            SUBMISSION.Visible = False
            LB_SUBMISSION.Visible = False
        Else
            SUBMISSION.Visible = True
            LB_SUBMISSION.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    ''' <summary>
    ''' UHRZEIT has no label partner, so only this one control is toggled.
    ''' </summary>
    Private Sub tsm_AUS_UHR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_UHR.Click
        If tsm_AUS_UHR.Checked = True Then
            UHRZEIT.Visible = False
        Else
            UHRZEIT.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_REF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_REF.Click
        If tsm_AUS_REF.Checked = True Then
            REFERENZ.Visible = False
            LB_REFERENZ.Visible = False
        Else
            REFERENZ.Visible = True
            LB_REFERENZ.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    ''' <summary>
    ''' GRUPPE has a button B_GRUPPE in addition to its label, and all three controls are hidden and
    ''' shown together.
    ''' </summary>
    Private Sub tsm_AUS_GRU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_GRU.Click
        If tsm_AUS_GRU.Checked = True Then
            GRUPPE.Visible = False
            LB_GRUPPE.Visible = False
            B_GRUPPE.Visible = False
        Else
            GRUPPE.Visible = True
            LB_GRUPPE.Visible = True
            B_GRUPPE.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_ART_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_ART.Click
        If tsm_AUS_ART.Checked = True Then
            DD_ART.Visible = False
            LB_ART.Visible = False
        Else
            DD_ART.Visible = True
            LB_ART.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_OZM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_OZM.Click
        If tsm_AUS_OZM.Checked = True Then
            OZ_MASKE.Visible = False
            LB_OZ_MASKE.Visible = False
        Else
            OZ_MASKE.Visible = True
            LB_OZ_MASKE.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Each TE item hides AD_TEXTn together with the LB_Zusatztext_n label of the same number, from
    ''' 1 through 5.
    ''' </summary>
    Private Sub tsm_AUS_TE1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_TE1.Click
        If tsm_AUS_TE1.Checked = True Then
            AD_TEXT1.Visible = False
            LB_Zusatztext_1.Visible = False
        Else
            AD_TEXT1.Visible = True
            LB_Zusatztext_1.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_TE2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_TE2.Click
        If tsm_AUS_TE2.Checked = True Then
            AD_TEXT2.Visible = False
            LB_Zusatztext_2.Visible = False
        Else
            AD_TEXT2.Visible = True
            LB_Zusatztext_2.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_TE3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_TE3.Click
        If tsm_AUS_TE3.Checked = True Then
            AD_TEXT3.Visible = False
            LB_Zusatztext_3.Visible = False
        Else
            AD_TEXT3.Visible = True
            LB_Zusatztext_3.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_TE4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_TE4.Click
        If tsm_AUS_TE4.Checked = True Then
            AD_TEXT4.Visible = False
            LB_Zusatztext_4.Visible = False
        Else
            AD_TEXT4.Visible = True
            LB_Zusatztext_4.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_TE5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_TE5.Click
        If tsm_AUS_TE5.Checked = True Then
            AD_TEXT5.Visible = False
            LB_Zusatztext_5.Visible = False
        Else
            AD_TEXT5.Visible = True
            LB_Zusatztext_5.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    Private Sub tsm_AUS_UST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_UST.Click
        If tsm_AUS_UST.Checked = True Then
            DD_UST.Visible = False
            LB_UST.Visible = False
        Else
            DD_UST.Visible = True
            LB_UST.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Like GRUPPE, BRIEFBOGEN toggles three controls: the field, its label and B_BRIEFBOGEN.
    ''' </summary>
    Private Sub tsm_AUS_BBO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AUS_BBO.Click
        If tsm_AUS_BBO.Checked = True Then
            BRIEFBOGEN.Visible = False
            LB_BRIEFBOGEN.Visible = False
            B_BRIEFBOGEN.Visible = False
        Else
            BRIEFBOGEN.Visible = True
            LB_BRIEFBOGEN.Visible = True
            B_BRIEFBOGEN.Visible = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_AUS.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Changes no state of its own. It only reopens Options, so after a click the item's own
    ''' Checked value is all that has changed.
    ''' </summary>
    Private Sub tsm_BATCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BATCH.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Animates the address fields in ten 5-pixel steps. When the item is checked, the companions
    ''' BAUHERR1, BAUHERR2 and BIETER each grow to width i while BAUHERR, PLANUNG and H_BIETER each
    ''' move 5 px right and lose 5 px of width. After i = 5, 10 … 50, each main field has moved 50
    ''' px right and is 50 px narrower, and each companion is 50 px wide. This handler does not
    ''' reopen the menu.
    ''' </summary>
    Private Sub tsm_ADR_IDENT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ADR_IDENT.Click
        If tsm_ADR_IDENT.Checked Then
            ' The width is zeroed before the control is made visible, so each companion starts
            ' from nothing and grows with the loop. This also discards the 50 px width left from
            ' the previous checked run.
            BAUHERR1.Width = 0
            BAUHERR1.Visible = True

            BAUHERR2.Width = 0
            BAUHERR2.Visible = True

            BIETER.Width = 0
            BIETER.Visible = True

            ' The loop variable doubles as the companion width, so the step size of 5 and the end
            ' value of 50 must stay in line with the 5-pixel shifts inside the loop.
            For i As Integer = 5 To 50 Step 5
                BAUHERR.Location = New Point(BAUHERR.Location.X + 5, BAUHERR.Location.Y)
                BAUHERR.Width = BAUHERR.Width - 5
                BAUHERR1.Width = i

                PLANUNG.Location = New Point(PLANUNG.Location.X + 5, PLANUNG.Location.Y)
                PLANUNG.Width = PLANUNG.Width - 5
                BAUHERR2.Width = i

                H_BIETER.Location = New Point(H_BIETER.Location.X + 5, H_BIETER.Location.Y)
                H_BIETER.Width = H_BIETER.Width - 5
                BIETER.Width = i

                ' Refresh repaints the form on every pass. Without it, the ten moves would show up
                ' only as one final redraw and no motion would be seen.
                Refresh()
            Next
        Else
            ' The companions are hidden before the main fields slide back over them. Their widths
            ' stay at 50 until the next checked run resets them to 0.
            BAUHERR1.Visible = False
            BAUHERR2.Visible = False
            BIETER.Visible = False
            ' Counts from 50 down to 5 in steps of -5, which is again ten passes. Each pass moves
            ' the three fields 5 px left and makes them 5 px wider, so the total of 50 px exactly
            ' reverses the checked branch. The two branches cancel only when they alternate: two
            ' runs of the same branch in a row shift the fields twice.
            For i As Integer = 50 To 5 Step -5
                BAUHERR.Location = New Point(BAUHERR.Location.X - 5, BAUHERR.Location.Y)
                BAUHERR.Width = BAUHERR.Width + 5

                PLANUNG.Location = New Point(PLANUNG.Location.X - 5, PLANUNG.Location.Y)
                PLANUNG.Width = PLANUNG.Width + 5

                H_BIETER.Location = New Point(H_BIETER.Location.X - 5, H_BIETER.Location.Y)
                H_BIETER.Width = H_BIETER.Width + 5
                Refresh()
            Next
        End If

    End Sub

#Region "Progamm-Ende Sounds"
    ' Mit Sounds arbeiten

    Private Sub tsm_TON_ENDE_T00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TON_ENDE_T00.Click
        ' When the item reads as unchecked on entry, it is checked again and the menu is reopened
        ' before Exit Sub. That click therefore cannot leave this item unchecked, and
        ' TonProgrammEnde keeps its previous value.
        If tsm_TON_ENDE_T00.Checked Then
        Else
            tsm_TON_ENDE_T00.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Exit Sub
        End If

        ' T00 stores an empty name and plays no preview, unlike the other sound items.
        TonProgrammEnde = ""

        ' Unchecks the other twelve items, T01 to T12, so only T00 stays checked. This
        ' single-choice behaviour is built by hand, so adding an item means adding a line to every
        ' handler in this region.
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
        tsm_TON_ENDE_T12.Checked = False

        ' Reopens the five-level chain PROGRAMME, EIN, KADFA900, TON and TON_ENDE, parent first,
        ' so the sound list stays visible for another choice.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Follows the same pattern as T00, but with a sound name.
    ''' </summary>
    Private Sub tsm_TON_ENDE_T01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TON_ENDE_T01.Click

        ' Uses the same unchecked-on-entry guard as T00: the item is checked again, the menu is
        ' reopened and the stored name is left alone.
        If tsm_TON_ENDE_T01.Checked Then
        Else
            tsm_TON_ENDE_T01.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Exit Sub
        End If

        ' Plays the chosen sound once as a preview, then stores its name. The same string goes
        ' both to SOUND and into TonProgrammEnde, so renaming the sound means changing both.
        SOUND("pfft", 0)

        TonProgrammEnde = "pfft"

        ' Clears T00 and T02 to T12, leaving T01 as the only checked item.
        tsm_TON_ENDE_T00.Checked = False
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
        tsm_TON_ENDE_T12.Checked = False

        ' Reopens the same five-level chain as the other sound handlers.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()
    End Sub

    ''' <summary>
    ''' T02 repeats the T01 pattern with its own sound name.
    ''' </summary>
    Private Sub tsm_TON_ENDE_T02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TON_ENDE_T02.Click
        ' The unchecked-on-entry guard restores the check mark and exits, so the stored name stays
        ' unchanged.
        If tsm_TON_ENDE_T02.Checked Then
        Else
            tsm_TON_ENDE_T02.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Exit Sub
        End If

        ' The preview name and the stored name are the same literal, which keeps the played and
        ' the saved sound identical.
        SOUND("Big_door_closed", 0)

        TonProgrammEnde = "Big_door_closed"

        ' Clears every item except T02. The list skips only T02 itself.
        tsm_TON_ENDE_T00.Checked = False
        tsm_TON_ENDE_T01.Checked = False
        tsm_TON_ENDE_T03.Checked = False
        tsm_TON_ENDE_T04.Checked = False
        tsm_TON_ENDE_T05.Checked = False
        tsm_TON_ENDE_T06.Checked = False
        tsm_TON_ENDE_T07.Checked = False
        tsm_TON_ENDE_T08.Checked = False
        tsm_TON_ENDE_T09.Checked = False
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
    ''' T03 follows the same guard, preview, store, clear and reopen sequence as T01 and T02.
    ''' </summary>
    Private Sub tsm_TON_ENDE_T03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TON_ENDE_T03.Click
        If tsm_TON_ENDE_T03.Checked Then
        Else
            tsm_TON_ENDE_T03.Checked = True
            tsm_PROGRAMME.ShowDropDown()
            tsm_EIN.ShowDropDown()
            tsm_KADFA900.ShowDropDown()
            tsm_TON.ShowDropDown()
            tsm_TON_ENDE.ShowDropDown()
            Exit Sub
        End If

        ' Previews the sound before TonProgrammEnde is updated. If the call to SOUND throws, the
        ' stored name and the check marks stay as they were.
        SOUND("plop", 0)

        TonProgrammEnde = "plop"

        ' Clears T00 to T02 and T04 to T12, so T03 remains the single selection.
        tsm_TON_ENDE_T00.Checked = False
        tsm_TON_ENDE_T01.Checked = False
        tsm_TON_ENDE_T02.Checked = False
        tsm_TON_ENDE_T04.Checked = False
        tsm_TON_ENDE_T05.Checked = False
        tsm_TON_ENDE_T06.Checked = False
        tsm_TON_ENDE_T07.Checked = False
        tsm_TON_ENDE_T08.Checked = False
        tsm_TON_ENDE_T09.Checked = False
        tsm_TON_ENDE_T10.Checked = False
        tsm_TON_ENDE_T11.Checked = False
        tsm_TON_ENDE_T12.Checked = False

        ' Reopens the menu path down to TON_ENDE once the selection is complete.
        tsm_PROGRAMME.ShowDropDown()
        tsm_EIN.ShowDropDown()
        tsm_KADFA900.ShowDropDown()
        tsm_TON.ShowDropDown()
        tsm_TON_ENDE.ShowDropDown()
    End Sub

#End Region

End Class
