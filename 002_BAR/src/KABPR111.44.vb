' Event handlers for one block of a data-entry form: two address fields (PLANUNG and H_BIETER),
' three check boxes for print position, and the KALKULATOR, BAULEITER, SUBMISSION and UHRZEIT
' entries. Each Enter handler first raises ebene from 1 to 2 through L_SCHALTEN, records the field
' in AKT_FELD, highlights it and shows a hint in the status bar; each Leave handler restores the
' display colours. KeyDown handlers pass focus along a fixed chain, and F16 fires the F7 button.
' An address is chosen either with a button, which runs L_GLADRES and builds a one-line display
' through L_LESE_ADI, or by typing text, which the L_FERTIG_ routines resolve through L_LESE_ADN.
' The shared DollarStatus and ADNR values then decide where focus goes.
Imports System.Drawing.Printing
Imports GL.GLModule


Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Picks the planning address by number: the chosen number goes to BAUHERR2 and a readable
    ''' summary goes to PLANUNG.
    ''' </summary>
    Private Sub B_BAUHERR2_Click(sender As Object, e As EventArgs) Handles B_BAUHERR2.Click

        ' While StartMerker is True the click has no effect.
        If StartMerker = True Then
            Exit Sub
        End If

        ' Only the first edit moves ebene from 1 to 2 and calls L_SCHALTEN; later calls see 2 and
        ' skip it. Every Enter handler below repeats this check.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' Adresse starts at 0 and is passed to L_GLADRES; whatever it holds afterwards is taken as
        ' the address number, so a 0 clears the display text.
        Dim Adresse As Integer = 0

        L_GLADRES(Adresse)

        BAUHERR2.Value = Adresse

        If BAUHERR2.Value = 0 Then
            '** Keine Adresse angegeben

            PLANUNG.Value = ""

        Else

            ' L_LESE_ADI is expected to fill dtGLADRES for this number; only a DollarStatus of 0
            ' counts as success, and row 0 is then read.
            L_LESE_ADI(BAUHERR2.Value)
            If DollarStatus = 0 Then
                '** Adresse ausgewählt
                If iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim = "" Then
                    ' With NAME2 blank, the parts are joined with " · " and postcode and city are
                    ' separated by a space; for example NAME1 "Büro Nord", STR "Hauptstr. 1",
                    ' PLZ_STR "12345", ORT "Stadt" gives "Büro Nord · Hauptstr. 1 · 12345 Stadt".
                    PLANUNG.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim + " · " + iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim + " · " + iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim + " " + iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                Else
                    ' Same layout with NAME2 inserted as a second segment after NAME1.
                    PLANUNG.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim + " · " + iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim + " · " + iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim + " · " + iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim + " " + iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                End If

            Else
                ' If the lookup fails, the text is cleared but BAUHERR2 keeps the number that
                ' L_GLADRES returned.
                PLANUNG.Value = ""
            End If

        End If


    End Sub

    Private Sub PLANUNG_Enter(sender As Object, e As EventArgs) Handles PLANUNG.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' ADNR is reset to 0 on entry so that the ADNR > 1 test in KeyDown only reflects the
        ' lookup done for this visit.
        AKT_FELD = "PLANUNG"
        ADNR = 0
        PLANUNG.Appearance.ForeColor = FARBE_AKT_V
        PLANUNG.Appearance.BackColor = FARBE_AKT_H
        ' The status text tells the user that typing a leading letter and pressing Enter lists the
        ' matching addresses.
        iBS_SetStatusText("Adresse des Planungsbüro's oder Ingenieurbüro's.[Hinweis: 'B'<Enter> zeigt alle Anschriften mit 'B' beginnend an]")
        Refresh()
        ' The WIF colour is applied after the active colour, so when tsm_WIF_PLA is checked it
        ' replaces the highlight even while the field has focus.
        If tsm_WIF_PLA.Checked = True Then
            PLANUNG.Appearance.BackColor = WIFFarbe
        End If

        '** Grid mit Adressen
        L_GRID_EA()
    End Sub

    Private Sub PLANUNG_KeyDown(sender As Object, e As KeyEventArgs) Handles PLANUNG.KeyDown

        Dim richtung As Integer = 0

        ' richtung records the direction of travel: 1 for Up, 2 for Down, Tab, or Enter with text.
        ' Every other key leaves it at 0 and ends the handler before the address is resolved.
        Select Case e.KeyValue
            Case Keys.Up
                '** nach oben
                richtung = 1

            Case Keys.Down
                '** nach unten
                richtung = 2
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Insert
                Dim merker As String = ""

            Case Keys.Tab
                '** nach unten
                richtung = 2

            Case Keys.Enter

                ' Enter on an empty field jumps straight to H_BIETER without calling
                ' L_FERTIG_PLANUNG, so BAUHERR2 is not reset on this path.
                If PLANUNG.Value = "" Then
                    H_BIETER.Focus()
                    Exit Sub
                Else
                    richtung = 2
                End If

            ' F16 is forwarded as a click on the form's F7 button.
            Case Keys.F16
                Me.F7.PerformClick()

            Case Keys.End

        End Select

        If richtung = 0 Then
            Exit Sub
        End If

        '** Fertig Planung
        L_FERTIG_PLANUNG()

        ' A DollarStatus of -1 from the lookup clears both the text and the number and keeps the
        ' user in PLANUNG.
        If DollarStatus = -1 Then
            PLANUNG.Value = ""
            BAUHERR2.Value = 0
            PLANUNG.Focus()
        Else

            ' Focus routing after a successful lookup: an empty field goes back to the picker
            ' button, an ADNR above 1 goes to ADANZ, and otherwise the direction selects BAUHERR
            ' (up) or BIETER (down).
            If PLANUNG.Value = "" Then
                B_BAUHERR2.Focus()
            ElseIf ADNR > 1 Then
                ADANZ.Focus()

            Else
                If richtung = 1 Then
                    BAUHERR.Focus()
                Else
                    BIETER.Focus()
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Ends editing of PLANUNG by restoring the display colours and turning the typed text into
    ''' BAUHERR2 through L_LESE_ADN.
    ''' </summary>
    Private Sub L_FERTIG_PLANUNG()

        PLANUNG.Appearance.ForeColor = FARBE_ANZ_V
        PLANUNG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        ' DollarStatus is cleared before the branch, so an empty field always reports 0 and cannot
        ' trigger the -1 branch in the caller with an old value.
        DollarStatus = 0

        If PLANUNG.Value = "" Then
            BAUHERR2.Value = 0
        Else

            ' Passes the typed text, the current number and the tag "PL" to L_LESE_ADN. Its result
            ' is read afterwards from DollarStatus and ADNR.
            L_LESE_ADN(PLANUNG.Value, BAUHERR2.Value, "PL")

        End If


    End Sub

    Private Sub PLANUNG_Leave(sender As Object, e As EventArgs) Handles PLANUNG.Leave
        PLANUNG.Appearance.ForeColor = FARBE_ANZ_V
        PLANUNG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        ' Leave applies the WIF colour again so a flagged field keeps that colour while it is not
        ' focused.
        If tsm_WIF_PLA.Checked = True Then
            PLANUNG.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub B_BIETER_Enter(sender As Object, e As EventArgs) Handles B_BIETER.Enter
        ' The button's current colour is saved in the shared ButtonBackcolor so that Leave can
        ' restore it exactly.
        ButtonBackcolor = B_BIETER.BackColor
        B_BIETER.BackColor = HeaderFarbe
    End Sub

    Private Sub B_BIETER_Leave(sender As Object, e As EventArgs) Handles B_BIETER.Leave
        B_BIETER.BackColor = ButtonBackcolor
    End Sub

    ''' <summary>
    ''' Same selection logic as B_BAUHERR2_Click, writing the number to BIETER and the summary to
    ''' H_BIETER.
    ''' </summary>
    Private Sub B_BIETER_Click(sender As Object, e As EventArgs) Handles B_BIETER.Click
        If StartMerker = True Then
            Exit Sub
        End If

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        Dim Adresse As Integer = 0

        L_GLADRES(Adresse)

        BIETER.Value = Adresse

        If BIETER.Value = 0 Then
            '** Keine Adresse angegeben

            H_BIETER.Value = ""

        Else

            L_LESE_ADI(BIETER.Value)
            If DollarStatus = 0 Then
                '** Adresse ausgewählt
                If iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim = "" Then
                    ' Same " · " layout as the planning address: NAME1, STR, then postcode and
                    ' city separated by a space.
                    H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim + " · " + iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim + " · " + iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim + " " + iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                Else
                    H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim + " · " + iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim + " · " + iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim + " · " + iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim + " " + iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                End If
            Else
                ' The text is cleared on a failed lookup, while BIETER keeps the picked number.
                H_BIETER.Value = ""
            End If

        End If

    End Sub

    Private Sub H_BIETER_Enter(sender As Object, e As EventArgs) Handles H_BIETER.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BIETER"
        ADNR = 0
        H_BIETER.Appearance.ForeColor = FARBE_AKT_V
        H_BIETER.Appearance.BackColor = FARBE_AKT_H
        ' The hint also states that an empty bidder field means the company address is used.
        iBS_SetStatusText("Adresse des Bieters. [Hinweis: 'B'<Enter> zeigt alle Anschriften mit 'B' beginnend an] [Kein Eintrag, dann wird die Firmenanschrift übernommen]")
        Refresh()
        If tsm_WIF_BIE.Checked = True Then
            H_BIETER.Appearance.BackColor = WIFFarbe
        End If

        '** Grid mit Adressen
        L_GRID_EA()
    End Sub

    Private Sub H_BIETER_KeyDown(sender As Object, e As KeyEventArgs) Handles H_BIETER.KeyDown

        Dim richtung As Integer = 0

        Select Case e.KeyValue
            Case Keys.Up
                '** nach oben
                richtung = 1

            Case Keys.Down
                '** nach unten
                richtung = 2
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Tab
                '** nach unten
                richtung = 2

            Case Keys.Enter

                ' Enter on an empty field skips the lookup and moves on to CB_KZ_LI.
                If H_BIETER.Value = "" Then
                    CB_KZ_LI.Focus()
                    Exit Sub
                Else
                    richtung = 2
                End If

            Case Keys.F16
                Me.F7.PerformClick()

            Case Keys.End

        End Select

        If richtung = 0 Then
            Exit Sub
        End If

        '** Fertig Bieter
        L_FERTIG_BIETER()

        ' This block has no Else, so the routing below still runs afterwards; with the field now
        ' empty it moves focus on to B_BIETER.
        If DollarStatus = -1 Then
            H_BIETER.Value = ""
            BIETER.Value = 0
            H_BIETER.Focus()
        End If

        If H_BIETER.Value = "" Then
            B_BIETER.Focus()
        Else

            ' An ADNR above 1 sends focus to ADANZ; otherwise Up returns to PLANUNG and Down goes
            ' on to CB_KZ_LI.
            If ADNR > 1 Then
                ADANZ.Focus()

            Else
                If richtung = 1 Then
                    PLANUNG.Focus()
                Else
                    CB_KZ_LI.Focus()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Ends editing of H_BIETER; an empty field sets BIETER to 0, otherwise L_LESE_ADN resolves the
    ''' text with the tag "BI".
    ''' </summary>
    Private Sub L_FERTIG_BIETER()

        H_BIETER.Appearance.ForeColor = FARBE_ANZ_V
        H_BIETER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()


        If H_BIETER.Value = "" Then
            BIETER.Value = 0
            '** raus, keine Adresse vorhanden
        Else

            ' Unlike L_FERTIG_PLANUNG, DollarStatus is reset only when there is text, so an empty
            ' field leaves it at whatever value it already had.
            DollarStatus = 0

            L_LESE_ADN(H_BIETER.Value, BIETER.Value, "BI")

        End If

    End Sub

    Private Sub H_BIETER_Leave(sender As Object, e As EventArgs) Handles H_BIETER.Leave

        H_BIETER.Appearance.ForeColor = FARBE_ANZ_V
        H_BIETER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        If tsm_WIF_BIE.Checked = True Then
            H_BIETER.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    ''' <summary>
    ''' CB_KZ_LI, CB_KZ_RE and CB_KZ_IN act as one choice. A click that leaves this box unchecked
    ''' checks it again, and a click that leaves it checked clears the other two.
    ''' </summary>
    Private Sub CB_KZ_LI_Click(sender As Object, e As EventArgs) Handles CB_KZ_LI.Click

        If CB_KZ_LI.Checked = False Then
            CB_KZ_LI.Checked = True

        Else
            CB_KZ_RE.Checked = False
            CB_KZ_IN.Checked = False

        End If

    End Sub

    Private Sub CB_KZ_LI_Enter(sender As Object, e As EventArgs) Handles CB_KZ_LI.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KZ_RE"

        ' The hint states that this option prints the planning address on the left on quotes and
        ' invoices.
        iBS_SetStatusText("Aktiviert: Anschrift Planung wird bei Angebots- und Rechnungsdruck 'LINKS' gedruckt.")
        Refresh()

        CB_KZ_LI.BackColor = FARBE_AKT_H

        '** Grid mit Adressen
        L_GRID_EA()
    End Sub

    ''' <summary>
    ''' Focus chain: Up goes to H_BIETER, and Down or Enter goes to CB_KZ_RE.
    ''' </summary>
    Private Sub CB_KZ_LI_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KZ_LI.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_BIETER.Focus()

            Case Keys.Down
                CB_KZ_RE.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_KZ_RE.Focus()

            Case Keys.F16
                Me.F7.PerformClick()

            Case Keys.End


        End Select

    End Sub

    Private Sub CB_KZ_LI_Leave(sender As Object, e As EventArgs) Handles CB_KZ_LI.Leave
        iBS_SetStatusText("")
        Refresh()
        ' Leave resets the box to a fixed opaque grey (240, 240, 240) rather than to a saved
        ' colour.
        CB_KZ_LI.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Same one-of-three rule as CB_KZ_LI_Click, here keeping CB_KZ_RE as the selected option.
    ''' </summary>
    Private Sub CB_KZ_RE_Click(sender As Object, e As EventArgs) Handles CB_KZ_RE.Click
        If CB_KZ_RE.Checked = False Then
            CB_KZ_RE.Checked = True

        Else

            CB_KZ_LI.Checked = False
            CB_KZ_IN.Checked = False

        End If

    End Sub

    Private Sub CB_KZ_RE_Enter(sender As Object, e As EventArgs) Handles CB_KZ_RE.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KZ_RE"

        iBS_SetStatusText("Aktiviert: Anschrift Planung wird bei Angebots- und Rechnungsdruck 'RECHTS' gedruckt.")
        Refresh()

        CB_KZ_RE.BackColor = FARBE_AKT_H

        '** Grid mit Adressen
        L_GRID_EA()
    End Sub

    ''' <summary>
    ''' Focus chain: Up goes to CB_KZ_LI, and Down or Enter goes to CB_KZ_IN.
    ''' </summary>
    Private Sub CB_KZ_RE_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KZ_RE.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_KZ_LI.Focus()

            Case Keys.Down
                CB_KZ_IN.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                CB_KZ_IN.Focus()

            Case Keys.F16
                Me.F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub CB_KZ_RE_Leave(sender As Object, e As EventArgs) Handles CB_KZ_RE.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_KZ_RE.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Same one-of-three rule, keeping CB_KZ_IN as the selected option.
    ''' </summary>
    Private Sub CB_KZ_IN_Click(sender As Object, e As EventArgs) Handles CB_KZ_IN.Click
        If CB_KZ_IN.Checked = False Then
            CB_KZ_IN.Checked = True

        Else
            CB_KZ_LI.Checked = False
            CB_KZ_RE.Checked = False

        End If

    End Sub

    Private Sub CB_KZ_IN_Enter(sender As Object, e As EventArgs) Handles CB_KZ_IN.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KZ_IN"

        ' This option keeps the planning address for information only, and it is not printed.
        iBS_SetStatusText("Aktiviert: Anschrift Planung dient nur der Information und wird nicht gedruckt.")
        Refresh()

        CB_KZ_IN.BackColor = FARBE_AKT_H

        '** Grid mit Adressen
        L_GRID_EA()
    End Sub

    ''' <summary>
    ''' Down or Enter leaves the check-box group for KALKULATOR; Up returns to CB_KZ_RE.
    ''' </summary>
    Private Sub CB_KZ_IN_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KZ_IN.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_KZ_RE.Focus()

            Case Keys.Down
                KALKULATOR.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                KALKULATOR.Focus()

            Case Keys.F16
                Me.F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub CB_KZ_IN_Leave(sender As Object, e As EventArgs) Handles CB_KZ_IN.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_KZ_IN.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub KALKULATOR_Enter(sender As Object, e As EventArgs) Handles KALKULATOR.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KALKULATOR"
        iBS_SetStatusText("Name des Kalkulators")
        Refresh()
        KALKULATOR.Appearance.ForeColor = FARBE_AKT_V
        KALKULATOR.Appearance.BackColor = FARBE_AKT_H

        ' The WIF flag for this field is tsm_WIF_KAL, checked after the active colour so it takes
        ' precedence.
        If tsm_WIF_KAL.Checked = True Then
            KALKULATOR.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    ''' <summary>
    ''' Focus chain: Up goes to CB_KZ_IN, and Down or Enter goes to BAULEITER.
    ''' </summary>
    Private Sub KALKULATOR_KeyDown(sender As Object, e As KeyEventArgs) Handles KALKULATOR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_KZ_IN.Focus()

            Case Keys.Down
                BAULEITER.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                BAULEITER.Focus()

            Case Keys.F16
                Me.F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub KALKULATOR_Leave(sender As Object, e As EventArgs) Handles KALKULATOR.Leave

        KALKULATOR.Appearance.ForeColor = FARBE_ANZ_V
        KALKULATOR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        If tsm_WIF_KAL.Checked = True Then
            KALKULATOR.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub BAULEITER_Enter(sender As Object, e As EventArgs) Handles BAULEITER.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BAULEITER"
        iBS_SetStatusText("Name des Bauleiters.")
        Refresh()
        BAULEITER.Appearance.ForeColor = FARBE_AKT_V
        BAULEITER.Appearance.BackColor = FARBE_AKT_H

        If tsm_WIF_BLE.Checked = True Then
            BAULEITER.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    ''' <summary>
    ''' Focus chain: Up goes to KALKULATOR, and Down or Enter goes to SUBMISSION.
    ''' </summary>
    Private Sub BAULEITER_KeyDown(sender As Object, e As KeyEventArgs) Handles BAULEITER.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                KALKULATOR.Focus()

            Case Keys.Down
                SUBMISSION.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                SUBMISSION.Focus()

            Case Keys.F16
                Me.F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub BAULEITER_Leave(sender As Object, e As EventArgs) Handles BAULEITER.Leave
        BAULEITER.Appearance.ForeColor = FARBE_ANZ_V
        BAULEITER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        If tsm_WIF_BLE.Checked = True Then
            BAULEITER.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub SUBMISSION_Enter(sender As Object, e As EventArgs) Handles SUBMISSION.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "SUBMISSION"
        iBS_SetStatusText("Submissionsdatum")
        Refresh()
        SUBMISSION.Appearance.ForeColor = FARBE_AKT_V
        SUBMISSION.Appearance.BackColor = FARBE_AKT_H

        If tsm_WIF_SUB.Checked = True Then
            SUBMISSION.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    ''' <summary>
    ''' Focus chain: Up goes to BAULEITER, and Down or Enter goes to UHRZEIT.
    ''' </summary>
    Private Sub SUBMISSION_KeyDown(sender As Object, e As KeyEventArgs) Handles SUBMISSION.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                BAULEITER.Focus()

            Case Keys.Down
                UHRZEIT.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home

            Case Keys.Enter
                UHRZEIT.Focus()


            Case Keys.F16
                Me.F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub SUBMISSION_Leave(sender As Object, e As EventArgs) Handles SUBMISSION.Leave
        SUBMISSION.Appearance.ForeColor = FARBE_ANZ_V
        SUBMISSION.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        If tsm_WIF_SUB.Checked = True Then
            SUBMISSION.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub UHRZEIT_Enter(sender As Object, e As EventArgs) Handles UHRZEIT.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "UHRZEIT"
        iBS_SetStatusText("Submission: Uhrzeit: Geben Sie die Uhrzeit bitte über die Tastatur ein.")
        Refresh()
        ' UHRZEIT is coloured through its own ForeColor and BackColor rather than through an
        ' Appearance object as the other fields are.
        UHRZEIT.ForeColor = FARBE_AKT_V
        UHRZEIT.BackColor = FARBE_AKT_H

        ' The time shares the tsm_WIF_SUB flag with the submission date.
        If tsm_WIF_SUB.Checked = True Then
            UHRZEIT.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub UHRZEIT_KeyDown(sender As Object, e As KeyEventArgs) Handles UHRZEIT.KeyDown
        ' Up and Down do nothing here, so only Enter moves on, to DD_UST, and F16 still fires F7.
        Select Case e.KeyValue
            Case Keys.Up


            Case Keys.Down


            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home


            Case Keys.Enter
                DD_UST.Focus()


            Case Keys.F16
                Me.F7.PerformClick()

            Case Keys.End


        End Select
    End Sub

End Class
