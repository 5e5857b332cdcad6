' Handles focus, keyboard navigation and lookup validation for the input fields of a data-entry
' form, from the unit field through the price, discount, account, cost and group fields to the tax
' selection. Each field's Enter handler raises ebene from 1 to 2 through L_SCHALTEN, stores the
' field name in AKT_FELD, applies the active colours and sets a status hint. Each Leave handler
' restores the display colours and clears that hint. Up, Down and Enter move focus along a fixed
' chain: H_ME, KPREIS_VOM, RAB_PRO, RAB_DM, SAKO, ELKO, KOST, SACH_KTO, KA, WG, UST. The H_ME, KA
' and WG values are checked on Leave against grid rows; an unknown value brings up an ASK dialog,
' clears the field and puts focus back on it. The lookup grids MAANZ, KAANZ, WGANZ, MWANZ and
' XXANZ are shown and hidden so that the list for the current field is the one displayed.
Option Explicit On
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Variablen"
#End Region
#Region "iBs2001 OBJECTS"
#End Region
#Region "(System.Windows.Forms.Control)"
#End Region
#Region "Steuerdaten"
#End Region
#Region "Events"
#Region "(Feld.Events)"
    ''' <summary>
    ''' Only Enter and F16 do anything here; the other listed keys fall into empty cases, and
    ''' because e.Handled is never set the control still processes them itself. Up and Down do not
    ''' move focus from this field, so it is the first field of the chain.
    ''' </summary>
    Private Sub H_ME_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles H_ME.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
            Case System.Windows.Forms.Keys.Down
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                Me.KPREIS_VOM.Focus()
            Case System.Windows.Forms.Keys.F16
                ' F16 is forwarded to the F7 button; PerformClick runs that button's Click handler
                ' as if it had been clicked. Every KeyDown handler in this file forwards F16 the
                ' same way.
                Me.F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' H_ME is a grid-backed combo, so its Rows can be searched. A number typed in it is turned
    ''' into the matching unit text, or rejected.
    ''' </summary>
    Private Sub H_ME_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Leave
        Dim KZ_ME, i As Integer

        Me.H_ME.Appearance.ForeColor = FARBE_ANZ_V
        Me.H_ME.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        KZ_ME = iBSInt(Me.H_ME.Text)
        ' A result of 0 skips the whole check, so an empty field, and anything else iBSInt turns
        ' into 0, is left as it stands.
        If KZ_ME <> 0 Then
            ' Linear search on the KZ_ME column; the first row whose number matches wins. For
            ' example, typing 3 where a row has KZ_ME 3 and ME "kg " replaces the text with "kg"
            ' and ends the handler before the error path.
            For Each MERow As UltraGridRow In H_ME.Rows
                i = iBSInt(MERow.Cells("KZ_ME").Value)
                If i = KZ_ME Then
                    Me.H_ME.Text = iBSStr(MERow.Cells("ME").Value).Trim
                    Exit Sub
                End If
            Next MERow
            ' Reached only when no row matched. ASKText is cleared first so the dialog is built
            ' only from the keys set here: T0 to T5 hold the message lines, B0 to B5 the buttons
            ' (just B0 is filled), and BI gets a different value than in the KA and WG checks.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die eingegebene Nummer für die Mengeneinheit ist nicht vorhanden!")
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
            ' DollarStatus is set to 0 right before each ASK() call in this file.
            DollarStatus = 0
            ASK()
            ' The rejected number is removed and focus is forced back, so the user cannot move on
            ' with a unit number that has no matching row.
            Me.H_ME.Value = Nothing
            Me.H_ME.Focus()
        End If
    End Sub
    Private Sub KPREIS_VOM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KPREIS_VOM.Enter
        ' Only the first field entered while ebene is 1 triggers L_SCHALTEN. Because ebene is then
        ' 2, later entries skip it until other code sets ebene back to 1. The same guard opens
        ' every Enter and button handler below.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        ' AKT_FELD is assigned after L_SCHALTEN, so when L_SCHALTEN runs it still sees the
        ' previously stored field name.
        AKT_FELD = "KPREIS_VOM"
        KPREIS_VOM.Appearance.ForeColor = FARBE_AKT_V
        KPREIS_VOM.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Preis vom")
        ' Refresh repaints at once, so the highlight and status text appear before any further
        ' processing.
        Me.Refresh()
    End Sub
    Private Sub KPREIS_VOM_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KPREIS_VOM.KeyDown
        Select Case e.KeyValue
            ' Each Up and Down target must match the neighbouring field's handler; here Up returns
            ' to H_ME and Down or Enter goes on to RAB_PRO.
            Case System.Windows.Forms.Keys.Up
                Me.H_ME.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.RAB_PRO.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                Me.RAB_PRO.Focus()
            Case System.Windows.Forms.Keys.F16
                Me.F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Leave undoes exactly what Enter set: display colours back to FARBE_ANZ_V and FARBE_ANZ_H,
    ''' and the status line emptied.
    ''' </summary>
    Private Sub KPREIS_VOM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KPREIS_VOM.Leave
        KPREIS_VOM.Appearance.ForeColor = FARBE_ANZ_V
        KPREIS_VOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub RAB_PRO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RAB_PRO.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "RAB_PRO"
        RAB_PRO.Appearance.ForeColor = FARBE_AKT_V
        RAB_PRO.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Rabatt in % [Bei einer negativen Eingabe ergibt sich eine Zulage!]")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Up goes to KPREIS_VOM, while Down and Enter go to RAB_DM.
    ''' </summary>
    Private Sub RAB_PRO_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles RAB_PRO.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                Me.KPREIS_VOM.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.RAB_DM.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                Me.RAB_DM.Focus()
            Case System.Windows.Forms.Keys.F16
                Me.F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    Private Sub RAB_PRO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RAB_PRO.Leave
        RAB_PRO.Appearance.ForeColor = FARBE_ANZ_V
        RAB_PRO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub RAB_DM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RAB_DM.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "RAB_DM"
        RAB_DM.Appearance.ForeColor = FARBE_AKT_V
        RAB_DM.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Rabatt in €")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Moves between RAB_PRO and SAKO.
    ''' </summary>
    Private Sub RAB_DM_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles RAB_DM.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                Me.RAB_PRO.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.SAKO.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                Me.SAKO.Focus()
            Case System.Windows.Forms.Keys.F16
                Me.F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    Private Sub RAB_DM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RAB_DM.Leave
        RAB_DM.Appearance.ForeColor = FARBE_ANZ_V
        RAB_DM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub SAKO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SAKO.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "SAKO"
        SAKO.Appearance.ForeColor = FARBE_AKT_V
        SAKO.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Sachkonto für dieses Material für Übergabe an das Controlling.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Moves between RAB_DM and ELKO.
    ''' </summary>
    Private Sub SAKO_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SAKO.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                Me.RAB_DM.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.ELKO.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                Me.ELKO.Focus()
            Case System.Windows.Forms.Keys.F16
                Me.F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    Private Sub SAKO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SAKO.Leave
        SAKO.Appearance.ForeColor = FARBE_ANZ_V
        SAKO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub ELKO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ELKO.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "ELKO"
        ELKO.Appearance.ForeColor = FARBE_AKT_V
        ELKO.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Erlöskonto für dieses Material für Übergabe an die Finanzbuchhaltung.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Moves between SAKO and KOST.
    ''' </summary>
    Private Sub ELKO_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ELKO.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                Me.SAKO.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.KOST.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                Me.KOST.Focus()
            Case System.Windows.Forms.Keys.F16
                Me.F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    Private Sub ELKO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ELKO.Leave
        ELKO.Appearance.ForeColor = FARBE_ANZ_V
        ELKO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub KOST_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOST.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KOST"
        KOST.Appearance.ForeColor = FARBE_AKT_V
        KOST.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kostenstelle für dieses Material für Übergabe an die Finanzbuchhaltung.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Moves between ELKO and SACH_KTO.
    ''' </summary>
    Private Sub KOST_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KOST.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                Me.ELKO.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.SACH_KTO.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                Me.SACH_KTO.Focus()
            Case System.Windows.Forms.Keys.F16
                Me.F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    Private Sub KOST_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOST.Leave
        KOST.Appearance.ForeColor = FARBE_ANZ_V
        KOST.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The status hint shown for SACH_KTO describes a cost unit, not the account named in SAKO's
    ''' hint.
    ''' </summary>
    Private Sub SACH_KTO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SACH_KTO.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "SACH_KTO"
        SACH_KTO.Appearance.ForeColor = FARBE_AKT_V
        SACH_KTO.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kostenträger für dieses Material für Übergabe an die Finanzbuchhaltung.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down and Enter leave the plain text fields and enter KA, which opens its lookup grid on
    ''' Enter.
    ''' </summary>
    Private Sub SACH_KTO_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SACH_KTO.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                Me.KOST.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.KA.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                Me.KA.Focus()
            Case System.Windows.Forms.Keys.F16
                Me.F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    Private Sub SACH_KTO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SACH_KTO.Leave
        SACH_KTO.Appearance.ForeColor = FARBE_ANZ_V
        SACH_KTO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Does nothing while StartMerker is True. Otherwise it hides the other lists, gives KAANZ the
    ''' size of MAANZ and focuses the grid so a cost type can be picked from it.
    ''' </summary>
    Private Sub B_KA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_KA.Click
        If StartMerker = True Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KA"
        Me.MAANZ.Hide()
        Me.WGANZ.Hide()
        Me.MWANZ.Hide()
        Me.KAANZ.Height = Me.MAANZ.Height
        Me.KAANZ.Width = Me.MAANZ.Width
        Me.KAANZ.Show()
        Me.KAANZ.Focus()
    End Sub
    ''' <summary>
    ''' Besides highlighting, this shows KAANZ and hides the other grids.
    ''' </summary>
    Private Sub KA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KA"
        KA.Appearance.ForeColor = FARBE_AKT_V
        KA.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenart.")
        Me.Refresh()
        KAANZ.Show()
        MAANZ.Hide()
        XXANZ.Hide()
        WGANZ.Hide()
        MWANZ.Hide()
        ' When KA already holds a value, the row whose trimmed NUMMER equals it is activated. Only
        ' the grid side is trimmed: a NUMMER of "12 " matches a field value of "12", but a field
        ' value of "12 " matches nothing.
        If iBSStr(Me.KA.Value) <> "" Then
            For Each KARow As UltraGridRow In KAANZ.Rows
                If iBSStr(KARow.Cells("NUMMER").Value).Trim = Me.KA.Value Then
                    KARow.Activated = True
                    Exit Sub
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Up returns to SACH_KTO, while Down and Enter go to WG.
    ''' </summary>
    Private Sub KA_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KA.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                Me.SACH_KTO.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.WG.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                Me.WG.Focus()
            Case System.Windows.Forms.Keys.F16
                Me.F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    Private Sub KA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA.Leave
        KA.Appearance.ForeColor = FARBE_ANZ_V
        KA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' An empty field is accepted without any lookup. If the Nothing comparison itself throws,
        ' the field is set to an empty string and validation is skipped.
        Try
            If Me.KA.Value = Nothing Then Exit Sub
        Catch ex As Exception
            Me.KA.Value = ""
            Exit Sub
        End Try
        ' A match only activates the grid row; no value is copied into the form, which differs
        ' from the WG check below.
        For Each KARow As UltraGridRow In KAANZ.Rows
            If iBSStr(KARow.Cells("NUMMER").Value).Trim = Me.KA.Value Then
                KARow.Activated = True
                Exit Sub
            End If
        Next
        ' Unknown cost type: show the message, clear KA and keep focus on it until a listed number
        ' or nothing is entered.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Kostenart ist nicht vorhanden!")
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
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        Me.KA.Value = Nothing
        Me.KA.Focus()

    End Sub
    ''' <summary>
    ''' Shows WGANZ and hides the other grids, including XXANZ. Unlike the KA and UST buttons, it
    ''' does not copy MAANZ's size.
    ''' </summary>
    Private Sub B_WG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_WG.Click
        If StartMerker = True Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "WG"
        Me.WGANZ.Show()
        Me.MAANZ.Hide()
        Me.XXANZ.Hide()
        Me.KAANZ.Hide()
        Me.MWANZ.Hide()
        Me.WGANZ.Focus()
    End Sub
    ''' <summary>
    ''' On entry the WGANZ grid takes MAANZ's height and width before it is shown. An existing value
    ''' preselects its row, with the same one-sided trimming as KA.
    ''' </summary>
    Private Sub WG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles WG.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "WG"
        WG.Appearance.ForeColor = FARBE_AKT_V
        WG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Warengruppe.")
        Me.Refresh()
        MAANZ.Hide()
        KAANZ.Hide()
        MWANZ.Hide()
        WGANZ.Height = MAANZ.Height
        WGANZ.Width = MAANZ.Width
        WGANZ.Show()
        If iBSStr(Me.WG.Value) <> "" Then
            For Each WGRow As UltraGridRow In WGANZ.Rows
                If iBSStr(WGRow.Cells("NUMMER").Value).Trim = Me.WG.Value Then
                    WGRow.Activated = True
                    Exit Sub
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Down and Enter go to UST. No KeyDown handler for UST appears in this file.
    ''' </summary>
    Private Sub WG_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles WG.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                Me.KA.Focus()
            Case System.Windows.Forms.Keys.Down
                Me.UST.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                Me.UST.Focus()
            Case System.Windows.Forms.Keys.F16
                Me.F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
    Private Sub WG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles WG.Leave
        WG.Appearance.ForeColor = FARBE_ANZ_V
        WG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Try
            If Me.WG.Value = Nothing Then Exit Sub
        Catch ex As Exception
            Me.WG.Value = ""
            Exit Sub
        End Try
        ' A matching product group also copies that row's RAB_PRO into the RAB_PRO field. This
        ' overwrites any discount typed there earlier, since RAB_PRO comes before WG in the chain:
        ' a group row with RAB_PRO 5 sets the field to 5 whatever it held.
        For Each WGRow As UltraGridRow In WGANZ.Rows
            If iBSStr(WGRow.Cells("NUMMER").Value).Trim = Me.WG.Value Then
                WGRow.Activated = True
                Me.RAB_PRO.Value = iBSDec(WGRow.Cells("RAB_PRO").Value)
                Exit Sub
            End If
        Next
        ' Unknown product group: show the message, clear WG and return focus to it. RAB_PRO keeps
        ' whatever value it had.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die eingegebene Warengruppe ist nicht vorhanden!")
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
        PutItemID(ASKText, "BI", "F")
        DollarStatus = 0
        ASK()
        Me.WG.Value = Nothing
        Me.WG.Focus()
    End Sub
    ''' <summary>
    ''' Opens the MWANZ list for UST with the same StartMerker and ebene guards as the other lookup
    ''' buttons. It sizes MWANZ like MAANZ and focuses it so a tax entry can be chosen.
    ''' </summary>
    Private Sub B_UST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_UST.Click
        If StartMerker = True Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "UST"
        Me.MAANZ.Hide()
        Me.KAANZ.Hide()
        Me.WGANZ.Hide()
        Me.MWANZ.Height = Me.MAANZ.Height
        Me.MWANZ.Width = Me.MAANZ.Width
        Me.MWANZ.Show()
        Me.MWANZ.Focus()
    End Sub
#End Region
#End Region
End Class
