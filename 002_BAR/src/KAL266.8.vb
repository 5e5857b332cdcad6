' Adds keyboard navigation, focus highlighting and status-bar hints to the KAL266 form's input
' fields and output-option checkboxes. Each text field's Enter handler sets the BAR_Global active
' colours and a hint, and its Leave handler restores the display colours and clears the hint. Each
' KeyDown handler sends Up, Down and Enter to a fixed neighbour, forming chains such as H_VNR →
' H_DATUM → CB_PDF … → F8. The four percentage fields recompute H_SUM whenever one loses focus.
' The remaining handlers open the KABSA113 dialog and reload afterwards, reset or centre the
' window, and forward menu clicks.
Imports combit.ListLabel27
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.iBSuControls

Partial Public Class KAL266
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Up (38) goes back to CB_NU4, while Down (40) and Enter (13) go to H_DATUM. The other listed
    ''' keys match but do nothing, and e.Handled is never set, so the control still processes them
    ''' normally.
    ''' </summary>
    Private Sub H_VNR_KeyDown(sender As Object, e As KeyEventArgs) Handles H_VNR.KeyDown
        Select Case (e.KeyValue)
            Case 38
                CB_NU4.Focus()
            Case 40
                H_DATUM.Focus()
            Case 39
            Case 37
            Case 34

            Case 36
            Case 13
                H_DATUM.Focus()
            Case 35
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and clears the hint set by the matching Enter handler. Refresh
    ''' repaints at once, so the colour change shows even while focus is moving.
    ''' </summary>
    Private Sub H_VNR_Leave(sender As Object, e As EventArgs) Handles H_VNR.Leave
        H_VNR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_VNR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    Private Sub H_DATUM_Enter(sender As Object, e As EventArgs) Handles H_DATUM.Enter
        H_DATUM.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_DATUM.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Druckdatum.")
        Refresh()
    End Sub
    ''' <summary>
    ''' Middle of the chain: Up returns to H_VNR, while Down and Enter continue to the first output
    ''' checkbox, CB_PDF.
    ''' </summary>
    Private Sub H_DATUM_KeyDown(sender As Object, e As KeyEventArgs) Handles H_DATUM.KeyDown
        Select Case (e.KeyValue)
            Case 38
                H_VNR.Focus()
            Case 40
                CB_PDF.Focus()
            Case 39
            Case 37
            Case 34

            Case 36
            Case 13
                CB_PDF.Focus()
            Case 35
        End Select
    End Sub
    Private Sub H_DATUM_Leave(sender As Object, e As EventArgs) Handles H_DATUM.Leave
        H_DATUM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_DATUM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Checkboxes colour their own BackColor rather than an Appearance object, and they skip
    ''' Refresh.
    ''' </summary>
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case (e.KeyValue)
            Case 38
                H_DATUM.Focus()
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
    ''' <summary>
    ''' Resets to a fixed light grey (ARGB 255,240,240,240) instead of a BAR_Global colour, so
    ''' palette changes must also be made in each checkbox Leave handler.
    ''' </summary>
    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave
        iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.")
        CB_DRD.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down and Enter skip CB_DRW and go straight to CB_VOR.
    ''' </summary>
    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case (e.KeyValue)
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
    ''' <summary>
    ''' CB_DRW leaves to CB_DRD above and CB_VOR below. However, neither neighbour's arrow handling
    ''' leads back to it, so the arrow chain passes over this box in both directions.
    ''' </summary>
    Private Sub CB_DRW_Enter(sender As Object, e As EventArgs) Handles CB_DRW.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.")
        CB_DRW.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_DRW_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRW.KeyDown
        Select Case (e.KeyValue)
            Case 38
                CB_DRD.Focus()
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
    Private Sub CB_DRW_Leave(sender As Object, e As EventArgs) Handles CB_DRW.Leave
        iBS_SetStatusText("")
        CB_DRW.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.")
        CB_VOR.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up returns to CB_DRD, matching the skip seen in CB_DRD_KeyDown.
    ''' </summary>
    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case (e.KeyValue)
            Case 38
                CB_DRD.Focus()
            Case 40
                CB_EXL.Focus()
            Case 39
            Case 37
            Case 34

            Case 36
            Case 35
            Case 13
                CB_EXL.Focus()
            Case 127

        End Select
    End Sub
    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave
        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_EXL_Enter(sender As Object, e As EventArgs) Handles CB_EXL.Enter
        iBS_SetStatusText("Aktiviert: Die Ausgabe erfolgt in Excel.")
        CB_EXL.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' The next stop after CB_EXL depends on whether a Bauakte target exists and PDF output is on.
    ''' </summary>
    Private Sub CB_EXL_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EXL.KeyDown
        Select Case (e.KeyValue)
            Case 38
                CB_VOR.Focus()
            Case 40
                ' Example: with BAUAKTE = "" focus goes to F8 whatever CB_PDF shows, and with
                ' BAUAKTE set but CB_PDF unchecked it also goes to F8. Only a non-empty BAUAKTE
                ' with CB_PDF checked reaches CB_BA. `Or` evaluates both sides, which is harmless
                ' here.
                If BAR_Global.BAUAKTE = "" Or CB_PDF.Checked = False Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If
            Case 39
            Case 37
            Case 34

            Case 36
            Case 35
            Case 13
                ' Repeats the Down test for Enter, so both branches must be changed together.
                If BAR_Global.BAUAKTE = "" Or CB_PDF.Checked = False Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If
            Case 127

        End Select
    End Sub
    Private Sub CB_EXL_Leave(sender As Object, e As EventArgs) Handles CB_EXL.Leave
        iBS_SetStatusText("")
        CB_EXL.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' The hint names the BAUAKTE value, so with an empty BAUAKTE the sentence shows no target.
    ''' </summary>
    Private Sub CB_BA_Enter(sender As Object, e As EventArgs) Handles CB_BA.Enter
        iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAR_Global.BAUAKTE & " gespeichert.")
        CB_BA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' CB_BA is the last option before F8, and Up returns to CB_EXL.
    ''' </summary>
    Private Sub CB_BA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BA.KeyDown
        Select Case (e.KeyValue)
            Case 38
                CB_EXL.Focus()
            Case 40
                F8.Focus()
            Case 39
            Case 37
            Case 34

            Case 36
            Case 35
            Case 13
                F8.Focus()
            Case 127

        End Select
    End Sub
    Private Sub CB_BA_Leave(sender As Object, e As EventArgs) Handles CB_BA.Leave

        iBS_SetStatusText("")
        CB_BA.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    ''' <summary>
    ''' Opens KABSA113 modally and reloads data only after it closes normally.
    ''' </summary>
    Private Sub B_KABSA113_Click(sender As Object, e As EventArgs) Handles B_KABSA113.Click
        Dim F As New KABSA113
        F.ShowInTaskbar = False

        Try
            ' The form stays disabled while the dialog is open, so the user cannot interact with
            ' it behind the dialog.
            Me.Enabled = False

            F.ShowDialog()
            F.Dispose()
        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace(True)
            Dim GLF As New GL.Fehlermeldung(st, ex)
            Return
        Finally
            Me.Enabled = True
        End Try

        ' Runs after the dialog has closed, so any changes made there are picked up by L_HOLE_PO.
        L_HOLE_PO()
    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    ''' <summary>
    ''' The toolbar button reuses the menu item's logic through PerformClick, so both paths stay
    ''' identical.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Clears the shared x_pos and y_pos, then places the form at the top-left corner with the
    ''' fixed size of 1010 × 562.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, 1010, 562)
    End Sub
    ''' <summary>
    ''' While StartMerker is True, the handler exits, so checked-state changes made then neither
    ''' call L_SCHRIST nor resize the form.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        Me.Width = 1010
        Me.Height = 562
        Me.SetDesktopBounds(0, 0, Me.Width, Me.Height)
        ' Reopens the options menu after the toggle, so the user can see the new state without
        ' reopening it.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The four percentage fields (H_LO, H_MA, H_GE, H_NU) share the same Enter/Leave colouring
    ''' pattern as the header fields.
    ''' </summary>
    Private Sub H_LO_Enter(sender As Object, e As EventArgs) Handles H_LO.Enter
        H_LO.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_LO.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Prozentanteil am Lohn")
        Refresh()
    End Sub
    ''' <summary>
    ''' Up on the first field refocuses H_LO itself. Down and Enter step through H_LO → H_MA → H_GE
    ''' → H_NU and then wrap back to H_LO.
    ''' </summary>
    Private Sub H_LO_KeyDown(sender As Object, e As KeyEventArgs) Handles H_LO.KeyDown
        Select Case (e.KeyValue)
            Case 38
                H_LO.Focus()
            Case 40
                H_MA.Focus()
            Case 39
            Case 37
            Case 34

            Case 36
            Case 13
                H_MA.Focus()
            Case 35
        End Select
    End Sub
    Private Sub H_LO_Leave(sender As Object, e As EventArgs) Handles H_LO.Leave
        H_LO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_LO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        ' H_SUM is recalculated on every Leave of the four fields, so it reflects the latest
        ' values without a separate button. Example: 40 + 30 + 20 + 10 gives 100.
        H_SUM.Value = H_LO.Value + H_MA.Value + H_GE.Value + H_NU.Value
    End Sub
    Private Sub H_MA_Enter(sender As Object, e As EventArgs) Handles H_MA.Enter
        H_MA.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_MA.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Prozentanteil am Material")
        Refresh()
    End Sub
    Private Sub H_MA_KeyDown(sender As Object, e As KeyEventArgs) Handles H_MA.KeyDown
        Select Case (e.KeyValue)
            Case 38
                H_LO.Focus()
            Case 40
                H_GE.Focus()
            Case 39
            Case 37
            Case 34

            Case 36
            Case 13
                H_GE.Focus()
            Case 35
        End Select
    End Sub
    Private Sub H_MA_Leave(sender As Object, e As EventArgs) Handles H_MA.Leave
        H_MA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_MA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        H_SUM.Value = H_LO.Value + H_MA.Value + H_GE.Value + H_NU.Value
    End Sub

    Private Sub H_GE_Enter(sender As Object, e As EventArgs) Handles H_GE.Enter
        H_GE.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_GE.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Prozentanteil am Gerät")
        Refresh()
    End Sub
    Private Sub H_GE_KeyDown(sender As Object, e As KeyEventArgs) Handles H_GE.KeyDown
        Select Case (e.KeyValue)
            Case 38
                H_MA.Focus()
            Case 40
                H_NU.Focus()
            Case 39
            Case 37
            Case 34

            Case 36
            Case 13
                H_NU.Focus()
            Case 35
        End Select
    End Sub
    Private Sub H_GE_Leave(sender As Object, e As EventArgs) Handles H_GE.Leave
        H_GE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_GE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        H_SUM.Value = H_LO.Value + H_MA.Value + H_GE.Value + H_NU.Value
    End Sub

    Private Sub H_NU_Enter(sender As Object, e As EventArgs) Handles H_NU.Enter
        H_NU.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_NU.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Prozentanteil am Subunternehmerleistung oder Sonstiges")
        Refresh()
    End Sub
    ''' <summary>
    ''' Down and Enter wrap back to H_LO, which closes the cycle instead of leaving the group.
    ''' </summary>
    Private Sub H_NU_KeyDown(sender As Object, e As KeyEventArgs) Handles H_NU.KeyDown
        Select Case (e.KeyValue)
            Case 38
                H_GE.Focus()
            Case 40
                H_LO.Focus()
            Case 39
            Case 37
            Case 34

            Case 36
            Case 13
                H_LO.Focus()
            Case 35
        End Select
    End Sub
    ''' <summary>
    ''' This is the last field of the cycle and performs the same H_SUM recalculation as the other
    ''' three.
    ''' </summary>
    Private Sub H_NU_Leave(sender As Object, e As EventArgs) Handles H_NU.Leave
        H_NU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_NU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        H_SUM.Value = H_LO.Value + H_MA.Value + H_GE.Value + H_NU.Value
    End Sub
    ''' <summary>
    ''' Centres the form only when the item is checked after the click, and uses the screen's
    ''' working area, which excludes the taskbar.
    ''' </summary>
    Private Sub tsm_CENTER_Click(sender As Object, e As EventArgs) Handles tsm_CENTER.Click
        If tsm_CENTER.Checked = True Then
            ' `/` produces a Double that is rounded into the Integer property. Example: (1040 −
            ' 562) / 2 = 239, and an odd difference of 479 gives 239.5, which rounds to 240.
            Me.Top = (My.Computer.Screen.WorkingArea.Height - Me.Height) / 2
            Me.Left = (My.Computer.Screen.WorkingArea.Width - Me.Width) / 2
        End If
    End Sub

    ''' <summary>
    ''' Forwards the menu click to L_ALLE_KA.
    ''' </summary>
    Private Sub tsm_KA_Click(sender As Object, e As EventArgs) Handles tsm_KA.Click
        L_ALLE_KA()
    End Sub
End Class
