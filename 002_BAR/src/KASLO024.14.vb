' Drives a form that prints entries from the LOANZ grid. Hovering over a function-key label F1 to
' F12 highlights it and gives it focus, and F11 opens an animated print panel. In that panel, Up,
' Down and Enter move through a fixed chain: LO_VON, LO_BIS, CB_PDF, CB_DRD, CB_VOR and then B_OK.
' L_DRUCKEN prefills the Von/Bis range from the grid's first and last rows and fills the printer
' drop-down, and the Leave handlers look up each number's BEZ text and reject a Von above Bis.
' B_AB and B_OK flash briefly and then hand off to F7 and F8, and B_OK first records which mouse
' button was used.
Option Explicit On
Imports BAR.BAR_Global
Imports BAR.BAR_Subs

Imports GL.GLModule

Imports GL.UFModule

Imports System.Data.Sql
Imports System.Data.SqlClient

Imports Infragistics.Win

Partial Friend Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Only modal instances react: a minimize gets an OK message and is then undone. Setting
    ''' WindowState back to Normal raises SizeChanged again, but the state is no longer Minimized,
    ''' so the second call does nothing.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not Me.Modal Then Exit Sub

        If Me.WindowState = FormWindowState.Minimized Then
            ' ASKText is reset and then given six text slots (T0 to T5), six button slots (B0 to
            ' B5) and BI. Only T0, B0 and BI carry content here.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True the check change is ignored, so L_SCHRIST runs only when
        ' StartMerker is False. Afterwards the options drop-down is shown again.
        If Not StartMerker Then
            L_SCHRIST()
            tsm_OPTIONEN.ShowDropDown()

        End If
    End Sub


    ''' <summary>
    ''' Every F-key label uses this same pair of handlers. On entry it gets FTAbs and a new bold
    ''' 8-point font built from FTAfx, and it takes focus. On leave it returns to FTAbi and FTAf0.
    ''' </summary>
    Private Sub F1_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F1.MouseEnter
        F1.ForeColor = FTAbs
        F1.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F1.Focus()
    End Sub

    Private Sub F1_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F1.MouseLeave
        F1.ForeColor = FTAbi
        F1.Font = FTAf0
    End Sub

    Private Sub F2_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub

    Private Sub F2_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub

    Private Sub F5_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F6_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub


    Private Sub F8_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub F11_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

    Private Sub F12_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

    ''' <summary>
    ''' F11 does not print directly; it only opens and prefills the print panel.
    ''' </summary>
    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        L_DRUCKEN()
    End Sub

    ''' <summary>
    ''' Prepares the print panel: it enables only F8 among the function keys, renames F7 to Abbruch,
    ''' prefills the range fields and loads the printer list. It reads LOANZ.Rows(0), so the grid
    ''' must hold at least one row when this runs.
    ''' </summary>
    Private Sub L_DRUCKEN()

        Dim Drucker As String
        Dim Druckdokument As System.Drawing.Printing.PrintDocument
        Dim DruckerName As String
        Dim i As Integer

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("")
        Refresh()

        F1.Enabled = False
        F2.Enabled = False
        F5.Enabled = False
        F6.Enabled = False
        ' F8 is the only key enabled here; F7 keeps its current Enabled state and is relabelled
        ' below.
        F8.Enabled = True
        F11.Enabled = False
        F12.Enabled = False

        '***LX:360
        PANEL_VOR.Dock = DockStyle.None
        PANEL_VOR.Width = 0
        PANEL_VOR.Visible = True

        ' The panel grows in 50-pixel steps from 0 to 700, which is 15 widths in all, with a
        ' repaint after each step. Docking is switched off before the loop so the width takes
        ' effect, then set to Bottom once the loop ends.
        For i = 0 To 700 Step 50
            PANEL_VOR.Width = i
            Refresh()
        Next

        PANEL_VOR.Dock = DockStyle.Bottom

        F7.Text = "F7: " & "Abbruch"

        LO_VON.Appearance.ForeColor = FARBE_ANZ_V
        LB_VON.ForeColor = FARBE_ANZ_V
        LO_VON.Appearance.BackColor = FARBE_ANZ_H

        LO_BIS.Appearance.ForeColor = FARBE_ANZ_V
        LB_BIS.ForeColor = FARBE_ANZ_V
        LO_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' By default the range covers the whole grid: Von takes LNR and BEZ from the first row,
        ' Bis from the last. With 20 rows, for example, Bis reads row index 19.
        LO_VON.Value = LOANZ.Rows(0).Cells("LNR").Value
        LB_VON.Text = LOANZ.Rows(0).Cells("BEZ").Value
        LO_BIS.Value = LOANZ.Rows(LOANZ.Rows.Count - 1).Cells("LNR").Value
        LB_BIS.Text = LOANZ.Rows(LOANZ.Rows.Count - 1).Cells("BEZ").Value

        '***LX:360
        L_HOLE_DV()

        Druckdokument = New System.Drawing.Printing.PrintDocument()
        DruckerName = Druckdokument.PrinterSettings.PrinterName

        ' The system default printer, else the first installed one, becomes the default, but only
        ' if the drop-down has no text yet.
        For Each Drucker In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            ' Installed printers are appended to DD_DRU's Items every time this method runs.
            DD_DRU.Items.Add(Drucker)

            If DruckerName = "" Then
                DruckerName = Drucker
            End If
        Next


        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        If DD_DRU.Text = "" Then DD_DRU.Text = DruckerName

        ' Focus goes to LO_VON so its Enter handler highlights it and keyboard navigation starts
        ' at the top of the chain.
        LO_VON.Focus()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub LO_VON_Enter(sender As Object, e As EventArgs) Handles LO_VON.Enter
        iBS_SetStatusText("Drucken von Lohnnummer")
        LO_VON.Appearance.ForeColor = FARBE_AKT_V
        LO_VON.Appearance.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Key values are Windows virtual-key codes: 38 is Up, 40 Down and 13 Enter. Right, Left,
    ''' PageDown, Home and End (39, 37, 34, 36, 35) are listed but do nothing. Up stays on LO_VON
    ''' because it is first in the chain, and 127 triggers F7.
    ''' </summary>
    Private Sub LO_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles LO_VON.KeyDown
        Select Case e.KeyValue
            Case 38
                LO_VON.Focus()
            Case 40
                LO_BIS.Focus()
            Case 39

            Case 37

            Case 34

            Case 36

            Case 35

            Case 13
                LO_BIS.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colors, then compares each row's LNR, converted with iBSStr and
    ''' trimmed, against LO_VON.Value. On a match the handler returns at once, so the move to LO_BIS
    ''' below runs only when no row matches, and LB_VON then stays empty.
    ''' </summary>
    Private Sub LO_VON_Leave(sender As Object, e As EventArgs) Handles LO_VON.Leave
        Dim LOANZRow As UltraWinGrid.UltraGridRow
        iBS_SetStatusText("")
        LO_VON.Appearance.ForeColor = FARBE_ANZ_V
        LO_VON.Appearance.BackColor = FARBE_ANZ_H

        LB_VON.Text = ""

        For Each LOANZRow In LOANZ.Rows
            If iBSStr(LOANZRow.Cells("LNR").Value).Trim = LO_VON.Value Then
                LB_VON.Text = LOANZRow.Cells("BEZ").Value
                Exit Sub
            End If
        Next

        LO_BIS.Focus()
    End Sub
    Private Sub LO_BIS_Enter(sender As Object, e As EventArgs) Handles LO_BIS.Enter
        iBS_SetStatusText("Drucken bis Lohnnummer")
        LO_BIS.Appearance.ForeColor = FARBE_AKT_V
        LO_BIS.Appearance.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Same scheme as LO_VON_KeyDown, one step along the chain: Up returns to LO_VON, and Down or
    ''' Enter go to CB_PDF.
    ''' </summary>
    Private Sub LO_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles LO_BIS.KeyDown
        Select Case e.KeyValue
            Case 38
                LO_VON.Focus()
            Case 40
                CB_PDF.Focus()
            Case 39

            Case 37

            Case 34

            Case 36

            Case 35

            Case 13
                CB_PDF.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    Private Sub LO_BIS_Leave(sender As Object, e As EventArgs) Handles LO_BIS.Leave
        Dim LOANZRow As UltraWinGrid.UltraGridRow
        LB_BIS.Text = ""

        ' A Von above Bis gets an OK message and focus returns to LO_BIS. In that case the active
        ' colors set by LO_BIS_Enter stay on, and LB_BIS stays empty.
        If LO_VON.Value > LO_BIS.Value Then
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            LO_BIS.Focus()
        Else
            iBS_SetStatusText("")
            LO_BIS.Appearance.ForeColor = FARBE_ANZ_V
            LO_BIS.Appearance.BackColor = FARBE_ANZ_H

            ' Same lookup as in LO_VON_Leave: a match fills LB_BIS and returns, so CB_PDF gets
            ' focus here only when no row matches.
            For Each LOANZRow In LOANZ.Rows
                If iBSStr(LOANZRow.Cells("LNR").Value).Trim = LO_BIS.Value Then
                    LB_BIS.Text = LOANZRow.Cells("BEZ").Value
                    Exit Sub
                End If
            Next

            CB_PDF.Focus()

        End If
    End Sub
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' In the check boxes, key value 127 does nothing, unlike in the two number fields where it
    ''' triggers F7.
    ''' </summary>
    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            Case 38
                LO_BIS.Focus()
            Case 40
                CB_DRD.Focus()
            Case 39

            Case 37

            Case 34

            Case 36

            Case 35

            Case 13
                CB_DRD.Focus()
            Case 127

        End Select
    End Sub

    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave
        iBS_SetStatusText("")
        ' Leave restores a fixed opaque light grey (240, 240, 240) rather than one of the FARBE_
        ' colors used on entry.
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter
        iBS_SetStatusText("Aktiviert: Es wird wird auf den gewählten Drucker gedruckt.")
        CB_DRD.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_PDF.Focus()
            Case 40
                CB_VOR.Focus()
            Case 39

            Case 37

            Case 34

            Case 36

            Case 35

            Case 13
                CB_VOR.Focus()
            Case 127

        End Select
    End Sub

    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave
        iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter
        iBS_SetStatusText("Aktiviert: Vorschau von List & Label.")
        CB_VOR.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_DRD.Focus()
            Case 40
                B_OK.Focus()
            Case 39

            Case 37

            Case 34

            Case 36

            Case 35

            Case 13
                B_OK.Focus()
            Case 127

        End Select
    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave
        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Shows F7Farbe for 200 ms while the UI thread sleeps, switches to F7_FARBE_H, and then raises
    ''' F7's Click.
    ''' </summary>
    Private Sub B_AB_Click(sender As Object, e As EventArgs) Handles B_AB.Click
        B_AB.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(200)
        B_AB.BackColor = F7_FARBE_H
        Refresh()
        F7.PerformClick()
    End Sub

    ''' <summary>
    ''' MouseDown is used so the pressed button can be read: right sets LLDesignerAufrufen to True,
    ''' left sets it to False, and any other button leaves it unchanged. The flag is set before
    ''' F8.PerformClick, so it already holds this value when F8's Click runs.
    ''' </summary>
    Private Sub B_OK_MouseDown(sender As Object, e As MouseEventArgs) Handles B_OK.MouseDown
        B_OK.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(200)
        B_OK.BackColor = F8_FARBE_H
        Refresh()

        Select Case e.Button
            Case MouseButtons.Right
                LLDesignerAufrufen = True
            Case MouseButtons.Left
                LLDesignerAufrufen = False
        End Select

        F8.PerformClick()

    End Sub
End Class
