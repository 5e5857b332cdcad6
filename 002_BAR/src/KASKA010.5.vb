' Handles keyboard navigation, highlighting and entry checks for a column of input fields on the
' KASKA010 form. Most fields have three handlers: Enter switches ebene from 1 to 2 once (calling
' L_SCHALTEN), stores the field name in AKT_FELD, paints the active colours and shows a status
' hint; KeyDown moves focus forward on Down or Enter and back on Up, and routes F16 to
' F7.PerformClick; Leave restores the resting colours, clears the status text and, for numeric
' fields, reformats the value. Focus runs KAART, KA_SUM, FELD_BEZ, FELD, the six check boxes and
' KFAK, then ML only when CB_STD is checked, then ZFAK, SK_PRO, LN_PRO and BGK, and on to AGK.
' KA_SUM and FELD show a one-button warning through ASK and take focus back when their input fails
' a check, and CB_EUR and CB_STD are set opposite each other whenever either one is left.
Imports GL

Partial Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' KeyValue is the key code without modifier bits, so Shift+Down or Ctrl+Enter reach the same
    ''' branches as plain Down and Enter; Up leaves this group for H_ME.
    ''' </summary>
    Private Sub KAART_KeyDown(sender As Object, e As KeyEventArgs) Handles KAART.KeyDown

        Select Case e.KeyValue

            Case Keys.Down
                KA_SUM.Focus()

            Case Keys.Up

                H_ME.Focus()

            ' Right, Left, PageDown, Home and End have empty branches here and in every other
            ' KeyDown handler below; e.Handled is never set, so the control's own handling of
            ' those keys still runs.
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                KA_SUM.Focus()

            ' F16 is forwarded as a click on F7 in every KeyDown handler of this file, so changing
            ' what F16 triggers means changing each handler.
            Case Keys.F16

                F7.PerformClick()

            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Refresh repaints at once, so the reset colours and the empty status line are visible before
    ''' the next control's Enter handler paints its own highlight.
    ''' </summary>
    Private Sub KAART_Leave(sender As Object, e As EventArgs) Handles KAART.Leave
        KAART.Appearance.ForeColor = FARBE_ANZ_V
        KAART.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Entering any field in this group while ebene is 1 sets it to 2 and calls L_SCHALTEN; later
    ''' Enters see 2 and skip the call, so L_SCHALTEN runs once per switch from 1 to 2. AKT_FELD
    ''' holds the name of the focused field as a plain string.
    ''' </summary>
    Private Sub KA_SUM_Enter(sender As Object, e As EventArgs) Handles KA_SUM.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KA_SUM"

        KA_SUM.Appearance.ForeColor = FARBE_AKT_V
        KA_SUM.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Kostenart gehört zur Hauptkostenart...")
        Me.Refresh()
    End Sub
    Private Sub KA_SUM_KeyDown(sender As Object, e As KeyEventArgs) Handles KA_SUM.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                FELD_BEZ.Focus()

            Case Keys.Up

                KAART.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                FELD_BEZ.Focus()


            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    ''' <summary>
    ''' Rejects a KA_SUM equal to H_NUMMER: for example H_NUMMER 4000 and KA_SUM 4000 raise the
    ''' warning, while 4010 passes. In the rejected case the colours stay in the active state,
    ''' because the reset only runs in the Else branch.
    ''' </summary>
    Private Sub KA_SUM_Leave(sender As Object, e As EventArgs) Handles KA_SUM.Leave

        If H_NUMMER.Value = KA_SUM.Value Then
            ' ASKText is cleared and rebuilt key by key: T0 carries the message and B0 the only
            ' button caption, the other T and B keys are set empty, BI is given W, and
            ' DollarStatus is reset to 0 before ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Eingabe ist nicht plausibel: Kostenartnummer = Hauptkostenartennummer!")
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

            ' Focus is put back on KA_SUM after the warning, so the user stays in the field to
            ' correct the number.
            KA_SUM.Focus()
        Else

            KA_SUM.Appearance.ForeColor = FARBE_ANZ_V
            KA_SUM.Appearance.BackColor = FARBE_ANZ_H
            Me.iBS_SetStatusText("")
            Me.Refresh()

        End If
    End Sub
    Private Sub FELD_BEZ_Enter(sender As Object, e As EventArgs) Handles FELD_BEZ.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "FELD_BEZ"

        FELD_BEZ.Appearance.ForeColor = FARBE_AKT_V
        FELD_BEZ.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Spaltenbezeichnung für die tabellarische Kostenermittlung")
        Me.Refresh()
    End Sub
    Private Sub FELD_BEZ_KeyDown(sender As Object, e As KeyEventArgs) Handles FELD_BEZ.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                FELD.Focus()

            Case Keys.Up

                KA_SUM.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                FELD.Focus()


            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    Private Sub FELD_BEZ_Leave(sender As Object, e As EventArgs) Handles FELD_BEZ.Leave

        FELD_BEZ.Appearance.ForeColor = FARBE_ANZ_V
        FELD_BEZ.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub FELD_Enter(sender As Object, e As EventArgs) Handles FELD.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "FELD"

        FELD.Appearance.ForeColor = FARBE_AKT_V
        FELD.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Spaltennummer [1...8] für die tabellarische Kostenermittlung")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The range check after the Select runs on every key down in FELD, including the Down and
    ''' Enter presses that have just moved focus to CB_EUR.
    ''' </summary>
    Private Sub FELD_KeyDown(sender As Object, e As KeyEventArgs) Handles FELD.KeyDown


        Select Case e.KeyValue

            Case Keys.Down

                CB_EUR.Focus()

            Case Keys.Up

                FELD_BEZ.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                CB_EUR.Focus()


            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

        ' An empty FELD is accepted without a check. Otherwise Value is compared with the strings
        ' "1" and "8": "0" or "9" fall outside and raise the warning, while "3" passes.
        If FELD.Value = "" Then

        ElseIf FELD.Value < "1" Or FELD.Value > "8" Then

            ' Same ASK setup as in KA_SUM_Leave, with the range message in T0.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Eingabe ist nicht plausibel: Nur 1...8 erlaubt!")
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

            ' Focus is set back on FELD after the Select may already have moved it, so a rejected
            ' value keeps the user in FELD.
            FELD.Focus()

        Else

        End If

    End Sub
    Private Sub FELD_Leave(sender As Object, e As EventArgs) Handles FELD.Leave

        FELD.Appearance.ForeColor = FARBE_ANZ_V
        FELD.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The check boxes show focus only through BackColor. The status line is cleared for CB_EUR and
    ''' CB_STD and carries a hint for the other boxes.
    ''' </summary>
    Private Sub CB_EUR_Enter(sender As Object, e As EventArgs) Handles CB_EUR.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "CB_EUR"

        Me.iBS_SetStatusText("")
        Me.Refresh()

        CB_EUR.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_EUR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EUR.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                CB_STD.Focus()

            Case Keys.Up

                ' Up from here goes back to FELD.
                FELD.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                CB_STD.Focus()

            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    ''' <summary>
    ''' Leaving either CB_EUR or CB_STD sets the other to the opposite state, so after either Leave
    ''' exactly one of the two is checked: leaving CB_EUR checked clears CB_STD, and leaving it
    ''' unchecked checks CB_STD.
    ''' </summary>
    Private Sub CB_EUR_Leave(sender As Object, e As EventArgs) Handles CB_EUR.Leave

        Me.iBS_SetStatusText("")
        Me.Refresh()


        ' Check boxes return to a fixed light grey, ARGB 255/240/240/240, rather than to
        ' FARBE_ANZ_H.
        CB_EUR.BackColor = Color.FromArgb(255, 240, 240, 240)

        If CB_EUR.Checked Then
            CB_STD.Checked = False
        Else
            CB_STD.Checked = True
        End If


    End Sub

    Private Sub CB_STD_Enter(sender As Object, e As EventArgs) Handles CB_STD.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "CB_STD"

        Me.iBS_SetStatusText("")
        Me.Refresh()

        CB_STD.BackColor = FARBE_AKT_H

    End Sub
    Private Sub CB_STD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_STD.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                CB_MIT_FAK.Focus()

            Case Keys.Up

                CB_EUR.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                CB_MIT_FAK.Focus()


            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    ''' <summary>
    ''' Mirror of CB_EUR_Leave. Because CB_STD follows CB_EUR in the focus order, the box left last
    ''' decides the pair, and that state later chooses the field that follows KFAK.
    ''' </summary>
    Private Sub CB_STD_Leave(sender As Object, e As EventArgs) Handles CB_STD.Leave

        Me.iBS_SetStatusText("")
        Me.Refresh()

        CB_STD.BackColor = Color.FromArgb(255, 240, 240, 240)

        If CB_STD.Checked Then
            CB_EUR.Checked = False
        Else
            CB_EUR.Checked = True
        End If

    End Sub

    Private Sub CB_MIT_FAK_Enter(sender As Object, e As EventArgs) Handles CB_MIT_FAK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "CB_MIT_FAK"

        ' CB_MIT_FAK, CB_MIT_LEI and CB_P03 differ only in their status hint and their neighbours
        ' in the focus chain; their Leave handlers reset only the background and the status text.
        Me.iBS_SetStatusText("Aktiviert: Der Ansatz des Faktors wird berücksichtigt")
        Me.Refresh()

        CB_MIT_FAK.BackColor = FARBE_AKT_H

    End Sub
    Private Sub CB_MIT_FAK_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_MIT_FAK.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                CB_MIT_LEI.Focus()

            Case Keys.Up

                CB_STD.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                CB_MIT_LEI.Focus()


            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    Private Sub CB_MIT_FAK_Leave(sender As Object, e As EventArgs) Handles CB_MIT_FAK.Leave

        Me.iBS_SetStatusText("")
        Me.Refresh()


        CB_MIT_FAK.BackColor = Color.FromArgb(255, 240, 240, 240)


    End Sub

    Private Sub CB_MIT_LEI_Enter(sender As Object, e As EventArgs) Handles CB_MIT_LEI.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "CB_MIT_LEI"

        Me.iBS_SetStatusText("Aktiviert: Der Leistungsansatz wird berücksichtigt")
        Me.Refresh()

        CB_MIT_LEI.BackColor = FARBE_AKT_H

    End Sub
    Private Sub CB_MIT_LEI_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_MIT_LEI.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                CB_P03.Focus()

            Case Keys.Up

                CB_MIT_FAK.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                CB_P03.Focus()


            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    Private Sub CB_MIT_LEI_Leave(sender As Object, e As EventArgs) Handles CB_MIT_LEI.Leave


        Me.iBS_SetStatusText("")
        Me.Refresh()

        CB_MIT_LEI.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_P03_Enter(sender As Object, e As EventArgs) Handles CB_P03.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "CB_P03"

        Me.iBS_SetStatusText("Aktiviert: Die Zuschläge dieser Kostenart werden im EFB 1a Blatt ausgewiesen!")
        Me.Refresh()

        CB_P03.BackColor = FARBE_AKT_H

    End Sub
    Private Sub CB_P03_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_P03.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                CB_BGK.Focus()

            Case Keys.Up

                CB_MIT_LEI.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                CB_BGK.Focus()


            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    Private Sub CB_P03_Leave(sender As Object, e As EventArgs) Handles CB_P03.Leave

        Me.iBS_SetStatusText("")
        Me.Refresh()


        CB_P03.BackColor = Color.FromArgb(255, 240, 240, 240)


    End Sub

    Private Sub CB_BGK_Enter(sender As Object, e As EventArgs) Handles CB_BGK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BGK"

        Me.iBS_SetStatusText("Aktiviert: Bei der BGK Umlage wird diese Kostenart ausgeschlossen.")

        CB_BGK.BackColor = FARBE_AKT_H

    End Sub
    Private Sub CB_BGK_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BGK.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                KFAK.Focus()

            Case Keys.Up

                CB_P03.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                KFAK.Focus()


            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    Private Sub CB_BGK_Leave(sender As Object, e As EventArgs) Handles CB_BGK.Leave

        Me.iBS_SetStatusText("")
        Me.Refresh()

        CB_BGK.BackColor = Color.FromArgb(255, 240, 240, 240)


    End Sub

    Private Sub KFAK_Enter(sender As Object, e As EventArgs) Handles KFAK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KFAK"

        KFAK.Appearance.ForeColor = FARBE_AKT_V
        KFAK.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Korrekturfaktor für Nettokosten")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down and Enter branch on CB_STD: when it is checked the user passes through ML before ZFAK;
    ''' otherwise ML is skipped and focus goes straight to ZFAK.
    ''' </summary>
    Private Sub KFAK_KeyDown(sender As Object, e As KeyEventArgs) Handles KFAK.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                If CB_STD.Checked Then
                    ML.Focus()
                Else
                    ZFAK.Focus()
                End If


            Case Keys.Up

                CB_P03.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                If CB_STD.Checked Then
                    ML.Focus()
                Else
                    ZFAK.Focus()
                End If


            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    ''' <summary>
    ''' The entry is passed through iBSDec and written back with six decimals and at least one
    ''' integer digit, using the current culture's separator; if iBSDec yields 1.5 the field shows
    ''' 1.500000, and 0.25 shows as 0.250000.
    ''' </summary>
    Private Sub KFAK_Leave(sender As Object, e As EventArgs) Handles KFAK.Leave

        KFAK.Value = iBSDec(KFAK.Value).ToString("#0.000000")

        KFAK.Appearance.ForeColor = FARBE_ANZ_V
        KFAK.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub ML_Enter(sender As Object, e As EventArgs) Handles ML.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "ML"

        ML.Appearance.ForeColor = FARBE_AKT_V
        ML.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Mittellohn Netto")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' ML is reached only from KFAK with CB_STD checked; from here Down and Enter continue to ZFAK.
    ''' </summary>
    Private Sub ML_KeyDown(sender As Object, e As KeyEventArgs) Handles ML.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                ZFAK.Focus()

            Case Keys.Up

                KFAK.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                ZFAK.Focus()

            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    ''' <summary>
    ''' Two-decimal format with at least one integer digit: 12.5 is shown as 12.50, and 0.004 as
    ''' 0.00.
    ''' </summary>
    Private Sub ML_Leave(sender As Object, e As EventArgs) Handles ML.Leave

        ML.Value = iBSDec(ML.Value).ToString("##0.00")

        ML.Appearance.ForeColor = FARBE_ANZ_V
        ML.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub ZFAK_Enter(sender As Object, e As EventArgs) Handles ZFAK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "ZFAK"

        ZFAK.Appearance.ForeColor = FARBE_AKT_V
        ZFAK.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Zuschlagsfaktor")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up goes to KFAK whether or not ML was visited, so a user who came through ML returns to it
    ''' through KFAK and Down.
    ''' </summary>
    Private Sub ZFAK_KeyDown(sender As Object, e As KeyEventArgs) Handles ZFAK.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                SK_PRO.Focus()

            Case Keys.Up

                KFAK.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                SK_PRO.Focus()

            Case Keys.F16

                F7.PerformClick()

            Case Keys.End

        End Select

    End Sub
    ''' <summary>
    ''' Same six-decimal write-back as KFAK and BGK, so these three factor fields always show the
    ''' same precision after focus leaves them.
    ''' </summary>
    Private Sub ZFAK_Leave(sender As Object, e As EventArgs) Handles ZFAK.Leave

        ZFAK.Value = iBSDec(ZFAK.Value).ToString("#0.000000")

        ZFAK.Appearance.ForeColor = FARBE_ANZ_V
        ZFAK.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub SK_PRO_Enter(sender As Object, e As EventArgs) Handles SK_PRO.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "SK_PRO"

        SK_PRO.Appearance.ForeColor = FARBE_AKT_V
        SK_PRO.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Sozialkostenteil (Lohn) in %")
        Me.Refresh()
    End Sub
    Private Sub SK_PRO_KeyDown(sender As Object, e As KeyEventArgs) Handles SK_PRO.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                LN_PRO.Focus()

            Case Keys.Up

                ZFAK.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                LN_PRO.Focus()

            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    ''' <summary>
    ''' SK_PRO and LN_PRO use two decimals. For example, 7 becomes 7.00 and 12.346 becomes 12.35.
    ''' </summary>
    Private Sub SK_PRO_Leave(sender As Object, e As EventArgs) Handles SK_PRO.Leave

        SK_PRO.Value = iBSDec(SK_PRO.Value).ToString("##0.00")

        SK_PRO.Appearance.ForeColor = FARBE_ANZ_V
        SK_PRO.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub LN_PRO_Enter(sender As Object, e As EventArgs) Handles LN_PRO.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "LN_PRO"

        LN_PRO.Appearance.ForeColor = FARBE_AKT_V
        LN_PRO.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Lohnnebenkostenteil (Lohn) in %")
        Me.Refresh()

    End Sub
    Private Sub LN_PRO_KeyDown(sender As Object, e As KeyEventArgs) Handles LN_PRO.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                BGK.Focus()

            Case Keys.Up

                SK_PRO.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                BGK.Focus()

            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    Private Sub LN_PRO_Leave(sender As Object, e As EventArgs) Handles LN_PRO.Leave

        LN_PRO.Value = iBSDec(LN_PRO.Value).ToString("##0.00")

        LN_PRO.Appearance.ForeColor = FARBE_ANZ_V
        LN_PRO.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub BGK_Enter(sender As Object, e As EventArgs) Handles BGK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BGK"

        BGK.Appearance.ForeColor = FARBE_AKT_V
        BGK.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Faktor BGK")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Down and Enter hand focus on to AGK.
    ''' </summary>
    Private Sub BGK_KeyDown(sender As Object, e As KeyEventArgs) Handles BGK.KeyDown

        Select Case e.KeyValue

            Case Keys.Down

                AGK.Focus()

            Case Keys.Up

                LN_PRO.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

                AGK.Focus()

            Case Keys.F16

                F7.PerformClick()

            Case Keys.End


        End Select

    End Sub
    ''' <summary>
    ''' The value is formatted before the colours are reset, so the Refresh at the end repaints the
    ''' field with its six-decimal text.
    ''' </summary>
    Private Sub BGK_Leave(sender As Object, e As EventArgs) Handles BGK.Leave

        BGK.Value = iBSDec(BGK.Value).ToString("#0.000000")

        BGK.Appearance.ForeColor = FARBE_ANZ_V
        BGK.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

End Class
