' Menu and button events for this form: favourite program slots 09 and 10, a monitor resolution
' readout, a list of the users' group settings read from KAVOR, grid mode toggles, the title bar
' text, blocking minimize while the form is modal, and launching the KAL600, KAL601 and KAL602
' dialogs. Every user message is built the same way: ASKText is reset, PutItemID fills six text
' lines T0 to T5, six button captions B0 to B5 and a BI entry, DollarStatus is set to 0, and ASK()
' is called. The database handlers share the ODBC connection cnnPGMKAIBS and the pair
' daKAVOR/dtKAVOR, and they report exceptions by constructing GL.Fehlermeldung. Each program
' launcher follows the same order: press F8 when ebene is 2, optionally delete the user's KAVOR
' default row, show the dialog modally with this form disabled, then record LetztesDruckProgramm
' and LetzteVariante and refresh through L_ANZ_PRO.
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " sonstige Sub- bzw. Function-Routinen "

    '#############################################################################
    Private Sub tsm_SSL_09_Click(sender As Object, e As EventArgs) Handles tsm_SSL_09.Click
        '#############################################################################
        If tsm_SSL_09.Text = "Programm 09" Then
            ' The menu item still carries its default caption, so no favourite is assigned to slot
            ' 09. ASKText is cleared so that no items from an earlier message carry over into this
            ' one.
            ASKText = ""
            ' Unused text lines and buttons are still written as empty strings, so every key from
            ' T0 to B5 is present in ASKText.
            PutItemID(ASKText, "T0", "Hier ist noch kein Programmfavorit (=09) definiert!")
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

            ' BI is "!" here, while the group and minimize messages further down use "I".
            PutItemID(ASKText, "BI", "!")

            ' DollarStatus is reset before ASK(). The KAL60x handlers read this variable after
            ' ASK() returns to learn the answer.
            DollarStatus = 0
            ASK()
        Else
            ' Once a favourite exists, the menu entry just forwards to the toolbar button tsb_P09,
            ' so both run the same handler.
            tsb_P09.PerformClick()
        End If
    End Sub

    '#############################################################################
    Private Sub tsm_SSL_10_Click(sender As Object, e As EventArgs) Handles tsm_SSL_10.Click
        '#############################################################################
        If tsm_SSL_10.Text = "Programm 10" Then
            ' Same check as slot 09. The unchanged caption "Programm 10" means no favourite is
            ' assigned.
            ASKText = ""
            PutItemID(ASKText, "T0", "Hier ist noch kein Programmfavorit (=10) definiert!")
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
        Else
            ' Forwards to the toolbar button for slot 10.
            tsb_P10.PerformClick()
        End If
    End Sub

    '#############################################################################
    Private Sub tsm_AUF_Click(sender As Object, e As EventArgs) Handles tsm_AUF.Click
        '#############################################################################
        Dim MonitorPrimaerBreite As Integer = 0 ' Breite des Primary Monitors
        ' All four sizes stay 0 when no matching screen is found. On a single-monitor system, for
        ' example, the message reads "Sekundär X=0 | Y=0".
        Dim MonitorPrimaerHöhe As Integer = 0 ' Höhe des Primary Monitors
        Dim MonitorSekundärBreite As Integer = 0 ' Breite des Secondary Monitors
        Dim MonitorSekundärHöhe As Integer = 0 ' Höhe des Secondary Monitors

        Dim Screens = System.Windows.Forms.Screen.AllScreens

        ' Each non-primary screen overwrites the secondary values. With three monitors, only the
        ' last non-primary screen in AllScreens order is reported.
        For Each Screen As System.Windows.Forms.Screen In Screens
            If Screen.Primary = True Then
                MonitorPrimaerBreite = Screen.Bounds.Width
                MonitorPrimaerHöhe = Screen.Bounds.Height
            Else
                MonitorSekundärBreite = Screen.Bounds.Width
                MonitorSekundärHöhe = Screen.Bounds.Height
            End If
        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Auflösung:")
        ' Bounds are in pixels and include the taskbar area. A 1920 x 1080 primary screen gives
        ' "Primär   X=1920 | Y=1080".
        PutItemID(ASKText, "T1", "Primär   X=" & MonitorPrimaerBreite & " | Y=" & MonitorPrimaerHöhe)
        PutItemID(ASKText, "T2", "Sekundär X=" & MonitorSekundärBreite & " | Y=" & MonitorSekundärHöhe)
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
    End Sub

    '#############################################################################
    Private Sub B_GRUPPE_Click(sender As Object, e As EventArgs) Handles B_GRUPPE.Click
        '#############################################################################
        Dim cmdORA As Odbc.OdbcCommand

        ' StartMerker being True makes the handler do nothing at all, so it has no effect while
        ' that flag is set.
        If StartMerker = True Then Exit Sub
        ' Level 1 is switched to level 2 through L_SCHALTEN before the query. A click at level 2
        ' leaves the level unchanged.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' The command is created outside the Try block so that Finally can always dispose it.
        cmdORA = New Odbc.OdbcCommand()
        '------------------------------------------------------------------------------
        Try
            With cmdORA
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' Reads the default rows of every user for the program key PROANZ, sorted by user
                ' so the list below appears in user order.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "PROANZ"
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdORA
            ' Clearing first makes the table hold only this query's rows, not rows from earlier
            ' clicks.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' No stored defaults for PROANZ: the user is told, and the handler ends without
            ' showing B_GRINFO.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Einträge zur Gruppenauswertung gefunden!")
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

                Exit Sub
            End If

        Catch ex As Exception
            ' On a database error the exception is reported, and execution then continues after
            ' the Try block. The loop below then works on whatever rows dtKAVOR holds.
            Dim ST As New StackTrace
            Dim Msg As String = ""
            Dim FM As New GL.Fehlermeldung(ST, ex, False, Msg)
        Finally
            cmdORA.Dispose()
        End Try
        ' The info box is reset to empty with a base height of 10. Each listed user adds 16 below.
        B_GRINFO.Value = ""
        B_GRINFO.Height = 10
        Dim DRVOR, BENUTZER, GRUPPENNAME As String

        DRVOR = ""
        BENUTZER = ""
        GRUPPENNAME = ""

        For i As Integer = 0 To dtKAVOR.Rows.Count - 1
            ' DRVOR holds an item string. PR_GRUPPE is taken out of it with GetItemID, the
            ' counterpart of the PutItemID calls used for messages.
            DRVOR = iBSStr(dtKAVOR.Rows(i).Item("DRVOR")).Trim
            BENUTZER = iBSStr(dtKAVOR.Rows(i).Item("BENUTZER")).Trim
            GRUPPENNAME = iBSStr(GetItemID(DRVOR, "PR_GRUPPE")).Trim
            ' The first line sets Value directly. Later lines are appended to the current Text, so
            ' the box builds up one "user · 'group'" line per row.
            If B_GRINFO.Value = "" Then
                B_GRINFO.Value = BENUTZER & " · '" & GRUPPENNAME & "'" & vbNewLine
            Else
                B_GRINFO.Value = B_GRINFO.Text & BENUTZER & " · '" & GRUPPENNAME & "'" & vbNewLine
            End If
            ' The height grows with the line count. For three rows it ends at 10 + 3 × 16 = 58.
            B_GRINFO.Height = B_GRINFO.Height + 16
        Next

        ' This message is reached when the loop added no line to B_GRINFO.
        If B_GRINFO.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In den '" & dtKAVOR.Rows.Count & "' Benutzern wurden keine Einträge zur Gruppenauswertung gefunden!")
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
        Else
            ' The box is shown 200 wide, lined up horizontally with B_GRUPPE and vertically with
            ' the top of IBSuGroupBox2.
            B_GRINFO.Visible = True
            B_GRINFO.Width = 200
            B_GRINFO.Location = New Point(B_GRUPPE.Location.X, IBSuGroupBox2.Location.Y)
        End If

        ' Focus goes back to the GRUPPE field on every path that reaches this point.
        GRUPPE.Focus()
    End Sub

    '#############################################################################
    Private Sub tsm_GRID_VAR_Click(sender As Object, e As EventArgs) Handles tsm_GRID_VAR.Click
        '#############################################################################
        If tsm_GRID_VAR.Checked = False Then
            ' An unchecked item is only re-checked and nothing else happens. The grid is rebuilt
            ' only in the Else branch.
            tsm_GRID_VAR.Checked = True
            Exit Sub
        Else
            ' This item and tsm_GRID_FIX act as a mutually exclusive pair: checking one unchecks
            ' the other.
            tsm_GRID_VAR.Checked = True
            tsm_GRID_FIX.Checked = False
            ' Reopening the parent and child dropdowns keeps the menu open after the click, so the
            ' new check state stays visible.
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRID.ShowDropDown()
            ' F3 is clicked so the grid is rebuilt with the chosen mode.
            F3.PerformClick()
        End If
    End Sub

    '#############################################################################
    Private Sub tsm_GRID_FIX_Click(sender As Object, e As EventArgs) Handles tsm_GRID_FIX.Click
        '#############################################################################
        If tsm_GRID_FIX.Checked = False Then
            ' Mirror of tsm_GRID_VAR_Click, with the roles of the two items swapped.
            tsm_GRID_FIX.Checked = True
            Exit Sub
        Else
            tsm_GRID_FIX.Checked = True
            tsm_GRID_VAR.Checked = False
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRID.ShowDropDown()
            ' The grid is rebuilt through F3 after switching to the fixed mode.
            F3.PerformClick()
        End If
    End Sub

    '#############################################################################
    Private Sub tsm_MELI_Click(sender As Object, e As EventArgs) Handles tsm_MELI.Click
        '#############################################################################
        Me.Text = AlteStruktur & "[" & PR_FIRMA & "] · " & Me_Text & " · " & AppVar.BENUTZER & " · " & AppVar.FIRMA & " - " & AppVar.BEZ_FIRMA & " · " &
            H_NUMMER.Value & " - " & A_PROJEKT.Value & " [" & Date.Now.ToLongDateString & " / " & Date.Now.ToLongTimeString.Substring(0, 5) & "]"
        ' The title is rebuilt from the company, user, H_NUMMER and A_PROJEKT values, with the
        ' date and the time cut to its first five characters (for example "14:05:33" becomes
        ' "14:05").
        If tsm_MELI.Checked = True Then
            ' Each character is estimated at 8 pixels. A form 1200 wide with a 100-character title
            ' gets spaces added until the length reaches 150.
            Do While Me.Width > Me.Text.Length * 8 '==> TEXT wird nicht komplett angezeigt, link abschneiden und diesen komplett anzeigen (Ersetzt WRITE der iSPEED)
                Me.Text = Me.Text & " "
            Loop
        End If
    End Sub

    '#############################################################################
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        '#############################################################################
        If Me.Modal = False Then Exit Sub
        ' Only modal instances are checked. A non-modal form may be minimized freely.
        If Me.WindowState = FormWindowState.Minimized Then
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
            ' The message is shown before the window is restored. Setting Normal raises
            ' SizeChanged again, but the Minimized test then fails, so the handler does not
            ' repeat.
            ASK()
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

#End Region

#Region " Routinene Programmaufrufe über Navigation"
    '#############################################################################
    Private Sub tsm_KAL600_Click(sender As Object, e As EventArgs) Handles tsm_KAL600.Click
        '#############################################################################
        Dim f As KAL600
        Dim cmd As Odbc.OdbcCommand

        ' The wait cursor covers the F8 step, the optional delete and the creation of the dialog.
        Cursor.Current = Cursors.WaitCursor
        ' At level 2, F8 is clicked first so the dialog is opened from level 1.
        If ebene = 2 Then
            F8.PerformClick()
        End If

        ' The delete prompt is offered only while the Programmauswahl option is checked. Otherwise
        ' the dialog opens at once.
        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KAL600' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
            ' DollarStatus 2 is the only answer that deletes. Any other value skips straight to
            ' opening KAL600.
            If DollarStatus = 2 Then
                cmd = New Odbc.OdbcCommand()
                '------------------------------------------------------------------------------
                Try
                    cmd.Connection = cnnPGMKAIBS
                    With cmd
                        .Parameters.Clear()
                        ' Removes only the current user's default row for KAL600. Other users'
                        ' rows and other programs stay in KAVOR.
                        .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL600"
                        .CommandType = CommandType.Text
                    End With
                    ' A failed delete is reported with a message, and the program is still
                    ' opened.
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Dim ST As New StackTrace
                    Dim Msg As String = ""
                    Dim FM As New GL.Fehlermeldung(ST, ex, False, Msg)
                Finally
                    cmd.Dispose()
                End Try
            End If
        End If

        ' The form is created fresh on each call and shown without its own taskbar entry.
        f = New KAL600()
        f.ShowInTaskbar = False
        Try
            ' The calling form stays disabled while the dialog is open. Finally re-enables it even
            ' when ShowDialog throws.
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
            f = Nothing
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim Msg As String = ""
            Dim FM As New GL.Fehlermeldung(ST, ex, False, Msg)
            ' After an error the handler leaves here, so the last-program values and the refresh
            ' below are not updated.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' These values record the most recent program. The tooltip of tsb_KABKA215 shows the
        ' stored variant number, here 600.
        LetztesDruckProgramm = "KAL600"
        LetzteVariante = 600
        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        With H_NUMMER
            ' The display is refreshed for the current H_NUMMER value, so changes made in the
            ' dialog show up.
            L_ANZ_PRO(.Value)
        End With

        H_NUMMER.Focus()
    End Sub

    '#############################################################################
    Private Sub tsm_KAL601_Click(sender As Object, e As EventArgs) Handles tsm_KAL601.Click
        '#############################################################################
        Dim f As KAL601
        Dim cmd As Odbc.OdbcCommand

        ' Same sequence as the KAL600 handler, with KAL601 as the program key and variant 601.
        Cursor.Current = Cursors.WaitCursor
        If ebene = 2 Then
            F8.PerformClick()
        End If

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KAL601' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
            ' Only DollarStatus 2 deletes the KAVOR default row for this user and KAL601.
            If DollarStatus = 2 Then
                cmd = New Odbc.OdbcCommand()
                '------------------------------------------------------------------------------
                Try
                    cmd.Connection = cnnPGMKAIBS
                    With cmd
                        .Parameters.Clear()
                        .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        ' The program key must match the one under which KAL601's defaults are
                        ' stored, or the delete finds no row.
                        .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL601"
                        .CommandType = CommandType.Text
                    End With
                    ' A failed delete is reported and KAL601 is still opened.
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Dim ST As New StackTrace
                    Dim Msg As String = ""
                    Dim FM As New GL.Fehlermeldung(ST, ex, False, Msg)
                Finally
                    cmd.Dispose()
                End Try
            End If
        End If

        f = New KAL601()
        f.ShowInTaskbar = False
        Try
            ' Keeps this form from taking input while KAL601 is open.
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
            f = Nothing
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim Msg As String = ""
            Dim FM As New GL.Fehlermeldung(ST, ex, False, Msg)
            ' An error skips the update of LetztesDruckProgramm, so the previous variant stays
            ' recorded.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        LetztesDruckProgramm = "KAL601"
        ' The variant number 601 appears in the tsb_KABKA215 tooltip.
        LetzteVariante = 601
        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        With H_NUMMER
            L_ANZ_PRO(.Value)
        End With

        H_NUMMER.Focus()
    End Sub


    '#############################################################################
    Private Sub tsm_KAL602_Click(sender As Object, e As EventArgs) Handles tsm_KAL602.Click
        '#############################################################################
        Dim f As KAL602
        Dim cmd As Odbc.OdbcCommand

        ' Same sequence as the KAL600 handler, with KAL602 as the program key and variant 602.
        Cursor.Current = Cursors.WaitCursor
        If ebene = 2 Then
            F8.PerformClick()
        End If

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KAL602' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
            ' Only DollarStatus 2 deletes the KAVOR default row for this user and KAL602.
            If DollarStatus = 2 Then
                cmd = New Odbc.OdbcCommand()
                '------------------------------------------------------------------------------
                Try
                    cmd.Connection = cnnPGMKAIBS
                    With cmd
                        .Parameters.Clear()
                        .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        ' The delete is limited to the row keyed by the current user and KAL602.
                        .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL602"
                        .CommandType = CommandType.Text
                    End With
                    ' A failed delete is reported and KAL602 is still opened.
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Dim ST As New StackTrace
                    Dim Msg As String = ""
                    Dim FM As New GL.Fehlermeldung(ST, ex, False, Msg)
                Finally
                    cmd.Dispose()
                End Try
            End If
        End If

        f = New KAL602()
        f.ShowInTaskbar = False
        Try
            ' The Finally block re-enables this form whether or not KAL602 closes normally.
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
            f = Nothing
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim Msg As String = ""
            Dim FM As New GL.Fehlermeldung(ST, ex, False, Msg)
            ' Leaves without recording KAL602 as the last program when the dialog fails.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        LetztesDruckProgramm = "KAL602"
        ' After a normal close, the tooltip shows variant 602 as the last program variant.
        LetzteVariante = 602
        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        With H_NUMMER
            ' Refreshes the display for the current H_NUMMER before focus returns to that field.
            L_ANZ_PRO(.Value)
        End With

        H_NUMMER.Focus()
    End Sub

#End Region

End Class
