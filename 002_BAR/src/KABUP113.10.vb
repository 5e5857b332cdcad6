' Runs the F8 action of the KABUP113 form and the handlers of the ST5_ALT field. F8 picks one of
' three paths from the checkboxes: renaming a level (CB_STUFE), copying a position (CB_COPY), or
' otherwise calling L_UM. Source and target numbers are built from the ST5..ST1, POS and IND
' fields through KAS113_RSHIFT. Each dialog fills ASKText with PutItemID, sets DollarStatus to 0
' and calls BAR_Subs.ASK, and DollarStatus is then read as the result. After a copy or L_UM, the
' tree is rebuilt and the grid row of the new position is looked up.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        ' The colour change, Refresh and 100 ms sleep let the pressed state be painted before the
        ' long work blocks the UI thread.
        F8.BackColor = F8Farbe
        Call Me.Refresh()
        System.Threading.Thread.Sleep(100)

        Dim ZIELPOSNR As String = ""
        Dim QUELLPOSNR As String = ""
        Dim NEUSTR_1 As String = ""
        Dim ALTSTR_1 As String = ""

        If CB_STUFE.Checked = True Then
            ZIELPOSNR = ""
            QUELLPOSNR = ""
            NEUSTR_1 = ""
            ' Position and index are passed as empty strings here, so QUELLPOSNR and ZIELPOSNR are
            ' built only from the level fields. NEUSTR_1 is passed as the second argument and is
            ' reset to empty before each call.
            Call KAS113_RSHIFT(QUELLPOSNR, NEUSTR_1, ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value, ST1_ALT.Value, "", "")
            NEUSTR_1 = ""
            Call KAS113_RSHIFT(ZIELPOSNR, NEUSTR_1, ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, ST1_NEU.Value, "", "")
            ' The last argument, ALTSTR_1 for the old side and NEUSTR_1 for the new side, is what
            ' the next test checks. An empty result there is treated as implausible or missing
            ' input.
            Call KAS113_LSHIFT(QUELLPOSNR, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value, ST1_ALT.Value, "", "", ALTSTR_1)
            Call KAS113_LSHIFT(ZIELPOSNR, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, ST1_NEU.Value, "", "", NEUSTR_1)
            ' When either side is empty, an OK-only dialog is shown. Focus then goes to the old
            ' side if it is the empty one, otherwise to the new side.
            If ALTSTR_1 = "" Or NEUSTR_1 = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Eingabe ist nicht plausibel oder Sie haben nichts eingegeben!?")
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
                Call BAR_Subs.ASK()
                If ALTSTR_1 = "" Then
                    ST1_ALT.Focus()
                Else
                    ST1_NEU.Focus()
                End If
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Soll die Stufe '" & ALTSTR_1 & "' in die neue Stufe '" & NEUSTR_1 & "' umbenannt werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Hinweis: Vergewissern Sie sich bitte, daß in diesem Projekt momentan kein anderer Benutzer arbeitet!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "Hinweis: Vor dem Umbenennen der Stufe wird das Projekt automatisch archiviert!")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                Call BAR_Subs.ASK()
                ' Only status 1 after the confirmation goes on with the rename. Any other value
                ' restores the button colour and leaves.
                If DollarStatus = 1 Then

                    ' And binds tighter than Or, so this is true as soon as any level is filled on
                    ' the old side but empty on the new one. For example, ST2_ALT "03" with
                    ' ST2_NEU "" is rejected. This check runs only after the user has already
                    ' confirmed.
                    If ST1_ALT.Value <> "" And ST1_NEU.Value = "" Or ST2_ALT.Value <> "" And ST2_NEU.Value = "" Or ST3_ALT.Value <> "" And ST3_NEU.Value = "" Or ST4_ALT.Value <> "" And ST4_NEU.Value = "" Or ST5_ALT.Value <> "" And ST5_NEU.Value = "" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie können nur Stufen innerhalb einer Hierarchieebene umbenennen!")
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
                        Call BAR_Subs.ASK()
                        ST1_NEU.Focus()
                        Exit Sub
                    End If
                    Call L_UM_STUFE()
                Else
                    F8.BackColor = F8_Farbe_H
                    Exit Sub
                End If
                F8.BackColor = F8_Farbe_H
                ST1_ALT.Focus()
                ' The protocol file sits in TMPDIR, is named per user with no extension, and
                ' CreateText overwrites an earlier one. It gets a header with user and current
                ' time, then the TEXT column of each dtPROTO row filled during the rename, and is
                ' opened in Notepad.
                Dim Dateiname As String = TMPDIR & "\" & "Umbenennen von Positionen_" + AppVar.BENUTZER
                Dim myStream As IO.StreamWriter = System.IO.File.CreateText(Dateiname)
                myStream.Write("Umbenennen von Positionen_" & AppVar.BENUTZER & "_" & System.DateTime.Now & vbCrLf)

                For Each zeile2 As DataRow In dtPROTO.Rows
                    myStream.Write(zeile2("TEXT") & vbCrLf)
                Next

                myStream.Close()   'Write the changes to the file
                System.Diagnostics.Process.Start("notepad.exe", Dateiname)
            End If
            ' The level-rename path always returns here, so the tree rebuild and repositioning
            ' below run only for copy and L_UM.
            Exit Sub
        End If

        If CB_COPY.Checked = True Then
            ' REM neues Kopierkennzeichen
            ZIELPOSNR = ""
            QUELLPOSNR = ""
            NEUSTR_1 = ""
            ' Unlike the rename path, position and index are included, so full source and target
            ' position numbers are compared.
            Call KAS113_RSHIFT(QUELLPOSNR, NEUSTR_1, ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value, ST1_ALT.Value, POS_ALT.Value, IND_ALT.Value)
            NEUSTR_1 = ""
            Call KAS113_RSHIFT(ZIELPOSNR, NEUSTR_1, ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, ST1_NEU.Value, POS_NEU.Value, IND_NEU.Value)
            ' Copying a position onto itself is refused and focus goes to POS_NEU.
            If QUELLPOSNR = ZIELPOSNR Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Quellpositionsnummer = Zielpositionsnummer!")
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
                Call BAR_Subs.ASK()
                POS_NEU.Focus()
                Exit Sub
            Else
                ' Each of the seven calls gets target first, then source. DollarStatus is checked
                ' only after all of them, so a negative status set by an earlier call does not
                ' stop the later calls from being made here.
                Call L_KABPOS(ZIELPOSNR, QUELLPOSNR)
                Call L_OKABPOS(ZIELPOSNR, QUELLPOSNR)
                Call L_KABPON(ZIELPOSNR, QUELLPOSNR)
                Call L_KABPOT(ZIELPOSNR, QUELLPOSNR)
                Call L_KABPOV(ZIELPOSNR, QUELLPOSNR)
                Call L_KABTL(ZIELPOSNR, QUELLPOSNR)
                Call L_KABEKT(ZIELPOSNR, QUELLPOSNR)
                If DollarStatus < 0 Then
                    F8.BackColor = F8_Farbe_H
                    Exit Sub
                End If
            End If


        Else
            ' With neither checkbox ticked, L_UM runs, and a negative DollarStatus afterwards
            ' aborts before the tree refresh.
            Call L_UM()
            If DollarStatus < 0 Then
                F8.BackColor = F8_Farbe_H
                Exit Sub
            End If
        End If

        ZIELPOSNR = ""
        QUELLPOSNR = ""
        ' The target number is rebuilt from the new-side fields. QUELLPOSNR is reused as the
        ' second argument here, and ZIELPOSNR ends up in LEPO.
        Call KAS113_RSHIFT(ZIELPOSNR, QUELLPOSNR, ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, ST1_NEU.Value, POS_NEU.Value, IND_NEU.Value)

        ' nichts_machen is raised only for the duration of the tree rebuild.
        nichts_machen = True
        Call L_OZ_TREE()
        nichts_machen = False

        LEPO = ZIELPOSNR

        ' With tsm_POLI_ALT ticked and Position_Alt set, LEPO becomes the first KABPOS OZ of this
        ' company and project that sorts after Position_Alt. For example, with rows 0101, 0103 and
        ' 0205 and Position_Alt 0102, the result is 0103. If no later row exists or the query
        ' throws, Position_Alt stays as it was. OZ is compared as a character column, so the order
        ' relies on equally long, zero-padded numbers.
        If tsm_POLI_ALT.Checked = True And Position_Alt <> "" Then
            If tsm_POLI_ALT.Checked = True Then
                Dim KABPOSCommand As New OdbcCommand
                KABPOSCommand.Parameters.Clear()
                Try
                    KABPOSCommand.Connection = cnnPGMKAIBS
                    KABPOSCommand.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                    KABPOSCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    KABPOSCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    KABPOSCommand.Parameters.Add("OZ", OdbcType.Char).Value = iBSStr(Position_Alt)
                    KABPOSCommand.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = KABPOSCommand
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                    If dtKABPOS.Rows.Count > 0 Then
                        Position_Alt = iBSStr(dtKABPOS.Rows(0)("OZ"))
                    End If
                Catch ex As Exception
                Finally
                    If KABPOSCommand IsNot Nothing Then
                        KABPOSCommand.Dispose()
                    End If
                End Try
            End If
            LEPO = Position_Alt
        End If

        ' The scan stops at the first grid row for which L_HOLE_OZ returns True.
        For Each R As UltraGridRow In OZANZ.Rows
            If L_HOLE_OZ(R) = True Then
                Exit For
            End If
        Next R

        Call L_ANZ_OZ()

        ' Focus goes to the highest level with a non-zero width: ST5_NEU if G_OZST5 > 0, and so on
        ' down to POS_NEU when no level width is set.
        If tsm_POLI_ALT.Checked = True And Position_Alt <> "" Then
            If G_OZST5 > 0 Then
                ST5_NEU.Focus()
            ElseIf G_OZST4 > 0 Then
                ST4_NEU.Focus()
            ElseIf G_OZST3 > 0 Then
                ST3_NEU.Focus()
            ElseIf G_OZST2 > 0 Then
                ST2_NEU.Focus()
            ElseIf G_OZST1 > 0 Then
                ST1_NEU.Focus()
            Else
                POS_NEU.Focus()
            End If
        End If

        F8.BackColor = F8_Farbe_H
    End Sub

    ''' <summary>
    ''' Entering the field resets DollarStatus, clears ST4_ALT, highlights the field and shows the
    ''' width G_OZST5 in the status bar.
    ''' </summary>
    Private Sub ST5_ALT_Enter(sender As Object, e As EventArgs) Handles ST5_ALT.Enter
        DollarStatus = 0
        ST4_ALT.Value = ""
        ST5_ALT.Appearance.ForeColor = FARBE_AKT_V
        ST5_ALT.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Stufe 5: Stellenanzahl=" & G_OZST5 & " Stelle(n)")
        Call Me.Refresh()
    End Sub

    Private Sub ST5_ALT_Leave(sender As Object, e As EventArgs) Handles ST5_ALT.Leave
        ST5_ALT.Appearance.ForeColor = FARBE_ANZ_V
        ST5_ALT.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Call Me.Refresh()

        ' An empty level is accepted without checks.
        If ST5_ALT.Value = "" Then
            Exit Sub
        End If

        Dim i As Integer = 0

        ' The dot check reads Text, while the empty check above reads Value.
        i = ST5_ALT.Text.IndexOf(".")

        If i >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufennummer darf keinen '.' enthalten.")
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
            DollarStatus = 0
            Call BAR_Subs.ASK()
            ' After an error dialog, DollarStatus is set to -1 and focus returns to the field, so
            ' the caller can see that the input was rejected.
            DollarStatus = -1
            ST5_ALT.Focus()
            Exit Sub
        Else
            ' Shorter input is left-padded with zeros to G_OZST5 digits. With width 3, "7" becomes
            ' "007". The loop stops with i equal to G_OZST5, so the length check below fires only
            ' for input that was too long from the start, such as "12345" at width 3.
            i = ST5_ALT.Text.Length
            If i < G_OZST5 Then
                Do While i < G_OZST5
                    ST5_ALT.Text = "0" & ST5_ALT.Text
                    i = i + 1
                Loop

            End If

            If i > G_OZST5 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Stufennummer muß genau '" & G_OZST5 & "' Stellen lang sein!")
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
                DollarStatus = 0
                Call BAR_Subs.ASK()
                DollarStatus = -1
                ST5_ALT.Focus()
                Exit Sub
            Else

            End If
        End If
    End Sub

    ''' <summary>
    ''' Up keeps focus on this field. Down and Enter move to ST4_ALT.
    ''' </summary>
    Private Sub ST5_ALT_KeyDown(sender As Object, e As KeyEventArgs) Handles ST5_ALT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST5_ALT.Focus()
            Case Keys.Down
                ST4_ALT.Focus()
            ' Right, Left, PageDown, Home and End have empty cases, so this handler does nothing
            ' for them.
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                ST4_ALT.Focus()
            Case Keys.End

        End Select
    End Sub


End Class
