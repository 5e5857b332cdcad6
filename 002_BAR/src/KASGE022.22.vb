' Prepares and drives the print dialog panel of the form and the keyboard path through its fields.
' L_DRUCKEN disables most function keys, slides PANEL_VOR open, prefills the GE_VON/GE_BIS range
' from the first and last GEANZ rows and fills DD_DRU with the installed printers. Focus then
' moves GE_VON, GE_BIS, CB_PDF, CB_DRD, CB_VOR, B_OK by Up/Down/Enter. Each field takes
' FARBE_AKT_* colours on Enter and gets its display colours back on Leave. The range fields also
' look up their BEZ text in GEANZ on Leave. B_OK and B_AB end by clicking F8 or F7.
Imports ZUGFeRD
Imports System.Drawing.Printing
Imports GL
Partial Friend Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_DRUCKEN()   ' Normales Drucken


        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Me.iBS_SetStatusText("")
        Me.Refresh()
        Me.F1.Enabled = False
        Me.F2.Enabled = False
        Me.F5.Enabled = False
        Me.F6.Enabled = False
        ' Of the keys set here only F8 stays enabled, so the user can start the print but not
        ' reach the other functions while the panel is open; F7 is relabelled below.
        Me.F8.Enabled = True
        Me.F11.Enabled = False
        Me.F12.Enabled = False
        Me.PANEL_VOR.Dock = DockStyle.None
        Me.PANEL_VOR.Width = 0
        Me.PANEL_VOR.Visible = True
        Dim I As Integer
        ' Grows the panel in 15 steps of 50 (0, 50, … 700), refreshing each time so the growth is
        ' visible; docking it at the bottom afterwards replaces the fixed width.
        For I = 0 To 700 Step 50
            Me.PANEL_VOR.Width = I
            Me.Refresh()
        Next
        Me.PANEL_VOR.Dock = DockStyle.Bottom
        Me.F7.Text = "F7: Abbruch"


        ' Display colours; the Enter handlers switch to the FARBE_AKT_* pair and the Leave
        ' handlers restore these.
        GE_VON.Appearance.ForeColor = FARBE_ANZ_V
        LB_VON.ForeColor = FARBE_ANZ_V
        GE_VON.Appearance.BackColor = FARBE_ANZ_H
        GE_BIS.Appearance.ForeColor = FARBE_ANZ_V
        LB_BIS.ForeColor = FARBE_ANZ_V
        GE_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' Preselects the whole range: the first GEANZ row's GNR as start, the last row's as end.
        GE_VON.Value = GEANZ.Rows(0).Cells("GNR").Value
        LB_VON.Text = GEANZ.Rows(0).Cells("BEZ").Value
        GE_BIS.Value = GEANZ.Rows(GEANZ.Rows.Count - 1).Cells("GNR").Value
        LB_BIS.Text = GEANZ.Rows(GEANZ.Rows.Count - 1).Cells("BEZ").Value

        L_HOLE_DV()

        ' The document is only used to read the default printer's name.
        Dim PD As System.Drawing.Printing.PrintDocument
        PD = New System.Drawing.Printing.PrintDocument

        ' Meinen gewählten Drucker herausfinden (Standarddrucker, sonst der Erste in der Liste)
        Dim IP, S0 As String
        ' Default printer first; if its name is empty, the first installed printer found is taken
        ' instead.
        S0 = PD.PrinterSettings.PrinterName

        For Each IP In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            ' The Contains check keeps the list free of duplicates when L_DRUCKEN runs again.
            If Not DD_DRU.Items.Contains(IP) Then DD_DRU.Items.Add(IP)
            If S0 = "" Then S0 = IP
        Next IP

        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H
        ' Only an empty choice is filled, so a printer picked earlier is kept.
        If DD_DRU.Text = "" Then DD_DRU.Text = S0

        GE_VON.Focus()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub GE_VON_Enter(sender As Object, e As EventArgs) Handles GE_VON.Enter
        Me.iBS_SetStatusText("Drucken von Gerät")
        GE_VON.Appearance.ForeColor = FARBE_AKT_V
        GE_VON.Appearance.BackColor = FARBE_AKT_H
    End Sub

    Private Sub GE_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles GE_VON.KeyDown
        ' Right, Left, PageDown, Home and End are listed without action, so they do nothing here.
        Select Case e.KeyValue
            Case Keys.Up
                GE_VON.Focus()
            Case Keys.Down
                GE_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                GE_BIS.Focus()
            ' F16 triggers the same action as clicking F7.
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    Private Sub GE_VON_Leave(sender As Object, e As EventArgs) Handles GE_VON.Leave
        Me.iBS_SetStatusText("")
        GE_VON.Appearance.ForeColor = FARBE_ANZ_V
        GE_VON.Appearance.BackColor = FARBE_ANZ_H
        LB_VON.Text = ""
        Dim ROW As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each ROW In GEANZ.Rows
            ' GNR is trimmed before comparing, so padded grid values still match the typed value.
            If iBSStr(ROW.Cells("GNR").Value).Trim = GE_VON.Value Then
                LB_VON.Text = ROW.Cells("BEZ").Value
                ' On a match the method ends here, so focus is only passed on to GE_BIS when no
                ' row matched and LB_VON stays empty.
                Exit Sub
            End If
        Next
        GE_BIS.Focus()
    End Sub

    Private Sub GE_BIS_Enter(sender As Object, e As EventArgs) Handles GE_BIS.Enter
        Me.iBS_SetStatusText("Drucken bis Gerät")
        GE_BIS.Appearance.ForeColor = FARBE_AKT_V
        GE_BIS.Appearance.BackColor = FARBE_AKT_H
    End Sub


    Private Sub GE_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles GE_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                GE_VON.Focus()
            Case Keys.Down
                CB_PDF.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_PDF.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    Private Sub GE_BIS_Leave(sender As Object, e As EventArgs) Handles GE_BIS.Leave

        LB_BIS.Text = ""
        ' CInt makes this a numeric comparison. "9" to "10" passes, although as text "9" is
        ' greater than "10". Text that is not a number skips the comparison.
        If IsNumeric(GE_VON.Value) AndAlso IsNumeric(GE_BIS.Value) AndAlso CInt(GE_VON.Value) > CInt(GE_BIS.Value) Then
            ' The message text is built item by item: T0 holds the message, B0 "OK" is the only
            ' button with a caption.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die 'Von' Eingabe ist größer als die 'Bis' Eingabe!")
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
            PutItemID(ASKText, "BI", "!")     ' Buttons zu maskieren
            ' DollarStatus is set to 0 before ASK is called.
            DollarStatus = 0
            ASK()
            ' Returns focus to the end field so the user must correct the range before moving on.
            GE_BIS.Focus()
        Else
            Me.iBS_SetStatusText("")
            GE_BIS.Appearance.ForeColor = FARBE_ANZ_V
            GE_BIS.Appearance.BackColor = FARBE_ANZ_H
            Dim ROW As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each ROW In GEANZ.Rows
                ' Same lookup as for GE_VON: a match fills LB_BIS and ends the method, and only no
                ' match moves focus on to CB_PDF.
                If iBSStr(ROW.Cells("GNR").Value).Trim = GE_BIS.Value Then
                    LB_BIS.Text = ROW.Cells("BEZ").Value
                    Exit Sub
                End If
            Next
            CB_PDF.Focus()
        End If
    End Sub

    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter
        Me.iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                GE_BIS.Focus()
            Case Keys.Down
                CB_DRD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_DRD.Focus()
            ' Unlike the range fields, F16 has no action in the check boxes.
            Case Keys.F16
        End Select
    End Sub

    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave
        Me.iBS_SetStatusText("")
        ' Restores a fixed light grey rather than FARBE_ANZ_H, which the text fields use.
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter
        Me.iBS_SetStatusText("Aktiviert: Es wird wird auf den gewählten Drucker gedruckt.")
        CB_DRD.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_PDF.Focus()
            Case Keys.Down
                CB_VOR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_VOR.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave
        Me.iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub


    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter
        Me.iBS_SetStatusText("Aktiviert: Vorschau von List & Label.")
        CB_VOR.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_DRD.Focus()
            Case Keys.Down
                B_OK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                B_OK.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave
        Me.iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub B_AB_Click(sender As Object, e As EventArgs) Handles B_AB.Click
        B_AB.BackColor = F7Farbe
        Me.Refresh()
        ' Sleeping on the UI thread after Refresh keeps the F7Farbe flash on screen for 100 ms
        ' before the normal colour returns.
        System.Threading.Thread.Sleep(100)
        B_AB.BackColor = F7_FARBE_H
        Me.Refresh()
        F7.PerformClick()
    End Sub

    Private Sub B_OK_MouseDown(sender As Object, e As MouseEventArgs) Handles B_OK.MouseDown
        B_OK.BackColor = F8Farbe
        Me.Refresh()
        ' Same flash as B_AB, but for 200 ms.
        System.Threading.Thread.Sleep(200)
        B_OK.BackColor = F8_FARBE_H
        Me.Refresh()
        ' A right click sets LLDesignerAufrufen to True and a left click sets it to False; other
        ' buttons leave it as it was.
        Select Case e.Button
            Case System.Windows.Forms.MouseButtons.Right
                LLDesignerAufrufen = True
            Case System.Windows.Forms.MouseButtons.Left
                LLDesignerAufrufen = False
        End Select
        ' F8 is clicked for every mouse button, so the print starts with whatever
        ' LLDesignerAufrufen now holds.
        F8.PerformClick()
    End Sub


End Class
