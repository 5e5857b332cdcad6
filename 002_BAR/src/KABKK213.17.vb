' Drives the KABKK213 form's menu, toolbar and key handlers. They open the info viewer from a path
' in the global KAVOR settings, show sub-forms modally and then refresh the list through
' L_OZ_LIST, and let toolbar combo boxes 1 to 9 set each column's k*_koa, k*_bez and k*_zuf
' values. They also register the user's current PROJEKT_NR in KAVOR under "210START", warning
' about any other user on the same project. The handlers share state: StartMerker mutes the change
' handlers during startup, ASKText and DollarStatus carry every message dialog, and daKAVOR and
' dtKAVOR serve every KAVOR query, so each query clears the table before filling it.
Imports System.Data.Odbc
Imports GL
Imports GL.UFModule
Imports GL.GLModule
Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens the non-modal info viewer. The base directory comes from the DRVOR text of the KAVOR
    ''' row with PROGRAMM "GLOBAL" and BENUTZER "ALLE", and the viewer is only skipped when that row
    ''' is missing.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim _drvor As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ' ASKText is rebuilt from empty for each message. T0 to T5 hold the text lines, B0
                ' to B5 the button captions, and BI a single letter that differs between the
                ' messages in this form.
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                ' DollarStatus is reset before ASK so that any value read afterwards comes from
                ' this dialog.
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                _drvor = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If
            ' The INFO item is trimmed and joined to the form caption with a backslash. For
            ' example, INFO " docs " and caption "Calc" give "docs\Calc".
            PROGRAMM_INFO = iBSStr(GetItemID(_drvor, "INFO")).Trim & "\" & Text
        Catch ex As Exception
        Finally
            If cmd IsNot Nothing Then
                CType(cmd, IDisposable).Dispose()
            End If
        End Try

        ' This point is also reached when the lookup above threw, because that Catch is empty.
        ' PROGRAMM_INFO then keeps whatever value it held before.
        Dim fNeu As New ANZINFO
        ' Being owned ties the viewer's window to this form, and Show returns at once, unlike the
        ' modal dialogs opened elsewhere in this form.
        AddOwnedForm(fNeu)
        fNeu.ShowInTaskbar = True
        fNeu.Text = Me.Text
        Try
            fNeu.Show()
            fNeu.Activate()
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Clicking an item closes the ToolStrip menus, so this handler and the next two reopen the
    ''' options menu and its export submenu to keep the choice visible.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reopens only the top options menu, since this item has no submenu open.
    ''' </summary>
    Private Sub tsm_SYNC_Click(sender As Object, e As EventArgs) Handles tsm_SYNC.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tscb_SPADEF8_Click(sender As Object, e As EventArgs) Handles tscb_SPADEF8.Click
    End Sub

    ''' <summary>
    ''' Same pattern for combo boxes 1 to 9: skip during startup, take the key before "·", load it
    ''' with L_LESE_KA, copy KBEZ and the factor into this column's variables, then rebuild the
    ''' list. It relies on L_LESE_KA leaving at least one row in dtKABKOA.
    ''' </summary>
    Private Sub tscb_SPADEF1_TextChanged(sender As Object, e As EventArgs) Handles tscb_SPADEF1.TextChanged
        If StartMerker Then Exit Sub
        ' "A·B" yields "A" in xWert(0). Text without "·", including empty text, yields the whole
        ' text, so index 0 always exists.
        Dim xWert() As String = tscb_SPADEF1.Text.Split(CChar("·"))
        k1_koa = xWert(0)
        L_LESE_KA(k1_koa)
        k1_bez = iBSStr(dtKABKOA.Rows.Item(0).Item("KBEZ")).Trim
        ' An empty KBEZ becomes "????", so the column still shows a visible name.
        If k1_bez = "" Then k1_bez = "????"
        ' Column 1 takes hours, so its rate is ML x BFAK, as at the start (L_LESE_KOA).
        k1_zuf = Math.Round(iBSDec(dtKABKOA.Rows.Item(0).Item("ML")) * iBSDec(dtKABKOA.Rows.Item(0).Item("BFAK")), 2, MidpointRounding.AwayFromZero)
        L_OZ_LIST()
    End Sub

    Private Sub tscb_SPADEF2_TextChanged(sender As Object, e As EventArgs) Handles tscb_SPADEF2.TextChanged
        If StartMerker Then Exit Sub
        Dim xWert() As String = tscb_SPADEF2.Text.Split(CChar("·"))
        k2_koa = xWert(0)
        L_LESE_KA(k2_koa)
        k2_bez = iBSStr(dtKABKOA.Rows.Item(0).Item("KBEZ")).Trim
        If k2_bez = "" Then k2_bez = "????"
        ' Columns 2 to 9 take BFAK as it stands, with no ML factor and no rounding.
        k2_zuf = iBSDec(dtKABKOA.Rows.Item(0).Item("BFAK"))
        L_OZ_LIST()
    End Sub

    Private Sub tscb_SPADEF3_TextChanged(sender As Object, e As EventArgs) Handles tscb_SPADEF3.TextChanged
        If StartMerker Then Exit Sub
        Dim xWert() As String = tscb_SPADEF3.Text.Split(CChar("·"))
        k3_koa = xWert(0)
        L_LESE_KA(k3_koa)
        k3_bez = iBSStr(dtKABKOA.Rows.Item(0).Item("KBEZ")).Trim
        If k3_bez = "" Then k3_bez = "????"
        k3_zuf = iBSDec(dtKABKOA.Rows.Item(0).Item("BFAK"))
        L_OZ_LIST()
    End Sub

    Private Sub tscb_SPADEF4_TextChanged(sender As Object, e As EventArgs) Handles tscb_SPADEF4.TextChanged
        If StartMerker Then Exit Sub
        Dim xWert() As String = tscb_SPADEF4.Text.Split(CChar("·"))
        k4_koa = xWert(0)
        L_LESE_KA(k4_koa)
        k4_bez = iBSStr(dtKABKOA.Rows.Item(0).Item("KBEZ")).Trim
        If k4_bez = "" Then k4_bez = "????"
        k4_zuf = iBSDec(dtKABKOA.Rows.Item(0).Item("BFAK"))
        L_OZ_LIST()
    End Sub

    Private Sub tscb_SPADEF5_TextChanged(sender As Object, e As EventArgs) Handles tscb_SPADEF5.TextChanged
        If StartMerker Then Exit Sub
        Dim xWert() As String = tscb_SPADEF5.Text.Split(CChar("·"))
        k5_koa = xWert(0)
        L_LESE_KA(k5_koa)
        k5_bez = iBSStr(dtKABKOA.Rows.Item(0).Item("KBEZ")).Trim
        If k5_bez = "" Then k5_bez = "????"
        k5_zuf = iBSDec(dtKABKOA.Rows.Item(0).Item("BFAK"))
        L_OZ_LIST()
    End Sub

    Private Sub tscb_SPADEF6_TextChanged(sender As Object, e As EventArgs) Handles tscb_SPADEF6.TextChanged
        If StartMerker Then Exit Sub
        Dim xWert() As String = tscb_SPADEF6.Text.Split(CChar("·"))
        k6_koa = xWert(0)
        L_LESE_KA(k6_koa)
        k6_bez = iBSStr(dtKABKOA.Rows.Item(0).Item("KBEZ")).Trim
        If k6_bez = "" Then k6_bez = "????"
        k6_zuf = iBSDec(dtKABKOA.Rows.Item(0).Item("BFAK"))
        L_OZ_LIST()
    End Sub

    Private Sub tscb_SPADEF7_TextChanged(sender As Object, e As EventArgs) Handles tscb_SPADEF7.TextChanged
        If StartMerker Then Exit Sub
        Dim xWert() As String = tscb_SPADEF7.Text.Split(CChar("·"))
        k7_koa = xWert(0)
        L_LESE_KA(k7_koa)
        k7_bez = iBSStr(dtKABKOA.Rows.Item(0).Item("KBEZ")).Trim
        If k7_bez = "" Then k7_bez = "????"
        k7_zuf = iBSDec(dtKABKOA.Rows.Item(0).Item("BFAK"))
        L_OZ_LIST()
    End Sub

    Private Sub tscb_SPADEF8_TextChanged(sender As Object, e As EventArgs) Handles tscb_SPADEF8.TextChanged
        If StartMerker Then Exit Sub
        Dim xWert() As String = tscb_SPADEF8.Text.Split(CChar("·"))
        k8_koa = xWert(0)
        L_LESE_KA(k8_koa)
        k8_bez = iBSStr(dtKABKOA.Rows.Item(0).Item("KBEZ")).Trim
        If k8_bez = "" Then k8_bez = "????"
        k8_zuf = iBSDec(dtKABKOA.Rows.Item(0).Item("BFAK"))
        L_OZ_LIST()
    End Sub

    Private Sub tscb_SPADEF9_TextChanged(sender As Object, e As EventArgs) Handles tscb_SPADEF9.TextChanged
        If StartMerker Then Exit Sub
        Dim xWert() As String = tscb_SPADEF9.Text.Split(CChar("·"))
        k9_koa = xWert(0)
        L_LESE_KA(k9_koa)
        k9_bez = iBSStr(dtKABKOA.Rows.Item(0).Item("KBEZ")).Trim
        If k9_bez = "" Then k9_bez = "????"
        k9_zuf = iBSDec(dtKABKOA.Rows.Item(0).Item("BFAK"))
        L_OZ_LIST()
    End Sub

    ''' <summary>
    ''' Shows the named sub-form as a modal dialog, then refreshes the list and calls L_HOLE_PS. It
    ''' does nothing during startup.
    ''' </summary>
    Private Sub L_AUFRUF(_art As String)
        If StartMerker Then Exit Sub
        DollarStatus = 0
        Cursor.Current = Cursors.WaitCursor
        Try
            ' A name that matches no branch leaves this blank Form, which is then shown as an
            ' empty dialog.
            Dim fKABKO113 As New Form
            If _art = "KABKO113" Then
                fKABKO113 = My.Forms.KABKO113
            ElseIf _art = "KABUP113" Then
                fKABKO113 = My.Forms.KABUP113
            ElseIf _art = "KABEU111" Then
                fKABKO113 = My.Forms.KABEU111
            ElseIf _art = "KABGL113" Then
                fKABKO113 = My.Forms.KABGL113
            ElseIf _art = "KABSA113" Then
                fKABKO113 = My.Forms.KABSA113
            ElseIf _art = "KABKA215" Then
                fKABKO113 = My.Forms.KABKA215
            ElseIf _art = "KAL113" Then
                fKABKO113 = My.Forms.KAL113
            ElseIf _art = "POSUCH" Then
                fKABKO113 = My.Forms.POSUCH
            End If
            Try
                ' This form is disabled while the dialog runs, and the Finally below re-enables it
                ' on every path, including the error exit.
                Enabled = False
                fKABKO113.AutoScroll = True
                fKABKO113.ShowInTaskbar = False
                fKABKO113.ShowDialog()
                ' Disposing a My.Forms default instance makes the next My.Forms access create a
                ' fresh one, so each call starts with a new form.
                fKABKO113.Dispose()
            Catch ex As Exception
                Dim neuerFehler As New Fehlermeldung(New StackTrace, ex, False, "")

                ' Leaving here skips the refresh at the end. Only the successful path reloads the
                ' list.
                Exit Sub
            Finally
                Enabled = True
            End Try
        Catch ex As Exception
        End Try
        ' The list is reloaded after the dialog because the sub-form may have changed the data it
        ' shows.
        L_OZ_LIST()
        L_HOLE_PS()
    End Sub

    Private Sub tsm_KABKO113_Click(sender As Object, e As EventArgs) Handles tsm_KABKO113.Click
        L_AUFRUF("KABKO113")
    End Sub

    Private Sub tsm_KABUP113_Click(sender As Object, e As EventArgs) Handles tsm_KABUP113.Click
        L_AUFRUF("KABUP113")
    End Sub

    Private Sub tsm_KABGL113_Click(sender As Object, e As EventArgs) Handles tsm_KABGL113.Click
        L_AUFRUF("KABGL113")
    End Sub

    Private Sub tsm_KABSA113_Click(sender As Object, e As EventArgs) Handles tsm_KABSA113.Click
        L_AUFRUF("KABSA113")
    End Sub

    Private Sub tsm_KAL113_Click(sender As Object, e As EventArgs) Handles tsm_KAL113.Click
        L_AUFRUF("KAL113")
    End Sub

    Private Sub tsm_POSUCH1_Click(sender As Object, e As EventArgs) Handles tsm_POSUCH1.Click
        L_AUFRUF("POSUCH")
    End Sub

    Private Sub tsm_KABKA215_Click(sender As Object, e As EventArgs) Handles tsm_KABKA215.Click
        L_AUFRUF("KABKA215")
    End Sub

    ''' <summary>
    ''' Routes the second menu entry through the first, so both end in L_AUFRUF("KAL113").
    ''' </summary>
    Private Sub tsm_KAL1131_Click(sender As Object, e As EventArgs) Handles tsm_KAL1131.Click
        tsm_KAL113.PerformClick()
    End Sub

    ''' <summary>
    ''' Uses its own new instance rather than My.Forms, and afterwards refreshes only L_OZ_LIST,
    ''' without L_HOLE_PS.
    ''' </summary>
    Private Sub tsm_KABPO113_Click(sender As Object, e As EventArgs) Handles tsm_KABPO113.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fKABPO113 As New KABPO113
        fKABPO113.ShowInTaskbar = False
        Try
            Enabled = False
            fKABPO113.ShowDialog()
            fKABPO113.Dispose()
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex, False, "")

            Exit Sub
        Finally
            Enabled = True
        End Try
        L_OZ_LIST()
    End Sub

    ''' <summary>
    ''' When sound was switched off at login, a notice is shown first. TonProgrammEnde is played in
    ''' both cases, and the options menu is reopened afterwards.
    ''' </summary>
    Private Sub tsm_TON_Click(sender As Object, e As EventArgs) Handles tsm_TON.Click
        If SoundOnOff = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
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
        End If
        KASOUT.SOUND(TonProgrammEnde, 1000)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_SUM_Click(sender As Object, e As EventArgs) Handles tsm_SUM.Click
        L_OZ_LIST()
    End Sub

    ''' <summary>
    ''' Ignored during startup, so setting the check state while loading does not run L_SCHRIST.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Shows the status hint and highlight colour while the box has focus; CB_SUM_Leave undoes
    ''' both.
    ''' </summary>
    Private Sub CB_SUM_Enter(sender As Object, e As EventArgs) Handles CB_SUM.Enter
        iBS_SetStatusText("Aktiviert: Es werden die Gesamtsummen angezeigt.")
        CB_SUM.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Like KAL266 and KAL268 below, this opens a modal dialog with this form disabled and does not
    ''' reload the list afterwards.
    ''' </summary>
    Private Sub tsm_KAL265_Click(sender As Object, e As EventArgs) Handles tsm_KAL265.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fKAL265 As New KAL265
        fKAL265.ShowInTaskbar = False
        Try
            Enabled = False
            fKAL265.ShowDialog()
            fKAL265.Dispose()
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex, False, "")

            Exit Sub
        Finally
            Enabled = True
        End Try
    End Sub

    Private Sub tsm_KAL266_Click(sender As Object, e As EventArgs) Handles tsm_KAL266.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fKAL266 As New KAL266
        fKAL266.ShowInTaskbar = False
        Try
            Enabled = False
            fKAL266.ShowDialog()
            fKAL266.Dispose()
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex, False, "")

            Exit Sub
        Finally
            Enabled = True
        End Try
    End Sub

    Private Sub tsm_KAL268_Click(sender As Object, e As EventArgs) Handles tsm_KAL268.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fKAL268 As New KAL268
        fKAL268.ShowInTaskbar = False
        Try
            Enabled = False
            fKAL268.ShowDialog()
            fKAL268.Dispose()
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New StackTrace, ex, False, "")

            Exit Sub
        Finally
            Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Warns when another user's "210START" row in KAVOR names the same PROJEKT_NR, and can delete
    ''' that row. It then writes the current PROJEKT_NR into this user's own "210START" row. Errors
    ''' in either step are caught silently, and the second step runs even when the first fails.
    ''' </summary>
    Private Sub L_ANMELDEN()
        DollarStatus = 0
        Dim _DrVo As String = ""
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            ' All "210START" rows are read, one per user, each holding its project inside DRVOR.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' Fill returns the number of rows it added, so rows are scanned only when that count
            ' is above zero.
            If daKAVOR.Fill(dtKAVOR) > 0 Then
                For i As Integer = 0 To dtKAVOR.Rows.Count - 1
                    _DrVo = CStr(dtKAVOR.Rows(i).Item("DRVOR"))
                    ' A row conflicts when its DRVOR carries the current PROJEKT_NR and it belongs
                    ' to a user other than AppVar.BENUTZER. Rows of the current user are never
                    ' reported.
                    If PROJEKT_NR = iBSStr(GetItemID(_DrVo, "PROJEKT_NR")).Trim And AppVar.BENUTZER <> iBSStr(dtKAVOR.Rows(i)("BENUTZER")).Trim Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "In einem Kalkulationsprogramm [210, 213, 215 oder 220] arbeitet der Anwender:")
                        PutItemID(ASKText, "T1", iBSStr(dtKAVOR.Rows(i)("BENUTZER")).Trim)
                        PutItemID(ASKText, "T2", "ebenfalls an diesem Projekt [" & PROJEKT_NR & "]!")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Benutzer '" & iBSStr(dtKAVOR.Rows(i)("BENUTZER")).Trim & "' abmelden.")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        ' DollarStatus 2 is read as the choice of the B1 button, which offers to
                        ' log the other user off.
                        If DollarStatus = 2 Then
                            L_ABMELDEN(iBSStr(dtKAVOR.Rows(i)("BENUTZER")).Trim)
                        End If
                        ' Only the first conflicting row is reported, even if several users share
                        ' the project.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        Finally
        End Try
        ' The second query registers this user: a missing "210START" row is added, and an
        ' existing one gets the current PROJEKT_NR.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete statements from the SELECT, so
            ' Update below can write dtKAVOR back.
            Dim daKAVORcb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = daKAVORcb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = daKAVORcb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = daKAVORcb.GetDeleteCommand(True)
            ' A count of 0 means this user has no "210START" row yet, so a new one is built with
            ' only the PROJEKT_NR item in DRVOR.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim _row As DataRow = dtKAVOR.NewRow
                ' _DrVo is cleared, so the new row starts from empty text. PutItemID sets the
                ' PROJEKT_NR item inside that text.
                _DrVo = ""
                PutItemID(_DrVo, "PROJEKT_NR", PROJEKT_NR)
                _row("DRVOR") = _DrVo
                _row("PROGRAMM") = "210START"
                _row("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(_row)
                daKAVOR.Update(dtKAVOR)
            Else
                ' The existing DRVOR text is kept, and PutItemID replaces or adds just its
                ' PROJEKT_NR item, so other items survive.
                _DrVo = iBSStr(dtKAVOR.Rows(0).Item("DRVOR"))
                PutItemID(_DrVo, "PROJEKT_NR", PROJEKT_NR)
                dtKAVOR.Rows(0).Item("DRVOR") = _DrVo
                daKAVOR.Update(dtKAVOR)
            End If
        Catch ex As Exception
        Finally
            ' The one command serves both queries. Its parameters are cleared between them, and it
            ' is disposed only here.
            If cmd IsNot Nothing Then
                CType(cmd, IDisposable).Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the "210START" row of the given user, leaving that user's rows for other PROGRAMM
    ''' values untouched. A failure is caught without a message.
    ''' </summary>
    Private Sub L_ABMELDEN(_user As String)
        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.Parameters.Clear()
            cmd.CommandText = "DELETE FROM KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            If cmd IsNot Nothing Then
                CType(cmd, IDisposable).Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies only while the form is shown modally. There a minimise is refused with a notice and
    ''' the window is put back to Normal.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not Modal Then Exit Sub
        If WindowState = FormWindowState.Minimized Then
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
            ' Setting WindowState raises SizeChanged again, but the state is then Normal, so the
            ' notice is not repeated.
            WindowState = FormWindowState.Normal
        End If
    End Sub

    ''' <summary>
    ''' Up, Down and Enter keep the focus on CB_SUM. The other listed keys are matched but do
    ''' nothing.
    ''' </summary>
    Private Sub CB_SUM_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_SUM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_SUM.Focus()
            Case Keys.Down
                CB_SUM.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_SUM.Focus()
            Case Keys.F16
        End Select
    End Sub

    ''' <summary>
    ''' Clears the status text and returns the back colour to RGB 240,240,240, undoing what
    ''' CB_SUM_Enter set.
    ''' </summary>
    Private Sub CB_SUM_Leave(sender As Object, e As EventArgs) Handles CB_SUM.Leave
        iBS_SetStatusText("")
        CB_SUM.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
End Class
