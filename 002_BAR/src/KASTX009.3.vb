' Handles one record at a time, keyed by the number in H_NUMMER, in one of two stores chosen by
' RTF_AKTIV: GLRTFTEXT rows on cnnPGMDBIBS with PROGRAMM "BAR-" plus the number and LFDNR 0, or
' KASTEX rows on cnnPGMKAIBS with FIRMA 0. Pressing Enter or Tab in H_NUMMER looks the number up
' and either shows the record through L_ANZ or starts a new one, then moves focus to STICH.
' Entering STICH or TEBAU while ebene is 1 raises it to 2, and L_SCHALTEN then locks number entry,
' grid and search until the level is lowered again. The search box SUEIN remembers its terms and
' runs L_HOLE_TX through B_SUCH, either on Enter or live while typing.
Imports combit.ListLabel27
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KASTX009
        Inherits CYLARIA.ENTW.iBS.iBSForm


        ''' <summary>
        ''' Deletes the record whose number is in H_NUMMER, but only after the ASK dialog confirms
        ''' it. After a successful delete it clicks F5, removes the matching TXANZ grid row and
        ''' returns focus to H_NUMMER; a cancel, a failure or a KASTEX delete that matched nothing
        ''' leaves the grid untouched.
        ''' </summary>
        Private Sub L_LOESCHEN()
            Dim W_NUM As String
            W_NUM = H_NUMMER.Value

            ' ASKText is rebuilt from empty: the T keys carry the message lines and the B keys the
            ' button captions, with every unused slot set to an empty string.
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Soll der Satz mit der Nummer")
            Call PutItemID(ASKText, "T1", "'" & W_NUM & "'")
            Call PutItemID(ASKText, "T2", "gelöscht werden?")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "Abbrechen")
            Call PutItemID(ASKText, "B1", "Satz löschen")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "?")
            ' DollarStatus is reset before ASK so that the check below reads only this dialog's
            ' answer; a value of 1 ends the routine without deleting.
            DollarStatus = 0
            Call ASK()

            If DollarStatus = 1 Then
                Exit Sub
            End If

            ' The RTF key trims the number, so " 12 " becomes PROGRAMM "BAR-12"; the KASTEX branch
            ' passes W_NUM untrimmed.
            If RTF_AKTIV = True Then
                Using cmdUPDATE As New Odbc.OdbcCommand
                    Try
                        cmdUPDATE.Connection = cnnPGMDBIBS
                        cmdUPDATE.Parameters.Clear()
                        cmdUPDATE.CommandText = "DELETE FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                        cmdUPDATE.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & iBSStr(H_NUMMER.Value).Trim
                        cmdUPDATE.Parameters.Add("LFDNR", OdbcType.Int).Value = 0
                        cmdUPDATE.CommandType = CommandType.Text
                        cmdUPDATE.ExecuteNonQuery()

                    Catch ex As Exception
                        ' After the error is reported, the routine exits so that neither the F5
                        ' click nor the grid update runs.
                        Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub

                    End Try
                End Using
            Else
                Using cmdUPDATE As New Odbc.OdbcCommand
                    Try
                        cmdUPDATE.Connection = cnnPGMKAIBS
                        cmdUPDATE.Parameters.Clear()
                        cmdUPDATE.CommandText = "DELETE FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"
                        cmdUPDATE.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                        cmdUPDATE.Parameters.Add("NUMMER", OdbcType.Char).Value = W_NUM
                        cmdUPDATE.CommandType = CommandType.Text
                        Dim I As Integer = cmdUPDATE.ExecuteNonQuery

                        If I = 0 Then
                            Exit Sub
                        End If

                    Catch ex As Exception

                        ' A failed KASTEX delete is shown in a dialog with a single OK button, and
                        ' then the routine ends.
                        ASKText = ""
                        Call PutItemID(ASKText, "T0", "Löschen fehlgeschlagen!")
                        Call PutItemID(ASKText, "T1", "")
                        Call PutItemID(ASKText, "T2", "")
                        Call PutItemID(ASKText, "T3", "")
                        Call PutItemID(ASKText, "T4", "")
                        Call PutItemID(ASKText, "T5", "")
                        Call PutItemID(ASKText, "B0", "OK")
                        Call PutItemID(ASKText, "B1", "")
                        Call PutItemID(ASKText, "B2", "")
                        Call PutItemID(ASKText, "B3", "")
                        Call PutItemID(ASKText, "B4", "")
                        Call PutItemID(ASKText, "B5", "")
                        Call PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        Call ASK()
                        Exit Sub

                    End Try
                End Using
            End If

            F5.PerformClick()

            ' TNR and W_NUM are both compared trimmed. Only the first matching row is removed.
            For Each row As UltraGridRow In TXANZ.Rows
                If iBSStr(row.Cells("TNR").Value).Trim = iBSStr(W_NUM).Trim Then
                    ' The False argument asks the grid not to show its own delete prompt, because
                    ' the ASK dialog has already confirmed.
                    row.Delete(False)
                    Exit For
                End If
            Next

            H_NUMMER.Focus()

        End Sub

        ''' <summary>
        ''' Sets which controls are enabled for the current ebene. Level 1 opens number entry, the
        ''' grid, search and the F keys, and labels F7 "Ende". Any other level first displays the
        ''' record through L_ANZ, then disables everything except the text fields, F7 (relabelled
        ''' "Abbruch") and F8.
        ''' </summary>
        Private Sub L_SCHALTEN()

            H_NUMMER.Enabled = True
            TXANZ.Enabled = True

            If ebene = 1 Then
                F7.Text = "F7: Ende"
                F1.Enabled = True
                F5.Enabled = True
                F6.Enabled = True
                F8.Enabled = True
                F12.Enabled = True
                TXANZ.Show()
                SUEIN.Enabled = True
                B_SUCH.Enabled = True
            Else
                L_ANZ()
                TXANZ.Enabled = False
                SUEIN.Enabled = False
                B_SUCH.Enabled = False
                F7.Text = "F7: Abbruch"
                H_NUMMER.Enabled = False
                F1.Enabled = False
                F5.Enabled = False
                F6.Enabled = False
                F7.Enabled = True
                F8.Enabled = True
                F12.Enabled = False

            End If

        End Sub

        Private Sub H_NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Enter

            ' DollarStatus is cleared whenever number entry regains focus, so no earlier dialog
            ' answer carries over.
            DollarStatus = 0

            H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
            H_NUMMER.Appearance.BackColor = FARBE_AKT_H
            Call iBS_SetStatusText("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.")
            Me.Refresh()

        End Sub

        Private Sub H_NUMMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown
            ' Escape (27) and F7 (118) both fire F7's click; the Enter, Tab and arrow-key checks
            ' below still run afterwards.
            If e.KeyValue = 27 Or e.KeyValue = 118 Then
                F7.PerformClick()
            End If
            If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Tab Then
                Dim W_RAHNR As String = ""

                ' In RTF mode, a missing row means a new text, so focus goes straight to STICH; an
                ' existing row is displayed through L_ANZ.
                If RTF_AKTIV = True Then
                    Using cmdREAD As New Odbc.OdbcCommand
                        Try

                            cmdREAD.Connection = cnnPGMDBIBS
                            cmdREAD.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                            cmdREAD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & iBSStr(H_NUMMER.Value).Trim
                            cmdREAD.Parameters.Add("LFDNR", OdbcType.Int).Value = 0
                            cmdREAD.CommandType = CommandType.Text
                            ' The adapter keeps this command as its SelectCommand, and a fresh
                            ' DataTable makes sure no rows from an earlier number stay behind.
                            daGLRTFTEXT.SelectCommand = cmdREAD
                            dtGLRTFTEXT = New DataTable
                            daGLRTFTEXT.Fill(dtGLRTFTEXT)
                            If dtGLRTFTEXT.Rows.Count = 0 Then
                                STICH.Focus()

                            Else
                                L_ANZ()
                            End If
                        Catch ex As Exception
                            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

                        End Try
                    End Using
                Else

                    ' The number of the previously loaded KASTEX row is saved before dtKASTEX is
                    ' replaced, and it is handed to L_ANL_NEU if the new number does not exist.
                    ' For example, with record 100 shown and 101 typed in, L_ANL_NEU gets "100";
                    ' with no earlier table or row, the exception is swallowed and an empty string
                    ' is passed.
                    Try
                        W_RAHNR = iBSStr(dtKASTEX.Rows(0).Item("NUMMER")).Trim
                    Catch ex As Exception

                    End Try

                    Using cmdREAD As New Odbc.OdbcCommand
                        cmdREAD.Parameters.Clear()
                        Try

                            cmdREAD.Connection = cnnPGMKAIBS
                            cmdREAD.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"
                            cmdREAD.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                            cmdREAD.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
                            cmdREAD.CommandType = CommandType.Text
                            daKASTEX.SelectCommand = cmdREAD
                            dtKASTEX = New DataTable
                            dtKASTEX.Clear()
                            daKASTEX.Fill(dtKASTEX)
                            If dtKASTEX.Rows.Count = 0 Then

                                L_ANL_NEU(W_RAHNR)
                            Else
                                L_ANZ()
                            End If
                        Catch ex As Exception
                            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

                        End Try
                    End Using
                End If
                ' Focus goes to STICH in both modes, whether the record was found or not, and
                ' STICH_Enter then switches to level 2 if ebene is still 1.
                STICH.Focus()

            End If

            Select Case e.KeyValue
                Case Keys.Up
                    F5.PerformClick()
                    e.Handled = True
                Case Keys.PageUp
                    For I = 0 To 5

                        F5.PerformClick()
                    Next
                    e.Handled = True
                Case Keys.Down
                    F6.PerformClick()
                    e.Handled = True
                Case Keys.PageDown
                    For I = 0 To 5

                        F6.PerformClick()
                    Next
                    e.Handled = True
            End Select

        End Sub


        Private Sub H_NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Leave
            H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
            H_NUMMER.Appearance.BackColor = FARBE_WIF_H
            Call iBS_SetStatusText("")
            Me.Refresh()
        End Sub


        ''' <summary>
        ''' The first entry into a text field at level 1 switches to level 2, and L_SCHALTEN's
        ''' level-2 branch then shows the record and locks number entry. AKT_FELD records which
        ''' field is active.
        ''' </summary>
        Private Sub STICH_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles STICH.Enter
            If ebene = 1 Then
                ebene = 2
                L_SCHALTEN()
            End If

            AKT_FELD = "STICH"
            STICH.Appearance.ForeColor = FARBE_AKT_V
            STICH.Appearance.BackColor = FARBE_AKT_H
            Call iBS_SetStatusText("")
            Me.Refresh()
        End Sub

        ''' <summary>
        ''' Down and Enter move to TEBAU, Delete (127) fires F7, and Up keeps focus on STICH; the
        ''' other keys listed do nothing here.
        ''' </summary>
        Private Sub STICH_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles STICH.KeyDown
            Select Case e.KeyValue
                Case Keys.Up
                    STICH.Focus()
                Case Keys.Down
                    TEBAU.Focus()
                Case Keys.Right
                Case Keys.Left
                Case Keys.PageDown
                Case Keys.Home
                Case Keys.Enter
                    TEBAU.Focus()
                Case 127
                    F7.PerformClick()
                Case Keys.End
            End Select
        End Sub

        Private Sub STICH_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles STICH.Leave
            STICH.Appearance.ForeColor = FARBE_ANZ_V
            STICH.Appearance.BackColor = FARBE_ANZ_H
            Call iBS_SetStatusText("")
            Me.Refresh()
        End Sub

        Private Sub TEBAU_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEBAU.Enter

            If ebene = 1 Then
                ebene = 2
                L_SCHALTEN()
            End If

            AKT_FELD = "TEBAU"
            TEBAU.Appearance.ForeColor = FARBE_AKT_V
            TEBAU.Appearance.BackColor = FARBE_AKT_H
            Call iBS_SetStatusText("")
            Me.Refresh()
        End Sub

        ''' <summary>
        ''' Up returns to STICH and Delete (127) fires F7; the other keys listed, Enter included,
        ''' leave focus in TEBAU.
        ''' </summary>
        Private Sub TEBAU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TEBAU.KeyDown
            Select Case e.KeyValue
                Case Keys.Up
                    STICH.Focus()
                Case Keys.Down
                Case Keys.Right
                Case Keys.Left
                Case Keys.PageDown
                Case Keys.Home
                Case Keys.Enter

                Case 127
                    F7.PerformClick()
                Case Keys.End
            End Select
        End Sub

        Private Sub TEBAU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TEBAU.Leave
            TEBAU.Appearance.ForeColor = FARBE_ANZ_V
            TEBAU.Appearance.BackColor = FARBE_ANZ_H
            Call iBS_SetStatusText("")
            Me.Refresh()

        End Sub

        ''' <summary>
        ''' Only F7 and F8 act here; each button takes focus before its click runs, so RTF_TEXT
        ''' loses focus first.
        ''' </summary>
        Private Sub RTF_TEXT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTF_TEXT.KeyDown
            Select Case e.KeyValue
                Case Keys.Up

                Case Keys.Down

                Case Keys.Right

                Case Keys.Left

                Case Keys.PageDown

                Case Keys.Home

                Case Keys.Enter

                Case Keys.F7
                    F7.Focus()
                    F7.PerformClick()
                Case Keys.F8
                    F8.Focus()
                    F8.PerformClick()
            End Select
        End Sub


        ''' <summary>
        ''' Does nothing while StartMerker is True. Otherwise the current text is added to SUEIN's
        ''' item list unless an item with exactly the same string is already there, and then
        ''' L_HOLE_TX runs the search.
        ''' </summary>
        Private Sub B_SUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_SUCH.Click
            If StartMerker = True Then
                Exit Sub
            End If
            Dim W_SUEIN As String
            W_SUEIN = SUEIN.Value
            Dim FOUND As Boolean

            FOUND = False
            For I = 0 To SUEIN.Items.Count - 1
                If SUEIN.Items.All(I).ToString = W_SUEIN Then
                    FOUND = True
                    Exit For
                End If
            Next

            If FOUND = False Then
                SUEIN.Items.Add(W_SUEIN)
            End If

            StartMerker = False

            Call L_HOLE_TX()

        End Sub

        ''' <summary>
        ''' Live search runs only while SUEIN_AKTIV is True and the text has at least SUEIN_AB
        ''' characters. With SUEIN_AB = 3, typing "ab" does nothing and "abc" searches. Focus and
        ''' caret are then put back at the end of SUEIN so typing can continue.
        ''' </summary>
        Private Sub SUEIN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.TextChanged
            If SUEIN_AKTIV = False Then
                Exit Sub
            End If
            Dim W_LEN As Integer = SUEIN.TextLength


            If SUEIN_AB > W_LEN Then
                Exit Sub
            End If
            B_SUCH.PerformClick()
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength
        End Sub

        ''' <summary>
        ''' The back colour shows whether live search is on (Wheat) or off (WhiteSmoke); input is
        ''' forced to lower case in both cases.
        ''' </summary>
        Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
            If SUEIN_AKTIV = True Then
                SUEIN.Appearance.ForeColor = Color.Green
                SUEIN.Appearance.BackColor = Color.Wheat
                SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
            Else
                SUEIN.Appearance.ForeColor = Color.Green
                SUEIN.Appearance.BackColor = Color.WhiteSmoke
                SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
            End If
        End Sub

        ''' <summary>
        ''' Only Enter starts a search from this box, and even that is ignored while StartMerker is
        ''' True.
        ''' </summary>
        Private Sub SUEIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
            If StartMerker = True Then
                Exit Sub
            End If

            Select Case e.KeyValue
                Case Keys.PageDown
                Case Keys.Left
                Case Keys.Right
                Case Keys.Up
                Case Keys.Down
                Case Keys.Home
                Case Keys.End
                Case Keys.Enter
                    B_SUCH.PerformClick()
                Case Keys.PageUp
            End Select

        End Sub

        Private Sub SUEIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Leave
            B_SUCH.Focus()
        End Sub


        ''' <summary>
        ''' With ART "AUS", the progress bar is hidden and F1 is shown again. Any other ART resets
        ''' the bar to 0 at a width of 200 with V_MAX as its maximum, in place of F1. UPB_WiN
        ''' chooses between the themed fill and the UPB_FARBE colours. With Step at 1, a V_MAX of 50
        ''' needs 50 steps to fill the bar.
        ''' </summary>
        Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
            If ART = "AUS" Then
                UPB.Hide()
                F1.Visible = True
            Else
                UPB.Value = 0
                UPB.Width = 200
                UPB.Show()
                F1.Visible = False
                UPB.Maximum = V_MAX

                If UPB_WiN = True Then
                    UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
                Else
                    UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                    UPB.FillAppearance.ForeColor = UPB_FARBE_V
                    UPB.FillAppearance.BackColor = UPB_FARBE_H
                End If
                UPB.Step() = 1
            End If

        End Sub
    End Class
