' Drives focus, highlighting and arrow-key navigation for a chain of input fields on the KASSA012
' form, and adds a live search box and a progress bar toggle. Each field's Enter handler switches
' ebene from 1 to 2 and calls L_SCHALTEN, records a field name in AKT_FELD, paints the active
' colours and sets a status hint; the matching Leave handler restores the display colours and
' clears the status. Down and Return move along a fixed order: DD_TAB, DD_RART, then DD_GER_LOHN
' and DD_GER_BETR only when DD_TAB holds "G", then DD_KA_LOHN through DD_KA_REIFEN, ending at F8,
' while F16 clicks F7 from any field. Typing in SUEIN triggers B_SUCH once the text reaches
' SUEIN_AB characters; the click handler remembers the entry in the dropdown and calls L_HOLE_SA.
' L_PB_ANZ swaps button F1 for the progress bar UPB and back.
Partial Class KASSA012
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Restores the display colours FARBE_ANZ_V/FARBE_ANZ_H that an Enter handler replaces with
    ''' FARBE_AKT_V/FARBE_AKT_H, and empties the status line; every Leave handler below follows this
    ''' same pattern.
    ''' </summary>
    Private Sub DD_KA_Leave(sender As System.Object, e As System.EventArgs) Handles DD_KA.Leave

        DD_KA.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Refresh repaints the form at once, so the colour change shows before the next field's
        ' Enter handler paints its own highlight.
        Me.Refresh()
    End Sub

    Private Sub DD_TAB_Enter(sender As System.Object, e As System.EventArgs) Handles DD_TAB.Enter

        ' Only the first entry into any of these fields while ebene is 1 calls L_SCHALTEN; later
        ' entries find ebene already at 2 and skip it, so the switch runs once per change of
        ' level.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' AKT_FELD holds a string name of the focused field, not always the control name: DD_RART
        ' stores "RART", DD_KA_LOHN stores "DD_GK_LOHN" and DD_KA_BST stores "DD_GK_BST", so code
        ' that tests AKT_FELD must use these exact strings.
        AKT_FELD = "DD_TAB"
        DD_TAB.Appearance.ForeColor = FARBE_AKT_V
        DD_TAB.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub DD_TAB_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_TAB.KeyDown
        ' VB Select Case never falls through, so the empty cases for Right, Left, PageDown, Home
        ' and End make those keys do nothing here, and Return has its own body doing the same as
        ' Down.
        Select Case e.KeyValue

            Case Keys.Up
                DD_KA.Focus()

            Case Keys.Down
                DD_RART.Focus()

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                DD_RART.Focus()

            ' F16 clicks F7 from every field in the chain, so that shortcut works whichever field
            ' has focus.
            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub DD_TAB_Leave(sender As System.Object, e As System.EventArgs) Handles DD_TAB.Leave

        DD_TAB.Appearance.ForeColor = FARBE_ANZ_V
        DD_TAB.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_RART_Enter(sender As System.Object, e As System.EventArgs) Handles DD_RART.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "RART"
        DD_RART.Appearance.ForeColor = FARBE_AKT_V
        DD_RART.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Berechnungsgrundlage für diese Stammdatenart.")
        Me.Refresh()

    End Sub

    Private Sub DD_RART_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_RART.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                DD_TAB.Focus()

            Case Keys.Down
                ' The path branches on DD_TAB: with "G" focus goes on to DD_GER_LOHN; with any
                ' other value, including an empty one, all remaining fields are skipped and focus
                ' jumps straight to F8.
                If DD_TAB.Value = "G" Then
                    DD_GER_LOHN.Focus()
                Else
                    F8.Focus()
                End If

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                ' Return repeats the Down logic, so both keys take the same route through the
                ' chain.
                If DD_TAB.Value = "G" Then
                    DD_GER_LOHN.Focus()
                Else
                    F8.Focus()
                End If

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub DD_RART_Leave(sender As System.Object, e As System.EventArgs) Handles DD_RART.Leave

        DD_RART.Appearance.ForeColor = FARBE_ANZ_V
        DD_RART.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_GER_LOHN_Enter(sender As System.Object, e As System.EventArgs) Handles DD_GER_LOHN.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "DD_GER_LOHN"
        DD_GER_LOHN.Appearance.ForeColor = FARBE_AKT_V
        DD_GER_LOHN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stammdatenart für Lohn bei Geräten")
        Me.Refresh()

    End Sub

    Private Sub DD_GER_LOHN_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_GER_LOHN.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                ' Up goes back to DD_TAB, not to DD_RART, so moving upward from here passes over
                ' DD_RART.
                DD_TAB.Focus()

            Case Keys.Down
                ' The "G" test is repeated here; without "G" focus jumps to F8 instead of
                ' continuing to DD_GER_BETR and the cost-type fields below.
                If DD_TAB.Value = "G" Then
                    DD_GER_BETR.Focus()
                Else
                    F8.Focus()
                End If

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                If DD_TAB.Value = "G" Then
                    DD_GER_BETR.Focus()
                Else
                    F8.Focus()
                End If

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub DD_GER_LOHN_Leave(sender As System.Object, e As System.EventArgs) Handles DD_GER_LOHN.Leave

        DD_GER_LOHN.Appearance.ForeColor = FARBE_ANZ_V
        DD_GER_LOHN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_GER_BETR_Enter(sender As System.Object, e As System.EventArgs) Handles DD_GER_BETR.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "DD_GER_BETR"
        DD_GER_BETR.Appearance.ForeColor = FARBE_AKT_V
        DD_GER_BETR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Stammdatenart für Betriebsstoff bei Geräten")
        Me.Refresh()

    End Sub

    Private Sub DD_GER_BETR_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_GER_BETR.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                DD_GER_LOHN.Focus()

            ' From here on the chain no longer tests DD_TAB: Down and Return always go to
            ' DD_KA_LOHN, then on through the cost-type fields.
            Case Keys.Down
                DD_KA_LOHN.Focus()

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                DD_KA_LOHN.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub DD_GER_BETR_Leave(sender As System.Object, e As System.EventArgs) Handles DD_GER_BETR.Leave

        DD_GER_BETR.Appearance.ForeColor = FARBE_ANZ_V
        DD_GER_BETR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_LOHN_Enter(sender As System.Object, e As System.EventArgs) Handles DD_KA_LOHN.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "DD_GK_LOHN"
        DD_KA_LOHN.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_LOHN.Appearance.BackColor = FARBE_AKT_H
        ' The hint only tells the user how an empty field is treated; this handler itself fills in
        ' no value.
        iBS_SetStatusText("Gerätekostenart für Lohn. Keine Eingabe, dann aus Gerät oder eingegebener Kostenart.")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_LOHN_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_LOHN.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                DD_GER_BETR.Focus()

            ' Each DD_KA_* field links to its neighbours both ways: Up returns to the previous
            ' field and Down or Return goes to the next, in the order LOHN, BST, AFA, ZINS,
            ' STEUER, VERSI, REP, REIFEN.
            Case Keys.Down
                DD_KA_BST.Focus()

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                DD_KA_BST.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select

    End Sub

    Private Sub DD_KA_LOHN_Leave(sender As System.Object, e As System.EventArgs) Handles DD_KA_LOHN.Leave

        DD_KA_LOHN.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_LOHN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_BST_Enter(sender As System.Object, e As System.EventArgs) Handles DD_KA_BST.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' Stored as "DD_GK_BST", not the control name, matching the "DD_GK_LOHN" used for
        ' DD_KA_LOHN.
        AKT_FELD = "DD_GK_BST"
        DD_KA_BST.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_BST.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Gerätekostenart für Betriebsstoff. Keine Eingabe, dann aus Gerät oder eingegebener Kostenart.")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_BST_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_BST.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                DD_KA_LOHN.Focus()

            Case Keys.Down
                DD_KA_AFA.Focus()

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                DD_KA_AFA.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub DD_KA_BST_Leave(sender As System.Object, e As System.EventArgs) Handles DD_KA_BST.Leave

        DD_KA_BST.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_BST.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_AFA_Enter(sender As System.Object, e As System.EventArgs) Handles DD_KA_AFA.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "DD_KA_AFA"
        DD_KA_AFA.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_AFA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Gerätekostenart für Afa. Keine Eingabe, dann aus Gerät oder eingegebener Kostenart.")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_AFA_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_AFA.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                DD_KA_BST.Focus()

            Case Keys.Down
                DD_KA_ZINS.Focus()

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                DD_KA_ZINS.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub DD_KA_AFA_Leave(sender As System.Object, e As System.EventArgs) Handles DD_KA_AFA.Leave

        DD_KA_AFA.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_AFA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_ZINS_Enter(sender As System.Object, e As System.EventArgs) Handles DD_KA_ZINS.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "DD_KA_ZINS"
        DD_KA_ZINS.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_ZINS.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Gerätekostenart für Zins. Keine Eingabe, dann aus Gerät oder eingegebener Kostenart.")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_ZINS_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_ZINS.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                DD_KA_AFA.Focus()

            Case Keys.Down
                DD_KA_STEUER.Focus()

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                DD_KA_STEUER.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub DD_KA_ZINS_Leave(sender As System.Object, e As System.EventArgs) Handles DD_KA_ZINS.Leave

        DD_KA_ZINS.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_ZINS.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_STEUER_Enter(sender As System.Object, e As System.EventArgs) Handles DD_KA_STEUER.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "DD_KA_STEUER"
        DD_KA_STEUER.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_STEUER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Gerätekostenart für Steuern. Keine Eingabe, dann aus Gerät oder eingegebener Kostenart.")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_STEUER_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_STEUER.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                DD_KA_ZINS.Focus()

            Case Keys.Down
                DD_KA_VERSI.Focus()

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                DD_KA_VERSI.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub DD_KA_STEUER_Leave(sender As System.Object, e As System.EventArgs) Handles DD_KA_STEUER.Leave

        DD_KA_STEUER.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_STEUER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_VERSI_Enter(sender As System.Object, e As System.EventArgs) Handles DD_KA_VERSI.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "DD_KA_VERSI"
        DD_KA_VERSI.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_VERSI.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Gerätekostenart für Versicherung. Keine Eingabe, dann aus Gerät oder eingegebener Kostenart.")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_VERSI_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_VERSI.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                DD_KA_STEUER.Focus()

            Case Keys.Down
                DD_KA_REP.Focus()

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                DD_KA_REP.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub DD_KA_VERSI_Leave(sender As System.Object, e As System.EventArgs) Handles DD_KA_VERSI.Leave

        DD_KA_VERSI.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_VERSI.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_REP_Enter(sender As System.Object, e As System.EventArgs) Handles DD_KA_REP.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "DD_KA_REP"
        DD_KA_REP.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_REP.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Gerätekostenart für Reparatur. Keine Eingabe, dann aus Gerät oder eingegebener Kostenart.")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_REP_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_REP.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                DD_KA_VERSI.Focus()

            Case Keys.Down
                DD_KA_REIFEN.Focus()

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                DD_KA_REIFEN.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub DD_KA_REP_Leave(sender As System.Object, e As System.EventArgs) Handles DD_KA_REP.Leave

        DD_KA_REP.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_REP.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_REIFEN_Enter(sender As System.Object, e As System.EventArgs) Handles DD_KA_REIFEN.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "DD_KA_REIFEN"
        DD_KA_REIFEN.Appearance.ForeColor = FARBE_AKT_V
        DD_KA_REIFEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Gerätekostenart für Reifen. Keine Eingabe, dann aus Gerät oder eingegebener Kostenart.")
        Me.Refresh()

    End Sub

    Private Sub DD_KA_REIFEN_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_KA_REIFEN.KeyDown
        Select Case e.KeyValue

            Case Keys.Up
                ' DD_KA_REIFEN is the last field in the chain; Down or Return leave it for F8.
                DD_KA_REP.Focus()

            Case Keys.Down
                F8.Focus()

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Return
                F8.Focus()

            Case Keys.F16
                F7.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub DD_KA_REIFEN_Leave(sender As System.Object, e As System.EventArgs) Handles DD_KA_REIFEN.Leave

        DD_KA_REIFEN.Appearance.ForeColor = FARBE_ANZ_V
        DD_KA_REIFEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub B_SUCH_Click(sender As System.Object, e As System.EventArgs) Handles B_SUCH.Click
        ' While StartMerker is True the click does nothing at all, neither updating the list nor
        ' loading data, and StartMerker stays as it is.
        If StartMerker Then
            ' bin bald über Textchanged gekommen
            Exit Sub
        End If

        Dim xi As Integer
        Dim AIS As String
        Dim IS_DA As Boolean

        ' The whole current input is the search term and is compared as a string against the
        ' dropdown entries.
        AIS = SUEIN.Value   ' aktuelle Eingabe auf String (komplett)
        IS_DA = False
        ' A linear scan over all dropdown entries; with an empty list the loop runs zero times,
        ' IS_DA stays False and the term is added. For example, with the items {"abc"} the term
        ' "abc" is found and nothing is added, while "abcd" becomes a second item.
        For xi = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(xi).ToString = AIS Then
                IS_DA = True
                Exit For
            End If
        Next

        ' Every search, live ones from TextChanged included, passes through here. Typing "müll"
        ' with SUEIN_AB = 3 therefore adds "mül" and then "müll" as separate entries.
        If Not IS_DA Then
            ' wenn bisher nicht in Drop Liste, dann hinzufügen
            SUEIN.Items.Add(AIS)
        End If

        StartMerker = False

        ' L_HOLE_SA runs after the dropdown update on each search that gets past the StartMerker
        ' check.
        L_HOLE_SA()

    End Sub

    Private Sub SUEIN_TextChanged(sender As System.Object, e As System.EventArgs) Handles SUEIN.TextChanged
        ' Live search runs only while SUEIN_AKTIV is True; otherwise only Return in SUEIN or a
        ' click on B_SUCH starts a search.
        If SUEIN_AKTIV = False Then
            Exit Sub
        End If

        Dim zl As Integer

        zl = SUEIN.TextLength
        ' SUEIN_AB is the minimum text length for a live search: with SUEIN_AB = 3, typing "ab"
        ' (length 2) exits here and "abc" (length 3) starts the search.
        If SUEIN_AB > zl Then
            Exit Sub
        End If

        B_SUCH.PerformClick()
        ' Focus goes back to SUEIN and the caret to the end of the text, so the next typed
        ' character is appended after the search ran.
        SUEIN.Focus()
        SUEIN.SelectionStart = SUEIN.TextLength

    End Sub

    Private Sub SUEIN_Enter(sender As System.Object, e As System.EventArgs) Handles SUEIN.Enter

        ' Both branches use green text and force lowercase input, so search terms and the dropdown
        ' entries built from them are lowercase; only the background differs, Wheat when live
        ' search is on and WhiteSmoke when it is off.
        If SUEIN_AKTIV Then
            SUEIN.Appearance.ForeColor = Drawing.Color.Green
            SUEIN.Appearance.BackColor = Drawing.Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Drawing.Color.Green
            SUEIN.Appearance.BackColor = Drawing.Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If

    End Sub

    Private Sub SUEIN_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown

        ' Same StartMerker guard as in B_SUCH_Click, so no key in SUEIN can start a search while
        ' it is set.
        If StartMerker Then
            ' bin bald über Gotfokus gekommen
            Exit Sub
        End If

        ' Only Return starts a search here; the other listed keys have empty cases and do nothing
        ' in this handler.
        Select Case e.KeyValue

            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Return
                B_SUCH.PerformClick()

            Case Keys.End

        End Select
    End Sub

    Private Sub SUEIN_Leave(sender As System.Object, e As System.EventArgs) Handles SUEIN.Leave

        ' Leaving SUEIN always puts focus on B_SUCH; this only focuses the button and does not
        ' click it.
        B_SUCH.Focus()

    End Sub

    ''' <summary>
    ''' Shows or hides the progress bar in place of button F1. ART = "AUS" hides UPB and shows F1;
    ''' any other ART shows UPB, 200 pixels wide, from 0 to V_MAX with a step of 1, so for V_MAX =
    ''' 50 the bar is full after 50 steps.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String,
                         V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
            F1.Visible = True
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Width = 200
            F1.Visible = False
            UPB.Maximum = V_MAX
            ' UPB_WiN chooses the look: True leaves the fill to the default themed alpha, while
            ' False makes it opaque and paints it with UPB_FARBE_V and UPB_FARBE_H.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1

        End If

    End Sub

End Class
