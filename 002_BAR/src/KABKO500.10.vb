' Drives keyboard entry through a chain of input fields: focus moves from KST through LINR, LNR,
' ANR, BEZ, MEN, H_ME, H_EP and H_DAT to KA with the Up, Down and Enter keys, and in ANR also with
' Tab. The Enter and Leave handlers swap the FARBE_AKT and FARBE_ANZ colour pairs and set or clear
' the status text, so the focused field shows the active colours. KST and ANR can be filled from
' the active row of the PRANZ and MAANZ grids. Text typed into ANR is passed to SUCHEN with
' dvKASMAT, and LINR looks up an address through L_LESE_AD. Failed lookups all build the same
' ASKText message and show it through ASK, with DollarStatus as the shared status flag.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Eingabe Kostenstelle
    Private Sub KST_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KST.KeyDown
        ' Key codes are Windows virtual keys: 38 is Up, 40 is Down and 13 is Enter. The branches
        ' for 39, 37, 34, 36 and 35 (Right, Left, Page Down, Home, End) are empty and do nothing.
        ' Up keeps focus on KST because it heads the chain.
        Select Case e.KeyValue
            Case 38
                KST.Focus()
            Case 40
                ' With an empty KST, Down skips the grid and goes to LINR. Otherwise it moves into
                ' PRANZ so a cost centre can be picked from the list.
                If KST.Value = "" Then
                    LINR.Focus()
                Else
                    PRANZ.Focus()
                End If
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 ' Eingabe
                Try
                    ' Enter takes the number from the grid's active row, not from the typed text.
                    ' With no active row, ActiveRow is Nothing, so the cell access throws and the
                    ' Catch branch shows the not-found message.
                    KST.Value = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
                    ' SUCHEN gets an empty search text here, before the loop looks for the chosen
                    ' number among PRANZ.Rows.
                    SUCHEN(dvKABPRO, "", False)
                    ' Walks the rows in order. Rows before the match are deactivated and
                    ' deselected, the matching row is activated, selected and scrolled into view,
                    ' and Exit For leaves any later rows as they were.
                    For Each Row As UltraGridRow In PRANZ.Rows
                        If iBSStr(Row.Cells("NUMMER").Value) = iBSStr(KST.Value).Trim Then
                            Row.Activated = True
                            Row.Selected = True
                            PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)
                            Exit For
                        Else
                            Row.Activated = False
                            Row.Selected = False
                        End If
                    Next

                Catch ex As Exception
                    ' ASKText is rebuilt from empty. T0 carries the message, B0 the OK caption,
                    ' and the other keys are set empty. DollarStatus is reset before ASK() runs.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Kostenstelle '" & KST.Value & "' ist nicht vorhanden!")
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
                    KST.Focus()
                    ' Leaving here keeps focus on KST instead of falling through to LINR.Focus
                    ' below.
                    Exit Sub
                End Try
                ' Reached only when the grid lookup in the Try succeeded.
                LINR.Focus()
            Case 35
        End Select
    End Sub
    Private Sub KST_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KST.Leave
        With KST
            ' Restores the display colour pair. The Enter handlers set the active pair, so the
            ' highlight follows focus.
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    'Eingabe Lieferant
    Private Sub LINR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LINR.Enter
        ' The active colours and the status text mark the focused field. Refresh repaints at once
        ' so the change is visible immediately.
        With LINR
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Lieferantennummer")
        Refresh()
    End Sub
    Private Sub LINR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LINR.KeyDown
        ' Up returns to KST. Down and Enter move on to LNR, and leaving LINR then triggers the
        ' address lookup in LINR_Leave.
        Select Case e.KeyValue
            Case 38
                KST.Focus()
            Case 40
                LNR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 ' Eingabe
                LNR.Focus()
            Case 35
        End Select
    End Sub
    Private Sub LINR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LINR.Leave
        With LINR
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
        ' Only a positive number is looked up, so empty, zero or negative values leave LINR_A
        ' unchanged. For example, LINR = 12 calls L_LESE_AD(12).
        If iBSInt(LINR.Value) > 0 Then
            L_LESE_AD(iBSInt(LINR.Value))
            ' DollarStatus = 0 after L_LESE_AD is taken as success, and the name is then read from
            ' the first row of dtGLADRES.
            If DollarStatus = 0 Then
                LINR_A.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
                LNR.Focus()
            Else
                ' On failure the dialog names the number and DollarStatus is cleared again before
                ' ASK(). Focus then returns to LINR and the name field is blanked, so no old name
                ' stays next to an unknown number.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Adresse mit der Identnummer '" & iBSInt(LINR.Value) & "' ist nicht vorhanden!")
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
                LINR.Focus()
                LINR_A.Value = ""
            End If
        End If
    End Sub

    ' Eingabe Lieferschein
    Private Sub LNR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LNR.Enter
        With LNR
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Lieferscheinnummer")
        Refresh()
    End Sub
    Private Sub LNR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LNR.KeyDown
        ' Up returns to LINR. Down and Enter both go on to ANR.
        Select Case e.KeyValue
            Case 38
                LINR.Focus()
            Case 40
                ANR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 ' Eingabe
                ANR.Focus()
            Case 35
        End Select
    End Sub
    Private Sub LNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LNR.Leave
        With LNR
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ' Eingabe Materialnummer
    Private Sub ANR_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ANR.TextChanged
        Dim Zufall As Boolean
        ' Text starting with '#' is passed to SUCHEN without the '#' and with Zufall True. Other
        ' text is passed unchanged with Zufall False. For example, '#12' gives '12' and True, and
        ' '12' gives '12' and False. An empty text or a lone '#' returns without calling SUCHEN.
        Dim lText = iBSStr(ANR.Value).Trim
        Dim iLen As Integer
        Zufall = True
        If lText = "" Then
            Exit Sub
        ElseIf lText.Substring(0, 1) = "#" Then
            iLen = lText.Length
            If iLen = 1 Then
                Exit Sub
            Else
                Zufall = True
                ' Drops only the leading '#'. The Trim above has already removed surrounding
                ' spaces, so '# 12' becomes ' 12' here.
                lText = lText.Substring(1, iLen - 1)
            End If
        Else
            Zufall = False
        End If

        SUCHEN(dvKASMAT, lText, Zufall)
    End Sub
    Private Sub ANR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ANR.Enter
        With ANR
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Material")
        Refresh()
    End Sub
    Private Sub ANR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ANR.KeyDown
        Select Case e.KeyValue
            Case 38
                LNR.Focus()
            Case 40
                ' Down with an empty ANR goes straight to BEZ for a free-text description. With
                ' text it moves into the MAANZ grid.
                If ANR.Value = "" Then
                    BEZ.Focus()
                Else
                    MAANZ.Focus()
                End If
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 ' Eingabe
                If ANR.Value = "" Then
                    BEZ.Focus()
                Else
                    Try
                        ' Enter copies number, description, unit and price from the MAANZ active
                        ' row, and a missing active row makes the cell access throw. The price
                        ' gets group separators: 1234.5 becomes 1,234.50 under a culture with
                        ' comma grouping, until H_EP_Leave reformats it.
                        ANR.Value = iBSStr(MAANZ.ActiveRow.Cells("MNR").Value).Trim
                        BEZ.Value = iBSStr(MAANZ.ActiveRow.Cells("BEZ").Value).Trim
                        H_ME.Value = iBSStr(MAANZ.ActiveRow.Cells("ME_").Value).Trim
                        H_EP.Value = iBSDec(MAANZ.ActiveRow.Cells("EPN").Value).ToString("###,###,##0.00")
                        ' After the fields are filled, SUCHEN gets empty text and the matching row
                        ' is activated, following the same loop as in KST_KeyDown.
                        SUCHEN(dvKASMAT, "", False)
                        For Each Row As UltraGridRow In MAANZ.Rows
                            If iBSStr(Row.Cells("MNR").Value) = iBSStr(ANR.Value).Trim Then
                                Row.Activated = True
                                Row.Selected = True
                                MAANZ.ActiveRowScrollRegion.ScrollRowIntoView(MAANZ.ActiveRow)
                                Exit For
                            Else
                                Row.Activated = False
                                Row.Selected = False
                            End If
                        Next
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Das Material '" & ANR.Value & "' ist nicht vorhanden!")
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
                        ' Exit Sub keeps the user in ANR to correct the number instead of moving
                        ' on to BEZ.
                        ANR.Focus()
                        Exit Sub
                    End Try
                    BEZ.Focus()
                End If
            ' Tab follows the Enter path but copies only MNR and BEZ, leaving H_ME and H_EP as
            ' they were. After a failed lookup it moves on to BEZ rather than staying in ANR.
            Case 9
                If ANR.Value = "" Then
                    BEZ.Focus()
                Else
                    Try
                        ANR.Value = iBSStr(MAANZ.ActiveRow.Cells("MNR").Value).Trim
                        BEZ.Value = iBSStr(MAANZ.ActiveRow.Cells("BEZ").Value).Trim
                        SUCHEN(dvKASMAT, "", False)
                        For Each Row As UltraGridRow In MAANZ.Rows
                            If iBSStr(Row.Cells("MNR").Value) = iBSStr(ANR.Value).Trim Then
                                Row.Activated = True
                                Row.Selected = True
                                MAANZ.ActiveRowScrollRegion.ScrollRowIntoView(MAANZ.ActiveRow)
                                Exit For
                            Else
                                Row.Activated = False
                                Row.Selected = False
                            End If
                        Next
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Das Material '" & ANR.Value & "' ist nicht vorhanden!")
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
                        BEZ.Focus()
                        Exit Sub
                    End Try
                    BEZ.Focus()
                End If
            Case 35
        End Select
    End Sub
    Private Sub ANR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ANR.Leave
        With ANR
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ' Eingabe Bezeichung
    Private Sub BEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Enter
        With BEZ
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Artikelbezeichnung")
        Refresh()
    End Sub
    Private Sub BEZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZ.KeyDown
        ' Up returns to ANR. Down and Enter go on to MEN.
        Select Case e.KeyValue
            Case 38
                ANR.Focus()
            Case 40
                MEN.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 ' Eingabe
                MEN.Focus()
            Case 35
        End Select
    End Sub
    Private Sub BEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Leave
        With BEZ
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ' Eingabe Liefermenge
    Private Sub MEN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MEN.Enter
        With MEN
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Liefermenge")
        Refresh()
    End Sub
    Private Sub MEN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MEN.KeyDown
        ' Up returns to BEZ. Down and Enter move to H_ME.
        Select Case e.KeyValue
            Case 38
                BEZ.Focus()
            Case 40
                H_ME.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 ' Eingabe
                H_ME.Focus()
            Case 35
        End Select
    End Sub
    Private Sub MEN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MEN.Leave
        ' Normalises the quantity to three decimals with at least one integer digit. For example,
        ' 5 becomes 5.000, 0.5 becomes 0.500 and 1234.5678 becomes 1234.568. The decimal mark
        ' follows the current culture.
        MEN.Value = iBSDec(MEN.Value).ToString("#####0.000")
        With MEN
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ' Eingabe Mengeneinheit
    Private Sub H_ME_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Enter
        With H_ME
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Mengeneinheit")
        Refresh()
    End Sub
    Private Sub H_ME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ME.KeyDown
        ' Up returns to MEN. Down and Enter go to H_EP.
        Select Case e.KeyValue
            Case 38
                MEN.Focus()
            Case 40
                H_EP.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 ' Eingabe
                H_EP.Focus()
            Case 35
        End Select
    End Sub
    Private Sub H_ME_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ME.Leave
        With H_ME
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ' Eingabe Preis
    Private Sub H_EP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_EP.Enter
        With H_EP
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Preis")
        Refresh()
    End Sub
    Private Sub H_EP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_EP.KeyDown
        ' Up returns to H_ME. Down and Enter move to H_DAT.
        Select Case e.KeyValue
            Case 38
                H_ME.Focus()
            Case 40
                H_DAT.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 ' Eingabe
                H_DAT.Focus()
            Case 35
        End Select
    End Sub
    Private Sub H_EP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_EP.Leave
        Dim EPast As String
        ' Rewrites the price with exactly two decimals and no group separator. For example, 3
        ' becomes 3.00 and 7.1 becomes 7.10. This also replaces the grouped form that ANR's Enter
        ' branch writes.
        EPast = iBSDec(H_EP.Value).ToString("######0.00")
        H_EP.Value = EPast
        With H_EP
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ' Eingabe Lieferdatum
    Private Sub H_DAT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_DAT.Enter
        With H_DAT
            .Appearance.ForeColor = FARBE_AKT_V
            .Appearance.BackColor = FARBE_AKT_H
        End With
        iBS_SetStatusText("Lieferdatum")
        Refresh()
    End Sub
    Private Sub H_DAT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_DAT.KeyDown
        ' Up returns to H_EP. Down and Enter move to KA, the last stop of the chain handled here.
        Select Case e.KeyValue
            Case 38
                H_EP.Focus()
            Case 40
                KA.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 ' Eingabe
                KA.Focus()
            Case 35
        End Select
    End Sub
    Private Sub H_DAT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_DAT.Leave
        ' Unlike MEN and H_EP, the date value is left as entered. Only the colours and the status
        ' text are reset.
        With H_DAT
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
        End With
        iBS_SetStatusText("")
        Refresh()
    End Sub

End Class
