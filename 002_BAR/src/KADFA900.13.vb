' Gives the settings fields of KADFA900 a shared keyboard and highlight behaviour through event
' handlers. Entering a field paints it with BAR_Global's active colours and shows a help line in
' the status bar. Leaving restores the display colours, or a fixed light grey for check boxes, and
' clears the status text. KeyDown handlers chain the fields so that Up goes back and Down or Enter
' goes forward, and key code 127 clicks F7 from every field. UD_SS, UD_PA and CB_BOLD write border
' thickness, label point size and the bold flag into BAR_Global, with the last two followed by
' PALAB(Me), while CB_KA runs an ASK dialog and empties the project filter fields when it is
' accepted.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports VB = Microsoft.VisualBasic
Imports CYLARIA.ENTW.iBS.Events
Imports GL
Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "CB_SUZEI"
    ''' <summary>
    ''' Each Case compares the raw integer code in e.KeyValue. Here Up returns to CB_AUTO, and Down
    ''' and Enter both advance to UD_SS. Codes listed with no statement, and codes not listed at
    ''' all, leave focus where it is.
    ''' </summary>
    Private Sub CB_SUZEI_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_SUZEI.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
                CB_AUTO.Focus()
            Case 40 ' Case Keys.Down
                UD_SS.Focus()
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                UD_SS.Focus()
            ' Code 127 raises the F7 button's Click through PerformClick, as a mouse click on F7
            ' would. Every KeyDown handler in this class part shares this case, so the same F7
            ' action can be reached from any field.
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Check boxes are not restored to FARBE_ANZ_H. Leaving sets their background to a fixed, fully
    ''' opaque light grey (ARGB 255,240,240,240) and blanks the status line.
    ''' </summary>
    Private Sub CB_SUZEI_Leave(sender As Object, e As EventArgs) Handles CB_SUZEI.Leave
        iBS_SetStatusText("")
        CB_SUZEI.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "UD_SS"
    ''' <summary>
    ''' The active foreground and background (FARBE_AKT_V, FARBE_AKT_H) set here are swapped back to
    ''' the FARBE_ANZ pair by the matching Leave handler. The two handlers must stay paired for the
    ''' highlight to clear.
    ''' </summary>
    Private Sub UD_SS_Enter(sender As Object, e As EventArgs) Handles UD_SS.Enter
        UD_SS.ForeColor = BAR_Global.FARBE_AKT_V
        UD_SS.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Strichstärke einer markierten Zelle")
    End Sub
    ''' <summary>
    ''' Up goes to CB_SUZEI, and Down or Enter goes to UD_PA. This mirrors the links in those two
    ''' fields, so the arrow keys walk this stretch in both directions.
    ''' </summary>
    Private Sub UD_SS_KeyDown(sender As Object, e As KeyEventArgs) Handles UD_SS.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
                CB_SUZEI.Focus()
            Case 40 ' Case Keys.Down
                UD_PA.Focus()
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                UD_PA.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' The range check and the write to BAR_Global.ActiveCellBorderThickness happen only when focus
    ''' leaves the field, not while the value is being changed.
    ''' </summary>
    Private Sub UD_SS_Leave(sender As Object, e As EventArgs) Handles UD_SS.Leave
        ' Out-of-range values fall back to 1 instead of being clamped to the nearest bound. For
        ' example, 0 becomes 1, 12 becomes 1 and 7 stays 7.
        If UD_SS.Value < 1 Or UD_SS.Value > 10 Then
            UD_SS.Value = 1
        End If
        UD_SS.ForeColor = BAR_Global.FARBE_ANZ_V
        UD_SS.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Convert.ToInt32 rounds a fractional value to the nearest integer, with ties going to
        ' even, so 2.5 would be stored as 2. The check above runs first, so the stored thickness
        ' always lies in 1..10; 10.4 passes and becomes 10, while 10.5 fails and becomes 1.
        BAR_Global.ActiveCellBorderThickness = Convert.ToInt32(UD_SS.Value)
    End Sub
#End Region

#Region "UD_PA"
    ''' <summary>
    ''' The help line describes UD_PA as the font size, in points, of a form's labels.
    ''' </summary>
    Private Sub UD_PA_Enter(sender As Object, e As EventArgs) Handles UD_PA.Enter
        UD_PA.ForeColor = BAR_Global.FARBE_AKT_V
        UD_PA.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Schriftgröße in Punkten der Label einer Maske.")
    End Sub
    ''' <summary>
    ''' Runs on every value change rather than on Leave. Each step writes the new size into
    ''' BAR_Global.PunktAnzahl first and only then calls PALAB(Me) with this form.
    ''' </summary>
    Private Sub UD_PA_ValueChanged(sender As Object, e As EventArgs) Handles UD_PA.ValueChanged
        BAR_Global.PunktAnzahl = Convert.ToInt32(UD_PA.Value)
        Call PALAB(Me)
    End Sub
    Private Sub UD_PA_KeyDown(sender As Object, e As KeyEventArgs) Handles UD_PA.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
                UD_SS.Focus()
            Case 40 ' Case Keys.Down
                CB_BOLD.Focus()
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                CB_BOLD.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Unlike UD_SS, leaving applies no range check. The value has already been pushed to
    ''' BAR_Global by UD_PA_ValueChanged on each change.
    ''' </summary>
    Private Sub UD_PA_Leave(sender As Object, e As EventArgs) Handles UD_PA.Leave
        UD_PA.ForeColor = BAR_Global.FARBE_ANZ_V
        UD_PA.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "CB_BOLD"
    ''' <summary>
    ''' Copies the check state into BAR_Global.PunktAnzahlBold (checked gives True, unchecked gives
    ''' False). It then calls PALAB(Me), the same call UD_PA_ValueChanged makes after a size change.
    ''' </summary>
    Private Sub CB_BOLD_Click(sender As Object, e As EventArgs) Handles CB_BOLD.Click
        If CB_BOLD.Checked Then
            BAR_Global.PunktAnzahlBold = True
        Else
            BAR_Global.PunktAnzahlBold = False
        End If
        Call PALAB(Me)
    End Sub
    ''' <summary>
    ''' Only the background is highlighted for the check box; its foreground colour is left
    ''' unchanged.
    ''' </summary>
    Private Sub CB_BOLD_Enter(sender As Object, e As EventArgs) Handles CB_BOLD.Enter
        iBS_SetStatusText("Aktiviert: Text wird 'Fett' gedruckt..")
        CB_BOLD.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up returns to UD_PA, and Down or Enter moves on to DD_KAT, the first of the two catalogue
    ''' drop-downs.
    ''' </summary>
    Private Sub CB_BOLD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BOLD.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
                UD_PA.Focus()
            Case 40 ' Case Keys.Down
                DD_KAT.Focus()
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                DD_KAT.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub CB_BOLD_Leave(sender As Object, e As EventArgs) Handles CB_BOLD.Leave
        iBS_SetStatusText("")
        CB_BOLD.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "DD_KAT"
    ''' <summary>
    ''' The help line presents DD_KAT as the main catalogue with full access rights. DD_LKA's help
    ''' line describes the read-only counterpart.
    ''' </summary>
    Private Sub DD_KAT_Enter(sender As Object, e As EventArgs) Handles DD_KAT.Enter
        DD_KAT.ForeColor = BAR_Global.FARBE_AKT_V
        DD_KAT.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Hauptkatalog (Mit allen Zugriffsrechten) mit den Unterkatalogen für Material, Geräte, Lohngruppen und Stammteilleistungen.")
    End Sub
    ''' <summary>
    ''' Only Enter moves focus, to DD_LKA. Up and Down have empty cases and e.Handled is never set,
    ''' so those keys go on to the control's own key handling instead of changing focus.
    ''' </summary>
    Private Sub DD_KAT_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_KAT.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
            Case 40 ' Case Keys.Down
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                DD_LKA.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub DD_KAT_Leave(sender As Object, e As EventArgs) Handles DD_KAT.Leave
        DD_KAT.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KAT.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "DD_LKA"
    ''' <summary>
    ''' Same highlight scheme as DD_KAT. Only the help line differs, stating that this catalogue
    ''' carries read rights only.
    ''' </summary>
    Private Sub DD_LKA_Enter(sender As Object, e As EventArgs) Handles DD_LKA.Enter
        DD_LKA.ForeColor = BAR_Global.FARBE_AKT_V
        DD_LKA.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Hauptkatalog (Nur Leserechte!) mit den Unterkatalogen für Material, Geräte, Lohngruppen und Stammteilleistungen.")
    End Sub
    ''' <summary>
    ''' Enter jumps to PR_GRUPPE, and no arrow key leaves DD_LKA. PR_GRUPPE's Up goes to CB_BOLD, so
    ''' the arrow chain does not lead back into either catalogue field.
    ''' </summary>
    Private Sub DD_LKA_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_LKA.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
            Case 40 ' Case Keys.Down
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                PR_GRUPPE.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub DD_LKA_Leave(sender As Object, e As EventArgs) Handles DD_LKA.Leave
        DD_LKA.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_LKA.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "PR_GRUPPE"
    ''' <summary>
    ''' PR_GRUPPE, the from/to project pairs and the status drop-downs are the fields that
    ''' CB_KA_Click empties once its dialog is accepted.
    ''' </summary>
    Private Sub PR_GRUPPE_Enter(sender As Object, e As EventArgs) Handles PR_GRUPPE.Enter
        PR_GRUPPE.ForeColor = BAR_Global.FARBE_AKT_V
        PR_GRUPPE.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Die Anzeige der Projekte erfolgt optional mit dieser Projektgruppe.")
    End Sub
    ''' <summary>
    ''' Up skips back past both catalogue drop-downs to CB_BOLD. Down and Enter go to PR_VON1,
    ''' bypassing PR_GRUPPE_N.
    ''' </summary>
    Private Sub PR_GRUPPE_KeyDown(sender As Object, e As KeyEventArgs) Handles PR_GRUPPE.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
                CB_BOLD.Focus()
            Case 40 ' Case Keys.Down
                PR_VON1.Focus()
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                PR_VON1.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub PR_GRUPPE_Leave(sender As Object, e As EventArgs) Handles PR_GRUPPE.Leave
        PR_GRUPPE.ForeColor = BAR_Global.FARBE_ANZ_V
        PR_GRUPPE.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "PR_GRUPPE_N"
    ''' <summary>
    ''' Has the opposite meaning of PR_GRUPPE according to its help line: projects in this group are
    ''' hidden. CB_KA_Click clears PR_GRUPPE but not this field.
    ''' </summary>
    Private Sub PR_GRUPPE_N_Enter(sender As Object, e As EventArgs) Handles PR_GRUPPE_N.Enter
        PR_GRUPPE_N.ForeColor = BAR_Global.FARBE_AKT_V
        PR_GRUPPE_N.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Projekte mit dieser Gruppe werden 'nicht' angezeigt.")
    End Sub
    ''' <summary>
    ''' Up returns to PR_GRUPPE, and Down or Enter goes to PR_VON1, the same two fields that
    ''' PR_GRUPPE and PR_VON1 link to each other.
    ''' </summary>
    Private Sub PR_GRUPPE_N_KeyDown(sender As Object, e As KeyEventArgs) Handles PR_GRUPPE_N.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
                PR_GRUPPE.Focus()
            Case 40 ' Case Keys.Down
                PR_VON1.Focus()
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                PR_VON1.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub PR_GRUPPE_N_Leave(sender As Object, e As EventArgs) Handles PR_GRUPPE_N.Leave
        PR_GRUPPE_N.ForeColor = BAR_Global.FARBE_ANZ_V
        PR_GRUPPE_N.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "PR_VON1"
    ''' <summary>
    ''' PR_VON1/PR_BIS1 and PR_VON2/PR_BIS2 use identical help lines, so the status bar does not say
    ''' which range is being edited.
    ''' </summary>
    Private Sub PR_VON1_Enter(sender As Object, e As EventArgs) Handles PR_VON1.Enter
        PR_VON1.ForeColor = BAR_Global.FARBE_AKT_V
        PR_VON1.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Die Anzeige der Projekte erfolgt ab diesem Projekt.")
    End Sub
    ''' <summary>
    ''' Up goes to PR_GRUPPE, and Down or Enter goes to PR_BIS1. Each range is therefore entered as
    ''' its lower bound first, then its upper bound.
    ''' </summary>
    Private Sub PR_VON1_KeyDown(sender As Object, e As KeyEventArgs) Handles PR_VON1.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
                PR_GRUPPE.Focus()
            Case 40 ' Case Keys.Down
                PR_BIS1.Focus()
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                PR_BIS1.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub PR_VON1_Leave(sender As Object, e As EventArgs) Handles PR_VON1.Leave
        PR_VON1.ForeColor = BAR_Global.FARBE_ANZ_V
        PR_VON1.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "PR_BIS1"
    Private Sub PR_BIS1_Enter(sender As Object, e As EventArgs) Handles PR_BIS1.Enter
        PR_BIS1.ForeColor = BAR_Global.FARBE_AKT_V
        PR_BIS1.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Die Anzeige der Projekte erfolgt bis zu diesem Projekt.")
    End Sub
    ''' <summary>
    ''' Down and Enter leave the first range for PR_VON2, the lower bound of the second range.
    ''' </summary>
    Private Sub PR_BIS1_KeyDown(sender As Object, e As KeyEventArgs) Handles PR_BIS1.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
                PR_VON1.Focus()
            Case 40 ' Case Keys.Down
                PR_VON2.Focus()
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                PR_VON2.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub PR_BIS1_Leave(sender As Object, e As EventArgs) Handles PR_BIS1.Leave
        PR_BIS1.ForeColor = BAR_Global.FARBE_ANZ_V
        PR_BIS1.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "PR_VON2"
    Private Sub PR_VON2_Enter(sender As Object, e As EventArgs) Handles PR_VON2.Enter
        PR_VON2.ForeColor = BAR_Global.FARBE_AKT_V
        PR_VON2.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Die Anzeige der Projekte erfolgt ab diesem Projekt.")
    End Sub
    ''' <summary>
    ''' Up returns to PR_BIS1, which links the two ranges in both directions. Down and Enter go to
    ''' PR_BIS2.
    ''' </summary>
    Private Sub PR_VON2_KeyDown(sender As Object, e As KeyEventArgs) Handles PR_VON2.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
                PR_BIS1.Focus()
            Case 40 ' Case Keys.Down
                PR_BIS2.Focus()
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                PR_BIS2.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub PR_VON2_Leave(sender As Object, e As EventArgs) Handles PR_VON2.Leave
        PR_VON2.ForeColor = BAR_Global.FARBE_ANZ_V
        PR_VON2.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "PR_BIS2"
    Private Sub PR_BIS2_Enter(sender As Object, e As EventArgs) Handles PR_BIS2.Enter
        PR_BIS2.ForeColor = BAR_Global.FARBE_AKT_V
        PR_BIS2.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Die Anzeige der Projekte erfolgt bis zu diesem Projekt.")
    End Sub
    ''' <summary>
    ''' Down and Enter move past the ranges to the status drop-down DD_STA1, and Up goes back to
    ''' PR_VON2.
    ''' </summary>
    Private Sub PR_BIS2_KeyDown(sender As Object, e As KeyEventArgs) Handles PR_BIS2.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
                PR_VON2.Focus()
            Case 40 ' Case Keys.Down
                DD_STA1.Focus()
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                DD_STA1.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub PR_BIS2_Leave(sender As Object, e As EventArgs) Handles PR_BIS2.Leave
        PR_BIS2.ForeColor = BAR_Global.FARBE_ANZ_V
        PR_BIS2.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "DD_STA1"
    ''' <summary>
    ''' DD_STA1 is coloured through its Appearance object rather than its own ForeColor and
    ''' BackColor, unlike DD_STA2 and the other fields. DD_STA1_Leave undoes the highlight through
    ''' the same Appearance properties.
    ''' </summary>
    Private Sub DD_STA1_Enter(sender As Object, e As EventArgs) Handles DD_STA1.Enter
        DD_STA1.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DD_STA1.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Die Anzeige der Projekte erfolgt nur mit diesem Projektstatus.")
    End Sub
    ''' <summary>
    ''' Only Enter moves focus, to CB_KA. As with DD_KAT, the arrow keys are left to the drop-down
    ''' itself.
    ''' </summary>
    Private Sub DD_STA1_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_STA1.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
            Case 40 ' Case Keys.Down
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                CB_KA.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub DD_STA1_Leave(sender As Object, e As EventArgs) Handles DD_STA1.Leave
        DD_STA1.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_STA1.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "CB_KA"
    ''' <summary>
    ''' Does anything only when the box is checked after the click. Unchecking does nothing here,
    ''' and filter values emptied by an earlier confirmation are not restored.
    ''' </summary>
    Private Sub CB_KA_Click(sender As Object, e As EventArgs) Handles CB_KA.Click
        If CB_KA.Checked = True Then
            ' ASKText is reset to empty before the PutItemID calls, so no item from an earlier
            ' dialog remains in it.
            ASKText = ""
            ' ----------------------- Standard-Text, Titel und Button-Text
            Call PutItemID(ASKText, "T0", "Es werden nur Projekte angezeigt, bei denen im Feld 'Kalkulator' [-->Kalkulationsdaten]")
            Call PutItemID(ASKText, "T1", "oder im Feld 'Bauleiter' [-->Auftragsdaten]")
            Call PutItemID(ASKText, "T2", "der Benutzername [=Anmeldename] übereinstimmt!")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")

            ' Only B0 (OK) and B1 (Abbruch) get labels; B2 to B5 are passed empty strings.
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "Abbruch")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")

            Call PutItemID(ASKText, "BI", "!")

            ' DollarStatus is zeroed before ASK() runs, so the test below reads the outcome of
            ' this dialog and not a value left over from an earlier call.
            DollarStatus = 0
            Call ASK()
            ' Any result above 1 unchecks the box again and leaves all filters as they were. For
            ' example, 2 reverts CB_KA, while 0 or 1 keeps it checked and falls through to the
            ' clearing below.
            If DollarStatus > 1 Then
                CB_KA.Checked = False
            Else
                ' Accepting sets to an empty string the project group, all five from/to project
                ' pairs and all five status drop-downs. The user-name restriction therefore does
                ' not combine with leftover range or status values in these fields.
                PR_GRUPPE.Value = ""
                PR_VON1.Value = ""
                PR_BIS1.Value = ""
                PR_VON2.Value = ""
                PR_BIS2.Value = ""
                PR_VON3.Value = ""
                PR_BIS3.Value = ""
                PR_VON4.Value = ""
                PR_BIS4.Value = ""
                PR_VON5.Value = ""
                PR_BIS5.Value = ""
                DD_STA1.Value = ""
                DD_STA2.Value = ""
                DD_STA3.Value = ""
                DD_STA4.Value = ""
                DD_STA5.Value = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Like CB_BOLD, only the background changes on entry. The long help line restates the
    ''' user-name rule shown in the dialog.
    ''' </summary>
    Private Sub CB_KA_Enter(sender As Object, e As EventArgs) Handles CB_KA.Enter
        iBS_SetStatusText("Aktiviert: Es werden nur die Projekte angezeigt, bei denen der Benutzername [=Anmeldename] mit dem Namen im Feld 'Kalkulator' [siehe Projekt-->Kalkulationsdaten] oder 'Bauleiter' [siehe Projekt-->Auftragsdaten] übereinstimmt.")
        CB_KA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up returns to DD_STA1, and Down or Enter goes to DD_V01, so the arrow chain skips DD_STA2.
    ''' </summary>
    Private Sub CB_KA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KA.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
                DD_STA1.Focus()
            Case 40 ' Case Keys.Down
                DD_V01.Focus()
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                DD_V01.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Restores the same fixed light grey used by the other check boxes and clears the long help
    ''' text.
    ''' </summary>
    Private Sub CB_KA_Leave(sender As Object, e As EventArgs) Handles CB_KA.Leave
        iBS_SetStatusText("")
        CB_KA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
#End Region

#Region "DD_STA2"
    ''' <summary>
    ''' DD_STA2 uses its plain ForeColor and BackColor, not the Appearance path that DD_STA1 uses.
    ''' </summary>
    Private Sub DD_STA2_Enter(sender As Object, e As EventArgs) Handles DD_STA2.Enter
        DD_STA2.ForeColor = BAR_Global.FARBE_AKT_V
        DD_STA2.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Die Anzeige der Projekte erfolgt nur mit diesem Projektstatus.")
    End Sub
    ''' <summary>
    ''' Enter moves to DD_STA3, and the arrow keys do not move focus.
    ''' </summary>
    Private Sub DD_STA2_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_STA2.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
            Case 40 ' Case Keys.Down
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                DD_STA3.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub DD_STA2_Leave(sender As Object, e As EventArgs) Handles DD_STA2.Leave
        DD_STA2.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_STA2.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "DD_V01"
    ''' <summary>
    ''' DD_V01 to DD_V06 share one help line about programs or functions not allowed for this user.
    ''' Each is highlighted the same way on entry.
    ''' </summary>
    Private Sub DD_V01_Enter(sender As Object, e As EventArgs) Handles DD_V01.Enter
        DD_V01.ForeColor = BAR_Global.FARBE_AKT_V
        DD_V01.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")
    End Sub
    ''' <summary>
    ''' The arrow keys have empty cases, so only Enter and code 9 move focus through the DD_V
    ''' fields.
    ''' </summary>
    Private Sub DD_V01_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_V01.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
            Case 40 ' Case Keys.Down
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            ' Code 9 is listed beside Enter, so either one moves focus to DD_V02. Of the DD_V
            ' handlers shown, only DD_V01 and DD_V05 have this case.
            Case 9 ' Case Keys.Tab
                DD_V02.Focus()
            Case 13 ' Case Keys.Enter
                DD_V02.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub DD_V01_Leave(sender As Object, e As EventArgs) Handles DD_V01.Leave
        DD_V01.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_V01.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "DD_V02"
    Private Sub DD_V02_Enter(sender As Object, e As EventArgs) Handles DD_V02.Enter
        DD_V02.ForeColor = BAR_Global.FARBE_AKT_V
        DD_V02.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")
    End Sub
    ''' <summary>
    ''' Enter alone advances, to DD_V03; there is no case for code 9 here.
    ''' </summary>
    Private Sub DD_V02_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_V02.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
            Case 40 ' Case Keys.Down
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                DD_V03.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub DD_V02_Leave(sender As Object, e As EventArgs) Handles DD_V02.Leave
        DD_V02.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_V02.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "DD_V03"
    Private Sub DD_V03_Enter(sender As Object, e As EventArgs) Handles DD_V03.Enter
        DD_V03.ForeColor = BAR_Global.FARBE_AKT_V
        DD_V03.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")
    End Sub
    ''' <summary>
    ''' Enter advances to DD_V04, continuing the chain one field at a time.
    ''' </summary>
    Private Sub DD_V03_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_V03.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
            Case 40 ' Case Keys.Down
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                DD_V04.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub DD_V03_Leave(sender As Object, e As EventArgs) Handles DD_V03.Leave
        DD_V03.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_V03.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "DD_V04"
    Private Sub DD_V04_Enter(sender As Object, e As EventArgs) Handles DD_V04.Enter
        DD_V04.ForeColor = BAR_Global.FARBE_AKT_V
        DD_V04.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")
    End Sub
    ''' <summary>
    ''' Enter advances to DD_V05, and the other listed codes do nothing.
    ''' </summary>
    Private Sub DD_V04_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_V04.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
            Case 40 ' Case Keys.Down
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                DD_V05.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub DD_V04_Leave(sender As Object, e As EventArgs) Handles DD_V04.Leave
        DD_V04.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_V04.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "DD_V05"
    Private Sub DD_V05_Enter(sender As Object, e As EventArgs) Handles DD_V05.Enter
        DD_V05.ForeColor = BAR_Global.FARBE_AKT_V
        DD_V05.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")
    End Sub
    ''' <summary>
    ''' Like DD_V01, both code 9 and Enter advance, here to DD_V06.
    ''' </summary>
    Private Sub DD_V05_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_V05.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
            Case 40 ' Case Keys.Down
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 9 ' Case Keys.Tab
                DD_V06.Focus()
            Case 13 ' Case Keys.Enter
                DD_V06.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
    Private Sub DD_V05_Leave(sender As Object, e As EventArgs) Handles DD_V05.Leave
        DD_V05.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_V05.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "DD_V06"
    Private Sub DD_V06_Enter(sender As Object, e As EventArgs) Handles DD_V06.Enter
        DD_V06.ForeColor = BAR_Global.FARBE_AKT_V
        DD_V06.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Hier können -benutzerbezogen- nicht erlaubte Programme oder Funktionen hinterlegt werden!")
    End Sub
    ''' <summary>
    ''' Enter passes focus on to DD_V07, the field after DD_V06, and code 127 still clicks F7.
    ''' </summary>
    Private Sub DD_V06_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_V06.KeyDown
        Select Case e.KeyValue
            Case 38 ' Case Keys.Up
            Case 40 ' Case Keys.Down
            Case 39 ' Case Keys.Right
            Case 37 ' Case Keys.Left
            Case 34 ' Case Keys.PageDown
            Case 36 ' Case Keys.Home
            Case 13 ' Case Keys.Enter
                DD_V07.Focus()
            Case 127 ' Case Keys.Delete
                F7.PerformClick()
            Case 35 ' Case Keys.End
        End Select
    End Sub
#End Region

End Class
