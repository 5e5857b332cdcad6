' Handlers for one part of the KAL350 form. The builder number field fills an address block, and
' the text block number field loads a text block into H_TB. The RTF_AKTIV flag chooses between the
' GLRTFTEXT and KASTEX tables. Messages go through one dialog pattern: ASKText is rebuilt with
' PutItemID, DollarStatus is reset to 0, ASK is called, and DollarStatus is read afterwards as the
' result. The text block number is kept in TBNummer by the Enter key handler and is later used by
' B_TB_VER. Other handlers resize or center the form, chain menu dropdowns, write a single-line
' text file, check for duplicate document numbers, and swap fonts on hover.
Imports GL
Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' On leaving the field, the display colours and status text are restored first, so this also
    ''' happens when the lookup is skipped.
    ''' </summary>
    Private Sub BAUHERR1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAUHERR1.Leave
        'Einlesen der Adressdaten für die Bauherren-Veranstalter Nummer - Version 22.09.2008
        BAUHERR1.Appearance.ForeColor = FARBE_ANZ_V
        BAUHERR1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' A value that converts to 0 means no builder was entered, so no lookup is made and
        ' BAUHERR keeps its current text.
        If iBSInt(BAUHERR1.Value) = 0 Then Exit Sub

        DollarStatus = 0
        ' L_LESE_AD reports through DollarStatus: 0 means a row was loaded into dtGLADRES, and
        ' only row 0 is read; -1 means not found; any other value leaves BAUHERR unchanged.
        L_LESE_AD(iBSInt(BAUHERR1.Value), "BH")
        If DollarStatus = 0 Then
            ' The address block is joined with CR+LF, and the NAME2 line is left out when it is
            ' blank. For example, NAME1 "A", STR "B", PLZ_STR "1" and ORT "X" give "A", "B" and "1
            ' X" on three lines.
            If iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim = "" Then
                BAUHERR.Value = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim & Chr(13) & Chr(10) & iBSStr(dtGLADRES.Rows(0)("STR")).Trim & Chr(13) & Chr(10) & iBSStr(dtGLADRES.Rows(0)("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0)("ORT")).Trim
            Else
                BAUHERR.Value = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim & Chr(13) & Chr(10) & iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim & Chr(13) & Chr(10) & iBSStr(dtGLADRES.Rows(0)("STR")).Trim & Chr(13) & Chr(10) & iBSStr(dtGLADRES.Rows(0)("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0)("ORT")).Trim
            End If
        ElseIf DollarStatus = -1 Then
            ' T0 to T5 carry the message lines and B0 to B5 the button captions, so only a single
            ' OK button is shown here; ASKText is emptied first so that no item from an earlier
            ' dialog survives.
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Identnummer '" & BAUHERR1.Value & "' gefunden!")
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
            ' The unknown number is cleared after the message so the field does not keep an
            ' invalid builder.
            BAUHERR1.Value = ""
        End If
    End Sub

    Private Sub tsm_TBNR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_TBNR.Click
        TBNR.Focus()
    End Sub

    Private Sub TBNR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBNR.Enter
        ' L_SCHALTEN runs before the active colours are set.
        L_SCHALTEN()
        TBNR.ForeColor = FARBE_AKT_V
        TBNR.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Mit dieser Textbausteinnummer aufsetzen. Nummer eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()
    End Sub

    Private Sub TBNR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TBNR.KeyDown
        ' Navigation keys have empty cases and do nothing here; only Enter (13) triggers the
        ' lookup.
        Select Case e.KeyValue
            Case 38 ' UP
            Case 40 ' DOWN
            Case 39 ' RIGHT
            Case 37 ' LEFT
            Case 34 ' PGDN
            Case 36 ' POS1
            Case 13 ' ENTER
                ' TBNummer is assigned before the lookup, so it still holds the entered number
                ' even when no text block is found, and B_TB_VER then sees a non-empty value.
                TBNummer = iBSStr(TBNR.Value).Trim

                If RTF_AKTIV Then
                    Dim cmd As New Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMDBIBS
                        cmd.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                        ' RTF text blocks are keyed by the program prefix "BAR-" plus the number
                        ' with running number 0; for example, entry "17" looks up PROGRAMM
                        ' "BAR-17".
                        cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-" & TBNummer
                        cmd.Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = 0
                        cmd.CommandType = CommandType.Text

                        daGLRTFTEXT.SelectCommand = cmd

                        dtGLRTFTEXT = New DataTable
                        daGLRTFTEXT.Fill(dtGLRTFTEXT)

                        If dtGLRTFTEXT.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Textbaustein '" & TBNummer & "' nicht gefunden!")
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
                            ' Focus goes back to TBNR so the user can correct the number; the
                            ' Finally block still disposes cmd despite the Exit Sub.
                            TBNR.Focus()
                            Exit Sub
                        End If
                    Catch ex As Exception
                        Dim SF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                    Finally
                        If Not cmd Is Nothing Then
                            cmd.Dispose()
                        End If
                    End Try

                    Try
                        H_TB.Rtf = dtGLRTFTEXT.Rows(0)("RTFTEXT")
                    Catch ex As Exception

                    End Try
                Else
                    Dim cmd As New Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"
                        ' In the plain-text table the company is fixed at 0, and NUMMER is the raw
                        ' trimmed entry without a prefix.
                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 0
                        cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = TBNummer
                        cmd.CommandType = CommandType.Text

                        daKASTEX.SelectCommand = cmd

                        dtKASTEX = New DataTable
                        daKASTEX.Fill(dtKASTEX)

                        If dtKASTEX.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Textbaustein '" & TBNummer & "' nicht gefunden!")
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
                            TBNR.Focus()
                            Exit Sub
                        End If

                    Catch ex As Exception
                        Dim SF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        ' Unlike the RTF branch, a query error leaves here before dtKASTEX is
                        ' read.
                        Exit Sub
                    Finally
                        If Not cmd Is Nothing Then
                            cmd.Dispose()
                        End If
                    End Try
                    ' Plain text goes into H_TB.Text, while the RTF branch sets H_TB.Rtf, so
                    ' formatting is kept only when RTF_AKTIV is set.
                    H_TB.Text = iBSStr(dtKASTEX.Rows(0)("TEXT")).Trim
                End If

            Case 35 ' Ende
        End Select
    End Sub

    Private Sub TBNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBNR.Leave
        TBNR.ForeColor = FARBE_ANZ_V
        TBNR.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        ' The form is reset to the top-left corner at a fixed 1360 by 857; WindowState is set to
        ' Normal before SetDesktopBounds so that the bounds are applied to the restored window.
        x_pos = 0
        y_pos = 0
        Me.Width = 1360
        Me.Height = 857
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' StartMerker suppresses the handler while the form is starting up, so setting Checked
        ' during initialisation does not run L_SCHRIST.
        If StartMerker = True Then Exit Sub

        L_SCHRIST()

        ' Reopening the options dropdown keeps the menu visible after the toggle, so several
        ' options can be switched in a row.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub B_TB_VER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_TB_VER.Click
        'Textbaustein in Planungsunterlagen verwenden!
        If TBNummer = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es ist kein Textbaustein aktiviert!")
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

        ' The number is handed over through the shared VerbindungsOffizier before the KASTX009
        ' dialog opens.
        VerbindungsOffizier = TBNummer

        Dim KASTX009 As New KASTX009
        KASTX009.ShowInTaskbar = False
        Try
            ' The form is disabled while the modal dialog runs and re-enabled in Finally, so it
            ' becomes usable again even if the dialog throws.
            Me.Enabled = False
            KASTX009.ShowDialog()
            KASTX009.Dispose()
        Catch ex As Exception
            Dim SF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try

        ' After the dialog the RTF text block is read again with the same key as in TBNR_KeyDown,
        ' so H_TB shows the stored version; without RTF_AKTIV nothing is reloaded.
        If RTF_AKTIV Then
            Dim cmd As New Odbc.OdbcCommand
            Try
                cmd.Connection = cnnPGMDBIBS
                cmd.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-" & TBNummer
                cmd.Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = 0
                cmd.CommandType = CommandType.Text

                daGLRTFTEXT.SelectCommand = cmd

                dtGLRTFTEXT = New DataTable
                daGLRTFTEXT.Fill(dtGLRTFTEXT)

                If dtGLRTFTEXT.Rows.Count = 0 Then
                    ' A missing row simply ends the handler with no message, unlike the lookup on
                    ' Enter.
                    Exit Sub
                End If
            Catch ex As Exception
                Dim SF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Finally
                If Not cmd Is Nothing Then
                    cmd.Dispose()
                End If
            End Try

            Try
                H_TB.Rtf = dtGLRTFTEXT.Rows(0)("RTFTEXT")
            Catch ex As Exception

            End Try
        Else

        End If
    End Sub

    Private Sub tsm_BLATT_SORT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_BLATT_SORT.Click
        L_HOLE_BL()
    End Sub

    ''' <summary>
    ''' Overwrites the target file with one line in Windows-1252 (append is False) and returns True
    ''' only when the line was written.
    ''' </summary>
    Private Function Schreibe_ELO_INFO_TXT(ByVal Ausgabedatei As String, ByVal Ausgabezeile As String) As Boolean
        ' N.03.01.2014 Unicode umgestellt -> Encoding.GetEncoding(1252)

        Dim objStreamWriter As System.IO.StreamWriter = Nothing

        Try ' Evtl textdatei noch gelocked oder doch nicht vorhanden, 2. und 3. Lauf

            Try
                objStreamWriter = New System.IO.StreamWriter(Ausgabedatei, False, System.Text.Encoding.GetEncoding(1252))
            Catch ex As Exception
                Dim SF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                ' When the file cannot be opened, the error is reported and the function ends
                ' without setting a result, so it returns False.
                Exit Function
            End Try

            objStreamWriter.AutoFlush = True

            objStreamWriter.WriteLine(Ausgabezeile)
            Schreibe_ELO_INFO_TXT = True
            Exit Function
        Catch ex As Exception
            Dim SF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Schreibe_ELO_INFO_TXT = False
        Finally
            ' The writer is closed in Finally, which also runs after the Exit Function in the
            ' success path, so the file is released before the caller sees True.
            If objStreamWriter IsNot Nothing Then
                objStreamWriter.Close()
                objStreamWriter.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Checks whether the document number in H_BNR already exists for company PR_FIRMA in KABPRA
    ''' and leaves the outcome in DollarStatus for the caller.
    ''' </summary>
    Private Sub L_BNR_PRUEF()

        ' Starting at 0 means "no conflict" whenever the query succeeds and returns no rows.
        DollarStatus = 0

        Dim cmd As New Odbc.OdbcCommand
        ' A query error is reported and leaves DollarStatus at 2, the same as a cancel by the user.
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND BNR = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("BNR", Odbc.OdbcType.Char).Value = H_BNR.Value

            cmd.CommandType = CommandType.Text

            daKABPRA.SelectCommand = cmd

            dtKABPRA = New DataTable
            daKABPRA.Fill(dtKABPRA)
        Catch ex As Exception
            Dim SF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            DollarStatus = 2
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        If dtKABPRA.Rows.Count > 0 Then
            ASKText = ""
            ' Only the first matching row names the project, while T2 shows the total number of
            ' matches; for example, two existing rows give "Anzahl insgesamt = 2".
            PutItemID(ASKText, "T0", "Die Belegnummer '" & H_BNR.Value & "' ist bereits im Projekt '" & iBSStr(dtKABPRA.Rows(0)("PROJEKT")).Trim & "' vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Anzahl insgesamt = " & dtKABPRA.Rows.Count)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' Any result from ASK above 1 is collapsed to 2, which is the same code a query error
            ' leaves, so callers see 0 or 1 versus 2.
            If DollarStatus > 1 Then
                DollarStatus = 2
            End If
        End If
    End Sub

    Private Sub tsm_PDF_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PDF_1.Click
        ' The dropdowns are opened from the outermost menu inwards, because a child dropdown can
        ' only show once its parent is open.
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_SOLLIST.ShowDropDown()
        tsm_PDF.ShowDropDown()
    End Sub

    Private Sub tsm_VT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_VT.Click
        B_VT.PerformClick()
    End Sub

    Private Sub tsm_CENTER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_CENTER.Click
        If tsm_CENTER.Checked Then
            ' The form is centred in the screen working area; for example, a width of 1920 and a
            ' form width of 1360 give Left = (1920 - 1360) / 2 = 280.
            Me.Top = (My.Computer.Screen.WorkingArea.Height - Me.Height) / 2
            Me.Left = (My.Computer.Screen.WorkingArea.Width - Me.Width) / 2
        End If
    End Sub

    Private Sub F3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        ' A new bold 8-point font is created on each enter and stored in HoverFont so that
        ' L_HoverEnde can recognise and dispose it.
        HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F3.Font = HoverFont
        ' Hovering also moves keyboard focus to the control.
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        L_HoverEnde(F3)
    End Sub

    ''' <summary>
    ''' Holds the font created by the latest MouseEnter of F3, F5, F7 or F8.
    ''' </summary>
    Private HoverFont As Font

    ''' <summary>
    ''' Restores the standard font FTAf0 on the control and disposes the replaced font only when it
    ''' is the hover font.
    ''' </summary>
    Private Sub L_HoverEnde(ByVal ctl As Control)
        Dim alt As Font = ctl.Font
        ' The control gets its new font before the old one is disposed, so it never holds a
        ' disposed font.
        ctl.Font = FTAf0
        ' The identity check ensures that a shared font such as FTAf0, or any font not created for
        ' hovering, is never disposed.
        If alt IsNot Nothing AndAlso alt Is HoverFont Then
            HoverFont = Nothing
            alt.Dispose()
        End If
    End Sub

    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        ' Same hover pattern as F3: bold hover font stored in HoverFont and focus moved to the
        ' control.
        HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Font = HoverFont
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        ' Leaving restores the colour FTAbi, and L_HoverEnde brings back FTAf0 and frees the hover
        ' font.
        L_HoverEnde(F5)
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        ' Same hover pattern as F3, applied to F7.
        HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = HoverFont
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        L_HoverEnde(F7)
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        ' Same hover pattern as F3, applied to F8; the matching MouseLeave releases the font.
        HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Font = HoverFont
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        L_HoverEnde(F8)
    End Sub
End Class
