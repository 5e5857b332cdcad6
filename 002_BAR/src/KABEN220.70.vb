' Handles the menu and toolbar commands of this calculation form; most of them open another form
' modally while this form is disabled, then reload data and redraw the OZ display through the L_
' routines. Results come back through shared fields, not return values: after a dialog closes,
' handlers read fields such as DollarStatus, POSUCH_OZ, VerbindungsOffizier, PROZUF_NR,
' ABGABESUMME or FolgeProgramm to decide whether and what to reload. If showing a dialog throws,
' the error goes to GL.Fehlermeldung and the handler returns before any reload, while the Finally
' block still re-enables the form. Where reloads follow a dialog, the L_HOLE_ and L_NR calls come
' before L_ANZ_OZ.
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens KAL265 modally; unlike the KAB handlers further down, no data is reloaded and nothing
    ''' is redrawn afterwards.
    ''' </summary>
    Private Sub tsm_KAL265_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL265.Click
        ' The wait cursor is set before the form is constructed, so it is shown while the
        ' constructor runs.
        Cursor.Current = Cursors.WaitCursor

        Dim KAL265 As New KAL265
        KAL265.ShowInTaskbar = False

        Try
            ' Disabling this form keeps its menus and grids from being used while the dialog is
            ' open; the Finally block re-enables it on every path, including the Exit Sub in the
            ' Catch.
            Me.Enabled = False
            KAL265.ShowDialog()
            KAL265.Dispose()
        Catch ex As Exception
            ' The Fehlermeldung instance is never used after construction; the Exit Sub that
            ' follows leaves before any later step of the handler.
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_KAL265_Click, for KAL266, with no reload afterwards.
    ''' </summary>
    Private Sub tsm_KAL266_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL266.Click
        Cursor.Current = Cursors.WaitCursor

        Dim KAL266 As New KAL266
        KAL266.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KAL266.ShowDialog()
            KAL266.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern again for KAL268, with no reload afterwards.
    ''' </summary>
    Private Sub tsm_KAL268_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL268.Click
        Cursor.Current = Cursors.WaitCursor

        Dim KAL268 As New KAL268
        KAL268.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KAL268.ShowDialog()
            KAL268.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' After KABZG220 closes, reloads KA and PS data and rebuilds the OZ tree without losing the
    ''' current OZ.
    ''' </summary>
    Private Sub tsm_KABZG220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABZG220.Click
        Cursor.Current = Cursors.WaitCursor

        Dim _OZAktuell As String

        Dim KABZG220 As New KABZG220
        KABZG220.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KABZG220.ShowDialog()
            KABZG220.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' OZAktuell is saved after the dialog, so an OZ the dialog left there is the one kept; it
        ' is cleared only while L_OZ_TREE runs and restored before L_ANZ_OZ.
        _OZAktuell = OZAktuell

        L_HOLE_KA()

        L_HOLE_PS()


        OZAktuell = Nothing
        L_OZ_TREE()
        OZAktuell = _OZAktuell


        L_ANZ_OZ()
    End Sub

    ''' <summary>
    ''' The toolbar button only forwards to the menu item, so both entry points share one code path.
    ''' </summary>
    Private Sub tsf_KABKA111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsf_KABKA111.Click
        tsm_KABKA111.PerformClick()

    End Sub

    Private Sub tsm_KABKA111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABKA111.Click
        ' PROJEKT_AKT is set to the open project before KABKA111 is created, so the shared field
        ' matches PROJEKT_NR while that dialog runs.
        PROJEKT_AKT = PROJEKT_NR

        Dim KABKA111 As New KABKA111
        KABKA111.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KABKA111.ShowDialog()
            KABKA111.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' Reload order is KA, then KZ, then PS, then the display; this is the only handler here
        ' that reloads KZ.
        L_HOLE_KA()

        L_HOLE_KZ()     'Kalkulationszeilen wurden evt. im KABKA111 bewegt

        L_HOLE_PS()

        L_ANZ_OZ()


    End Sub

    ''' <summary>
    ''' Only KA is reloaded after KABML220; neither PS nor the OZ display is refreshed.
    ''' </summary>
    Private Sub tsm_KABML220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABML220.Click

        Dim KABML220 As New KABML220
        KABML220.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KABML220.ShowDialog()
            KABML220.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        L_HOLE_KA()

    End Sub

    Private Sub tsm_KABZW215_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABZW215.Click

        Dim KABZW215 As New KABZW215
        KABZW215.ShowInTaskbar = False

        ' The dialog receives the current OZ before it is shown.
        KABZW215.KABZW215_OZ = OZAktuell

        Try
            ' The stored EP_KAL as EP_KALK shows it (the position's, or the one F8 stored since),
            ' with group separators and two decimals, e.g. "1.234,50".
            KABZW215.KABZW215_EP = iBSStr(EP_KALK.Value).Replace(" €", "")
        Catch ex As Exception
        End Try

        ' A failure while converting EP_KALK above is swallowed, so the dialog still opens in that
        ' case.
        Try
            Me.Enabled = False
            KABZW215.ShowDialog()
            KABZW215.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' A negative DollarStatus after the dialog is reset to 0 and the reload is skipped; for
        ' example -1 becomes 0 and the display stays as it was. tsm_KABPV215_Click returns on the
        ' same condition without resetting it.
        If DollarStatus < 0 Then
            DollarStatus = 0
            Exit Sub
        End If

        ' Numbering is redone from the current OZ before positions are reloaded and shown.
        L_NR(OZAktuell)

        L_HOLE_PS()


        L_ANZ_OZ()


    End Sub

    ''' <summary>
    ''' After KABNO220 only positions are reloaded and redrawn; KA is not reloaded.
    ''' </summary>
    Private Sub tsm_KABNO220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABNO220.Click

        Dim KABNO220 As New KABNO220
        KABNO220.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KABNO220.ShowDialog()
            KABNO220.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        L_HOLE_PS()

        L_ANZ_OZ()

    End Sub

    ''' <summary>
    ''' Same reload pair as KABNO220: positions, then display.
    ''' </summary>
    Private Sub tsm_KABUB220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABUB220.Click

        Dim KABUB220 As New KABUB220
        KABUB220.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KABUB220.ShowDialog()
            KABUB220.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        L_HOLE_PS()

        L_ANZ_OZ()

    End Sub

    Private Sub tsm_KABPA218_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABPA218.Click
        Dim KABPA218 As New KABPA218
        KABPA218.ShowInTaskbar = False

        ' KABPA218_EKT starts at 0, so a value above 0 after the dialog shows that it was raised
        ' while the dialog ran.
        KABPA218.KABPA218_EKT = 0

        Try
            Me.Enabled = False
            KABPA218.ShowDialog()
            KABPA218.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' Read after Dispose; only a positive value triggers renumbering from the start (L_NR with
        ' an empty OZ) and a position reload.
        If KABPA218.KABPA218_EKT > 0 Then
            L_NR("")
            L_HOLE_PS()
        End If

        ' The display is redrawn in both branches; a non-empty POSUCH_OZ such as "01.02" first
        ' becomes OZAktuell, so that OZ is shown.
        If POSUCH_OZ = "" Then
            L_ANZ_OZ()
        Else
            OZAktuell = POSUCH_OZ
            L_ANZ_OZ()
        End If

    End Sub

    Private Sub tsm_KABLE220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABLE220.Click

        Dim KABLE220 As New KABLE220
        KABLE220.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KABLE220.ShowDialog()
            KABLE220.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' The value "L_NR" in VerbindungsOffizier acts as a request to renumber, reload and
        ' redraw, after which the handler ends without any OZ search.
        If VerbindungsOffizier = "L_NR" Then
            L_NR("")

            L_HOLE_PS()
            L_ANZ_OZ()

            VerbindungsOffizier = ""        'wegen OnEntry
            Exit Sub
        End If

        ' Any other non-empty value is turned into an OZ through GetItemID with the key "OZ" and
        ' stored in POSUCH_OZ.
        If VerbindungsOffizier <> "" Then
            POSUCH_OZ = GetItemID(VerbindungsOffizier, "OZ")
            VerbindungsOffizier = ""        'wegen OnEntry
        End If

        ' An empty or whitespace-only POSUCH_OZ ends the handler with no reload.
        If iBSStr(POSUCH_OZ).Trim = "" Then Exit Sub


        ' Only a different OZ is made current; the display is redrawn, then OZANZ rows are offered
        ' to L_HOLE_OZ in order until one returns True. Any exception here ends the handler
        ' without an error message.
        If POSUCH_OZ <> OZAktuell Then
            Try
                OZAktuell = POSUCH_OZ

                L_ANZ_OZ()

                For Each OZrow As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                    If L_HOLE_OZ(OZrow) = True Then Exit For
                Next

            Catch ex As Exception
                Exit Sub
            End Try
        End If

    End Sub

    Private Sub tsm_KABPU220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABPU220.Click

        Dim KABPU220 As New KABPU220
        KABPU220.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KABPU220.ShowDialog()
            KABPU220.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' A positive ABGABESUMME left after KABPU220 opens KABUM218 in a chain; resetting it to 0
        ' keeps the next run from opening KABUM218 again unless it is set anew. If KABUM218
        ' throws, the Exit Sub leaves before that reset.
        If ABGABESUMME > 0 Then


            Dim KABUM218 As New KABUM218
            KABUM218.ShowInTaskbar = False

            Try
                Me.Enabled = False
                KABUM218.ShowDialog()
                KABUM218.Dispose()
            Catch ex As Exception
                Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try


            ABGABESUMME = 0
        End If

        L_HOLE_PS()

        L_ANZ_OZ()

    End Sub

    ''' <summary>
    ''' Opens KABUM218 directly, then reloads positions and redraws, as in the chained call above.
    ''' </summary>
    Private Sub tsm_KABUM218_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABUM218.Click
        Dim KABUM218 As New KABUM218
        KABUM218.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KABUM218.ShowDialog()
            KABUM218.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        L_HOLE_PS()

        L_ANZ_OZ()


    End Sub

    ''' <summary>
    ''' KABPF220 is shown with no reload afterwards.
    ''' </summary>
    Private Sub tsm_KABPF220_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABPF220.Click
        Dim KABPF220 As New KABPF220
        KABPF220.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KABPF220.ShowDialog()
            KABPF220.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    Private Sub tsm_KABPV215_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABPV215.Click
        Dim KABPV215 As New KABPV215
        ' OZ_ORG gets the current OZ, OZ_ANZ the trimmed KURZ text, and all ten POV fields are
        ' cleared before the dialog opens.
        KABPV215.OZ_ORG = OZAktuell
        KABPV215.OZ_ANZ = iBSStr(KURZ.Value).Trim
        KABPV215.POV_01 = ""
        KABPV215.POV_02 = ""
        KABPV215.POV_03 = ""
        KABPV215.POV_04 = ""
        KABPV215.POV_05 = ""
        KABPV215.POV_06 = ""
        KABPV215.POV_07 = ""
        KABPV215.POV_08 = ""
        KABPV215.POV_09 = ""
        KABPV215.POV_10 = ""

        KABPV215.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABPV215.ShowDialog()
            KABPV215.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' A negative DollarStatus skips the reload and is left as it is.
        If DollarStatus < 0 Then
            Exit Sub
        End If

        L_NR(OZAktuell)

        L_HOLE_PS()

        L_ANZ_OZ()

    End Sub

    Private Sub tsm_Umschalten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_Umschalten.Click
        ' Switching is delegated entirely to L_ANZ_UM.
        L_ANZ_UM()
    End Sub


    Private Sub tsm_PRSUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_PRSUCH.Click
        Dim PRSUCH As New PRSUCH
        PRSUCH.ShowInTaskbar = False

        ' PROZUF_NR is set to its own name before PRSUCH opens; if it still holds that text or is
        ' empty afterwards, it is cleared.
        PROZUF_NR = "PROZUF_NR"


        Try
            Me.Enabled = False
            PRSUCH.ShowDialog()
            PRSUCH.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' The Else branch is empty, so a project chosen in PRSUCH only stays in PROZUF_NR and this
        ' handler does nothing more with it.
        If PROZUF_NR = "" Or PROZUF_NR = "PROZUF_NR" Then
            PROZUF_NR = ""
            Exit Sub
        Else
        End If

    End Sub

    Private Sub tsm_PRNEU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_PRNEU.Click

        Dim PRSUCH As New PRSUCH
        PRSUCH.ShowInTaskbar = False

        ' "????" is the value this handler sets before PRSUCH opens. The project switch below runs
        ' when PRSUCH returns a project other than PROJEKT_NR, not when it is closed without one.
        PROZUF_NR = "????"


        Try
            Me.Enabled = False
            PRSUCH.ShowDialog()
            PRSUCH.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' Choosing the already open project also leaves here, so no reload happens.
        If PROZUF_NR = PROJEKT_NR Or PROZUF_NR = "????" Then Exit Sub

        ' StartMerker stays True during the whole project switch and is reset at the end of this
        ' handler.
        StartMerker = True
        PROJEKT_NR = PROZUF_NR

        ' Project, BA, KA and position data are reloaded in this order before the OZ tree is
        ' rebuilt.
        L_HOLE_PR()
        L_HOLE_BA()
        L_HOLE_KA()
        L_HOLE_PS()

        L_OZ_TREE()

        'OZ_Level bereinigen
        H_ST5.Enabled = True
        H_ST4.Enabled = True
        H_ST3.Enabled = True
        H_ST2.Enabled = True
        H_ST1.Enabled = True

        ' The deepest G_OZST level above 0 decides which level switches stay enabled; for example
        ' G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 = 2 disable H_ST5 and H_ST4 and leave H_ST1 to
        ' H_ST3 enabled, and all levels at 0 disable all five.
        If G_OZST5 > 0 Then
        ElseIf G_OZST4 > 0 Then
            H_ST5.Enabled = False
        ElseIf G_OZST3 > 0 Then
            H_ST5.Enabled = False
            H_ST4.Enabled = False
        ElseIf G_OZST2 > 0 Then
            H_ST5.Enabled = False
            H_ST4.Enabled = False
            H_ST3.Enabled = False
        ElseIf G_OZST1 > 0 Then
            H_ST5.Enabled = False
            H_ST4.Enabled = False
            H_ST3.Enabled = False
            H_ST2.Enabled = False
        Else
            H_ST5.Enabled = False
            H_ST4.Enabled = False
            H_ST3.Enabled = False
            H_ST2.Enabled = False
            H_ST1.Enabled = False
        End If

        'Initialpositionierung(OZ)
        For X As Integer = 0 To dtKABPOS.Rows.Count - 1
            ' Each OZ is split by KAS113_LSHIFT; the first row that yields a non-empty G_POS
            ' becomes OZAktuell, and if none does, OZAktuell keeps its previous value.
            KAS113_LSHIFT(dtKABPOS.Rows(X).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)


            If G_POS <> "" Then


                OZAktuell = GL.GLModule.iBSStr(dtKABPOS.Rows(X).Item("OZ"))
                Exit For
            End If
        Next

        L_ANZ_OZ()

        Try
            ' X_KABEX215 is closed and released; any exception, for example when it is already
            ' Nothing, is ignored.
            X_KABEX215.Close()
            X_KABEX215.Dispose()
            X_KABEX215 = Nothing
        Catch ex As Exception
        End Try

        StartMerker = False

    End Sub

    Private Sub tsm_KASSM025_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASSM025.Click
        Dim KASSM025 As New KASSM025

        Try
            Me.Enabled = False
            KASSM025.ShowDialog()
            KASSM025.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        L_LO_TREE()
        L_MA_TREE()
        L_GE_TREE()
        L_TL_TREE()
    End Sub

    Private Sub tsb_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click
        ' QUICKY receives this form's name and a two-line title built with vbNewLine.
        Dim QUICKY As New BAR.QUICKY
        QUICKY.QUICKY_NAM = Me.Name
        QUICKY.QUICKY_BEZ = "220" + vbNewLine + "EKT - K a l k u l a t i o n"
        QUICKY.ShowInTaskbar = False

        Try
            Me.Enabled = False
            QUICKY.AutoScroll = True

            QUICKY.ShowInTaskbar = False
            QUICKY.ShowDialog()
            QUICKY.Dispose()
        Catch ex As Exception
            Dim Errmsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' An empty FolgeProgramm ends the handler; otherwise the click is passed on to F7.
        If FolgeProgramm = "" Then Exit Sub

        F7.PerformClick()

    End Sub

End Class
