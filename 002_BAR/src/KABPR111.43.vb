' Handles focus, keyboard and text events for the entry fields of a project form, from the short
' names through status, delete lock, abbreviation and parent project to the client address. Each
' field follows one pattern. Enter moves a new entry from ebene 1 to 2 through L_SCHALTEN, records
' AKT_FELD, highlights the control, sets a status hint and calls L_GRID_EA. Leave restores the
' display colours. KeyDown sends Up, Down and Enter to neighbouring fields and Delete to F7. The
' client field also runs an address lookup, and the shared DollarStatus and ADNR values decide
' where focus goes next.
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Holds a button's background colour, saved on Enter and put back on Leave. B_BAUHERR1 and
    ''' B_BAUHERR2 share it. This works because one button's Leave runs before the next button's
    ''' Enter, so each Leave puts back the colour its own Enter saved.
    ''' </summary>
    Dim ButtonBackcolor As Drawing.Color

    ''' <summary>
    ''' Runs on every edit. An empty value returns at once, so clearing the field shows neither the
    ''' warning nor a character count.
    ''' </summary>
    Private Sub KUBEZ2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KUBEZ2.TextChanged

        If KUBEZ2.Value = "" Then Exit Sub

        ' Above 50 characters the text is not cut. The handler only builds a message in ASKText:
        ' line T0 and button B0 "OK", the other text and button slots blank, and "I" in BI. It
        ' resets DollarStatus to 0 and then shows the message through ASK.
        If KUBEZ2.TextLength > 50 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Die max. Länge der Kurzbezeichnung [=50 Stellen] ist erreicht!")
            UFModule.PutItemID(ASKText, "T1", "") : UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "") : UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "") : UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "") : UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        Else
            ' In VB the subtraction binds tighter than &, so the count is worked out before it is
            ' joined. With 12 characters typed, the hint reads "Es können noch 38 Zeichen
            ' eingegeben werden [12 Zeichen bisher]."
            iBS_SetStatusText("Es können noch " & 50 - KUBEZ2.TextLength & " Zeichen eingegeben werden [" & KUBEZ2.TextLength & " Zeichen bisher].")
        End If

        ' This check runs even after the warning. From 46 characters on the text turns OrangeRed,
        ' and at 45 or fewer it goes back to the active colour.
        If KUBEZ2.TextLength > 45 Then
            KUBEZ2.Appearance.ForeColor = Color.OrangeRed
        Else
            KUBEZ2.Appearance.ForeColor = FARBE_AKT_V
        End If

    End Sub

    ''' <summary>
    ''' Resets the field to display colours and clears the hint. Unlike the fields with a WIF menu
    ''' switch, nothing is reapplied here.
    ''' </summary>
    Private Sub KUBEZ2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KUBEZ2.Leave

        KUBEZ2.Appearance.ForeColor = FARBE_ANZ_V
        KUBEZ2.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub KUBEZ3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KUBEZ3.Enter

        ' The switch from 1 to 2 happens only on the first field entered for a new entry. After
        ' that ebene is 2, so L_SCHALTEN is not run again from any of the Enter handlers.
        If ebene = 1 Then       ' neuer Eintrag
            ebene = 2

            Call L_SCHALTEN()   ' Scharten und Felder richten!
        End If

        ' AKT_FELD holds a fixed label for the focused field. The label does not always match the
        ' control's name; DD_STATUS, for example, records "STATUS".
        AKT_FELD = "KUBEZ3"
        KUBEZ3.Appearance.ForeColor = FARBE_AKT_V
        KUBEZ3.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kurzbezeichnung 3 für dieses Projekt.")
        Me.Refresh()

        ' Called on every Enter, after the highlight and the status hint are in place.
        Call L_GRID_EA()    ' Listeneinträge anzeigen

    End Sub

    Private Sub KUBEZ3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KUBEZ3.KeyDown

        ' Up goes to KUBEZ2, Down and Enter go to DD_STATUS, and Delete raises F7's Click handler.
        ' Every other key, listed or not, changes no focus here.
        Select Case e.KeyValue
            Case Keys.Up
                KUBEZ2.Focus()
                Exit Sub

            Case Keys.Down
                DD_STATUS.Focus()
                Exit Sub

            Case Keys.Right
                Exit Sub

            Case Keys.Left
                Exit Sub

            Case Keys.PageDown
                Exit Sub

            Case Keys.Home
                Exit Sub

            Case Keys.Enter
                DD_STATUS.Focus()
                Exit Sub

            Case Keys.Delete
                F7.PerformClick()
                Exit Sub

            Case Keys.End

        End Select


    End Sub

    ''' <summary>
    ''' Uses the same 50 and 45 character limits as KUBEZ2_TextChanged. A change to a limit has to
    ''' be made in both handlers, including the number written in the message and the status text.
    ''' </summary>
    Private Sub KUBEZ3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KUBEZ3.TextChanged

        If KUBEZ3.Value = "" Then Exit Sub

        If KUBEZ3.TextLength > 50 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Die max. Länge der Kurzbezeichnung [=50 Stellen] ist erreicht!")
            UFModule.PutItemID(ASKText, "T1", "") : UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "") : UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "") : UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "") : UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        Else
            iBS_SetStatusText("Es können noch " & 50 - KUBEZ3.TextLength & " Zeichen eingegeben werden [" & KUBEZ3.TextLength & " Zeichen bisher].")
        End If

        If KUBEZ3.TextLength > 45 Then
            KUBEZ3.Appearance.ForeColor = Color.OrangeRed
        Else
            KUBEZ3.Appearance.ForeColor = FARBE_AKT_V
        End If

    End Sub

    Private Sub KUBEZ3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KUBEZ3.Leave

        KUBEZ3.Appearance.ForeColor = FARBE_ANZ_V
        KUBEZ3.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_STATUS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_STATUS.Enter

        If ebene = 1 Then       ' neuer Eintrag
            ebene = 2

            Call L_SCHALTEN()   ' Scharten und Felder richten!
        End If

        AKT_FELD = "STATUS"
        DD_STATUS.Appearance.ForeColor = FARBE_AKT_V
        DD_STATUS.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Status des Projektes, siehe Auswahlliste.")
        Me.Refresh()

        ' This runs after the active background has been set, so when tsm_WIF_STA is checked
        ' WIFFarbe wins over the highlight.
        If tsm_WIF_STA.Checked = True Then DD_STATUS.Appearance.BackColor = WIFFarbe

        Call L_GRID_EA()    ' Listeneinträge anzeigen

    End Sub

    Private Sub DD_STATUS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_STATUS.KeyDown

        ' Only Enter moves focus, to CB_LOESCHSPERRE, and Delete raises F7's Click. Up and Down
        ' return without moving focus.
        Select Case e.KeyValue
            Case Keys.Up
                Exit Sub

            Case Keys.Down
                Exit Sub

            Case Keys.Right
                Exit Sub

            Case Keys.Left
                Exit Sub

            Case Keys.PageDown
                Exit Sub

            Case Keys.Home
                Exit Sub

            Case Keys.Enter
                CB_LOESCHSPERRE.Focus()
                Exit Sub

            Case Keys.Delete
                F7.PerformClick()
                Exit Sub

            Case Keys.End

        End Select


    End Sub

    Private Sub DD_STATUS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_STATUS.Leave

        DD_STATUS.Appearance.ForeColor = FARBE_ANZ_V
        DD_STATUS.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        ' Because WIFFarbe replaces the display background set just above, the marking stays
        ' visible after focus leaves.
        If tsm_WIF_STA.Checked = True Then DD_STATUS.Appearance.BackColor = WIFFarbe    ' Farbwechsel eingeschaltet!

    End Sub

    ''' <summary>
    ''' Unlike the text fields, this checkbox gets no highlight colours on Enter, and its Leave only
    ''' clears the status hint.
    ''' </summary>
    Private Sub CB_LOESCHSPERRE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_LOESCHSPERRE.Enter

        If ebene = 1 Then       ' neuer Eintrag
            ebene = 2

            Call L_SCHALTEN()   ' Scharten und Felder richten!
        End If

        AKT_FELD = "LOESCHSPERRE"

        iBS_SetStatusText("Aktiviert: Das Projekt ist gegen Löschen geschützt.")
        Me.Refresh()

        Call L_GRID_EA()    ' Listeneinträge anzeigen

    End Sub

    Private Sub CB_LOESCHSPERRE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_LOESCHSPERRE.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                Exit Sub

            Case Keys.Down
                Exit Sub

            Case Keys.Right
                Exit Sub

            Case Keys.Left
                Exit Sub

            Case Keys.PageDown
                Exit Sub

            Case Keys.Home
                Exit Sub

            ' Enter is the only key that moves focus onward, here to KUERZEL.
            Case Keys.Enter
                KUERZEL.Focus()
                Exit Sub

            Case Keys.Delete
                F7.PerformClick()
                Exit Sub

            Case Keys.End

        End Select

    End Sub

    Private Sub CB_LOESCHSPERRE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_LOESCHSPERRE.Leave

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub KUERZEL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KUERZEL.Enter

        If ebene = 1 Then       ' neuer Eintrag
            ebene = 2

            Call L_SCHALTEN()   ' Scharten und Felder richten!
        End If

        AKT_FELD = "KUERZEL"
        KUERZEL.Appearance.ForeColor = FARBE_AKT_V
        KUERZEL.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kürzel für dieses Projekt")
        Me.Refresh()

        ' tsm_WIF_KUE controls the marking for this field, in the same way as tsm_WIF_STA for the
        ' status field.
        If tsm_WIF_KUE.Checked = True Then KUERZEL.Appearance.BackColor = WIFFarbe    ' Farbwechsel eingeschaltet!

        Call L_GRID_EA()    ' Listeneinträge anzeigen

    End Sub

    Private Sub KUERZEL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KUERZEL.KeyDown

        ' Up goes back to CB_LOESCHSPERRE, and Down and Enter go on to UPROVON.
        Select Case e.KeyValue
            Case Keys.Up
                CB_LOESCHSPERRE.Focus()
                Exit Sub

            Case Keys.Down
                UPROVON.Focus()
                Exit Sub

            Case Keys.Right
                Exit Sub

            Case Keys.Left
                Exit Sub

            Case Keys.PageDown
                Exit Sub

            Case Keys.Home
                Exit Sub

            Case Keys.Enter
                UPROVON.Focus()
                Exit Sub

            Case Keys.Delete
                F7.PerformClick()
                Exit Sub

            Case Keys.End

        End Select

    End Sub

    Private Sub KUERZEL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KUERZEL.TextChanged

        If KUERZEL.Value = "" Then Exit Sub

        ' The abbreviation is limited to 15 characters. The warning starts at 16, and there is no
        ' colour warning as there is for the short names. With 10 characters typed, the hint shows
        ' 5 remaining.
        If KUERZEL.TextLength > 15 Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Die max. Länge des Kürzels [=15 Stellen] ist erreicht!")
            UFModule.PutItemID(ASKText, "T1", "") : UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "") : UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "") : UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "") : UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        Else
            iBS_SetStatusText("Es können noch " & 15 - KUERZEL.TextLength & " Zeichen eingegeben werden [" & KUERZEL.TextLength & " Zeichen bisher].")
        End If

    End Sub

    Private Sub KUERZEL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KUERZEL.Leave

        KUERZEL.Appearance.ForeColor = FARBE_ANZ_V
        KUERZEL.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        If tsm_WIF_KUE.Checked = True Then KUERZEL.Appearance.BackColor = WIFFarbe    ' Farbwechsel eingeschaltet!

    End Sub

    Private Sub UPROVON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles UPROVON.Enter

        If ebene = 1 Then       ' neuer Eintrag
            ebene = 2

            Call L_SCHALTEN()   ' Scharten und Felder richten!
        End If

        AKT_FELD = "UPROVON"
        UPROVON.Appearance.ForeColor = FARBE_AKT_V
        UPROVON.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Unterprojekt von...")
        Me.Refresh()

        ' tsm_WIF_UPR controls the marking of the parent project field.
        If tsm_WIF_UPR.Checked = True Then UPROVON.Appearance.BackColor = WIFFarbe    ' Farbwechsel eingeschaltet!

        Call L_GRID_EA()    ' Listeneinträge anzeigen

    End Sub

    Private Sub UPROVON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UPROVON.KeyDown

        ' Up goes to KUERZEL, and Down and Enter go to BAUHERR.
        Select Case e.KeyValue
            Case Keys.Up
                KUERZEL.Focus()
                Exit Sub

            Case Keys.Down
                BAUHERR.Focus()
                Exit Sub

            Case Keys.Right
                Exit Sub

            Case Keys.Left
                Exit Sub

            Case Keys.PageDown
                Exit Sub

            Case Keys.Home
                Exit Sub

            Case Keys.Enter
                BAUHERR.Focus()
                Exit Sub

            Case Keys.Shift + Keys.Tab
                KUERZEL.Focus()
                Exit Sub

            Case Keys.Delete
                F7.PerformClick()
                Exit Sub

            Case Keys.End

        End Select

    End Sub

    Private Sub UPROVON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles UPROVON.Leave

        UPROVON.Appearance.ForeColor = FARBE_ANZ_V
        UPROVON.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        If tsm_WIF_UPR.Checked = True Then UPROVON.Appearance.BackColor = WIFFarbe    ' Farbwechsel eingeschaltet!

    End Sub

    Private Sub BAUHERR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAUHERR.Enter

        If ebene = 1 Then       ' neuer Eintrag
            ebene = 2

            Call L_SCHALTEN()   ' Scharten und Felder richten!
        End If

        AKT_FELD = "BAUHERR"
        ' ADNR is cleared on every Enter because BAUHERR_KeyDown compares it with 1 after the
        ' lookup. Clearing it here stops a count from an earlier visit from sending focus to
        ' ADANZ.
        ADNR = 0

        BAUHERR.Appearance.ForeColor = FARBE_AKT_V
        BAUHERR.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Adresse des Bauherren|Auftraggebers [Hinweis: 'B'<Enter> zeigt alle Anschriften mit 'B' beginnend an]" & _
                          "[Hinweis: Eine evtl. abweichende AG Adresse für Rechnungen kann bei der Rechnungsschreibung definiert werden!]")
        Me.Refresh()

        If tsm_WIF_BAU.Checked = True Then BAUHERR.Appearance.BackColor = WIFFarbe    ' Farbwechsel eingeschaltet!

        Call L_GRID_EA()    ' Listeneinträge anzeigen

    End Sub

    Private Sub BAUHERR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BAUHERR.KeyDown

        ' Richtung is 0 for no action, 1 to go back to UPROVON and 2 to go on to PLANUNG. A lookup
        ' runs only when it is not 0.
        Dim Richtung As Integer = 0

        Select Case e.KeyValue
            Case Keys.Up
                Richtung = 1

            Case Keys.Down
                Richtung = 2

            ' VB cases do not fall through. Right, Left, PageDown and Home match empty cases and
            ' leave Richtung at 0; only Tab sets it to 2.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Tab
                Richtung = 2

            Case Keys.Enter
                ' Enter on an empty field skips the lookup and goes straight to PLANUNG.
                If BAUHERR.Value = "" Then
                    PLANUNG.Focus()
                    Exit Sub
                End If

                Richtung = 2

            Case Keys.Delete
                F7.PerformClick()
                Exit Sub

            ' Keys.None is counted as a backward move, so it also triggers the lookup.
            Case Keys.None
                Richtung = 1

            Case Keys.End

        End Select

        If Richtung = 0 Then Exit Sub

        Call L_FERTIG_BAUHERR()

        ' After a failed lookup both fields are cleared. The empty value then sends focus on to
        ' B_BAUHERR1 at the next check, so the refocus here does not decide where focus ends up.
        If DollarStatus = -1 Then
            BAUHERR.Value = ""
            BAUHERR1.Value = ""
            BAUHERR.Focus()
        End If

        If BAUHERR.Value = "" Then
            B_BAUHERR1.Focus()
        Else
            ' More than one match (ADNR > 1) sends focus to ADANZ whatever the direction.
            ' Otherwise Richtung decides between UPROVON and PLANUNG.
            If ADNR > 1 Then
                ADANZ.Focus()
            Else
                If Richtung = 1 Then
                    UPROVON.Focus()
                Else
                    PLANUNG.Focus()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Ends editing of the client text. It resets the colours without WIFFarbe and then runs the
    ''' lookup, whose DollarStatus the caller reads afterwards.
    ''' </summary>
    Private Sub L_FERTIG_BAUHERR()

        BAUHERR.Appearance.ForeColor = FARBE_ANZ_V
        BAUHERR.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        If BAUHERR.Value = "" Then
            ' An empty name also clears the stored address number, so no stale number is left
            ' behind.
            BAUHERR1.Value = ""
        Else
            ' DollarStatus is reset before L_LESE_ADN so the caller's check for -1 reflects only
            ' this lookup. The typed text, the current number from BAUHERR1 and the tag "BH" are
            ' passed in.
            DollarStatus = 0
            Call L_LESE_ADN(BAUHERR.Value, iBSInt(BAUHERR1.Value), "BH")
        End If

    End Sub

    Private Sub BAUHERR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAUHERR.Leave

        BAUHERR.Appearance.ForeColor = FARBE_ANZ_V
        BAUHERR.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        ' tsm_WIF_BAU reapplies the marking colour after the display colours are restored.
        If tsm_WIF_BAU.Checked = True Then BAUHERR.Appearance.BackColor = WIFFarbe    ' Farbwechsel eingeschaltet!

    End Sub

    Private Sub B_BAUHERR1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_BAUHERR1.Enter

        ' Saves the current colour before the header colour is shown, so Leave can put it back.
        ButtonBackcolor = B_BAUHERR1.BackColor
        B_BAUHERR1.BackColor = HeaderFarbe

    End Sub

    Private Sub B_BAUHERR1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_BAUHERR1.Leave

        B_BAUHERR1.BackColor = ButtonBackcolor

    End Sub

    Private Sub B_BAUHERR1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_BAUHERR1.Click

        ' While StartMerker is True, clicks are ignored completely, including the ebene switch.
        If StartMerker = True Then Exit Sub

        If ebene = 1 Then       ' neuer Eintrag
            ebene = 2
            Call L_SCHALTEN()   ' Scharten und Felder richten!
        End If

        ' The current number is passed to L_GLADRES. Whatever value BauherrNr holds after the call
        ' is written back to BAUHERR1.
        Dim BauherrNr As Integer = iBSInt(BAUHERR1.Value)
        Call L_GLADRES(BauherrNr)

        BAUHERR1.Value = BauherrNr

        ' A number of 0 clears both the name and the number fields.
        If iBSInt(BAUHERR1.Value) = 0 Then
            BAUHERR.Value = ""
            BAUHERR1.Value = ""
        Else

            Call L_LESE_ADI(iBSInt(BAUHERR1.Value))

            ' On success, only row 0 of dtGLADRES is read.
            If DollarStatus = 0 Then
                ' The highest non-blank name line decides the layout, and every lower name line is
                ' included even when blank. With NAME1 "A", NAME2 to NAME4 blank, street "S",
                ' PLZ_STR "12345" and ORT "X", the result is "A · S · 12345 X".
                If iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim <> "" Then
                    BAUHERR.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & _
                                       iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim & " · " & _
                                       iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim

                ElseIf iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim <> "" Then
                    BAUHERR.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & _
                                        iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & _
                                        iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim

                ElseIf iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim <> "" Then
                    BAUHERR.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & _
                                        iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & _
                                        iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                Else
                    BAUHERR.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & _
                                        iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                End If
            Else
                ' A failed read clears only the displayed text; the number stays in BAUHERR1.
                BAUHERR.Value = ""
            End If
        End If

    End Sub

    Private Sub B_BAUHERR2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_BAUHERR2.Enter

        ' Uses the same shared ButtonBackcolor field as B_BAUHERR1.
        ButtonBackcolor = B_BAUHERR2.BackColor
        B_BAUHERR2.BackColor = HeaderFarbe


    End Sub

    Private Sub B_BAUHERR2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_BAUHERR2.Leave

        B_BAUHERR2.BackColor = ButtonBackcolor

    End Sub

End Class
