' Partial form logic that ties a main editing form to four owned lookup windows and a nine-column
' quick-entry grid. The tsb_UM toggle changes the splitter and shows or hides the four lookup
' buttons. When it is switched off, it clicks F7 on every lookup window that is open. Each lookup
' button creates its window on first use, or restores the existing one, and retries when showing
' it fails. The public L_KABL*215_LM methods take a number, write an optional protocol row to
' dtPROTO and load the record through a matching L_HOLE_* routine. EK215 replaces EKEIN when
' tsm_EK215 is clicked, shows a status hint for each column, and turns grid keys into clicks on
' the form's function-key buttons.
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' The checked state picks the layout: splitter distance 9999 with all four lookup buttons and
    ''' their separators visible, or 1100 with them hidden. The 100 ms sleep runs right after the
    ''' click sound starts.
    ''' </summary>
    Private Sub tsb_UM_Click(sender As Object, e As EventArgs) Handles tsb_UM.Click
        KASOUT.SOUND("Button_Click_Off", 0)
        System.Threading.Thread.Sleep(100)
        If tsb_UM.Checked = True Then
            SPLITTER_VRE.SplitterDistance = 9999
            tsb_LT.Visible = True
            tsb_LM.Visible = True
            tsb_LG.Visible = True
            tsb_LL.Visible = True
            tss_LT.Visible = True
            tss_LM.Visible = True
            tss_LG.Visible = True
            tss_LL.Visible = True
        Else
            SPLITTER_VRE.SplitterDistance = 1100
            tsb_LT.Visible = False
            tsb_LM.Visible = False
            tsb_LG.Visible = False
            tsb_LL.Visible = False
            tss_LT.Visible = False
            tss_LM.Visible = False
            tss_LG.Visible = False
            tss_LL.Visible = False
            ' Each open lookup window gets its own F7 click inside its own empty Try. An exception
            ' from one window, such as a disposed form that is still referenced, does not stop the
            ' clicks for the others.
            If Not X_KABLM215 Is Nothing Then
                Try
                    X_KABLM215.F7.PerformClick()
                Catch ex As Exception
                End Try
            End If
            If Not X_KABLT215 Is Nothing Then
                Try
                    X_KABLT215.F7.PerformClick()
                Catch ex As Exception
                End Try
            End If
            If Not X_KABLG215 Is Nothing Then
                Try
                    X_KABLG215.F7.PerformClick()
                Catch ex As Exception
                End Try
            End If
            If Not X_KABLL215 Is Nothing Then
                Try
                    X_KABLL215.F7.PerformClick()
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps one KABLT215 window owned by this form and out of the taskbar. A window that already
    ''' exists is set back to Normal state instead of being created again.
    ''' </summary>
    Private Sub tsb_LT_Click(sender As Object, e As EventArgs) Handles tsb_LT.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim errorCount As Integer = 0
ErrorHandler:
        If X_KABLT215 Is Nothing Then
            X_KABLT215 = New KABLT215
            AddOwnedForm(X_KABLT215)
            X_KABLT215.ShowInTaskbar = False
        Else
            X_KABLT215.WindowState = FormWindowState.Normal
        End If

        ' If Show or Activate throws, the field is cleared and control jumps back to the label,
        ' which builds a new window. errorCount 0 through 5 each allow a retry and 6 exits, so
        ' there are at most seven attempts. After the last failure the method returns silently
        ' with the field still Nothing. The Finally runs on every pass, including the GoTo, so
        ' later attempts run under the default cursor.
        Try
            X_KABLT215.Show()
            X_KABLT215.Activate()
        Catch ex As Exception
            If errorCount > 5 Then
                Exit Sub
            End If
            errorCount = errorCount + 1
            X_KABLT215 = Nothing
            GoTo ErrorHandler
        Finally
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same create-or-restore and retry pattern as tsb_LT_Click, applied to the KABLM215 window in
    ''' X_KABLM215.
    ''' </summary>
    Private Sub tsb_LM_Click(sender As Object, e As EventArgs) Handles tsb_LM.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim errorCount As Integer = 0
ErrorHandler:
        If X_KABLM215 Is Nothing Then
            X_KABLM215 = New KABLM215
            AddOwnedForm(X_KABLM215)
            X_KABLM215.ShowInTaskbar = False
        Else
            X_KABLM215.WindowState = FormWindowState.Normal
        End If

        Try
            X_KABLM215.Show()
            X_KABLM215.Activate()
        Catch ex As Exception
            If errorCount > 5 Then
                Exit Sub
            End If
            errorCount = errorCount + 1
            X_KABLM215 = Nothing
            GoTo ErrorHandler
        Finally
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same create-or-restore and retry pattern as tsb_LT_Click, applied to the KABLG215 window in
    ''' X_KABLG215.
    ''' </summary>
    Private Sub tsb_LG_Click(sender As Object, e As EventArgs) Handles tsb_LG.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim errorCount As Integer = 0
ErrorHandler:
        If X_KABLG215 Is Nothing Then
            X_KABLG215 = New KABLG215
            AddOwnedForm(X_KABLG215)
            X_KABLG215.ShowInTaskbar = False
        Else
            X_KABLG215.WindowState = FormWindowState.Normal
        End If

        Try
            X_KABLG215.Show()
            X_KABLG215.Activate()
        Catch ex As Exception
            If errorCount > 5 Then
                Exit Sub
            End If
            errorCount = errorCount + 1
            X_KABLG215 = Nothing
            GoTo ErrorHandler
        Finally
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same create-or-restore and retry pattern as tsb_LT_Click, applied to the KABLL215 window in
    ''' X_KABLL215.
    ''' </summary>
    Private Sub tsb_LL_Click(sender As Object, e As EventArgs) Handles tsb_LL.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim errorCount As Integer = 0
ErrorHandler:
        If X_KABLL215 Is Nothing Then
            X_KABLL215 = New KABLL215
            AddOwnedForm(X_KABLL215)
            X_KABLL215.ShowInTaskbar = False
        Else
            X_KABLL215.WindowState = FormWindowState.Normal
        End If

        Try
            X_KABLL215.Show()
            X_KABLL215.Activate()
        Catch ex As Exception
            If errorCount > 5 Then
                Exit Sub
            End If
            errorCount = errorCount + 1
            X_KABLL215 = Nothing
            GoTo ErrorHandler
        Finally
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' The menu caption shows whether logging is active: only when it reads "Protokollierung
    ''' deaktivieren" is a text row appended to dtPROTO. A failure while adding that row is
    ''' swallowed, so the material is still loaded. L_HOLE_MA gets the number plus four empty
    ''' strings.
    ''' </summary>
    Public Sub L_KABLM215_LM(ByVal _mnr As String)
        If tsm_PROTO.Text = "Protokollierung deaktivieren" Then
            Try
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Aufruf von LM215: Materialnummer: " & _mnr
                dtPROTO.Rows.Add(drPROTO)
            Catch ex As Exception
            End Try
        End If
        L_HOLE_MA(_mnr, "", "", "", "")
    End Sub

    ''' <summary>
    ''' Same optional protocol row as L_KABLM215_LM, but this one passes only the number to
    ''' L_HOLE_TL.
    ''' </summary>
    Public Sub L_KABLT215_LM(ByVal _tnr As String)
        If tsm_PROTO.Text = "Protokollierung deaktivieren" Then
            Try
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Aufruf von LT215: TL-Nummer: " & _tnr
                dtPROTO.Rows.Add(drPROTO)
            Catch ex As Exception
            End Try
        End If
        L_HOLE_TL(_tnr)
    End Sub

    ''' <summary>
    ''' Same optional protocol row as L_KABLM215_LM. The device number goes to L_HOLE_GE with four
    ''' empty strings.
    ''' </summary>
    Public Sub L_KABLG215_LM(ByVal _gnr As String)
        If tsm_PROTO.Text = "Protokollierung deaktivieren" Then
            Try
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Aufruf von LG215: Gerätenummer: " & _gnr
                dtPROTO.Rows.Add(drPROTO)
            Catch ex As Exception
            End Try
        End If
        L_HOLE_GE(_gnr, "", "", "", "")
    End Sub

    ''' <summary>
    ''' Same optional protocol row as L_KABLM215_LM. The number goes to L_HOLE_LO with four empty
    ''' strings.
    ''' </summary>
    Public Sub L_KABLL215_LM(ByVal _lnr As String)
        If tsm_PROTO.Text = "Protokollierung deaktivieren" Then
            Try
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Aufruf von LL215: Lohnnummer: " & _lnr
                dtPROTO.Rows.Add(drPROTO)
            Catch ex As Exception
            End Try
        End If
        L_HOLE_LO(_lnr, "", "", "", "")
    End Sub

    ''' <summary>
    ''' Switches between the EKEIN panel and the EK215 grid. Switching to EK215 also hides the SNR
    ''' cell in TLEIN's first row, and switching back shows it again.
    ''' </summary>
    Private Sub tsm_EK215_Click(sender As Object, e As EventArgs) Handles tsm_EK215.Click
        If EKEIN.Visible = True Then
            TLEIN.Rows(0).Cells("SNR").Hidden = True
            EKEIN.Visible = False
            EK215.Dock = DockStyle.Fill
            ' A new one-row table of nine empty string columns is bound each time the grid is
            ' opened. Values typed in an earlier session are therefore not kept.
            EK215.DataSource = Nothing
            Dim dt As New DataTable
            dt.Columns.Add("KA1", GetType(String))
            dt.Columns.Add("KA2", GetType(String))
            dt.Columns.Add("KA3", GetType(String))
            dt.Columns.Add("KA4", GetType(String))
            dt.Columns.Add("KA5", GetType(String))
            dt.Columns.Add("KA6", GetType(String))
            dt.Columns.Add("KA7", GetType(String))
            dt.Columns.Add("KA8", GetType(String))
            dt.Columns.Add("KA9", GetType(String))

            Dim dr As DataRow = dt.NewRow
            dr("KA1") = ""
            dr("KA2") = ""
            dr("KA3") = ""
            dr("KA4") = ""
            dr("KA5") = ""
            dr("KA6") = ""
            dr("KA7") = ""
            dr("KA8") = ""
            dr("KA9") = ""
            dt.Rows.Add(dr)

            EK215.DataSource = dt

            EK215.Visible = True
            EK215.Focus()
            ' KA1 is activated and selected, and the row is committed, so typing starts in the
            ' first column with the blank row already accepted by the grid.
            EK215.Rows(0).Cells("KA1").Activated = True
            EK215.Rows(0).Cells("KA1").Selected = True
            EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CommitRow, False, False)
        Else
            TLEIN.Rows(0).Cells("SNR").Hidden = False
            EK215.Visible = False
            EKEIN.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' L_DEAKT_TLEIN runs on every activation, before the status text is set. KA1 shows its name
    ''' with the Mittellohn value and a euro sign. KA2 to KA9 show their name with the
    ''' Bruttozuschlag value. For example, activating KA3 shows k3_bez, then " | Bruttozuschlag=",
    ''' then k3_bfa.
    ''' </summary>
    Private Sub EK215_AfterCellActivate(sender As Object, e As EventArgs) Handles EK215.AfterCellActivate
        L_DEAKT_TLEIN()
        Select Case EK215.ActiveCell.Column.Key
            Case "KA1"
                iBS_SetStatusText(k1_bez & " | Mittellohn=" & k1_mlb & " €")
            Case "KA2"
                iBS_SetStatusText(k2_bez & " | Bruttozuschlag=" & k2_bfa)
            Case "KA3"
                iBS_SetStatusText(k3_bez & " | Bruttozuschlag=" & k3_bfa)
            Case "KA4"
                iBS_SetStatusText(k4_bez & " | Bruttozuschlag=" & k4_bfa)
            Case "KA5"
                iBS_SetStatusText(k5_bez & " | Bruttozuschlag=" & k5_bfa)
            Case "KA6"
                iBS_SetStatusText(k6_bez & " | Bruttozuschlag=" & k6_bfa)
            Case "KA7"
                iBS_SetStatusText(k7_bez & " | Bruttozuschlag=" & k7_bfa)
            Case "KA8"
                iBS_SetStatusText(k8_bez & " | Bruttozuschlag=" & k8_bfa)
            Case "KA9"
                iBS_SetStatusText(k9_bez & " | Bruttozuschlag=" & k9_bfa)
        End Select
    End Sub

    ''' <summary>
    ''' The F7 caption serves as an "editing started" flag. The first change sets it to "F7:
    ''' Abbruch" and disables OZANZ, F1, F5, F6, F10, F11 and F12. Later changes return at once. F2
    ''' and F8 stay enabled.
    ''' </summary>
    Private Sub EK215_CellChange(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles EK215.CellChange
        If F7.Text = "F7: Abbruch" Then
            Exit Sub
        End If
        F7.Text = "F7: Abbruch"
        OZANZ.Enabled = False
        F1.Enabled = False
        F5.Enabled = False
        F6.Enabled = False
        F10.Enabled = False
        F11.Enabled = False
        F12.Enabled = False
    End Sub


    Private Sub EK215_KeyDown(sender As Object, e As KeyEventArgs) Handles EK215.KeyDown
        ' F1, F2, F5 to F8 and F10 to F12 are passed on to the matching buttons. F3, F4 and F9
        ' fall through to the last branch, where no case matches them.
        If e.KeyCode = Keys.F1 Then
            F1.PerformClick()
        ElseIf e.KeyCode = Keys.F2 Then
            F2.PerformClick()
        ElseIf e.KeyCode = Keys.F5 Then
            F5.PerformClick()
        ElseIf e.KeyCode = Keys.F6 Then
            F6.PerformClick()
        ElseIf e.KeyCode = Keys.F7 Then
            F7.PerformClick()
        ElseIf e.KeyCode = Keys.F8 Then
            F8.PerformClick()
        ElseIf e.KeyCode = Keys.F10 Then
            F10.PerformClick()
        ElseIf e.KeyCode = Keys.F11 Then
            F11.PerformClick()
        ElseIf e.KeyCode = Keys.F12 Then
            F12.PerformClick()

        ElseIf e.KeyCode = Keys.Tab AndAlso e.Modifiers = Keys.Shift Then
            ' In KA1, Shift+Tab leaves the grid for TLEIN's BEZ cell. It also sets F7 back to "F7:
            ' Ende", so the next EK215 change runs CellChange's disabling again. In other columns
            ' only the row is committed, and e.Handled stays False so the grid still handles the
            ' key.
            Select Case EK215.ActiveCell.Column.Key
                Case "KA1"
                    TLEIN.Rows(0).Cells("BEZ").Activated = True
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CommitRow, False, False)
                    F7.Text = "F7: Ende"
                Case Else
                    EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CommitRow, False, False)
            End Select
        Else
            ' KeyValue holds only the key code without modifiers, so for example Ctrl+Up also
            ' matches Keys.Up.
            Select Case e.KeyValue
                Case Keys.Delete
                    ' Delete is explicitly left unhandled so the grid's own delete behaviour runs.
                    e.Handled = False
                Case Keys.Up
                    ' Up and Down become previous-cell and next-cell moves along the single row,
                    ' each followed by a commit. Marking them handled keeps the grid from doing
                    ' its own row navigation.
                    EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                    EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CommitRow, False, False)
                    e.Handled = True
                Case Keys.Down
                    EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                    EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CommitRow, False, False)
                    e.Handled = True
                ' Right, Left, PageDown and PageUp are matched only so that nothing is done for
                ' them here.
                Case Keys.Right
                Case Keys.Left
                Case Keys.PageDown
                Case Keys.PageUp

                Case Keys.Enter
                    Select Case EK215.ActiveCell.Column.Key
                        ' In KA9, the last column, the grid moves back one cell and forward again,
                        ' so KA9 is left once before F8 is clicked. e.Handled is not set on this
                        ' path.
                        Case "KA9"
                            EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                            EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                            F8.PerformClick()
                        Case Else
                            EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                            EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CommitRow, False, False)
                            e.Handled = True
                    End Select
                Case Keys.Tab
                    Select Case EK215.ActiveCell.Column.Key
                        ' Tab behaves exactly like Enter: the KA9 step-out-and-back before F8,
                        ' otherwise move to the next cell and commit.
                        Case "KA9"
                            EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                            EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                            F8.PerformClick()
                        Case Else
                            EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                            EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CommitRow, False, False)
                            e.Handled = True
                    End Select
                ' Escape acts like the F7 button.
                Case Keys.Escape
                    F7.PerformClick()
                    e.Handled = True
                ' End and Home jump straight to KA9 and KA1 on the active row and commit the row.
                Case Keys.End
                    EK215.ActiveRow.Cells("KA9").Activated = True
                    EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CommitRow, False, False)
                    e.Handled = True
                Case Keys.Home
                    EK215.ActiveRow.Cells("KA1").Activated = True
                    EK215.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CommitRow, False, False)
                    e.Handled = True
            End Select
        End If
    End Sub


End Class
