' This partial form class fills its input fields from values handed over in X_KABFO310, steps
' through the OZANZ grid with F5 and F6, and keeps the BPANZ grid's marked row in step with the OZ
' value of the active grid row. It also opens a set of modal dialogs from menu entries and toolbar
' buttons, and guides entry of the level fields H_ST5, H_ST4 and H_ST3. State is shared through
' form and module level values: KAS113_LSHIFT fills the G_ level fields from an OZ string,
' OZAktuell holds the current OZ, and VerbindungsOffizier carries a value into or out of a dialog.
' Grid actions must run before the active row is read, and KAS113_LSHIFT must run before G_POS is
' tested.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.ToolTip
Imports combit.ListLabel27
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Picks one of three paths from X_KABFO310. With KABME310_REB set, or with an empty
    ''' KABME310_TERM, a load routine runs and F11 then clears TERM, KOM_9, FAKTOR and KZ and
    ''' reloads the address view. Otherwise the handed-over values are copied into the fields and F8
    ''' is clicked.
    ''' </summary>
    Public Sub L_KABFO310()

        If X_KABFO310.KABME310_REB Then
            Call L_ME_ANZ()
            F11.PerformClick()
        Else
            If X_KABFO310.KABME310_TERM = "" Then
                Call L_AUF_MIT()
                F11.PerformClick()
            Else
                KZ.Value = X_KABFO310.KABME310_KZ
                KOM_9.Value = X_KABFO310.KABME310_KOM_9
                FAKTOR.Value = X_KABFO310.KABME310_FAKTOR
                TERM.Value = X_KABFO310.KABME310_TERM
                ' An empty handed-over address leaves the ADRESSE field as it was instead of
                ' blanking it.
                If X_KABFO310.KABME310_ADRESSE <> "" Then
                    ADRESSE.Value = X_KABFO310.KABME310_ADRESSE
                End If
                F8.PerformClick()
            End If
        End If

    End Sub

    ''' <summary>
    ''' DollarStatus is set to -1 only after L_KAB21310 has returned, so that call still sees the
    ''' earlier value.
    ''' </summary>
    Public Sub L_KABFO310_50(ByVal _fnr As Integer)

        Call L_KAB21310(_fnr, "")
        DollarStatus = -1

    End Sub


    ''' <summary>
    ''' Without an active row KAS113_LSHIFT throws, the exception is swallowed, G_POS is cleared
    ''' and the other G_ level parts keep their values from the previous position.
    ''' </summary>
    Private Sub F5_Click(sender As System.Object, e As System.EventArgs) Handles F5.Click
        ' The active row read below is whichever row OZANZ holds after these two grid actions, so
        ' their order matters.
        OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
        OZANZ.PerformAction(CType(2, UltraGridAction), False, False)

        Try
            ' KAS113_LSHIFT splits the active row's OZ string into the G_ level values passed by
            ' reference. Only G_POS is checked afterwards to decide whether the row can be used.
            Call KAS113_LSHIFT(iBSStr(OZANZ.ActiveRow.Cells("OZ").Value), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        Catch ex As System.Exception
            G_POS = ""
        End Try

        ' With an empty G_POS, grid action 30 runs again and BPANZ is left untouched, but L_ANZ_OZ
        ' at the end still runs.
        If G_POS = "" Then
            OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
        Else
            ' If reading OZ fails here, the grid action depends on whether the active row is
            ' expanded. The handler then leaves before L_ANZ_OZ, so the display is not refreshed
            ' on this path.
            Try
                OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
            Catch ex As System.Exception
                If OZANZ.ActiveRow.Expanded Then
                    OZANZ.PerformAction(CType(40, UltraGridAction), False, False)
                Else
                    OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
                End If
                Exit Sub
            End Try
            ' Every BPANZ row is deactivated and deselected first, so at most one row ends up
            ' marked by the second loop.
            For Each col In BPANZ.Rows
                col.Activated = False
                col.Selected = False
            Next
            ' Only the first BPANZ row whose OZ_ equals OZAktuell is marked. If two rows share
            ' that value, the second stays unmarked, and if none match, no row is marked.
            For Each col In BPANZ.Rows
                If iBSStr(col.Cells("OZ_").Value) = OZAktuell Then
                    col.Activated = True
                    col.Selected = True
                    Exit For
                End If
            Next
        End If
        Call L_ANZ_OZ()

    End Sub

    ''' <summary>
    ''' Same steps as F5_Click except that grid action 1 runs instead of 2 before the row is read. A
    ''' change to one handler usually belongs in the other too.
    ''' </summary>
    Private Sub F6_Click(sender As System.Object, e As System.EventArgs) Handles F6.Click

        OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
        OZANZ.PerformAction(CType(1, UltraGridAction), False, False)
        Try
            Call KAS113_LSHIFT(iBSStr(OZANZ.ActiveRow.Cells("OZ").Value), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        Catch ex As System.Exception
            G_POS = ""
        End Try
        If G_POS = "" Then
            OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
        Else
            Try
                OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
            Catch ex As System.Exception
                If OZANZ.ActiveRow.Expanded Then
                    OZANZ.PerformAction(CType(40, UltraGridAction), False, False)
                Else
                    OZANZ.PerformAction(CType(30, UltraGridAction), False, False)
                End If
                Exit Sub
            End Try
            For Each col In BPANZ.Rows
                col.Activated = False
                col.Selected = False
            Next
            For Each col In BPANZ.Rows
                If iBSStr(col.Cells("OZ_").Value) = OZAktuell Then
                    col.Activated = True
                    col.Selected = True
                    Exit For
                End If
            Next
        End If
        Call L_ANZ_OZ()

    End Sub

    ''' <summary>
    ''' L_ADR_HOCH always runs, while L_ADR_PLUS runs only when dtKABMED holds at least one row.
    ''' </summary>
    Private Sub F11_Click(sender As System.Object, e As System.EventArgs) Handles F11.Click


        TERM.Value = ""
        KOM_9.Value = ""
        FAKTOR.Value = ""
        KZ.Value = ""
        Call L_ADR_HOCH()
        If dtKABMED.Rows.Count > 0 Then
            Call L_ADR_PLUS()
        End If
    End Sub

    Private Sub SPLITTER_VRE_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SPLITTER_VRE.SplitterMoved

        ' Shows the current splitter distance in the status bar, for example "D=250" after a move
        ' to 250 pixels.
        Me.iBS_SetStatusText("D=" & CStr(SPLITTER_VRE.SplitterDistance))

    End Sub

    ''' <summary>
    ''' Opens both menus after the click, so the KABNR310 entry stays in view.
    ''' </summary>
    Private Sub tsm_SUMME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SUMME.Click

        tsm_FUNKTIONEN.ShowDropDown()
        tsm_KABNR310.ShowDropDown()
    End Sub

    ''' <summary>
    ''' VerbindungsOffizier is set to "Leistungsstand" only when tsm_SUMME is checked; otherwise its
    ''' previous value stays in place while KABNR310 is open.
    ''' </summary>
    Private Sub tsm_KABNR310_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABNR310.Click

        Cursor.Current = Cursors.WaitCursor
        tsm_FUNKTIONEN.HideDropDown()
        If tsm_SUMME.Checked Then
            VerbindungsOffizier = "Leistungsstand"
        End If
        Dim f As New KABNR310
        f.ShowInTaskbar = False
        ' The form is disabled while the dialog is open. Finally re-enables it even when
        ' ShowDialog throws, but Exit Sub in the handler skips L_ME_ANZ and the Dispose call.
        Try
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            ' The Fehlermeldung instance gets the stack trace and the exception and is not kept in
            ' any variable.
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        Call L_ME_ANZ()
    End Sub

    Private Sub tsm_PRSUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_PRSUCH.Click

        ' Uses the same guarded dialog pattern as tsm_KABNR310_Click, with no data reloaded after
        ' PRSUCH closes.
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New PRSUCH
        newForm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            newForm.ShowDialog()
            newForm.Dispose()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    Private Sub tsm_KASFO080_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASFO080.Click

        Cursor.Current = Cursors.WaitCursor
        Dim f As New KASFO080
        f.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    Private Sub tsm_GLME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GLME.Click

        Cursor.Current = Cursors.WaitCursor
        Dim f As New GL.GLME
        f.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    Private Sub tsm_KABPO113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABPO113.Click

        ' OZAlt takes VerbindungsOffizier as it stood before KABPO113 opened.
        Dim OZAlt As String = VerbindungsOffizier
        Cursor.Current = Cursors.WaitCursor
        Dim newForm As New KABPO113
        newForm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            newForm.ShowDialog()
            newForm.Dispose()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' The OZ tree and BP data are rebuilt only when the dialog returned normally, because the
        ' exception path exits first.
        Call L_OZ_TREE()
        Call L_HOLE_BP()
        If OZAlt <> "" Then
            OZAktuell = OZAlt
            LEPO = OZAlt
            ' The search stops at the first OZANZ row for which L_HOLE_OZ returns True. If no row
            ' matches, the loop simply ends and L_ANZ_OZ still runs.
            For Each col In OZANZ.Rows
                If L_HOLE_OZ(col) Then
                    Exit For
                End If
            Next
        End If
        Call L_ANZ_OZ()
    End Sub

    ''' <summary>
    ''' The toolbar button delegates to the menu entry, so both go through one handler.
    ''' </summary>
    Private Sub tsb_KAL350_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_KAL350.Click

        tsm_KAL350.PerformClick()

    End Sub

    Private Sub tsm_KAL350_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL350.Click

        Cursor.Current = Cursors.WaitCursor
        Dim f As New KAL350
        f.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        H_POS.Focus()
    End Sub

    Private Sub tsb_KAL370_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_KAL370.Click

        tsm_KAL370.PerformClick()

    End Sub

    Private Sub tsm_KAL370_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL370.Click

        ' Unlike the other dialogs, the form stays enabled here and ShowInTaskbar is not changed.
        ' With no Exit Sub in the handler, L_ANZ_OZ runs even after an error.
        Cursor.Current = Cursors.WaitCursor
        VerbindungsOffizier = ""
        Dim f As New KAL370
        H_POS.Focus()
        Try
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
        Finally

        End Try
        Call L_ANZ_OZ()
    End Sub

    Private Sub tsm_KAL3701_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL3701.Click

        Cursor.Current = Cursors.WaitCursor
        ' Joins the current OZ and the sheet value with "#": OZAktuell "A" and BLATT "3" give
        ' "A#3". No display refresh follows this dialog.
        VerbindungsOffizier = OZAktuell & "#" & iBSStr(BLATT.Value)
        Dim f As New KAL370
        H_POS.Focus()
        Try
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
        Finally

        End Try
    End Sub

    Private Sub tsm_KABNK510_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABNK510.Click

        Cursor.Current = Cursors.WaitCursor
        Dim f As New KABNK510
        f.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        TERM.Focus()

    End Sub
    Private Sub tsm_KAL374_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL374.Click

        ' The handler has no Exit Sub, so after an error the form is re-enabled and TERM still
        ' gets focus.
        Cursor.Current = Cursors.WaitCursor
        Dim f As New KAL374
        f.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
        Finally
            Me.Enabled = True
        End Try
        TERM.Focus()
    End Sub

    ''' <summary>
    ''' Same guarded pattern; focus goes back to H_POS only when KABA8730 closed without an
    ''' exception.
    ''' </summary>
    Private Sub tsm_KABA8730_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABA8730.Click
        Cursor.Current = Cursors.WaitCursor
        Dim f As New KABA8730
        f.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        H_POS.Focus()
    End Sub

    ''' <summary>
    ''' Highlights the field with the active colours and shows in the status bar how many digits
    ''' level 5 takes.
    ''' </summary>
    Private Sub H_ST5_Enter(sender As System.Object, e As System.EventArgs) Handles H_ST5.Enter

        H_ST5.Appearance.ForeColor = FARBE_AKT_V
        H_ST5.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Stufe 5: Stellenanzahl=" & G_OZST5 & " Stelle(n)")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up keeps focus on H_ST5, the top level, and does not clear it the way the lower levels do.
    ''' Down and Enter move to level 4, and the other listed keys do nothing.
    ''' </summary>
    Private Sub H_ST5_KeyDown(sender As Object, e As KeyEventArgs) Handles H_ST5.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                H_ST5.Focus()
            Case System.Windows.Forms.Keys.Down
                H_ST4.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                H_ST4.Focus()
            Case System.Windows.Forms.Keys.End
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Left-pads the entry with zeros up to G_OZST5 digits. With G_OZST5 = 3, "7" becomes "007".
    ''' Longer entries are left as they are, not cut.
    ''' </summary>
    Private Sub H_ST5_Leave(sender As System.Object, e As System.EventArgs) Handles H_ST5.Leave

        ' An empty field returns here, before the colour and status reset below.
        If H_ST5.Value = "" Then Exit Sub
        Dim zl As Integer
        zl = H_ST5.Text.Length
        If zl < G_OZST5 Then
            Do While zl < G_OZST5
                H_ST5.Text = "0" & H_ST5.Text
                zl = zl + 1
            Loop
        End If
        H_ST5.Appearance.ForeColor = FARBE_ANZ_V
        H_ST5.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Shows the required digit count for level 4 while the field has focus.
    ''' </summary>
    Private Sub H_ST4_Enter(sender As System.Object, e As System.EventArgs) Handles H_ST4.Enter

        H_ST4.Appearance.ForeColor = FARBE_AKT_V
        H_ST4.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Stufe 4: Stellenanzahl=" & G_OZST4 & " Stelle(n)")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up clears this level before moving to level 5. Its Leave handler then sees an empty value
    ''' and skips padding.
    ''' </summary>
    Private Sub H_ST4_KeyDown(sender As Object, e As KeyEventArgs) Handles H_ST4.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                H_ST4.Value = ""
                H_ST5.Focus()
            Case System.Windows.Forms.Keys.Down
                H_ST3.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                H_ST3.Focus()
            Case System.Windows.Forms.Keys.End
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Pads to G_OZST4 digits. With G_OZST4 = 2, "5" becomes "05", and an empty field returns
    ''' before the colours are reset.
    ''' </summary>
    Private Sub H_ST4_Leave(sender As System.Object, e As System.EventArgs) Handles H_ST4.Leave

        If H_ST4.Value = "" Then Exit Sub
        Dim zl As Integer
        zl = H_ST4.Text.Length
        If zl < G_OZST4 Then
            Do While zl < G_OZST4
                H_ST4.Text = "0" & H_ST4.Text
                zl = zl + 1
            Loop
        End If
        H_ST4.Appearance.ForeColor = FARBE_ANZ_V
        H_ST4.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Shows the required digit count for level 3 while the field has focus.
    ''' </summary>
    Private Sub H_ST3_Enter(sender As System.Object, e As System.EventArgs) Handles H_ST3.Enter

        H_ST3.Appearance.ForeColor = FARBE_AKT_V
        H_ST3.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Stufe 3: Stellenanzahl=" & G_OZST3 & " Stelle(n)")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up clears this level and moves to level 4. Down and Enter move to level 2.
    ''' </summary>
    Private Sub H_ST3_KeyDown(sender As Object, e As KeyEventArgs) Handles H_ST3.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                H_ST3.Value = ""
                H_ST4.Focus()
            Case System.Windows.Forms.Keys.Down
                H_ST2.Focus()
            Case System.Windows.Forms.Keys.Right
            Case System.Windows.Forms.Keys.Left
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.Enter
                H_ST2.Focus()
            Case System.Windows.Forms.Keys.End
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Pads to G_OZST3 digits. With G_OZST3 = 4, "12" becomes "0012", and an empty field returns
    ''' before the colours and status are reset.
    ''' </summary>
    Private Sub H_ST3_Leave(sender As System.Object, e As System.EventArgs) Handles H_ST3.Leave

        If H_ST3.Value = "" Then Exit Sub
        Dim zl As Integer
        zl = H_ST3.Text.Length
        If zl < G_OZST3 Then
            Do While zl < G_OZST3
                H_ST3.Text = "0" & H_ST3.Text
                zl = zl + 1
            Loop
        End If
        H_ST3.Appearance.ForeColor = FARBE_ANZ_V
        H_ST3.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub

End Class
