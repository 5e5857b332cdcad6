' Handles focus and keyboard events for a column of company-number editors, one per master-data
' area: catalogues, material, devices, wage groups, standard part services, currencies, payment
' terms and VAT. Entering an editor switches the form from ebene 1 to 2 through L_SCHALTEN,
' records the editor's tag in AKT_FELD, paints it in the active colours and shows a German hint in
' the status bar. Up, Down and Enter move through the editors in a fixed chain, and F16 clicks the
' F7 button. Leaving an editor restores the display colours, clears the status bar and looks up
' the entered number in the FNR column of the FAANZ grid. If the number is not found, the handler
' builds an ASKText message, shows it with ASK and puts focus back on that editor.
Imports System.Windows.Forms
Imports Infragistics.Win
Imports GL
Imports CYLARIA.ENTW.iBS
Imports VB = Microsoft.VisualBasic

Partial Friend Class KASFT001
    Inherits iBSForm

    ''' <summary>
    ''' The ebene test is true only while the form is still at level 1. L_SCHALTEN therefore runs
    ''' once, on the switch to level 2, and not each time focus moves between editors afterwards.
    ''' </summary>
    Private Sub KT_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KT_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD is set to this editor's tag, KT_FIRMA, on every entry. That includes the
        ' re-entry caused by the Focus call at the end of the failing Leave check.
        AKT_FELD = "KT_FIRMA"

        ' The FARBE_AKT pair colours the focused editor and the Leave handler swaps it back to the
        ' FARBE_ANZ pair. The two handlers must stay paired, or an editor keeps its highlight
        ' after losing focus.
        KT_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        KT_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Firmennummer für Kataloge")
        ' Refresh repaints the form at once, so the new colours and the status hint show straight
        ' away instead of at the next idle paint.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' KA_FIRMA_EIN sits above this editor in the chain and MA_FIRMA_EIN below it. Enter moves down
    ''' exactly like the Down key.
    ''' </summary>
    Private Sub KT_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KT_FIRMA_EIN.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                KA_FIRMA_EIN.Focus()

            Case System.Windows.Forms.Keys.Down
                MA_FIRMA_EIN.Focus()

            ' Right, Left, PageDown, Home and End have empty branches. Visual Basic Select Case
            ' does not fall through, so Home does not share the Enter branch beneath it, and none
            ' of these keys does anything in this handler.
            Case System.Windows.Forms.Keys.Right

            Case System.Windows.Forms.Keys.Left

            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                MA_FIRMA_EIN.Focus()

            ' PerformClick on F7 runs the same code as clicking that button. Every KeyDown handler
            ' in this file maps F16 this way.
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()

            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' The colours and status text are reset before the lookup, so any message box appears over a
    ''' field that already shows its normal display state.
    ''' </summary>
    Private Sub KT_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KT_FIRMA_EIN.Leave

        KT_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        KT_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        Dim aRow As UltraWinGrid.UltraGridRow
        ' The loop exits at the first FAANZ row whose FNR matches. Both sides pass through iBSInt,
        ' and the message below shows the same iBSInt result, so the user sees the exact value
        ' that was compared. If FAANZ has no rows, the loop never runs and any entered number is
        ' reported as missing.
        For Each aRow In FAANZ.Rows
            If iBSInt(aRow.Cells("FNR").Value) = iBSInt(KT_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next

        'nicht gefunden
        ASKText = ""

        ' ASKText is cleared just before this, so the PutItemID calls start from an empty buffer
        ' and nothing from an earlier message remains. T0 carries the sentence naming the rejected
        ' number, and T1 to T5 are written as empty strings.
        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(KT_FIRMA_EIN.Value) & "' ist nicht vorhanden")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        ' B0 carries the single OK label and B1 to B5 are emptied. BI is set to F, as in every
        ' Leave check in this file.
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "F")

        ' DollarStatus is set to 0 immediately before ASK. Each failing check here does the same,
        ' so keep this order if the message block is changed.
        DollarStatus = 0
        ASK()
        ' Once ASK returns, focus goes back to KT_FIRMA_EIN, so the user stays on the field with
        ' the unknown number instead of moving on.
        KT_FIRMA_EIN.Focus()
    End Sub

    ''' <summary>
    ''' Material editor entry, following the same steps as the catalogue editor: a one-time level
    ''' switch, tag MA_FIRMA, active colours and the material hint.
    ''' </summary>
    Private Sub MA_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MA_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "MA_FIRMA"

        MA_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        MA_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Firmennummer für Material")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' MA_FIRMA_EIN lies between KT_FIRMA_EIN above and GE_FIRMA_EIN below. Enter and Down both go
    ''' to GE_FIRMA_EIN.
    ''' </summary>
    Private Sub MA_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MA_FIRMA_EIN.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                KT_FIRMA_EIN.Focus()

            Case System.Windows.Forms.Keys.Down
                GE_FIRMA_EIN.Focus()

            Case System.Windows.Forms.Keys.Right

            Case System.Windows.Forms.Keys.Left

            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                GE_FIRMA_EIN.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()

            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' This check works like the catalogue editor's, but reads MA_FIRMA_EIN's value and returns
    ''' focus to MA_FIRMA_EIN on failure.
    ''' </summary>
    Private Sub MA_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MA_FIRMA_EIN.Leave

        MA_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        MA_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        Dim aRow As UltraWinGrid.UltraGridRow
        ' Example: with FAANZ rows for FNR 1 and 3, leaving with 3 exits on the second row.
        ' Leaving with 2 walks every row without a match and falls through to the message.
        For Each aRow In FAANZ.Rows
            If iBSInt(aRow.Cells("FNR").Value) = iBSInt(MA_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next

        'nicht gefunden
        ASKText = ""

        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(MA_FIRMA_EIN.Value) & "' ist nicht vorhanden")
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
        MA_FIRMA_EIN.Focus()
    End Sub

    ''' <summary>
    ''' Devices editor entry. The ebene test means that entering here first still triggers
    ''' L_SCHALTEN, just as entering any other editor first would.
    ''' </summary>
    Private Sub GE_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GE_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "GE_FIRMA"

        GE_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        GE_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Firmennummer für Geräte")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The neighbours are MA_FIRMA_EIN above and LO_FIRMA_EIN below. Enter acts as Down.
    ''' </summary>
    Private Sub GE_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GE_FIRMA_EIN.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                MA_FIRMA_EIN.Focus()

            Case System.Windows.Forms.Keys.Down
                LO_FIRMA_EIN.Focus()

            Case System.Windows.Forms.Keys.Right

            Case System.Windows.Forms.Keys.Left

            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                LO_FIRMA_EIN.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' This check runs against GE_FIRMA_EIN's value, and the message names that value.
    ''' </summary>
    Private Sub GE_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GE_FIRMA_EIN.Leave

        GE_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        GE_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        Dim aRow As UltraWinGrid.UltraGridRow
        For Each aRow In FAANZ.Rows
            If iBSInt(aRow.Cells("FNR").Value) = iBSInt(GE_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next

        'nicht gefunden
        ASKText = ""

        ' The message text holds the iBSInt value of GE_FIRMA_EIN, the same value the loop
        ' compared against FNR.
        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(GE_FIRMA_EIN.Value) & "' ist nicht vorhanden")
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
        GE_FIRMA_EIN.Focus()
    End Sub

    ''' <summary>
    ''' Wage-group editor entry: tag LO_FIRMA, active colours and the wage-group hint.
    ''' </summary>
    Private Sub LO_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LO_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "LO_FIRMA"

        LO_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        LO_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Firmennummer für Lohngruppen")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The neighbours are GE_FIRMA_EIN above and TL_FIRMA_EIN below.
    ''' </summary>
    Private Sub LO_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LO_FIRMA_EIN.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                GE_FIRMA_EIN.Focus()

            Case System.Windows.Forms.Keys.Down
                TL_FIRMA_EIN.Focus()

            Case System.Windows.Forms.Keys.Right

            Case System.Windows.Forms.Keys.Left

            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                TL_FIRMA_EIN.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()

            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' After the colour reset, the wage-group number is looked up in FAANZ. A miss shows the
    ''' OK-only message and refocuses LO_FIRMA_EIN.
    ''' </summary>
    Private Sub LO_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LO_FIRMA_EIN.Leave

        LO_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        LO_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        Dim aRow As UltraWinGrid.UltraGridRow
        For Each aRow In FAANZ.Rows
            If iBSInt(aRow.Cells("FNR").Value) = iBSInt(LO_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next

        'nicht gefunden
        ASKText = ""

        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(LO_FIRMA_EIN.Value) & "' ist nicht vorhanden")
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
        ' Refocusing the editor keeps the chain position. Down or Enter from here still leads on
        ' to TL_FIRMA_EIN.
        LO_FIRMA_EIN.Focus()
    End Sub

    ''' <summary>
    ''' Standard part services editor entry: tag TL_FIRMA and its own status hint.
    ''' </summary>
    Private Sub TL_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TL_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "TL_FIRMA"

        TL_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        TL_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Firmennummer für Stammteilleistungen")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The neighbours are LO_FIRMA_EIN above and EH_FIRMA_EIN below. Enter acts as Down.
    ''' </summary>
    Private Sub TL_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TL_FIRMA_EIN.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                LO_FIRMA_EIN.Focus()

            Case System.Windows.Forms.Keys.Down
                EH_FIRMA_EIN.Focus()

            Case System.Windows.Forms.Keys.Right

            Case System.Windows.Forms.Keys.Left

            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                EH_FIRMA_EIN.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()

            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' This check reads TL_FIRMA_EIN's value against the same FNR column used by all the other
    ''' editors. FAANZ is the single source of valid company numbers here.
    ''' </summary>
    Private Sub TL_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TL_FIRMA_EIN.Leave

        TL_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        TL_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        Dim aRow As UltraWinGrid.UltraGridRow
        For Each aRow In FAANZ.Rows
            If iBSInt(aRow.Cells("FNR").Value) = iBSInt(TL_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next

        'nicht gefunden
        ASKText = ""

        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(TL_FIRMA_EIN.Value) & "' ist nicht vorhanden")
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
        TL_FIRMA_EIN.Focus()
    End Sub

    ''' <summary>
    ''' Currency editor entry: tag EH_FIRMA and the currency hint.
    ''' </summary>
    Private Sub EH_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EH_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "EH_FIRMA"

        EH_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        EH_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Firmennummer für Währungen")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The neighbours are TL_FIRMA_EIN above and ZB_FIRMA_EIN below. Enter acts as Down.
    ''' </summary>
    Private Sub EH_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EH_FIRMA_EIN.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                TL_FIRMA_EIN.Focus()
            Case System.Windows.Forms.Keys.Down
                ZB_FIRMA_EIN.Focus()
            Case System.Windows.Forms.Keys.Right

            Case System.Windows.Forms.Keys.Left

            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                ZB_FIRMA_EIN.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' The currency check follows the same order as the others: restore colours, clear the status
    ''' bar, refresh, look up in FAANZ, then report and refocus on a miss.
    ''' </summary>
    Private Sub EH_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EH_FIRMA_EIN.Leave

        EH_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        EH_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        Dim aRow As UltraWinGrid.UltraGridRow
        For Each aRow In FAANZ.Rows
            If iBSInt(aRow.Cells("FNR").Value) = iBSInt(EH_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next

        'nicht gefunden
        ASKText = ""

        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(EH_FIRMA_EIN.Value) & "' ist nicht vorhanden")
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
        EH_FIRMA_EIN.Focus()
    End Sub

    ''' <summary>
    ''' Payment-terms editor entry: tag ZB_FIRMA and the payment-terms hint.
    ''' </summary>
    Private Sub ZB_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZB_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "ZB_FIRMA"

        ZB_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        ZB_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Firmennummer für Zahlungsbedingungen")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The neighbours are EH_FIRMA_EIN above and US_FIRMA_EIN below. Enter acts as Down, so it
    ''' leads into the VAT editor.
    ''' </summary>
    Private Sub ZB_FIRMA_EIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZB_FIRMA_EIN.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                EH_FIRMA_EIN.Focus()

            Case System.Windows.Forms.Keys.Down
                US_FIRMA_EIN.Focus()

            Case System.Windows.Forms.Keys.Right

            Case System.Windows.Forms.Keys.Left

            Case System.Windows.Forms.Keys.PageDown

            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                US_FIRMA_EIN.Focus()
            Case System.Windows.Forms.Keys.F16
                F7.PerformClick()

            Case System.Windows.Forms.Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' This check reads ZB_FIRMA_EIN's value. As with the other editors, a value of zero is
    ''' accepted only if FAANZ has a row whose FNR passes iBSInt as zero.
    ''' </summary>
    Private Sub ZB_FIRMA_EIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZB_FIRMA_EIN.Leave

        ZB_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        ZB_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

        Dim aRow As UltraWinGrid.UltraGridRow
        For Each aRow In FAANZ.Rows
            If iBSInt(aRow.Cells("FNR").Value) = iBSInt(ZB_FIRMA_EIN.Value) Then
                Exit Sub
            End If
        Next

        'nicht gefunden
        ASKText = ""

        PutItemID(ASKText, "T0", "Die eingegebene Firmennummer '" & iBSInt(ZB_FIRMA_EIN.Value) & "' ist nicht vorhanden")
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
        ZB_FIRMA_EIN.Focus()
    End Sub

    ''' <summary>
    ''' VAT editor entry. ZB_FIRMA_EIN's Down and Enter keys land here.
    ''' </summary>
    Private Sub US_FIRMA_EIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles US_FIRMA_EIN.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' The tag US_FIRMA is written to AKT_FELD on each entry, replacing the tag of whichever
        ' editor was active before.
        AKT_FELD = "US_FIRMA"

        US_FIRMA_EIN.Appearance.ForeColor = FARBE_AKT_V
        US_FIRMA_EIN.Appearance.BackColor = FARBE_AKT_H

        ' This hint stays in the status bar until a handler clears it or writes new text.
        iBS_SetStatusText("Firmennummer für Umsatzsteuer")
        Me.Refresh()
    End Sub

End Class
