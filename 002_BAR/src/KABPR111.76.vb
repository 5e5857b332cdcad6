' Handles the project grids and a few toolbar controls of the KABPR111 form. Pressing Enter in
' either grid, PVANZ or PVANZ_alt, reads the company and project from the PRO text of the active
' row. When the company differs from AppVar.FIRMA, the handler switches it there and reads its
' name from GLFIRMA. It then loads the project through L_ANZ_PRO and L_PR_AKT and highlights the
' matching grid row again. L_ANI rebuilds the text of H_NUMMER or KUBEZ1 one character at a time
' behind a passing block glyph, using the delay typed into tst_ANI.
Imports System.Data.Odbc
Imports System.Threading
Imports GL
Imports GL.GLModule

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub PVANZ_alt_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles PVANZ_alt.KeyDown
        ' VK                       VBTaste    Beschreibung
        ' ----------------------------------------------------------------------------
        '&H26            VK_UP                      cursor key up
        '&H28            VK_DOWN                    cursor key down
        '&H27            VK_RIGHT                   cursor key right
        '&H25            VK_LEFT                    cursor key left
        '&H22            VK_NEXT                    PAGE DOWN key
        '&H21            VK_PRIOR                   PAGE UP key
        '&H24            VK_HOME                    POS1 key
        '&H23            VK_END                     END key

        '&HD             vbKeyReturn            ENTER key
        Select Case (e.KeyValue)
            ' The navigation keys are matched only so that they fall through with no action; Enter
            ' is the only key that does any work.
            Case (Keys.Up)
            Case (Keys.Down)
            Case (Keys.Right)
            Case (Keys.Left)
            Case (Keys.PageDown)
            Case (Keys.PageUp)
            Case (Keys.Home)
            Case (Keys.End)
            Case (Keys.Enter)

                KASOUT.SOUND(TonProgrammFavorit, False)

                'Firma setzen
                Dim arrProV() As String
                Dim array2() As String

                Dim MerkMandant As Integer
                Dim MerkProjekt As String

                ' MerkMandant keeps the current company so it can be put back if the lookup below
                ' fails.
                MerkMandant = AppVar.FIRMA

                MerkProjekt = H_NUMMER.Value

                Try
                    ' The PRO cell can hold several lines; only the first is used, in the form
                    ' company/project. For example "12/4711" gives array2(0) = "12" and array2(1)
                    ' = "4711". With no active row or no cell value the exception leaves the
                    ' Select, so nothing is loaded.
                    arrProV = PVANZ_alt.ActiveRow.Cells("PRO").Value.split("" & vbNewLine & "")
                    array2 = arrProV(0).Split("/")
                Catch ex As Exception
                    Exit Select
                End Try


                If iBSInt(array2(0)) <> AppVar.FIRMA Then
                    ' FIRMA is switched before the lookup. If the lookup fails, it is set back to
                    ' the previous company, and both L_FIRMENWECHSEL and the project load are skipped.
                    AppVar.FIRMA = iBSInt(array2(0))

                    Dim cmdValue As OdbcCommand = New OdbcCommand

                    Try

                        ' Mandant übernehmen 

                        cmdValue.Parameters.Clear()
                        cmdValue.Connection = cnnPGMDBIBS

                        ' ODBC binds ? placeholders by position, so the parameter's name is not
                        ' matched and only its order counts.
                        cmdValue.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"

                        cmdValue.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                        cmdValue.CommandType = CommandType.Text

                        daGLFIRMA.SelectCommand = cmdValue

                        ' A fresh table on each switch means BEZ_FIRMA comes only from this query.
                        ' If GLFIRMA has no row for the company, BEZ_FIRMA keeps its former value
                        ' while FIRMA has already changed.
                        dtGLFIRMA = New DataTable

                        dtGLFIRMA.Clear()
                        daGLFIRMA.Fill(dtGLFIRMA)

                        If dtGLFIRMA.Rows.Count > 0 Then
                            AppVar.BEZ_FIRMA = iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim

                        End If


                    Catch ex As Exception
                        Dim trace As New StackTrace
                        Dim objError As New Fehlermeldung(trace, ex, False, "")
                        AppVar.FIRMA = MerkMandant
                        Exit Select
                    Finally


                        If cmdValue IsNot Nothing Then cmdValue.Dispose()


                    End Try

                    'ViewModeÄndern
                    L_FIRMENWECHSEL()

                End If


                ' This runs whether or not the company changed; array2(1) is the trimmed project
                ' part of the first line.
                L_ANZ_PRO(iBSStr(array2(1)).Trim)

                L_PR_AKT("N")


                'alten Screen suchen
                Try
                    ' Activation and selection are cleared on every row first, so that only the
                    ' row matched below stays highlighted. Errors on single rows are ignored.
                    PVANZ_alt.ActiveRow.Activated = False
                Catch ex As Exception

                End Try

                For row As Int32 = 0 To PVANZ_alt.Rows.Count - 1

                    Try
                        PVANZ_alt.Rows(row).Activated = False
                        PVANZ_alt.Rows(row).Selected = False
                    Catch ex As Exception

                    End Try

                Next

                ' PROJEKT_NR is read as it stands after L_ANZ_PRO and L_PR_AKT have run. A row
                ' whose PRO text has no slash throws inside the Try and is skipped by the empty
                ' Catch.
                For row As Int32 = 0 To PVANZ_alt.Rows.Count - 1

                    Try
                        ' The project part of the PRO text's first line must equal PROJEKT_NR,
                        ' and the first hit wins.
                        If iBSStr(PVANZ_alt.Rows(row).Cells("PRO").Value).Split(vbCrLf)(0).Split("/")(1).Trim = PROJEKT_NR Then
                            PVANZ_alt.Rows(row).Activated = True
                            PVANZ_alt.Rows(row).Selected = True
                            Exit For
                        End If
                    Catch ex As Exception

                    End Try

                Next


                ' Focus goes back to the number field so the user can keep typing after choosing
                ' from the grid.
                H_NUMMER.Focus()

        End Select
    End Sub


    ''' <summary>
    ''' Same Enter logic as PVANZ_alt_KeyDown, applied to the PVANZ grid; both handlers must be kept
    ''' in step when either is changed.
    ''' </summary>
    Private Sub PVANZ_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles PVANZ.KeyDown
        ' VK                       VBTaste    Beschreibung
        ' ----------------------------------------------------------------------------
        '&H26            VK_UP                      cursor key up
        '&H28            VK_DOWN                    cursor key down
        '&H27            VK_RIGHT                   cursor key right
        '&H25            VK_LEFT                    cursor key left
        '&H22            VK_NEXT                    PAGE DOWN key
        '&H21            VK_PRIOR                   PAGE UP key
        '&H24            VK_HOME                    POS1 key
        '&H23            VK_END                     END key

        '&HD             vbKeyReturn            ENTER key

        Select Case (e.KeyValue)
            Case (Keys.Up)
            Case (Keys.Down)
            Case (Keys.Right)
            Case (Keys.Left)
            Case (Keys.PageDown)
            Case (Keys.PageUp)
            Case (Keys.Home)
            Case (Keys.End)
            Case (Keys.Enter)

                KASOUT.SOUND(TonProgrammFavorit, False)

                'Firma setzen
                Dim arrProV() As String
                Dim array2() As String

                Dim MerkMandant As Integer
                Dim MerkProjekt As String

                MerkMandant = AppVar.FIRMA

                MerkProjekt = H_NUMMER.Value

                Try
                    arrProV = PVANZ.ActiveRow.Cells("PRO").Value.split("" & vbNewLine & "")
                    array2 = arrProV(0).Split("/")
                Catch ex As Exception
                    Exit Select
                End Try


                ' As in the other handler, a failed GLFIRMA lookup restores MerkMandant and exits
                ' before L_FIRMENWECHSEL and the project load.
                If iBSInt(array2(0)) <> AppVar.FIRMA Then
                    AppVar.FIRMA = iBSInt(array2(0))

                    Dim cmdValue As OdbcCommand = New OdbcCommand

                    Try

                        ' Mandant übernehmen

                        cmdValue.Parameters.Clear()
                        cmdValue.Connection = cnnPGMDBIBS

                        cmdValue.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"

                        cmdValue.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                        cmdValue.CommandType = CommandType.Text

                        daGLFIRMA.SelectCommand = cmdValue

                        dtGLFIRMA = New DataTable

                        dtGLFIRMA.Clear()
                        daGLFIRMA.Fill(dtGLFIRMA)

                        If dtGLFIRMA.Rows.Count > 0 Then
                            AppVar.BEZ_FIRMA = iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim

                        End If


                    Catch ex As Exception
                        Dim trace As New StackTrace
                        Dim objError As New Fehlermeldung(trace, ex, False, "")
                        AppVar.FIRMA = MerkMandant
                        Exit Select
                    Finally


                        If cmdValue IsNot Nothing Then cmdValue.Dispose()


                    End Try

                    'ViewModeÄndern
                    L_FIRMENWECHSEL()

                End If


                L_ANZ_PRO(iBSStr(array2(1)).Trim)

                L_PR_AKT("N")


                'alten Screen suchen
                Try
                    PVANZ.ActiveRow.Activated = False
                Catch ex As Exception

                End Try

                For row As Int32 = 0 To PVANZ.Rows.Count - 1

                    Try
                        PVANZ.Rows(row).Activated = False
                        PVANZ.Rows(row).Selected = False
                    Catch ex As Exception

                    End Try

                Next


                For row As Int32 = 0 To PVANZ.Rows.Count - 1

                    Try
                        If iBSStr(PVANZ.Rows(row).Cells("PRO").Value).Split(vbCrLf)(0).Split("/")(1).Trim = PROJEKT_NR Then
                            PVANZ.Rows(row).Activated = True
                            PVANZ.Rows(row).Selected = True
                            Exit For
                        End If
                    Catch ex As Exception

                    End Try

                Next


                H_NUMMER.Focus()


        End Select
    End Sub


    ''' <summary>
    ''' Leaving the delay box replays the current project number, so the delay just entered can be
    ''' seen at once.
    ''' </summary>
    Private Sub tst_ANI_MouseLeave(sender As System.Object, e As System.EventArgs) Handles tst_ANI.MouseLeave

        L_ANI("NUMMER", H_NUMMER.Value)

    End Sub

    ''' <summary>
    ''' _text only decides whether to run at all: an empty value exits at once. The characters shown
    ''' are read again from the field named by _art. Any _art other than NUMMER or KUBEZ1 shows
    ''' nothing and only moves focus.
    ''' </summary>
    Private Sub L_ANI(_art As String, _text As String)
        Try
            If _text.Length = 0 Then Exit Sub

            ' The delay per character, in milliseconds, is capped at 1000. KUBEZ1 ignores this
            ' setting and always uses 25 ms.
            If iBSInt(tst_ANI.Text) > 1000 Then tst_ANI.Text = "1000"

            Dim ani As String = ""


            Dim newstr As String = ""
            Dim ts As Integer = iBSInt(tst_ANI.Text)

            If _art = "NUMMER" Then
                newstr = H_NUMMER.Value
                H_NUMMER.Value = ""
            ElseIf _art = "KUBEZ1" Then
                newstr = KUBEZ1.Value
                KUBEZ1.Value = ""
                ts = 25
            End If


            Try

                ' DayOfWeek.ToString gives the English enum name whatever the culture, so these
                ' comparisons work on any system. Monday, Wednesday, Friday and Sunday get the
                ' full block, the other days the small square.
                If DateTime.Today.DayOfWeek.ToString = "Monday" Then
                    ani = "█"
                ElseIf DateTime.Today.DayOfWeek.ToString = "Tuesday" Then
                    ani = "■"
                ElseIf DateTime.Today.DayOfWeek.ToString = "Wednesday" Then
                    ani = "█"
                ElseIf DateTime.Today.DayOfWeek.ToString = "Thursday" Then
                    ani = "■"
                ElseIf DateTime.Today.DayOfWeek.ToString = "Friday" Then
                    ani = "█"
                ElseIf DateTime.Today.DayOfWeek.ToString = "Saturday" Then
                    ani = "■"
                Else
                    ani = "█"
                End If

            Catch ex As Exception
                ani = "█"
            End Try

            ' Each step appends the glyph, repaints, sleeps, then swaps the glyph for the next
            ' real character. The sleep runs in the event handler, so the form stops responding
            ' for length × delay; a six-character number at 100 ms takes about 600 ms.
            For c As Integer = 0 To newstr.Length - 1

                If _art = "NUMMER" Then
                    Me.H_NUMMER.Value = Me.H_NUMMER.Text & ani
                    Me.H_NUMMER.Refresh()

                    Thread.Sleep(ts)

                    ' Substring drops exactly the one glyph appended above, so at the end the
                    ' field holds the original text again.
                    Me.H_NUMMER.Value = Me.H_NUMMER.Text.Substring(0, Me.H_NUMMER.TextLength - 1)
                    Me.H_NUMMER.Value = Me.H_NUMMER.Text & newstr.Substring(c, 1)
                    Me.H_NUMMER.Refresh()

                ElseIf _art = "KUBEZ1" Then
                    Me.KUBEZ1.Value = Me.KUBEZ1.Text & ani
                    Me.KUBEZ1.Refresh()

                    Thread.Sleep(ts)

                    Me.KUBEZ1.Value = Me.KUBEZ1.Text.Substring(0, Me.KUBEZ1.TextLength - 1)
                    Me.KUBEZ1.Value = Me.KUBEZ1.Text & newstr.Substring(c, 1)
                    Me.KUBEZ1.Refresh()

                End If

            Next

            H_NUMMER.Focus()

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Clicking this menu item does nothing beyond calling L_HOLE_PF.
    ''' </summary>
    Private Sub tsm_SSL_TX_Click(sender As System.Object, e As System.EventArgs) Handles tsm_SSL_TX.Click

        L_HOLE_PF()


    End Sub

    ''' <summary>
    ''' The box is emptied on entry so a new value can be typed without first deleting the old one.
    ''' </summary>
    Private Sub tsm_SSL_NR_Enter(sender As System.Object, e As System.EventArgs) Handles tsm_SSL_NR.Enter

        tsm_SSL_NR.Text = ""

    End Sub

End Class
