' Event handlers for the KABKO500 form, covering the KA entry field, colour choices and the range
' panel. KA narrows the list through SUCHEN as the user types, and on Enter copies the grid's
' chosen kNR back into KA before clicking F8. L_FARBE is the shared colour picker behind both
' colour menu handlers. It reports a cancel through DollarStatus, and each caller checks that
' before overwriting its stored RGB values. tsm_KST_Click opens GB_EINZEL with default ranges, and
' B_OK1_Click closes it again.
Imports iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL.GLModule
Imports GL.UFModule

Partial Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub KA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA.TextChanged
        ' A leading "#" is stripped and sets V to True, so "#12" searches "12" with V True and
        ' "12" searches "12" with V False. An empty box or a lone "#" returns without searching.
        Dim S As String = iBSStr(KA.Value).Trim
        Dim V As Boolean = True

        If S = "" Then Exit Sub
        If S.Substring(0, 1) = "#" Then
            Dim L = S.Length
            If L = 1 Then Exit Sub
            V = True
            S = S.Substring(1, L - 1)
        Else
            V = False
        End If
        SUCHEN(dvKASKOA, S, V)
    End Sub

    Private Sub KA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA.Enter
        ' The active colours set here are swapped back to the display colours in KA_Leave.
        KA.Appearance.ForeColor = FARBE_AKT_V
        KA.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Nummer der Kostenart")
        Refresh()
    End Sub

    Private Sub KA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KA.KeyDown
        ' KeyValue holds Windows key codes: 38 is Up, 40 is Down and 13 is Enter. The other listed
        ' codes fall through and do nothing.
        Select Case e.KeyValue
            Case 38
                H_DAT.Focus()
            Case 40
                ' Down on an empty field fills in "2" instead of moving into the KAANZ grid.
                If KA.Value = "" Then
                    KA.Value = "2"
                Else
                    KAANZ.Focus()
                End If
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Try
                    ' The search is reset with an empty string so the full list shows, then the
                    ' row with the same number is found again.
                    KA.Value = iBSStr(KAANZ.ActiveRow.Cells("kNR").Value).Trim
                    SUCHEN(dvKASKOA, "", False)
                    ' Rows before the match are deactivated and deselected. The loop stops at the
                    ' first match, so rows after it keep their state.
                    For Each ROW As UltraGridRow In KAANZ.Rows
                        If iBSStr(ROW.Cells("KNR").Value) = iBSStr(KA.Value).Trim Then
                            ROW.Activated = True
                            ROW.Selected = True
                            KAANZ.ActiveRowScrollRegion.ScrollRowIntoView(KAANZ.ActiveRow)
                            Exit For
                        End If
                        ROW.Activated = False
                        ROW.Selected = False
                    Next
                Catch ex As Exception
                    ' Any exception in the Enter handling lands here. ASKText is built as
                    ' key/value items (T0–T5 texts, B0–B5 buttons) showing one message with a
                    ' single OK button. KA is then reset to "2" and focus returned, and F8 is not
                    ' clicked.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Kostenart '" & KA.Value & "' ist nicht vorhanden!")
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

                    Call ASK()
                    KA.Value = "2"
                    KA.Focus()
                    Exit Sub
                End Try
                ' This is reached only when the Try block succeeded, and it runs F8's click as
                ' though the user pressed it.
                F8.Focus()
                F8.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub KA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KA.Leave
        KA.Appearance.ForeColor = FARBE_ANZ_V
        KA.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' The dialog starts from the stored KOANZ colour. The stored values change only when L_FARBE
    ''' did not signal cancel, and L_KO_ANZ then redraws with them.
    ''' </summary>
    Private Sub tsm_KOANZ_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim _r As Integer = KOANZ_HR
        Dim _g As Integer = KOANZ_HG
        Dim _b As Integer = KOANZ_HB
        L_FARBE(_r, _g, _b)
        If DollarStatus < 0 Then Exit Sub
        KOANZ_HR = _r
        KOANZ_HG = _g
        KOANZ_HB = _b

        L_KO_ANZ()
    End Sub


    Private Sub tsm_FARBE_KO500_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim _r As Integer = KO500_HR
        Dim _g As Integer = KO500_HG
        Dim _b As Integer = KO500_HB
        L_FARBE(_r, _g, _b)
        If DollarStatus < 0 Then Exit Sub
        KO500_HR = _r
        KO500_HG = _g
        KO500_HB = _b
        ' Alpha is forced to 255, so the form colour is always opaque.
        Me.BackColor = Color.FromArgb(255, _r, _g, _b)

    End Sub

    ''' <summary>
    ''' The ByRef arguments carry the start colour in and the chosen colour out. DollarStatus is
    ''' reset to 0 and set to -1 only on Cancel, which leaves the arguments untouched.
    ''' </summary>
    Sub L_FARBE(ByRef _r As Integer, ByRef _g As Integer, ByRef _b As Integer)
        Dim Z As String

        DollarStatus = 0
        Dim aPos As Integer
        Dim R_Val As String = ""
        Dim G_Val As String = ""
        Dim B_Val As String = ""
        Dim A_Val As String = ""
        Dim A As Integer = 255

        ColorDialog.Color = Color.FromArgb(255, _r, _g, _b)
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            DollarStatus = -1
            Exit Sub
        End If

        ' The colour's ToString text is parsed. Custom colours print as "Color [A=…, R=…, G=…,
        ' B=…]".
        Z = ColorDialog.Color.ToString

        aPos = Z.IndexOf("A=")

        ' Named colours print as "Color [Name]" with no A=. The names listed below are
        ' mapped. Any other name takes its R, G and B from the chosen colour.
        If aPos = -1 Then
            A = 255
            If Z = "Color [Red]" Then
                _r = 255 : _g = 0 : _b = 0
            ElseIf Z = "Color [Yellow]" Then
                _r = 255 : _g = 255 : _b = 0
            ElseIf Z = "Color [Aqua]" Then
                _r = 0 : _g = 255 : _b = 255
            ElseIf Z = "Color [Fuchsia]" Then
                _r = 255 : _g = 0 : _b = 255
            ElseIf Z = "Color [Lime]" Then
                _r = 0 : _g = 255 : _b = 0
            ElseIf Z = "Color [Green]" Then
                _r = 0 : _g = 128 : _b = 0
            ElseIf Z = "Color [Teal]" Then
                _r = 0 : _g = 128 : _b = 128
            ElseIf Z = "Color [Maroon]" Then
                _r = 128 : _g = 0 : _b = 0
            ElseIf Z = "Color [Blue]" Then
                _r = 0 : _g = 0 : _b = 255
            ElseIf Z = "Color [Purple]" Then
                _r = 128 : _g = 0 : _b = 128
            ElseIf Z = "Color [Navy]" Then
                _r = 0 : _g = 0 : _b = 128
            ElseIf Z = "Color [Black]" Then
                _r = 0 : _g = 0 : _b = 0
            ElseIf Z = "Color [Olive]" Then
                _r = 128 : _g = 128 : _b = 0
            ElseIf Z = "Color [Gray]" Then
                _r = 128 : _g = 128 : _b = 128
            ElseIf Z = "Color [Silver]" Then
                _r = 192 : _g = 192 : _b = 192
            ElseIf Z = "Color [White]" Then
                _r = 255 : _g = 255 : _b = 255
            Else
                _r = ColorDialog.Color.R : _g = ColorDialog.Color.G : _b = ColorDialog.Color.B
            End If
            Exit Sub
        Else
            A_Val = Z.Substring(aPos + 2, 3)
            A = CInt(A_Val)
        End If
        '-- RED
        _r = Z.IndexOf("R=")
        ' _r briefly holds the index of "R=" before it is replaced by the parsed value. _g and _b
        ' are reused the same way.
        R_Val = Z.Substring(_r + 2, 3)
        _r = CInt(R_Val)
        '-- GREEN
        _g = Z.IndexOf("G=")
        G_Val = Z.Substring(_g + 2, 3)
        _g = CInt(G_Val)
        '-- BLUE
        _b = Z.IndexOf("B=")
        ' Three characters are read after "B=". For "…B=5]" that read runs past the end and
        ' throws, so two characters "5]" are taken instead. Trim("]") then yields "5", while
        ' "B=200]" gives "200".
        Try
            B_Val = Z.Substring(_b + 2, 3)
        Catch ex As Exception
            B_Val = Z.Substring(_b + 2, 2)
        Finally
        End Try
        _b = CInt(B_Val.Trim("]"))

        Exit Sub

    End Sub

    Private Sub B_ANZEIGE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F3.Click
        ' F3 redraws through L_KO_ANZ and sends the cursor to KST.
        L_KO_ANZ()
        KST.Focus()
    End Sub

    Private Sub tsb_KST_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_KST.Click
        ' The toolbar button reuses the menu item's handler so both open the same panel.
        tsm_KST.PerformClick()
    End Sub

    Private Sub tsm_KST_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KST.Click
        GB_EINZEL.Location = New System.Drawing.Point(0, 0)
        GB_EINZEL.Show()
        GB_EINZEL.Dock = DockStyle.Fill

        LB_AR.Show()
        AR_VON.Show()
        AR_BIS.Show()
        CB_ARS.Show()
        LB_KS.Show()
        KS_VON.Show()
        KS_BIS.Show()
        CB_KOS.Show()
        LB_DA.Show()
        DA_VON.Show()
        DA_BIS.Show()

        CB_SOA.Show()
        CB_SOK.Show()
        CB_SOL.Show()

        ' Empty range bounds default to "0" through "ZZZZZZZZZZ". Values already typed are kept,
        ' but both dates are overwritten on every opening, ending at MonatLetzterTag of today.
        If AR_VON.Value = "" Then AR_VON.Value = "0"
        If AR_BIS.Value = "" Then AR_BIS.Value = "ZZZZZZZZZZ"
        If KS_VON.Value = "" Then KS_VON.Value = "0"
        If KS_BIS.Value = "" Then KS_BIS.Value = "ZZZZZZZZZZ"
        DA_VON.Value = iBSDate(#1/1/2000#)
        DA_BIS.Value = iBSDate(MonatLetzterTag(Date.Now))

        EPANZ.Hide()
        AR_VON.Focus()
    End Sub

    Private Sub B_OK1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_OK1.Click
        ' Closing the panel resets B_OK's caption and returns focus to KST.
        B_OK.Text = "OK"

        GB_EINZEL.Hide()
        KST.Focus()

    End Sub
End Class
