' Handles focus and keyboard navigation for the percentage fields BGK_EIN, BGK_MEN, BGK_ZEIT,
' BGK_UM and ARGE and the check boxes CB_WUG and CB_EZS. Each Enter handler highlights its field
' with the FARBE_AKT colours and puts a hint in the status bar. Each Leave handler undoes that
' with the FARBE_ANZ colours and clears the status text; numeric fields are also reformatted to
' two decimals. The KeyDown handlers form a fixed chain, BGK_EIN, BGK_MEN, BGK_ZEIT, BGK_UM,
' CB_WUG, CB_EZS, CB_PDF, which ARGE joins at CB_EZS.
Imports iBAS.DATEV
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports iBSTAPI
Imports Infragistics.Win
Imports iBS.Fehlerbehandlung
Imports iBS.Import.Auftrag
Imports GL


Partial Class KAL601
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Highlights the field so the user can see where input goes; the Leave handler restores the
    ''' display colours, so each pair must be kept in step.
    ''' </summary>
    Private Sub BGK_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BGK_EIN.Enter
        BGK_EIN.Appearance.ForeColor = FARBE_AKT_V
        BGK_EIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Einmalige Kosten der BGK in Prozent")
        ' Forces an immediate repaint, so the new colours and status text show before further
        ' input is processed.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down, Enter and Tab all move forward to BGK_MEN; there is no backward step, so Up does
    ''' nothing here.
    ''' </summary>
    Private Sub BGK_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BGK_EIN.KeyDown
        ' The empty cases change nothing, and e.Handled is never set, so each key still reaches
        ' the control's own default handling.
        Select Case e.KeyValue

            Case Keys.Down
                BGK_MEN.Focus()

            Case Keys.Up

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                BGK_MEN.Focus()

            Case Keys.Tab
                BGK_MEN.Focus()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Normalises what was typed into a fixed two-decimal text before the highlight is removed.
    ''' </summary>
    Private Sub BGK_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BGK_EIN.Leave
        ' "##0.00" keeps at least one integer digit and exactly two decimals. 12.5 becomes 12.50
        ' and 0.5 becomes 0.50, using the current culture's decimal separator. Larger values such
        ' as 1234 keep all their digits.
        BGK_EIN.Value = iBSDec(BGK_EIN.Value).ToString("##0.00")
        BGK_EIN.Appearance.ForeColor = FARBE_ANZ_V
        BGK_EIN.Appearance.BackColor = FARBE_ANZ_H
        ' Clearing the status text stops the hint from the Enter handler staying visible after
        ' focus moves on.
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub BGK_MEN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BGK_MEN.Enter
        BGK_MEN.Appearance.ForeColor = FARBE_AKT_V
        BGK_MEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Mengenabhängige Kosten der BGK in Prozent.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' BGK_MEN sits second in the chain; Down, Enter and Tab move on to BGK_ZEIT.
    ''' </summary>
    Private Sub BGK_MEN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BGK_MEN.KeyDown
        Select Case e.KeyValue

            Case Keys.Down
                BGK_ZEIT.Focus()

            Case Keys.Up

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                BGK_ZEIT.Focus()

            Case Keys.Tab
                BGK_ZEIT.Focus()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Applies the same two-decimal normalisation and colour reset as BGK_EIN_Leave.
    ''' </summary>
    Private Sub BGK_MEN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BGK_MEN.Leave
        BGK_MEN.Value = iBSDec(BGK_MEN.Value).ToString("##0.00")
        BGK_MEN.Appearance.ForeColor = FARBE_ANZ_V
        BGK_MEN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub BGK_ZEIT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BGK_ZEIT.Enter
        BGK_ZEIT.Appearance.ForeColor = FARBE_AKT_V
        BGK_ZEIT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zeitabhängige Kosten der BGK in Prozent.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down, Enter and Tab move on to BGK_UM.
    ''' </summary>
    Private Sub BGK_ZEIT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BGK_ZEIT.KeyDown
        Select Case e.KeyValue

            Case Keys.Down
                BGK_UM.Focus()

            Case Keys.Up

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                BGK_UM.Focus()

            Case Keys.Tab
                BGK_UM.Focus()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Any value left here is rewritten as text in the "##0.00" pattern.
    ''' </summary>
    Private Sub BGK_ZEIT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BGK_ZEIT.Leave
        BGK_ZEIT.Value = iBSDec(BGK_ZEIT.Value).ToString("##0.00")
        BGK_ZEIT.Appearance.ForeColor = FARBE_ANZ_V
        BGK_ZEIT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub BGK_UM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BGK_UM.Enter
        BGK_UM.Appearance.ForeColor = FARBE_AKT_V
        BGK_UM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Umsatzabhängige Kosten der BGK in Prozent.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' BGK_UM is the last percentage field in the chain, so focus passes from the numeric inputs to
    ''' the check box CB_WUG.
    ''' </summary>
    Private Sub BGK_UM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BGK_UM.KeyDown
        Select Case e.KeyValue

            Case Keys.Down
                CB_WUG.Focus()

            Case Keys.Up

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                CB_WUG.Focus()

            Case Keys.Tab
                CB_WUG.Focus()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Uses the same formatting as the other percentage fields, so every BGK value ends up with two
    ''' decimals.
    ''' </summary>
    Private Sub BGK_UM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BGK_UM.Leave
        BGK_UM.Value = iBSDec(BGK_UM.Value).ToString("##0.00")
        BGK_UM.Appearance.ForeColor = FARBE_ANZ_V
        BGK_UM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The check boxes get no colour change, only a status hint explaining what ticking them does
    ''' on the printout.
    ''' </summary>
    Private Sub CB_WUG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_WUG.Enter
        iBS_SetStatusText("Aktiviert: Der Zuschlagssatz für Wagnis und Gewinn wird in Spalte 9 und nicht in Spalte 8 ausgewiesen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down, Enter and Tab move on to CB_EZS.
    ''' </summary>
    Private Sub CB_WUG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_WUG.KeyDown
        Select Case e.KeyValue

            Case Keys.Down
                CB_EZS.Focus()

            Case Keys.Up

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                CB_EZS.Focus()

            Case Keys.Tab
                CB_EZS.Focus()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Only the status hint needs clearing, because CB_WUG_Enter changed no colours.
    ''' </summary>
    Private Sub CB_WUG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_WUG.Leave
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub CB_EZS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EZS.Enter
        iBS_SetStatusText("Aktiviert: Block 3 - Das Kreuzchen 'Bei allen Positionen einheitliche Zuschlagssätze verwenden' wird bei 'Ja' gedruckt, sonst bei 'Nein'.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' CB_EZS is where both the BGK chain and ARGE end up, and it passes focus on to CB_PDF.
    ''' </summary>
    Private Sub CB_EZS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_EZS.KeyDown
        Select Case e.KeyValue

            Case Keys.Down
                CB_PDF.Focus()

            Case Keys.Up

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                CB_PDF.Focus()

            Case Keys.Tab
                CB_PDF.Focus()

            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Clears the Block 3 hint shown by CB_EZS_Enter.
    ''' </summary>
    Private Sub CB_EZS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EZS.Leave
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' ARGE gets the same highlight treatment as the BGK fields, although the BGK chain never
    ''' passes through it.
    ''' </summary>
    Private Sub ARGE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ARGE.Enter
        ARGE.Appearance.ForeColor = FARBE_AKT_V
        ARGE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Arge Zuschlag in Prozent")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' ARGE skips CB_WUG and moves straight to CB_EZS on Down, Enter or Tab.
    ''' </summary>
    Private Sub ARGE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ARGE.KeyDown
        Select Case e.KeyValue

            Case Keys.Down
                CB_EZS.Focus()

            Case Keys.Up

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                CB_EZS.Focus()

            Case Keys.Tab
                CB_EZS.Focus()

            Case Keys.End

        End Select
    End Sub

    Private Sub ARGE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ARGE.Leave
        ' Reformats the ARGE percentage the same way as the BGK fields, so 3 becomes 3.00.
        ARGE.Value = iBSDec(ARGE.Value).ToString("##0.00")
        ARGE.Appearance.ForeColor = FARBE_ANZ_V
        ARGE.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

End Class
