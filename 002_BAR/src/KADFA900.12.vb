' Handles a user-settings dialog: a drop-down picks a user, that user's stored settings are read
' back into the form, and F8 writes them all back before asking whether to close. Per-user
' settings sit in KAVOR rows selected by program name and user, where the DRVOR column holds keyed
' entries that PutItemID sets by name. L_SETZE_VG and L_SETZE_PR111 each load such a row, change
' entries, assign DRVOR back and push it through a command builder. F2, F7 or Escape, and F8 are
' routed to the buttons of the same name. Each option control moves focus onward on Enter or Down,
' so the keyboard walks the fields top to bottom.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinEditors
Imports WIN
Imports GL

Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Stores the form's current screen position under X_POS and Y_POS in the settings row for this
    ''' form (PROGRAMM = Me.Name) and the logged-in user. The row must already exist: with no match,
    ''' Rows(0) throws, the catch passes the exception to Fehlermeldung and nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim myCommand As New System.Data.Odbc.OdbcCommand
        Dim ID As String
        Dim xDRVOR As DataRow

        myCommand.Parameters.Clear()

        Try
            myCommand.Connection = cnnPGMKAIBS

            ' ODBC binds "?" markers by the order parameters are added, not by name, so PROGRAMM
            ' must be added before BENUTZER.
            myCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = ?"
            myCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            myCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            myCommand.CommandType = CommandType.Text

            daKAVOR.SelectCommand = myCommand
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives INSERT, UPDATE and DELETE from the SELECT assigned just above,
            ' so it must come after SelectCommand is set. Passing True names the parameters after
            ' the columns.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ' Only the first matching row is used; any further rows for the same program and user
            ' stay unchanged.
            ID = dtKAVOR.Rows(0)("DRVOR")
            xDRVOR = dtKAVOR.Rows(0)

            ' ID is handed to PutItemID and then assigned back to DRVOR below, so the new X_POS
            ' and Y_POS entries reach the database only through that assignment.
            PutItemID(ID, "X_POS", Me.Location.X)
            PutItemID(ID, "Y_POS", Me.Location.Y)

            'Speichere DataRow 
            xDRVOR("DRVOR") = ID
            ' PROGRAMM and BENUTZER are set to the same values the row was selected by, so the row
            ' keeps the key it was found under.
            xDRVOR("PROGRAMM") = Me.Name
            xDRVOR("BENUTZER") = AppVar.BENUTZER
            ' Update sends only rows whose state changed; here that is the edited first row, sent
            ' through the generated UPDATE command.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' Any failure, including an empty result or a rejected update, ends here: stack trace
            ' and exception go to Fehlermeldung and the method returns without retrying. The
            ' Finally block still disposes the command.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not myCommand Is Nothing Then myCommand.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same load, change and store cycle as L_SETZE_VG, but on the settings row of program KABPR111
    ''' for the current user. It writes six colour components from the saanz_ and pvanz_ fields and
    ''' sets tsm_FARBE_STANDARD to T. When saanz_farbe_hr is 0 nothing is written, so the other five
    ''' components are not stored in that case either.
    ''' </summary>
    Private Sub L_SETZE_PR111()
        If saanz_farbe_hr = 0 Then
            Exit Sub
        End If
        Dim myCommand As New System.Data.Odbc.OdbcCommand
        Dim ID As String
        Dim xDRVOR As DataRow

        myCommand.Parameters.Clear()

        Try
            myCommand.Connection = cnnPGMKAIBS

            myCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = ?"
            myCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABPR111"
            myCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            myCommand.CommandType = CommandType.Text

            daKAVOR.SelectCommand = myCommand
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ID = dtKAVOR.Rows(0)("DRVOR")
            xDRVOR = dtKAVOR.Rows(0)

            ' Values are stored as text through CStr; for example, saanz_farbe_hr = 200 becomes
            ' the entry "200".
            PutItemID(ID, "tsm_FARBE_STANDARD", "T")
            PutItemID(ID, "SAANZ_HR", CStr(saanz_farbe_hr))
            PutItemID(ID, "SAANZ_HG", CStr(saanz_farbe_hg))
            PutItemID(ID, "SAANZ_HB", CStr(saanz_farbe_hb))
            PutItemID(ID, "PVANZ_HR", CStr(pvanz_farbe_hr))
            PutItemID(ID, "PVANZ_HG", CStr(pvanz_farbe_hg))
            PutItemID(ID, "PVANZ_HB", CStr(pvanz_farbe_hb))

            'Speichere DataRow 
            xDRVOR("DRVOR") = ID
            ' The literal program name is used instead of Me.Name, so this writes into KABPR111's
            ' settings row rather than this form's.
            xDRVOR("PROGRAMM") = "KABPR111"
            xDRVOR("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' Same failure path as L_SETZE_VG: a missing row or a failed update ends here with
            ' nothing written.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not myCommand Is Nothing Then myCommand.Dispose()
        End Try

    End Sub

    Private Sub KADFA900_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub KADFA900_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub

    Private Sub KADFA900_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    ''' <summary>
    ''' Shown runs once the form is displayed, when the user drop-down can actually take focus.
    ''' </summary>
    Private Sub KADFA900_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        DD_USER.Focus()
    End Sub

    Private Sub KADFA900_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        L_START()

        'BEGIN Translate --------------------------------------------
        iBSTranslate.iBSTranslateControl(Me)
        'END Translate --------------------------------------------
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Maps function keys to buttons. Returning True marks the key as handled, so the base class
    ''' does not process it again. Focus is set before PerformClick, which first fires the current
    ''' field's Leave handler and resets its colours and status text. Control, End and Enter reach
    ''' empty branches, so they and all other keys go to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return (True)
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return (True)
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return (True)
        ElseIf keyData = Keys.End Then
        ElseIf keyData = Keys.Enter Then
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter is turned into a Tab keystroke only when the message's LParam equals exactly this
    ''' value. Any other Enter continues to normal processing and to the controls' KeyDown handlers.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
    ''' <summary>
    ''' Clicks the button as soon as the mouse button is pressed instead of waiting for release.
    ''' </summary>
    Private Sub F7_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub
    ''' <summary>
    ''' F7 cancels or exits. The button shows F7Farbe for 200 ms, then F7_FARBE_H, and Refresh
    ''' forces each repaint because Sleep blocks the message loop. If the new-user fields are
    ''' visible, F7 only hides them and the form stays open; otherwise it closes the form, which
    ''' runs KADFA900_FormClosed.
    ''' </summary>
    Private Sub F7_Click(sender As System.Object, e As System.EventArgs) Handles F7.Click
        'Schaltfläche einfärben
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()
        If USER_NEU.Visible = True Then
            USER_NEU.Visible = False
            USER_NEU_NAME.Visible = False
            USER_NEU_LB.Visible = False
            B_NEU.Visible = False
        Else
            Me.Close()
        End If
    End Sub
    Private Sub F8_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles F8.MouseDown
        F8.PerformClick()
    End Sub
    ''' <summary>
    ''' F8 saves. It uses the same colour flash as F7, but for 100 ms.
    ''' </summary>
    Private Sub F8_Click(sender As System.Object, e As System.EventArgs) Handles F8.Click

        'Schaltfläche einfärben
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H
        Me.Refresh()

        ' While the new-user fields are showing, F8 hands over to L_USER_NEU, and none of the
        ' settings below are saved.
        If USER_NEU.Visible = True Then
            L_USER_NEU()
        Else
            DollarStatus = 0

            ' Settings are saved in this fixed order. The user list is then re-read with
            ' L_LESE_US("NEIN") before L_SETZE_KT; the drop-down handler calls the same routine
            ' with "JA".
            L_SETZE_PR()
            L_SETZE_BE()
            L_SETZE_BM()
            ' L_SETZE_PR111 returns at once when saanz_farbe_hr is 0, so the KABPR111 colours can
            ' be skipped while the other groups are still saved.
            L_SETZE_PR111()

            L_LESE_US("NEIN")

            L_SETZE_KT()

            ' ASKText is cleared first so no entries from an earlier dialog remain. As their
            ' values show, the T entries carry text lines and the B entries button captions, and
            ' unused ones are set empty.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Daten des Benutzers '" & DD_USER.Value & "' wurden gespeichert.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK, Programm jetzt beenden")
            PutItemID(ASKText, "B1", "Programm nicht beenden")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ' DollarStatus is cleared again right before ASK, and the reply is read from it
            ' afterwards. A value of 1 clicks F7; USER_NEU is hidden on this path, so that closes
            ' the form. Any other value leaves the form open.
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                F7.PerformClick()
            Else

            End If

        End If

    End Sub

    ''' <summary>
    ''' The colour flash and the closing of both connections happen only when IndexOf reports no
    ''' "900" in VerboteneVarianten (a result below 0); otherwise both connections stay open.
    ''' </summary>
    Private Sub KADFA900_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        If VerboteneVarianten.IndexOf("900") < 0 Then
            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H

            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        ' Only a non-modal form reports its end to the menu, via PGMEnde with its own name.
        ' Nothing is reported when AppVar.MENU is Nothing.
        If Not Me.Modal Then
            If Not AppVar.MENU Is Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If

    End Sub

    'PRINTING
    Private Sub tsbHardCopy_Click(sender As System.Object, e As System.EventArgs) Handles tsbHardCopy.Click

        HardCopy(Me)

    End Sub

    ''' <summary>
    ''' The menu exit goes through F7, so while the new-user fields are visible it only hides them
    ''' and does not close the form.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As System.Object, e As System.EventArgs) Handles tsm_ENDE.Click
        'Formular verlassen

        F7.PerformClick()

    End Sub

    Private Sub tsb_CALC_Click(sender As System.Object, e As System.EventArgs) Handles tsb_CALC.Click
        Call RECHNER()
    End Sub

    ''' <summary>
    ''' The toolbar button and the F2 key share one path to L_STANDARD.
    ''' </summary>
    Private Sub tsbF2_Click(sender As System.Object, e As System.EventArgs) Handles tsbF2.Click
        F2.PerformClick()
    End Sub
    Private Sub F2_Click(sender As System.Object, e As System.EventArgs) Handles F2.Click

        L_STANDARD()

    End Sub

    ''' <summary>
    ''' While StartMerker is True, changes are ignored and nothing is reloaded. Otherwise the user
    ''' list is read with "JA" and each settings group is fetched in this order, refilling the form
    ''' for the selected user.
    ''' </summary>
    Private Sub DD_USER_ValueChanged(sender As Object, e As System.EventArgs) Handles DD_USER.ValueChanged

        If StartMerker = True Then
            Exit Sub
        End If
        L_LESE_US("JA")
        L_HOLE_BE()
        L_HOLE_PR()
        L_HOLE_KU()
        L_HOLE_KT()
        L_HOLE_BM()

    End Sub

    ''' <summary>
    ''' Leaves only the bez column visible. The Select compares lower-cased keys, so a column keyed
    ''' bez in any letter case is styled, and every other column is hidden. Column headers are
    ''' switched off for the band. ib starts at -1 and is raised once, so BEZ ends up at visible
    ''' position 0. Any error is passed to Fehlermeldung and the layout stays as far as it got.
    ''' </summary>
    Private Sub DD_USER_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_USER.InitializeLayout

        Try
            Dim ib As Integer
            Dim b As Infragistics.Win.UltraWinGrid.UltraGridColumn

            Dim band As UltraGridBand = e.Layout.Bands(0)
            With DD_USER
                .DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                .DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                band.ColHeadersVisible = False
                For Each b In band.Columns
                    b.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    b.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                    Select Case (b.Key).ToLower
                        Case "bez"
                            b.Header.Caption = "Benutzer"
                            b.Width = 235
                            b.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            b.CellAppearance.ForeColor = FARBE_ANZ_V
                            b.CellAppearance.BackColor = FARBE_ANZ_H

                        Case Else
                            b.Hidden = True
                    End Select
                Next

                ib = -1

                ib += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = ib

            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Forms an Enter and Leave pair with DD_USER_Leave. Entering switches to the active colours
    ''' FARBE_AKT_V and FARBE_AKT_H and shows a status hint; leaving restores FARBE_ANZ_V and
    ''' FARBE_ANZ_H and clears the hint. Refresh repaints at once.
    ''' </summary>
    Private Sub DD_USER_Enter(sender As Object, e As System.EventArgs) Handles DD_USER.Enter

        DD_USER.Appearance.ForeColor = FARBE_AKT_V
        DD_USER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Benutzername.")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Tab and Enter both move to CB_ZEBRA_EIN, and F16 triggers F7. The other listed keys reach
    ''' empty branches and get no special handling here.
    ''' </summary>
    Private Sub DD_USER_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DD_USER.KeyDown

        If e.KeyValue = Keys.Up Then
        ElseIf e.KeyValue = Keys.Down Then
        ElseIf e.KeyValue = Keys.Right Then
        ElseIf e.KeyValue = Keys.Left Then
        ElseIf e.KeyValue = Keys.PageDown Then
        ElseIf e.KeyValue = Keys.Home Then
        ElseIf e.KeyValue = Keys.Tab Then
            CB_ZEBRA_EIN.Focus()
        ElseIf e.KeyValue = Keys.Enter Then
            CB_ZEBRA_EIN.Focus()
        ElseIf e.KeyValue = Keys.F16 Then
            F7.PerformClick()
        ElseIf e.KeyValue = Keys.End Then
        End If

    End Sub

    Private Sub DD_USER_Leave(sender As Object, e As System.EventArgs) Handles DD_USER.Leave


        DD_USER.Appearance.ForeColor = FARBE_ANZ_V
        DD_USER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' ZEBRA_EIN mirrors the check state on every change of the box.
    ''' </summary>
    Private Sub CB_ZEBRA_EIN_CheckedChanged(sender As Object, e As System.EventArgs) Handles CB_ZEBRA_EIN.CheckedChanged

        If CB_ZEBRA_EIN.Checked = True Then
            ZEBRA_EIN = True
        Else
            ZEBRA_EIN = False
        End If

    End Sub

    ''' <summary>
    ''' Each option control's Enter handler sets a status-bar hint describing the option and gives
    ''' the control the active background colour FARBE_AKT_H.
    ''' </summary>
    Private Sub CB_ZEBRA_EIN_Enter(sender As Object, e As System.EventArgs) Handles CB_ZEBRA_EIN.Enter

        iBS_SetStatusText("Aktiviert: Die Zeilenanzeige in den Explorerdarstellungen [Grids] erfolgt in wechselnden Farben.")
        CB_ZEBRA_EIN.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up goes back to DD_USER, and Down or Enter go forward to CB_TT. This continues the chain
    ''' DD_USER, CB_ZEBRA_EIN, CB_TT, TT_DELAY, CB_FRANZ, CB_PDF, CB_AUTO, CB_TMP, CB_WV, CB_SUZEI
    ''' that the handlers below follow.
    ''' </summary>
    Private Sub CB_ZEBRA_EIN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_ZEBRA_EIN.KeyDown

        If e.KeyValue = Keys.Up Then
            DD_USER.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            CB_TT.Focus()
        ElseIf e.KeyValue = Keys.Right Then
        ElseIf e.KeyValue = Keys.Left Then
        ElseIf e.KeyValue = Keys.PageDown Then
        ElseIf e.KeyValue = Keys.Home Then
        ElseIf e.KeyValue = Keys.Enter Then
            CB_TT.Focus()
        ElseIf e.KeyValue = Keys.F16 Then
            F7.PerformClick()
        ElseIf e.KeyValue = Keys.End Then
        End If
    End Sub

    ''' <summary>
    ''' Leave resets the background to a fixed light grey (ARGB 255, 240, 240, 240), not to
    ''' FARBE_ANZ_H as DD_USER does; the check boxes below do the same.
    ''' </summary>
    Private Sub CB_ZEBRA_EIN_Leave(sender As Object, e As System.EventArgs) Handles CB_ZEBRA_EIN.Leave

        iBS_SetStatusText("")
        CB_ZEBRA_EIN.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_TT_Enter(sender As Object, e As System.EventArgs) Handles CB_TT.Enter

        iBS_SetStatusText("Aktiviert: Tooltips werden angezeigt [Standard].")
        CB_TT.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up returns to CB_ZEBRA_EIN, and Down or Enter move on to TT_DELAY.
    ''' </summary>
    Private Sub CB_TT_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_TT.KeyDown

        If e.KeyValue = Keys.Up Then
            CB_ZEBRA_EIN.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            TT_DELAY.Focus()
        ElseIf e.KeyValue = Keys.Right Then
        ElseIf e.KeyValue = Keys.Left Then
        ElseIf e.KeyValue = Keys.PageDown Then
        ElseIf e.KeyValue = Keys.Home Then
        ElseIf e.KeyValue = Keys.Enter Then
            TT_DELAY.Focus()
        ElseIf e.KeyValue = Keys.F16 Then
            F7.PerformClick()
        ElseIf e.KeyValue = Keys.End Then
        End If
    End Sub

    Private Sub CB_TT_Leave(sender As Object, e As System.EventArgs) Handles CB_TT.Leave

        iBS_SetStatusText("")
        CB_TT.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    ''' <summary>
    ''' TT_DELAY shows the same hint as CB_TT and, unlike the check boxes, changes no colour on
    ''' Enter or Leave.
    ''' </summary>
    Private Sub TT_DELAY_Enter(sender As Object, e As System.EventArgs) Handles TT_DELAY.Enter

        iBS_SetStatusText("Aktiviert: Tooltips werden angezeigt [Standard].")

    End Sub

    ''' <summary>
    ''' Only Enter moves on, to CB_FRANZ, and F16 triggers F7. Up and Down are not redirected, so
    ''' they stay with the control itself.
    ''' </summary>
    Private Sub TT_DELAY_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TT_DELAY.KeyDown

        If e.KeyValue = Keys.Up Then
        ElseIf e.KeyValue = Keys.Down Then
        ElseIf e.KeyValue = Keys.Right Then
        ElseIf e.KeyValue = Keys.Left Then
        ElseIf e.KeyValue = Keys.PageDown Then
        ElseIf e.KeyValue = Keys.Home Then
        ElseIf e.KeyValue = Keys.Enter Then
            CB_FRANZ.Focus()
        ElseIf e.KeyValue = Keys.F16 Then
            F7.PerformClick()
        ElseIf e.KeyValue = Keys.End Then
        End If
    End Sub

    Private Sub TT_DELAY_Leave(sender As Object, e As System.EventArgs) Handles TT_DELAY.Leave

        iBS_SetStatusText("")

    End Sub

    Private Sub CB_FRANZ_Enter(sender As Object, e As System.EventArgs) Handles CB_FRANZ.Enter

        iBS_SetStatusText("Aktiviert: Die Sprachvariante wird auf Französisch umgestellt!")
        CB_FRANZ.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up goes back to TT_DELAY, and Down or Enter move on to CB_PDF.
    ''' </summary>
    Private Sub CB_FRANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_FRANZ.KeyDown

        If e.KeyValue = Keys.Up Then
            TT_DELAY.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            CB_PDF.Focus()
        ElseIf e.KeyValue = Keys.Right Then
        ElseIf e.KeyValue = Keys.Left Then
        ElseIf e.KeyValue = Keys.PageDown Then
        ElseIf e.KeyValue = Keys.Home Then
        ElseIf e.KeyValue = Keys.Enter Then
            CB_PDF.Focus()
        ElseIf e.KeyValue = Keys.F16 Then
            F7.PerformClick()
        ElseIf e.KeyValue = Keys.End Then
        End If
    End Sub

    Private Sub CB_FRANZ_Leave(sender As Object, e As System.EventArgs) Handles CB_FRANZ.Leave

        iBS_SetStatusText("")
        CB_FRANZ.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_PDF_Enter(sender As Object, e As System.EventArgs) Handles CB_PDF.Enter

        iBS_SetStatusText("Aktiviert: Die Druckvoreinstellung ist PDF Format.")
        CB_PDF.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Down and Enter go straight to CB_AUTO and skip CB_WORD. CB_AUTO's Up also returns to CB_PDF,
    ''' so the arrow and Enter chain never lands on CB_WORD.
    ''' </summary>
    Private Sub CB_PDF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_PDF.KeyDown

        If e.KeyValue = Keys.Up Then
            CB_FRANZ.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            CB_AUTO.Focus()
        ElseIf e.KeyValue = Keys.Right Then
        ElseIf e.KeyValue = Keys.Left Then
        ElseIf e.KeyValue = Keys.PageDown Then
        ElseIf e.KeyValue = Keys.Home Then
        ElseIf e.KeyValue = Keys.Enter Then
            CB_AUTO.Focus()
        ElseIf e.KeyValue = Keys.F16 Then
            F7.PerformClick()
        ElseIf e.KeyValue = Keys.End Then
        End If
    End Sub

    Private Sub CB_PDF_Leave(sender As Object, e As System.EventArgs) Handles CB_PDF.Leave

        iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_WORD_Enter(sender As Object, e As System.EventArgs) Handles CB_WORD.Enter

        iBS_SetStatusText("Aktiviert: Nach der Erzeugung der PDF Datei kann diese anschließend optional mit WORD bearbeitet werden.")
        CB_WORD.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Once focus is on CB_WORD, Up goes to CB_PDF and Down or Enter to CB_AUTO, which puts focus
    ''' back into the chain.
    ''' </summary>
    Private Sub CB_WORD_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_WORD.KeyDown

        If e.KeyValue = Keys.Up Then
            CB_PDF.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            CB_AUTO.Focus()
        ElseIf e.KeyValue = Keys.Right Then
        ElseIf e.KeyValue = Keys.Left Then
        ElseIf e.KeyValue = Keys.PageDown Then
        ElseIf e.KeyValue = Keys.Home Then
        ElseIf e.KeyValue = Keys.Enter Then
            CB_AUTO.Focus()
        ElseIf e.KeyValue = Keys.F16 Then
            F7.PerformClick()
        ElseIf e.KeyValue = Keys.End Then
        End If
    End Sub

    Private Sub CB_WORD_Leave(sender As Object, e As System.EventArgs) Handles CB_WORD.Leave

        iBS_SetStatusText("")
        CB_WORD.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_AUTO_Enter(sender As Object, e As System.EventArgs) Handles CB_AUTO.Enter

        iBS_SetStatusText("Aktiviert: Beim Ende der Bauauftragsrechnung werden alle bearbeiteten Projekte automatisch archiviert.")
        CB_AUTO.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up returns to CB_PDF rather than CB_WORD, and Down or Enter move on to CB_TMP.
    ''' </summary>
    Private Sub CB_AUTO_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_AUTO.KeyDown

        If e.KeyValue = Keys.Up Then
            CB_PDF.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            CB_TMP.Focus()
        ElseIf e.KeyValue = Keys.Right Then
        ElseIf e.KeyValue = Keys.Left Then
        ElseIf e.KeyValue = Keys.PageDown Then
        ElseIf e.KeyValue = Keys.Home Then
        ElseIf e.KeyValue = Keys.Enter Then
            CB_TMP.Focus()
        ElseIf e.KeyValue = Keys.F16 Then
            F7.PerformClick()
        ElseIf e.KeyValue = Keys.End Then
        End If
    End Sub

    Private Sub CB_AUTO_Leave(sender As Object, e As System.EventArgs) Handles CB_AUTO.Leave

        iBS_SetStatusText("")
        CB_AUTO.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_TMP_Enter(sender As Object, e As System.EventArgs) Handles CB_TMP.Enter

        iBS_SetStatusText("Aktiviert: Beim Ende der Bauauftragsrechnung werden alle temporären Dateien gelöscht.")
        CB_TMP.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up goes back to CB_AUTO, and Down or Enter move on to CB_WV.
    ''' </summary>
    Private Sub CB_TMP_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_TMP.KeyDown

        If e.KeyValue = Keys.Up Then
            CB_AUTO.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            CB_WV.Focus()
        ElseIf e.KeyValue = Keys.Right Then
        ElseIf e.KeyValue = Keys.Left Then
        ElseIf e.KeyValue = Keys.PageDown Then
        ElseIf e.KeyValue = Keys.Home Then
        ElseIf e.KeyValue = Keys.Enter Then
            CB_WV.Focus()
        ElseIf e.KeyValue = Keys.F16 Then
            F7.PerformClick()
        ElseIf e.KeyValue = Keys.End Then
        End If
    End Sub

    Private Sub CB_TMP_Leave(sender As Object, e As System.EventArgs) Handles CB_TMP.Leave

        iBS_SetStatusText("")
        CB_TMP.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_WV_Enter(sender As Object, e As System.EventArgs) Handles CB_WV.Enter

        iBS_SetStatusText("Aktiviert: In den Bieterlisten wird beim Starten der BAR nach Wiedervorlagen des heutigen Tages gesucht und diese angezeigt.")
        CB_WV.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up goes back to CB_TMP, and Down or Enter move on to CB_SUZEI, the last control in the
    ''' chain.
    ''' </summary>
    Private Sub CB_WV_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_WV.KeyDown

        If e.KeyValue = Keys.Up Then
            CB_TMP.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            CB_SUZEI.Focus()
        ElseIf e.KeyValue = Keys.Right Then
        ElseIf e.KeyValue = Keys.Left Then
        ElseIf e.KeyValue = Keys.PageDown Then
        ElseIf e.KeyValue = Keys.Home Then
        ElseIf e.KeyValue = Keys.Enter Then
            CB_SUZEI.Focus()
        ElseIf e.KeyValue = Keys.F16 Then
            F7.PerformClick()
        ElseIf e.KeyValue = Keys.End Then
        End If
    End Sub

    Private Sub CB_WV_Leave(sender As Object, e As System.EventArgs) Handles CB_WV.Leave

        iBS_SetStatusText("")
        CB_WV.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    ''' <summary>
    ''' CB_SUZEI's Enter sets its hint and the active colour in the same way as the other check
    ''' boxes.
    ''' </summary>
    Private Sub CB_SUZEI_Enter(sender As Object, e As System.EventArgs) Handles CB_SUZEI.Enter

        iBS_SetStatusText("Aktiviert: In den Grids können über die Filter eigene Eigenschaften definiert werden.")
        CB_SUZEI.BackColor = FARBE_AKT_H

    End Sub


End Class
