' Event handlers for part of the KAL350 form. Most option-menu items only reopen tsm_OPTIONEN
' (and, for nested items, their submenu) so the menu stays open after a click. The tsm_WIF_* items
' switch the background of linked input controls between WIFFarbe and FARBE_ANZ_H based on the
' item's Checked state. Confirmation dialogs all follow one pattern: fill ASKText through
' PutItemID, reset DollarStatus, call BAR_Subs.ASK, then read DollarStatus. The rest toggles a
' from/to range panel, whose level fields ST5..ST1 and POS take their lengths from
' G_OZST5..G_OZST1, and handles focus, colours and zero-padding for the ST5 and ST4 "from" fields.
Imports Aloaha_ZUGFeRD
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinGrid
Imports System.Math
Imports System.Data.SqlClient
Imports adila_data_interchange_file
Imports VS
Imports VS.BAR
Imports CYLARIA.ENTW
Imports GL
Imports System.Net.Mail



Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Clicking a drop-down item normally closes the menu, so calling ShowDropDown on tsm_OPTIONEN
    ''' reopens it at once; this lets the user toggle several options in a row. The handlers up to
    ''' tsm_P14_Click differ only in which item fires them.
    ''' </summary>
    Private Sub tsm_P13_AUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_P13_AUS.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_BRUAB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BRUAB.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_DRUNA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DRUNA.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_MRA_KOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MRA_KOM.Click
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_EP0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EP0.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_ME0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ME0.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_ARNR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ARNR.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_KURZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KURZ.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_MC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MC.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_BAUHERR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BAUHERR.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_OHNE_D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_OHNE_D.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_TEXPRO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_DB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DB.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' For items inside the tsm_NEUE_SEITE submenu, the parent tsm_OPTIONEN is reopened first
    ''' because a submenu can only be shown while its parent drop-down is open.
    ''' </summary>
    Private Sub tsm_ZUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ZUS.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEUE_SEITE.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same reopening order as tsm_ZUS_Click: parent menu first, then the tsm_NEUE_SEITE submenu.
    ''' </summary>
    Private Sub tsm_LEI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_LEI.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_NEUE_SEITE.ShowDropDown()

    End Sub


    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_BR_ZUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BR_ZUS.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_P13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_P13.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_P14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_P14.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub


    ''' <summary>
    ''' The item's Checked value after the click selects the colour. Checked gives H_BNR the
    ''' WIFFarbe background; unchecked restores FARBE_ANZ_H. Both tsm_OPTIONEN and the tsm_WIF
    ''' submenu are then reopened, parent first. Each tsm_WIF_* handler below follows this pattern
    ''' for its own control.
    ''' </summary>
    Private Sub tsm_WIF_BNR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_BNR.Click

        If tsm_WIF_BNR.Checked = True Then
            H_BNR.Appearance.BackColor = WIFFarbe
        Else
            H_BNR.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_ART_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_ART.Click

        If tsm_WIF_ART.Checked = True Then
            DD_ART.Appearance.BackColor = WIFFarbe
        Else
            DD_ART.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_MKZ_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_MKZ.Click

        If tsm_WIF_MKZ.Checked = True Then
            DD_MKZ.Appearance.BackColor = WIFFarbe
        Else
            DD_MKZ.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_RDA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_RDA.Click

        If tsm_WIF_RDA.Checked = True Then
            H_DATUM.Appearance.BackColor = WIFFarbe
        Else
            H_DATUM.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_LDA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_LDA.Click

        If tsm_WIF_LDA.Checked = True Then
            H_LDATUM.Appearance.BackColor = WIFFarbe
        Else
            H_LDATUM.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_BLV_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_BLV.Click

        If tsm_WIF_BLV.Checked = True Then
            H_BLVON.Appearance.BackColor = WIFFarbe
        Else
            H_BLVON.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_BLB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_BLB.Click

        If tsm_WIF_BLB.Checked = True Then
            H_BLBIS.Appearance.BackColor = WIFFarbe
        Else
            H_BLBIS.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_KO1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_KO1.Click

        If tsm_WIF_KO1.Checked = True Then
            H_KOM1.Appearance.BackColor = WIFFarbe
        Else
            H_KOM1.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_UNZ_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_UNZ.Click

        If tsm_WIF_UNZ.Checked = True Then
            H_UZEI.Appearance.BackColor = WIFFarbe
        Else
            H_UZEI.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_UEB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_UEB.Click

        If tsm_WIF_UEB.Checked = True Then
            H_TEXT.Appearance.BackColor = WIFFarbe
        Else
            H_TEXT.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_KO2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_KO2.Click

        If tsm_WIF_KO2.Checked = True Then
            H_KOM2.Appearance.BackColor = WIFFarbe
        Else
            H_KOM2.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_KTR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_KTR.Click

        If tsm_WIF_KTR.Checked = True Then
            DD_KTR.Appearance.BackColor = WIFFarbe
        Else
            DD_KTR.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_BKR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_BKR.Click

        If tsm_WIF_BKR.Checked = True Then
            DD_BKR.Appearance.BackColor = WIFFarbe
        Else
            DD_BKR.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as the other tsm_WIF_* handlers, here applied to BUMO.
    ''' </summary>
    Private Sub tsm_WIF_Bum_Click(sender As Object, e As EventArgs) Handles tsm_WIF_BUM.Click

        If tsm_WIF_BUM.Checked = True Then
            BUMO.Appearance.BackColor = WIFFarbe
        Else
            BUMO.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub


    ''' <summary>
    ''' Unlike the other tsm_WIF_* handlers, this one recolours two controls. CB_BA takes BackColor
    ''' directly, while BA_ANZ uses Appearance.BackColor, so both stay in the same colour state.
    ''' </summary>
    Private Sub tsm_WIF_MBA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WIF_MBA.Click

        If tsm_WIF_MBA.Checked = True Then
            CB_BA.BackColor = WIFFarbe
            BA_ANZ.Appearance.BackColor = WIFFarbe
        Else
            CB_BA.BackColor = FARBE_ANZ_H
            BA_ANZ.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The Checked state of tsm_TT is copied straight to UTOOLTIP.Enabled, so unchecking the item
    ''' turns tooltips off for the form.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_OZANZ_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_OZANZ.Click

        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_TON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_TON.Click
        ' SoundOnOff False brings up an information dialog first; the sound call below still runs
        ' afterwards in either case.
        If SoundOnOff = False Then
            ASKText = ""
            ' Every key from T0 to T5 and from B0 to B5, plus BI, is written explicitly, blanks
            ' included, after ASKText is cleared. As a result, no text or button from an earlier
            ' dialog carries over into this one.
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
            ' DollarStatus is reset to 0 before ASK so the result read afterwards comes only from
            ' this dialog.
            DollarStatus = 0 : BAR_Subs.ASK()
        End If
        KASOUT.SOUND(TonProgrammEnde, 1000)
        tsm_OPTIONEN.ShowDropDown()
    End Sub


    ''' <summary>
    ''' Two buttons are offered, OK (B0) and Abbruch (B1). A DollarStatus of 2 after ASK is treated
    ''' as the cancel path: flat-invoice mode is switched off and the label is set back to
    ''' "Bruttoabzug". Any other result turns PauschalRechnung on, relabels the field in IndianRed,
    ''' and moves focus to BABZUG so the total can be typed in.
    ''' </summary>
    Private Sub tsb_PAUSCHAL_Click(sender As Object, e As EventArgs) Handles tsb_PAUSCHAL.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Geben Sie im Feld 'Pauschal' bitte die Rechnungssumme ein.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0 : BAR_Subs.ASK()
        If DollarStatus = 2 Then
            PauschalRechnung = False
            LB_Bruttoabzug.Text = "Bruttoabzug"
        Else
            LB_Bruttoabzug.Text = "Pauschal €"
            LB_Bruttoabzug.ForeColor = Color.IndianRed
            PauschalRechnung = True
            BABZUG.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Only unchecking asks for confirmation. A DollarStatus above 1 (for example 2 for the second
    ''' button) sets the box back to Checked, which undoes the click; 0 or 1 keeps the distributor
    ''' off. Checking the box is accepted without a dialog.
    ''' </summary>
    Private Sub CB_VT_AKTIV_Click(sender As Object, e As EventArgs) Handles CB_VT_AKTIV.Click


        If CB_VT_AKTIV.Checked = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Verteiler wird deaktiviert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0 : BAR_Subs.ASK()
            If DollarStatus > 1 Then
                CB_VT_AKTIV.Checked = True
            Else
            End If
        Else

        End If

    End Sub


    ''' <summary>
    ''' The menu entry reuses the button's logic by simulating a click on B_VONBIS.
    ''' </summary>
    Private Sub tsm_VONBIS_Click(sender As Object, e As EventArgs) Handles tsm_VONBIS.Click
        B_VONBIS.PerformClick()
    End Sub

    ''' <summary>
    ''' Toggles between H_TB and the range panel (labels plus the ST5..ST1 and POS from/to fields).
    ''' Both branches clear all twelve range values, so neither showing nor hiding the panel keeps
    ''' an old range.
    ''' </summary>
    Private Sub B_VONBIS_Click(sender As Object, e As EventArgs) Handles B_VONBIS.Click

        ' H_TB hidden means the range panel is open; this branch closes the panel and shows H_TB
        ' again.
        If H_TB.Visible = False Then

            LB_VON.Visible = False
            LB_BIS.Visible = False

            ST5_VON.Visible = False
            ST4_VON.Visible = False
            ST3_VON.Visible = False
            ST2_VON.Visible = False
            ST1_VON.Visible = False
            POS_VON.Visible = False

            ST5_BIS.Visible = False
            ST4_BIS.Visible = False
            ST3_BIS.Visible = False
            ST2_BIS.Visible = False
            ST1_BIS.Visible = False
            POS_BIS.Visible = False

            ST5_VON.Value = ""
            ST4_VON.Value = ""
            ST3_VON.Value = ""
            ST2_VON.Value = ""
            ST1_VON.Value = ""
            POS_VON.Value = ""

            ST5_BIS.Value = ""
            ST4_BIS.Value = ""
            ST3_BIS.Value = ""
            ST2_BIS.Value = ""
            ST1_BIS.Value = ""
            POS_BIS.Value = ""

            H_TB.Visible = True
        Else

            ' Opening the panel. After clearing, focus goes to the highest level whose length
            ' G_OZSTn is greater than 0, and both from/to fields of every level above it are
            ' disabled.
            H_TB.Visible = False

            LB_VON.Visible = True
            LB_BIS.Visible = True

            ST5_VON.Visible = True
            ST4_VON.Visible = True
            ST3_VON.Visible = True
            ST2_VON.Visible = True
            ST1_VON.Visible = True
            POS_VON.Visible = True

            ST5_BIS.Visible = True
            ST4_BIS.Visible = True
            ST3_BIS.Visible = True
            ST2_BIS.Visible = True
            ST1_BIS.Visible = True
            POS_BIS.Visible = True

            ST5_VON.Value = ""
            ST4_VON.Value = ""
            ST3_VON.Value = ""
            ST2_VON.Value = ""
            ST1_VON.Value = ""
            POS_VON.Value = ""

            ST5_BIS.Value = ""
            ST4_BIS.Value = ""
            ST3_BIS.Value = ""
            ST2_BIS.Value = ""
            ST1_BIS.Value = ""
            POS_BIS.Value = ""
            ' Example: G_OZST5 = 0, G_OZST4 = 0, G_OZST3 = 2 gives focus to ST3_VON and disables
            ' the ST5 and ST4 pairs. If all five lengths are 0, only POS stays enabled and gets
            ' focus.
            If G_OZST5 > 0 Then
                ST5_VON.Focus()
            ElseIf G_OZST4 > 0 Then
                ST4_VON.Focus()
                ST5_VON.Enabled = False
                ST5_BIS.Enabled = False
            ElseIf G_OZST3 > 0 Then
                ST3_VON.Focus()
                ST5_VON.Enabled = False
                ST5_BIS.Enabled = False
                ST4_VON.Enabled = False
                ST4_BIS.Enabled = False

            ElseIf G_OZST2 > 0 Then
                ST2_VON.Focus()
                ST5_VON.Enabled = False
                ST5_BIS.Enabled = False
                ST4_VON.Enabled = False
                ST4_BIS.Enabled = False
                ST3_VON.Enabled = False
                ST3_BIS.Enabled = False

            ElseIf G_OZST1 > 0 Then
                ST1_VON.Focus()
                ST5_VON.Enabled = False
                ST5_BIS.Enabled = False
                ST4_VON.Enabled = False
                ST4_BIS.Enabled = False
                ST3_VON.Enabled = False
                ST3_BIS.Enabled = False
                ST2_VON.Enabled = False
                ST2_BIS.Enabled = False

            Else
                POS_VON.Focus()
                ST5_VON.Enabled = False
                ST5_BIS.Enabled = False
                ST4_VON.Enabled = False
                ST4_BIS.Enabled = False
                ST3_VON.Enabled = False
                ST3_BIS.Enabled = False
                ST2_VON.Enabled = False
                ST2_BIS.Enabled = False
                ST1_VON.Enabled = False
                ST1_BIS.Enabled = False

            End If
        End If

    End Sub

    ''' <summary>
    ''' A level with length 0 is skipped by passing focus to the next lower level. Because
    ''' ST4_VON_Enter applies the same check, unused levels are skipped one after another.
    ''' </summary>
    Private Sub ST5_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_VON.Enter
        If G_OZST5 = 0 Then
            ST4_VON.Focus()
        Else
            iBS_SetStatusText("Positionsnummer Von")
            ST5_VON.Appearance.ForeColor = FARBE_AKT_V
            ST5_VON.Appearance.BackColor = FARBE_AKT_H
            ' MaxLength equals the level length, so typed input can never be longer than the width
            ' the Leave padding pads to.
            ST5_VON.MaxLength = G_OZST5

        End If

    End Sub


    ''' <summary>
    ''' Up/Down and Return move between level fields. Right, Left, PageDown, Home and End are listed
    ''' with no action, so they do nothing here. F16 is forwarded as a click on the F7 button.
    ''' </summary>
    Private Sub ST5_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST5_VON.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                ST5_VON.Focus()
            Case Keys.Down
                ST4_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Return
                ST4_VON.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' On leaving, the display colours are restored, and a non-empty value is zero-padded on the
    ''' left to G_OZST5 characters.
    ''' </summary>
    Private Sub ST5_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST5_VON.Leave

        iBS_SetStatusText("")

        ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST5_VON.Appearance.BackColor = FARBE_ANZ_H

        If ST5_VON.Value <> "" Then
            Do While ST5_VON.TextLength < G_OZST5

                ' Each pass puts one "0" in front. For example, G_OZST5 = 3 with input "7" becomes
                ' "07" and then "007", and the loop ends when TextLength reaches 3. A value that
                ' already has the full length is left unchanged.
                ST5_VON.Value = 0 & ST5_VON.Value

            Loop
        End If
        ' Padding happens first so that the copied value is the padded one. An empty "to" field
        ' gets the "from" value, so entering just one number selects exactly that position; a "to"
        ' value the user already entered is kept.
        If ST5_BIS.Value = "" Then
            ST5_BIS.Value = ST5_VON.Value
        End If

    End Sub

    ''' <summary>
    ''' Same skip rule as ST5_VON_Enter. A G_OZST4 of 0 moves focus on to ST3_VON, and its own Enter
    ''' handler decides whether to skip further.
    ''' </summary>
    Private Sub ST4_VON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_VON.Enter
        If G_OZST4 = 0 Then
            ST3_VON.Focus()
        Else

            iBS_SetStatusText("Positionsnummer")
            ST4_VON.Appearance.ForeColor = FARBE_AKT_V
            ST4_VON.Appearance.BackColor = FARBE_AKT_H
            ST4_VON.MaxLength = G_OZST4

        End If

    End Sub

    ''' <summary>
    ''' Up goes back to ST5_VON. Down and Return move on to ST3_VON. F16 triggers the F7 button, the
    ''' same as in the ST5_VON field.
    ''' </summary>
    Private Sub ST4_VON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ST4_VON.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                ST5_VON.Focus()
            Case Keys.Down
                ST3_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Return
                ST3_VON.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Same restore-and-pad logic as ST5_VON_Leave, padding to G_OZST4 characters.
    ''' </summary>
    Private Sub ST4_VON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ST4_VON.Leave

        iBS_SetStatusText("")

        ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST4_VON.Appearance.BackColor = FARBE_ANZ_H

        If ST4_VON.Value <> "" Then
            Do While ST4_VON.TextLength < G_OZST4

                ST4_VON.Value = 0 & ST4_VON.Value

            Loop
        End If
        ' Runs after the padding, so ST4_BIS receives the zero-padded value when it was still
        ' empty.
        If ST4_BIS.Value = "" Then
            ST4_BIS.Value = ST4_VON.Value
        End If

    End Sub

End Class
