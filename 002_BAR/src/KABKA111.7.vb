' Drives keyboard entry for the surcharge factors, the two wage percentages, the cost-account
' fields and a comment on this form, one field at a time. Each field has three handlers that share
' the same state: Enter switches `ebene` from 1 to 2 through `L_SCHALTEN`, records the field in
' `AKT_FELD` and highlights it. KeyDown moves focus along a fixed chain from KFAK through ZFAK,
' optionally SK_PRO and LN_PRO, then BGK to KOM, and ends by clicking F8. Leave restores the
' display colours, clears the status text and reformats the numeric fields.
Imports GL

Partial Friend Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The first field entered while `ebene` is 1 switches the form to level 2 through
    ''' `L_SCHALTEN`; a negative `DollarStatus` afterwards sends the user back to NUMMER without
    ''' highlighting this field.
    ''' </summary>
    Private Sub ZFAK_Enter(sender As Object, e As System.EventArgs) Handles ZFAK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
            ' `DollarStatus` is cleared before returning, so a later check still finds 0 unless
            ' the next call sets it again.
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus()
                Exit Sub
            End If
        End If
        ' `AKT_FELD` records the active field by name, and the colour pair FARBE_AKT_V/FARBE_AKT_H
        ' marks it until Leave applies FARBE_ANZ_V/FARBE_ANZ_H.
        AKT_FELD = "ZFAK"
        ZFAK.Appearance.ForeColor = FARBE_AKT_V
        ZFAK.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zuschlagsfaktor")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up, Down and Enter move along the field chain; Right, Left, PageDown, Home and End are
    ''' listed but do nothing, and key value 127 clicks the F7 button.
    ''' </summary>
    Private Sub ZFAK_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ZFAK.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : KFAK.Focus()
            ' The two percentage fields only join the chain when NUMMER holds exactly the string
            ' "1"; for any other value Down and Enter skip straight to BGK.
            Case Keys.Down : If (NUMMER.Value = "1") Then SK_PRO.Focus() Else BGK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : If (NUMMER.Value = "1") Then SK_PRO.Focus() Else BGK.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Formats the factor with at least one integer digit and six decimals, so an entry converted
    ''' to 1.5 is shown as "1.500000".
    ''' </summary>
    Private Sub ZFAK_Leave(sender As Object, e As System.EventArgs) Handles ZFAK.Leave
        ZFAK.Value = iBSDec(ZFAK.Value).ToString("#0.000000")
        ZFAK.Appearance.ForeColor = FARBE_ANZ_V
        ZFAK.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        ' The notice is shown only when the CB_P03 box is checked and the reformatted value
        ' differs from the ZFAK column of the first row of `dtKABKOA`; that table must hold at
        ' least one row for this check to run.
        If CB_P03.Checked = True And ZFAK.Value <> iBSDec(dtKABKOA.Rows(0).Item("ZFAK")) Then
            ' `ASKText` is emptied first so that only the items put below reach `ASK`.
            ASKText = ""
            ' T0 to T5 are the text lines of the notice, and the empty entries keep unused lines
            ' blank.
            PutItemID(ASKText, "T0", "Hinweis: In dieser Kostenart ist die Option 'EFB 1a Blatt' aktiviert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Das heißt, der Zuschlagsfaktor wird generell aus den Prozentsätzen für")
            PutItemID(ASKText, "T3", "'Sozialkostenanteil' und 'Lohnnebenkosten' ermittelt.")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            ' B0 carries the single OK button, and B1 to B5 stay empty.
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            ' `DollarStatus` is set to 0 before `ASK` runs, so the value read afterwards comes
            ' from this dialog only.
            DollarStatus = 0
            ASK()
        End If
    End Sub

    ''' <summary>
    ''' Unlike most other Enter handlers here, this one does not test `DollarStatus` after
    ''' `L_SCHALTEN`, so focus stays on this field whatever that call sets.
    ''' </summary>
    Private Sub SK_PRO_Enter(sender As Object, e As System.EventArgs) Handles SK_PRO.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "SK_PRO"
        SK_PRO.Appearance.ForeColor = FARBE_AKT_V
        SK_PRO.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Sozialkostenteil (Lohn) in %")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to ZFAK, and Down and Enter go to LN_PRO; key value 127 clicks F7 as in every
    ''' field.
    ''' </summary>
    Private Sub SK_PRO_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SK_PRO.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : ZFAK.Focus()
            Case Keys.Down : LN_PRO.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : LN_PRO.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Percentages are shown with two decimals, so a value converted to 7 appears as "7.00" and
    ''' 12.3 as "12.30".
    ''' </summary>
    Private Sub SK_PRO_Leave(sender As Object, e As System.EventArgs) Handles SK_PRO.Leave
        SK_PRO.Value = iBSDec(SK_PRO.Value).ToString("##0.00")
        SK_PRO.Appearance.ForeColor = FARBE_ANZ_V
        SK_PRO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Has the same level switch as SK_PRO_Enter and also skips the `DollarStatus` check.
    ''' </summary>
    Private Sub LN_PRO_Enter(sender As Object, e As System.EventArgs) Handles LN_PRO.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "LN_PRO"
        LN_PRO.Appearance.ForeColor = FARBE_AKT_V
        LN_PRO.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Lohnnebenkostenteil (Lohn) in %")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down and Enter leave the percentage block for BGK, which is where ZFAK also lands when the
    ''' block is skipped.
    ''' </summary>
    Private Sub LN_PRO_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles LN_PRO.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : SK_PRO.Focus()
            Case Keys.Down : BGK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : BGK.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same two-decimal format as SK_PRO.
    ''' </summary>
    Private Sub LN_PRO_Leave(sender As Object, e As System.EventArgs) Handles LN_PRO.Leave
        LN_PRO.Value = iBSDec(LN_PRO.Value).ToString("##0.00")
        LN_PRO.Appearance.ForeColor = FARBE_ANZ_V
        LN_PRO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' From here to the end of the chain, every Enter handler repeats the level switch and the
    ''' `DollarStatus` return to NUMMER used by ZFAK_Enter.
    ''' </summary>
    Private Sub BGK_Enter(sender As Object, e As System.EventArgs) Handles BGK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus()
                Exit Sub
            End If
        End If
        AKT_FELD = "BGK"
        BGK.Appearance.ForeColor = FARBE_AKT_V
        BGK.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Faktor BGK")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to LN_PRO even when ZFAK skipped the percentage fields.
    ''' </summary>
    Private Sub BGK_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BGK.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : LN_PRO.Focus()
            Case Keys.Down : AGK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : AGK.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same six-decimal format as ZFAK, so 2 is shown as "2.000000".
    ''' </summary>
    Private Sub BGK_Leave(sender As Object, e As System.EventArgs) Handles BGK.Leave
        BGK.Value = iBSDec(BGK.Value).ToString("#0.000000")
        BGK.Appearance.ForeColor = FARBE_ANZ_V
        BGK.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies the same level switch, `DollarStatus` return and highlighting as BGK_Enter.
    ''' </summary>
    Private Sub AGK_Enter(sender As Object, e As System.EventArgs) Handles AGK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus()
                Exit Sub
            End If
        End If
        AKT_FELD = "AGK"
        AGK.Appearance.ForeColor = FARBE_AKT_V
        AGK.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Faktor AGK")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Links BGK above and WUG below.
    ''' </summary>
    Private Sub AGK_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles AGK.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : BGK.Focus()
            Case Keys.Down : WUG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : WUG.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same six-decimal format as ZFAK and BGK.
    ''' </summary>
    Private Sub AGK_Leave(sender As Object, e As System.EventArgs) Handles AGK.Leave
        AGK.Value = iBSDec(AGK.Value).ToString("#0.000000")
        AGK.Appearance.ForeColor = FARBE_ANZ_V
        AGK.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies the same level switch and `DollarStatus` return as the other factor fields.
    ''' </summary>
    Private Sub WUG_Enter(sender As Object, e As System.EventArgs) Handles WUG.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus()
                Exit Sub
            End If
        End If
        AKT_FELD = "WUG"
        WUG.Appearance.ForeColor = FARBE_AKT_V
        WUG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Faktor W+G")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down and Enter leave the factor block for the first account field, BEBU_SACH.
    ''' </summary>
    Private Sub WUG_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles WUG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : AGK.Focus()
            Case Keys.Down : BEBU_SACH.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : BEBU_SACH.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' WUG is the last field given six decimals; the account fields after it are not reformatted.
    ''' </summary>
    Private Sub WUG_Leave(sender As Object, e As System.EventArgs) Handles WUG.Leave
        WUG.Value = iBSDec(WUG.Value).ToString("#0.000000")
        WUG.Appearance.ForeColor = FARBE_ANZ_V
        WUG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the four-part account block; its Enter handler matches the factor fields apart from
    ''' the status text.
    ''' </summary>
    Private Sub BEBU_SACH_Enter(sender As Object, e As System.EventArgs) Handles BEBU_SACH.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus()
                Exit Sub
            End If
        End If
        AKT_FELD = "BEBU_SACH"
        BEBU_SACH.Appearance.ForeColor = FARBE_AKT_V
        BEBU_SACH.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Sachkonto für Kosten [-->Controlling]")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to WUG and Down and Enter go to BEBU_ZUF.
    ''' </summary>
    Private Sub BEBU_SACH_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BEBU_SACH.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : WUG.Focus()
            Case Keys.Down : BEBU_ZUF.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : BEBU_ZUF.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours only; the account value is left exactly as typed.
    ''' </summary>
    Private Sub BEBU_SACH_Leave(sender As Object, e As System.EventArgs) Handles BEBU_SACH.Leave
        BEBU_SACH.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_SACH.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies the same level switch and `DollarStatus` return as BEBU_SACH_Enter.
    ''' </summary>
    Private Sub BEBU_ZUF_Enter(sender As Object, e As System.EventArgs) Handles BEBU_ZUF.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus()
                Exit Sub
            End If
        End If
        AKT_FELD = "BEBU_ZUF"
        BEBU_ZUF.Appearance.ForeColor = FARBE_AKT_V
        BEBU_ZUF.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Sachkonto für Zuschläge [-->Controlling]")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Links BEBU_SACH above and BEBU_BGK below.
    ''' </summary>
    Private Sub BEBU_ZUF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BEBU_ZUF.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : BEBU_SACH.Focus()
            Case Keys.Down : BEBU_BGK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : BEBU_BGK.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Leaves the typed value unchanged, like the other account fields.
    ''' </summary>
    Private Sub BEBU_ZUF_Leave(sender As Object, e As System.EventArgs) Handles BEBU_ZUF.Leave
        BEBU_ZUF.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_ZUF.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies the same level switch and `DollarStatus` return as the other account fields.
    ''' </summary>
    Private Sub BEBU_BGK_Enter(sender As Object, e As System.EventArgs) Handles BEBU_BGK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus()
                Exit Sub
            End If
        End If
        AKT_FELD = "BEBU_BGK"
        BEBU_BGK.Appearance.ForeColor = FARBE_AKT_V
        BEBU_BGK.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Sachkonto für BGK [-->Controlling]")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Links BEBU_ZUF above and BEBU_AGK below.
    ''' </summary>
    Private Sub BEBU_BGK_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BEBU_BGK.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : BEBU_ZUF.Focus()
            Case Keys.Down : BEBU_AGK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : BEBU_AGK.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Restores the colours and clears the status text without changing the value.
    ''' </summary>
    Private Sub BEBU_BGK_Leave(sender As Object, e As System.EventArgs) Handles BEBU_BGK.Leave
        BEBU_BGK.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_BGK.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies the same level switch and `DollarStatus` return as the other account fields.
    ''' </summary>
    Private Sub BEBU_AGK_Enter(sender As Object, e As System.EventArgs) Handles BEBU_AGK.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus()
                Exit Sub
            End If
        End If
        AKT_FELD = "BEBU_AGK"
        BEBU_AGK.Appearance.ForeColor = FARBE_AKT_V
        BEBU_AGK.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Sachkonto für AGK [-->Controlling]")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Links BEBU_BGK above and BEBU_WUG below.
    ''' </summary>
    Private Sub BEBU_AGK_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BEBU_AGK.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : BEBU_BGK.Focus()
            Case Keys.Down : BEBU_WUG.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : BEBU_WUG.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Leaves the value unchanged, like the other account fields.
    ''' </summary>
    Private Sub BEBU_AGK_Leave(sender As Object, e As System.EventArgs) Handles BEBU_AGK.Leave
        BEBU_AGK.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_AGK.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The last account field, using the same Enter pattern as the others.
    ''' </summary>
    Private Sub BEBU_WUG_Enter(sender As Object, e As System.EventArgs) Handles BEBU_WUG.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus()
                Exit Sub
            End If
        End If
        AKT_FELD = "BEBU_WUG"
        BEBU_WUG.Appearance.ForeColor = FARBE_AKT_V
        BEBU_WUG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Sachkonto für W+G [-->Controlling]")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down and Enter move on to the comment field KOM.
    ''' </summary>
    Private Sub BEBU_WUG_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BEBU_WUG.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : BEBU_AGK.Focus()
            Case Keys.Down : KOM.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : KOM.Focus()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours only.
    ''' </summary>
    Private Sub BEBU_WUG_Leave(sender As Object, e As System.EventArgs) Handles BEBU_WUG.Leave
        BEBU_WUG.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_WUG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' KOM is the last field in the chain and shares the level switch and `DollarStatus` return.
    ''' </summary>
    Private Sub KOM_Enter(sender As Object, e As System.EventArgs) Handles KOM.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
            If DollarStatus < 0 Then
                DollarStatus = 0
                NUMMER.Focus()
                Exit Sub
            End If
        End If
        AKT_FELD = "KOM"
        KOM.Appearance.ForeColor = FARBE_AKT_V
        KOM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Beliebiger Kommentar")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' KOM has no field below it, so Down and Enter click the F8 button instead of moving focus.
    ''' </summary>
    Private Sub KOM_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles KOM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : BEBU_WUG.Focus()
            Case Keys.Down : F8.PerformClick()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter : F8.PerformClick()
            Case 127 : F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' The comment text is left unformatted, and only the highlight is removed.
    ''' </summary>
    Private Sub KOM_Leave(sender As Object, e As System.EventArgs) Handles KOM.Leave
        KOM.Appearance.ForeColor = FARBE_ANZ_V
        KOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

End Class
