' Event handlers for a settings form: layout and hover styling, colour choice for FELD_UPB, the
' PDF viewer path, and deleting a user together with all of that user's setting rows. Every prompt
' is built the same way. ASKText is filled through PutItemID with keys T0–T5 (text), B0–B5 (button
' captions) and BI (one letter: I, W or ! here), and DollarStatus is set to 0 before ASK() runs.
' Only the delete confirmation reads DollarStatus afterwards. The user deletion runs from B_LOESCH
' through L_USER_LOESCH: it writes to tables on the two connections cnnPGMDBIBS and cnnPGMKAIBS,
' then adds one ADPROTO row.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Drawing.Printing
Imports GL

Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' The answer text of ASK without leading and trailing blanks.
    ''' </summary>
    Private Function CutBlank(ByVal text As String) As String
        ' Trim from Microsoft.VisualBasic strips only spaces and returns an empty string for
        ' Nothing, so callers never get Nothing back.
        Return Trim(text)
    End Function

    Private Sub B_NEU_Click(sender As Object, e As EventArgs) Handles B_NEU.Click
        ' PerformClick sends the New button through F8's own Click handler, so both controls take
        ' exactly the same path.
        F8.PerformClick()
    End Sub
    ''' <summary>
    ''' Despite the name, this runs on the Enter event, so the hint appears when the checkbox gets
    ''' focus, not when its state changes.
    ''' </summary>
    Private Sub CB_WV_CheckedChanged(sender As Object, e As EventArgs) Handles CB_WV.Enter
        iBS_SetStatusText("Aktiviert: In den Bieterlisten wird beim Starten der BAR nach Wiedervorlagen des heutigen Tages gesucht und diese angezeigt.")
        ' Refresh repaints at once, so the status text shows before the handler returns.
        Refresh()
    End Sub
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Only a form shown modally (ShowDialog) is blocked from minimising; a non-modal form may
        ' minimise freely.
        If Modal = False Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then
            ' ASKText is cleared first, so keys left over from an earlier prompt cannot leak into
            ' this message.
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
            ' The Normal state is set after ASK() returns, which undoes the minimise the user just
            ' tried.
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' While StartMerker is True, the reset is ignored entirely.
        If StartMerker = True Then Exit Sub
        x_pos = 0
        y_pos = 0
        Me.Width = 1290
        Me.Height = 850
        ' The window is restored before the bounds are set, so the 1290×850 size at desktop
        ' position (0,0) applies to a normal window and not to a maximised one.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
    End Sub
    Private Sub B_UPB_V_Click(sender As Object, e As EventArgs) Handles B_UPB_V.Click
        ' The current status foreground colour is the start value. Whatever _r/_g/_b hold after
        ' L_FARBE returns is kept as the UPB foreground colour and applied with full opacity
        ' (alpha 255).
        _r = status_farbe_vr
        _g = status_farbe_vg
        _b = status_farbe_vb
        L_FARBE(_r, _g, _b)
        upb_farbe_vr = _r
        upb_farbe_vg = _g
        upb_farbe_vb = _b
        FELD_UPB.ForeColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub B_UPB_H_Click(sender As Object, e As EventArgs) Handles B_UPB_H.Click
        ' This is the background counterpart of B_UPB_V_Click: it seeds L_FARBE with the status
        ' background colour and stores the result in the upb_farbe_h* fields.
        _r = status_farbe_hr
        _g = status_farbe_hg
        _b = status_farbe_hb
        L_FARBE(_r, _g, _b)
        upb_farbe_hr = _r
        upb_farbe_hg = _g
        upb_farbe_hb = _b
        FELD_UPB.BackColor = Color.FromArgb(255, _r, _g, _b)
    End Sub
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        ' Hovering marks the button with FTAbs and a bold 8-point font from FTAfx, and also moves
        ' keyboard focus to it. MouseLeave restores FTAbi and FTAf0. F3, F7 and F8 repeat this
        ' pattern.
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub
    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub
    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()
    End Sub
    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    Private Sub B_LOESCH_Click(sender As Object, e As EventArgs) Handles B_LOESCH.Click
        ' The combo box value is passed as the user name; L_USER_LOESCH handles the empty case
        ' itself.
        L_USER_LOESCH(DD_USER.Value)
    End Sub

    ''' <summary>
    ''' Stops early for an empty name or the logged-in user's own name, then asks for confirmation
    ''' and checks that the user exists in ADUSER. It then deletes from ADUSER, ADFAUSER, KAUSER,
    ''' KAUSERE, KAUSERZ and KAVOR, each in its own Try. A failed delete is reported through
    ''' GL.Fehlermeldung and the next table is still processed, so a failure can leave some tables
    ''' cleaned and others not.
    ''' </summary>
    Private Sub L_USER_LOESCH(_user As String)
        ' In VB a Nothing string compares equal to "", so a missing value is caught here too.
        If _user = "" Then
            PutItemID(ASKText, "T0", "Sie haben keinen Benutzernamen eingegeben!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            ' Focus goes to USER_NEU after the warning, so the user can enter a name straight
            ' away.
            USER_NEU.Focus()
            Exit Sub
        End If
        If _user = AppVar.BENUTZER Then
            PutItemID(ASKText, "T0", "Sie können Ihren eigenen Benutzernamen '" & _user & "' nicht löschen!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            USER_NEU.Focus()
            Exit Sub
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Benutzer '" & _user & "' mit allen Grundeinstellungen gelöscht werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Nein")
        PutItemID(ASKText, "B1", "OK")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ' ASKText is trimmed before ASK() and again after it by CutBlank.
        ASKText = TRIM$(ASKText)
        ASK()
        ASKText = CutBlank(ASKText)
        ' If ASK() leaves DollarStatus at 1, the method returns before any database access, so
        ' nothing is deleted.
        If DollarStatus = 1 Then Exit Sub
        '
        ' Benutzer löschen
        Using cmd As New Odbc.OdbcCommand
            Try
                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMDBIBS
                cmd.CommandText = "SELECT * FROM ADUSER WHERE BENUTZER = ?"
                ' ODBC binds "?" placeholders by position, not by name, so the order of
                ' Parameters.Add calls is what matters.
                cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
                cmd.CommandType = CommandType.Text
                '
                daADUSER.SelectCommand = cmd
                dtADUSER.Clear()
                '
                dtADUSER = New DataTable
                daADUSER.Fill(dtADUSER)
                ' With no matching ADUSER row the method stops here, and none of the later deletes
                ' run for that name.
                If dtADUSER.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Benutzer '" & _user & "' existiert nicht!")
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
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
            Catch ex As Exception
                ' A failure during the lookup is reported and the method returns, so no delete is
                ' attempted.
                Dim st As New StackTrace(True)
                Dim f As New GL.Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
            End Try
            Try
                cmd.Connection = cnnPGMDBIBS
                ' The same command is reused. Clearing first prevents a second BENUTZER parameter
                ' from piling up against the single placeholder.
                cmd.Parameters.Clear()
                cmd.CommandText = "DELETE FROM ADUSER WHERE BENUTZER = ?"
                cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' A failed ADUSER delete is reported, but execution continues with the remaining
                ' tables.
                Dim st As New StackTrace(True)
                Dim f As New GL.Fehlermeldung(st, ex, False)
            Finally
            End Try
        End Using
        '
        ' Alle Sätze des Benutzers aus der Biet-Anz-Liste löschen
        Using cmdANZ As New Odbc.OdbcCommand
            Try
                ' ADFAUSER sits on cnnPGMDBIBS, like ADUSER.
                cmdANZ.Connection = cnnPGMDBIBS
                cmdANZ.Parameters.Clear()
                cmdANZ.CommandText = "DELETE FROM ADFAUSER WHERE BENUTZER = ?"
                cmdANZ.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
                cmdANZ.CommandType = CommandType.Text
                cmdANZ.ExecuteNonQuery()
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim f As New GL.Fehlermeldung(st, ex, False)
            Finally
            End Try
        End Using
        '
        ' Alle Sätze des Benutzers aus den Kopfdaten löschen
        Using cmdKAUSER As New Odbc.OdbcCommand
            Try
                ' From here on the deletes use cnnPGMKAIBS. No transaction is shared with the
                ' earlier deletes on cnnPGMDBIBS.
                cmdKAUSER.Connection = cnnPGMKAIBS
                cmdKAUSER.Parameters.Clear()
                cmdKAUSER.CommandText = "DELETE FROM KAUSER WHERE BENUTZER = ?"
                cmdKAUSER.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
                cmdKAUSER.CommandType = CommandType.Text
                cmdKAUSER.ExecuteNonQuery()
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim f As New GL.Fehlermeldung(st, ex, False)
            Finally
            End Try
        End Using
        '
        ' Alle Sätze des Benutzers aus den Kopfdaten ('KAUSERE') löschen
        Using cmdKAUSERE As New Odbc.OdbcCommand
            Try
                cmdKAUSERE.Connection = cnnPGMKAIBS
                cmdKAUSERE.Parameters.Clear()
                cmdKAUSERE.CommandText = "DELETE FROM KAUSERE WHERE BENUTZER = ?"
                cmdKAUSERE.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
                cmdKAUSERE.CommandType = CommandType.Text
                cmdKAUSERE.ExecuteNonQuery()
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim f As New GL.Fehlermeldung(st, ex, False)
            Finally
            End Try
        End Using
        '
        ' Alle Sätze des Benutzers aus den Kopfdaten ('KAUSERZ') löschen
        Using cmdKAUSERz As New Odbc.OdbcCommand
            Try
                cmdKAUSERz.Connection = cnnPGMKAIBS
                cmdKAUSERz.Parameters.Clear()
                cmdKAUSERz.CommandText = "DELETE FROM KAUSERZ WHERE BENUTZER = ?"
                cmdKAUSERz.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
                cmdKAUSERz.CommandType = CommandType.Text
                cmdKAUSERz.ExecuteNonQuery()
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim f As New GL.Fehlermeldung(st, ex, False)
            Finally
            End Try
        End Using
        '
        ' Alle Sätze des Benutzers aus den Kopfdaten ('KAVOR') löschen
        Using cmdKAVOR As New Odbc.OdbcCommand
            Try
                cmdKAVOR.Connection = cnnPGMKAIBS
                cmdKAVOR.Parameters.Clear()
                cmdKAVOR.CommandText = "DELETE FROM KAVOR WHERE BENUTZER = ?"
                cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
                cmdKAVOR.CommandType = CommandType.Text
                cmdKAVOR.ExecuteNonQuery()
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim f As New GL.Fehlermeldung(st, ex, False)
            Finally
            End Try
        End Using
        '
        Using cmdadPROTO As New Odbc.OdbcCommand
            Dim STR_KOPF_ADPROTO As String
            Dim dr_adPROTO As DataRow
            cmdadPROTO.Parameters.Clear()
            cmdadPROTO.Connection = cnnPGMDBIBS
            ' The FIRMA = -1 query mainly supplies the ADPROTO column layout for NewRow. Any rows
            ' it does match stay Unchanged, so Update writes only the added row.
            cmdadPROTO.CommandText = "SELECT * FROM ADPROTO WHERE FIRMA = -1"
            cmdadPROTO.CommandType = CommandType.Text
            daADPROTO.SelectCommand = cmdadPROTO
            dtADPROTO.Clear()
            daADPROTO.Fill(dtADPROTO)
            ' OdbcCommandBuilder derives insert, update and delete commands from the select.
            ' Passing True makes the parameter names follow the column names.
            Dim cb = New Odbc.OdbcCommandBuilder(daADPROTO)
            daADPROTO.InsertCommand = cb.GetInsertCommand(True)
            daADPROTO.UpdateCommand = cb.GetUpdateCommand(True)
            daADPROTO.DeleteCommand = cb.GetDeleteCommand(True)
            STR_KOPF_ADPROTO = ""
            ' DATEN gets a PutItemID-formatted string under the key BEZ, naming both the deleted
            ' user and the user who deleted it.
            PutItemID(STR_KOPF_ADPROTO, "BEZ", "Der Benutzer '" & _user & "' wurde von '" & AppVar.BENUTZER & "' gelöscht.")
            dr_adPROTO = dtADPROTO.NewRow
            dr_adPROTO.Item("DATEN") = STR_KOPF_ADPROTO
            dr_adPROTO.Item("FIRMA") = AppVar.FIRMA
            dr_adPROTO.Item("VERFAHREN") = "KA"
            dr_adPROTO.Item("TABNAME") = "KABPRO"
            dr_adPROTO.Item("DATZEIT") = Date.Now
            ' LFDNR is always 1 for this entry, and DATZEIT takes the local time at the moment the
            ' row is built.
            dr_adPROTO.Item("LFDNR") = 1
            dr_adPROTO.Item("BENUTZER") = AppVar.BENUTZER
            dr_adPROTO.Item("PROGRAMM") = "KADFA900"
            Try
                ' Any error while adding or saving the log row is swallowed without a message. The
                ' deletes have already run by then.
                dtADPROTO.Rows.Add(dr_adPROTO)
                daADPROTO.Update(dtADPROTO)
            Catch ex As Exception
            End Try
        End Using

        ASKText = ""
        PutItemID(ASKText, "T0", "Der Benutzer '" & _user & "' wurde mit allen Vorgabesätzen gelöscht.")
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
        ASKText = TRIM$(ASKText)
        ASK()
        ASKText = CutBlank(ASKText)
        ' L_HOLE_US runs only after the success message, so it sees the state after every delete
        ' and the log insert.
        L_HOLE_US()
    End Sub

    Private Sub B_PDFVIEWER_Click(sender As Object, e As EventArgs) Handles B_PDFVIEWER.Click
        OFD.Filter = "Programme(*.exe)|*.exe"
        ' The dialog opens on the current path. Only OK replaces the value; Cancel keeps the
        ' previous one.
        OFD.FileName = PDFVIEWER.Value
        ' RestoreDirectory puts the process's current directory back after the dialog, so browsing
        ' does not change relative paths elsewhere.
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        If OFD.ShowDialog() = DialogResult.OK Then
            PDFVIEWER.Value = OFD.FileName
        End If
    End Sub
    Private Sub PDFVIEWER_Enter(sender As Object, e As EventArgs) Handles PDFVIEWER.Enter
        ' FARBE_AKT_* mark the field while it has focus; the Leave handler switches back to
        ' FARBE_ANZ_*.
        PDFVIEWER.Appearance.ForeColor = FARBE_AKT_V
        PDFVIEWER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("PDF Standardanzeigeprogramm des Benutzers (Keine Eingabe, dann der 'AcroRd32.exe' oder das PDF Standardanzeigeprogramm aus den Globaldaten).")
        Refresh()
    End Sub
    Private Sub PDFVIEWER_KeyDown(sender As Object, e As KeyEventArgs) Handles PDFVIEWER.KeyDown
        ' Only a KeyValue of 127 does anything: it clicks F7. The other listed keys fall through
        ' with no action.
        Select Case e.KeyValue
            Case Windows.Forms.Keys.Up  'Pfeil hoch
            Case Windows.Forms.Keys.Down  'Pfeil runter
            Case Windows.Forms.Keys.Right  'Pfeil rechts
            Case Windows.Forms.Keys.Left  'Pfeil links
            Case Windows.Forms.Keys.PageDown  'PG Down
            Case Windows.Forms.Keys.Home  'Pos 1
            Case Windows.Forms.Keys.Enter  'ENTER
            Case 127  'DEL
                F7.PerformClick()
            Case Windows.Forms.Keys.End  'ENDE
        End Select
    End Sub
    Private Sub PDFVIEWER_Leave(sender As Object, e As EventArgs) Handles PDFVIEWER.Leave
        PDFVIEWER.Appearance.ForeColor = FARBE_ANZ_V
        PDFVIEWER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        ' An empty value is accepted without a check, and so is an existing file. File.Exists
        ' returns False rather than throwing for malformed paths.
        If PDFVIEWER.Value = "" Then Exit Sub
        If IO.File.Exists(PDFVIEWER.Value) = True Then Exit Sub
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Datei: '" & PDFVIEWER.Value & "' ist nicht vorhanden!")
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
        PutItemID(ASKText, "BI", "W")
        DollarStatus = 0
        ASKText = TRIM$(ASKText)
        ASK()
        ASKText = CutBlank(ASKText)
        ' After the warning, focus returns to the field, so the user corrects the path right away.
        PDFVIEWER.Focus()
    End Sub

End Class
