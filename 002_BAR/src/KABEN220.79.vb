' The form's toolbar has ten favourite buttons, each paired with a combo box whose text is passed
' to L_FOLGE when the button is clicked. It can renumber the current OZ's KABTL rows to 1, 2, 3…
' and carry their KABEKT rows along by TL. It can show or hide the VA_MENGE field and reposition
' it, and it can find KABEKT rows whose KOF is 0 or NULL, optionally set them to 1, and write a
' log file that opens in Notepad. All database work runs on the shared connection cnnPGMKAIBS,
' filtered by PR_FIRMA and PROJEKT_NR (and OZAktuell for renumbering). That work reloads the
' shared adapters and tables daKABTL/dtKABTL and daKABEKT/dtKABEKT, so they hold the last query's
' rows afterwards.
Imports System.Data.Odbc
Imports System.IO
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' All ten combo-box LostFocus handlers run the same pair, L_SETZE_FF first and then L_HOLE_FF,
    ''' so changing a favourite's text is followed by that step in that order.
    ''' </summary>
    Private Sub tscb_FXX_01_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_FXX_01.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub

    ''' <summary>
    ''' Each of the ten favourite click handlers follows this pattern with its own index: clear
    ''' Checked on the other nine buttons, play the sound, flash the button's colour, then call
    ''' L_FOLGE with the paired combo box's text.
    ''' </summary>
    Private Sub tsb_F01_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F01.Click
        Cursor.Current = Cursors.WaitCursor
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False
        SOUND(TonProgrammFavorit, 0)
        tsb_F01.BackColor = F8Farbe
        ' Sleep blocks the UI thread, so without this forced repaint the F8Farbe colour would
        ' never be drawn before it is reset 100 ms later.
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F01.BackColor = FavoritenFarbe
        Me.Refresh()
        L_FOLGE(tscb_FXX_01.Text)
    End Sub
    Private Sub tscb_FXX_02_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_FXX_02.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub

    ''' <summary>
    ''' Same sequence as tsb_F01_Click; only this button is left out of the list of cleared buttons,
    ''' and tscb_FXX_02 supplies the text.
    ''' </summary>
    Private Sub tsb_F02_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F02.Click
        Cursor.Current = Cursors.WaitCursor
        tsb_F01.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False
        SOUND(TonProgrammFavorit, 0)
        tsb_F02.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F02.BackColor = FavoritenFarbe
        Me.Refresh()
        L_FOLGE(tscb_FXX_02.Text)
    End Sub
    Private Sub tscb_FXX_03_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_FXX_03.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub

    Private Sub tsb_F03_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F03.Click
        Cursor.Current = Cursors.WaitCursor
        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False
        SOUND(TonProgrammFavorit, 0)
        tsb_F03.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F03.BackColor = FavoritenFarbe
        Me.Refresh()
        L_FOLGE(tscb_FXX_03.Text)
    End Sub
    Private Sub tscb_FXX_04_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_FXX_04.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub

    Private Sub tsb_F04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F04.Click
        Cursor.Current = Cursors.WaitCursor
        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False
        SOUND(TonProgrammFavorit, 0)
        tsb_F04.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F04.BackColor = FavoritenFarbe
        Me.Refresh()
        L_FOLGE(tscb_FXX_04.Text)
    End Sub
    Private Sub tscb_FXX_05_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_FXX_05.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub

    ''' <summary>
    ''' Same pattern for favourite 5; the button order in the clearing list skips only tsb_F05.
    ''' </summary>
    Private Sub tsb_F05_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F05.Click
        Cursor.Current = Cursors.WaitCursor
        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False
        SOUND(TonProgrammFavorit, 0)
        tsb_F05.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F05.BackColor = FavoritenFarbe
        Me.Refresh()
        L_FOLGE(tscb_FXX_05.Text)
    End Sub
    Private Sub tscb_FXX_06_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_FXX_06.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub

    Private Sub tsb_F06_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F06.Click
        Cursor.Current = Cursors.WaitCursor
        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False
        SOUND(TonProgrammFavorit, 0)
        tsb_F06.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F06.BackColor = FavoritenFarbe
        Me.Refresh()
        L_FOLGE(tscb_FXX_06.Text)
    End Sub
    Private Sub tscb_FXX_07_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_FXX_07.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub

    Private Sub tsb_F07_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F07.Click
        Cursor.Current = Cursors.WaitCursor
        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False
        SOUND(TonProgrammFavorit, 0)
        tsb_F07.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F07.BackColor = FavoritenFarbe
        Me.Refresh()
        L_FOLGE(tscb_FXX_07.Text)
    End Sub
    Private Sub tscb_FXX_08_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_FXX_08.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub

    Private Sub tsb_F08_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F08.Click
        Cursor.Current = Cursors.WaitCursor
        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False
        SOUND(TonProgrammFavorit, 0)
        tsb_F08.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F08.BackColor = FavoritenFarbe
        Me.Refresh()
        L_FOLGE(tscb_FXX_08.Text)
    End Sub
    Private Sub tscb_FXX_09_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_FXX_09.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub

    Private Sub tsb_F09_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F09.Click
        Cursor.Current = Cursors.WaitCursor
        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F10.Checked = False
        SOUND(TonProgrammFavorit, 0)
        tsb_F09.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F09.BackColor = FavoritenFarbe
        Me.Refresh()
        L_FOLGE(tscb_FXX_09.Text)
    End Sub
    Private Sub tscb_FXX_10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_FXX_10.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub

    ''' <summary>
    ''' Last of the ten handlers; it differs from the others only in the button it skips and the
    ''' combo box it reads.
    ''' </summary>
    Private Sub tsb_F10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F10.Click
        Cursor.Current = Cursors.WaitCursor
        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        SOUND(TonProgrammFavorit, 0)
        tsb_F10.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F10.BackColor = FavoritenFarbe
        Me.Refresh()
        L_FOLGE(tscb_FXX_10.Text)
    End Sub
    ''' <summary>
    ''' Opening the options drop-down is the whole action of this menu entry.
    ''' </summary>
    Private Sub tsm_KAANZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KAANZ.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub


    ''' <summary>
    ''' The menu entry forwards to the toolbar button, so both run the same renumbering code.
    ''' </summary>
    Private Sub tsm_NEUNUM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NEUNUM.Click
        tsb_NEUNUM.PerformClick()
    End Sub

    ''' <summary>
    ''' Renumbers the KABTL rows of the current company, project and OZ as 1, 2, 3… in ascending NR
    ''' order and moves each one's KABEKT rows from the old TL to the new one. For example, NR 2, 5,
    ''' 9 become 1, 2, 3, and KABEKT rows with TL 5 move to TL 2. Because distinct positive numbers
    ''' in ascending order satisfy k-th value ≥ k, each new number is never held by a row not yet
    ''' processed.
    ''' </summary>
    Private Sub tsb_NEUNUM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NEUNUM.Click
        Dim MySQL As String
        Dim objCommand As OdbcCommand
        Dim NEW_NR, NEW_NR_XT, OLD_NR As Integer

        NEW_NR_XT = 0
        NEW_NR = 0
        OLD_NR = 0

        objCommand = New OdbcCommand

        objCommand.Parameters.Clear()

        Try
            objCommand.Connection = cnnPGMKAIBS
            MySQL = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
            objCommand.CommandText = MySQL
            objCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            objCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            objCommand.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
            objCommand.CommandType = CommandType.Text
            daKABTL.SelectCommand = objCommand
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

            ' With no KABTL rows, nothing is changed, but the display refresh at the end still
            ' runs.
            If dtKABTL.Rows.Count > 0 Then
                NEW_NR = 1
                For X As Integer = 0 To dtKABTL.Rows.Count - 1
                    OLD_NR = iBSInt(dtKABTL.Rows(X).Item("NR"))
                    Dim objCommand2 As New OdbcCommand
                    ' A failure here is shown and ends the renumbering, so the failed sub-item and
                    ' the ones after it keep their old numbers together with their KABEKT rows.
                    Try
                        objCommand2.Connection = cnnPGMKAIBS
                        objCommand2.Parameters.Clear()
                        MySQL = "UPDATE KABTL SET NR = ? WHERE NR = ? AND FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        objCommand2.CommandText = MySQL
                        objCommand2.Parameters.Add("NR", OdbcType.Int).Value = NEW_NR
                        ' ODBC binds "?" markers by position, so the repeated name "NR" does no
                        ' harm; the order of the Add calls must match the marker order: new value,
                        ' old value, then filters.
                        objCommand2.Parameters.Add("NR", OdbcType.Int).Value = OLD_NR
                        objCommand2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        objCommand2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        objCommand2.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
                        objCommand2.CommandType = CommandType.Text
                        objCommand2.ExecuteNonQuery()
                    Catch ex As Exception
                        Dim Fehler As Fehlermeldung = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit For
                    Finally

                    End Try

                    ' KABEKT rows are looked up by OLD_NR, because the KABTL row has already been
                    ' renumbered but its KABEKT rows still carry the old TL.
                    Dim objCommand3 As New OdbcCommand
                    objCommand3.Parameters.Clear()
                    Try
                        objCommand3.Connection = cnnPGMKAIBS
                        MySQL = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR"
                        objCommand3.CommandText = MySQL
                        objCommand3.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        objCommand3.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        objCommand3.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
                        objCommand3.Parameters.Add("TL", OdbcType.Int).Value = OLD_NR
                        objCommand3.CommandType = CommandType.Text
                        daKABEKT.SelectCommand = objCommand3
                        dtKABEKT = New DataTable
                        daKABEKT.Fill(dtKABEKT)

                        If dtKABEKT.Rows.Count > 0 Then
                            ' The UPDATE has no NR condition, so its first run moves every KABEKT
                            ' row with TL = OLD_NR, and later runs in this loop match no rows.
                            ' Errors here and in the surrounding lookup are caught without a
                            ' message, and renumbering continues with the next sub-item.
                            For Y As Integer = 0 To dtKABEKT.Rows.Count - 1
                                Try
                                    ' objCommand2 from the KABTL step is reused; clearing its
                                    ' parameters first keeps the five old values from being sent
                                    ' again.
                                    objCommand2.Connection = cnnPGMKAIBS
                                    objCommand2.Parameters.Clear()
                                    MySQL = "UPDATE KABEKT SET TL = ? WHERE TL = ? AND FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                    objCommand2.CommandText = MySQL
                                    objCommand2.Parameters.Add("TL", OdbcType.Int).Value = NEW_NR
                                    objCommand2.Parameters.Add("TL", OdbcType.Int).Value = OLD_NR
                                    objCommand2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                    objCommand2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                    objCommand2.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
                                    objCommand2.CommandType = CommandType.Text
                                    objCommand2.ExecuteNonQuery()
                                Catch ex As Exception
                                Finally

                                End Try
                            Next
                        End If
                    Catch ex As Exception
                    Finally
                        If Not objCommand3 Is Nothing Then
                            objCommand3.Dispose()
                        End If
                    End Try

                    ' NEW_NR advances only after both the KABTL and KABEKT steps for this row; a
                    ' KABTL failure leaves through Exit For before this line.
                    NEW_NR = NEW_NR + 1
                Next
            End If
        Catch ex As Exception
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
        End Try

        ' The sub-item display is refreshed whether the renumbering finished, stopped early or
        ' failed at the first query.
        L_ANZ_TL()

    End Sub

    ''' <summary>
    ''' The menu item's Checked state, read after the click, decides whether the field is shown or
    ''' hidden.
    ''' </summary>
    Private Sub tsm_VAM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_VAM.Click
        If tsm_VAM.Checked = True Then
            L_VAM_EIN()
        Else
            L_VAM_AUS()
        End If
    End Sub
    ''' <summary>
    ''' When tsm_OZ2 is checked, the label and field go on the row of EP_ZIEL2 in the columns of
    ''' LB_LV and LV_MENGE. Otherwise H_KURZ is narrowed by 160 and they are placed 180 to the left
    ''' of LB_LV and LV_MENGE on the same row.
    ''' </summary>
    Private Sub L_VAM_EIN()

        LB_VA.Visible = True
        VA_MENGE.Visible = True

        LB_VA.Width = 80
        VA_MENGE.Width = 100

        If tsm_OZ2.Checked = True Then
            LB_VA.Location = New Point(LB_LV.Location.X, LB_EP_ZIEL2.Location.Y)
            VA_MENGE.Location = New Point(LV_MENGE.Location.X, EP_ZIEL2.Location.Y)
        Else
            H_KURZ.Width = H_KURZ.Width - 160
            LB_VA.Location = New Point(LB_LV.Location.X - 180, LB_LV.Location.Y)
            VA_MENGE.Location = New Point(LV_MENGE.Location.X - 180, LV_MENGE.Location.Y)
        End If

    End Sub
    ''' <summary>
    ''' H_KURZ gets its 160 back only when tsm_OZ2 is unchecked, which mirrors L_VAM_EIN. Its width
    ''' stays balanced only if tsm_OZ2 has the same state at both calls. For example, width W
    ''' becomes W−160 when shown unchecked, and it stays W−160 if tsm_OZ2 is checked before hiding.
    ''' </summary>
    Private Sub L_VAM_AUS()
        If tsm_OZ2.Checked = True Then
        Else
            H_KURZ.Width = H_KURZ.Width + 160
        End If
        LB_VA.Visible = False
        VA_MENGE.Visible = False
        ' Widths shrink to 10 rather than 0, and L_VAM_EIN sets them back to 80 and 100.
        LB_VA.Width = 10
        VA_MENGE.Width = 10

    End Sub


    ''' <summary>
    ''' AKT_FELD records the focused field name, and the field takes the active colours until Leave
    ''' restores the display colours.
    ''' </summary>
    Private Sub VA_MENGE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VA_MENGE.Enter
        AKT_FELD = "VA_MENGE"
        VA_MENGE.Appearance.ForeColor = FARBE_AKT_V
        VA_MENGE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("VA Menge der Position")
        Me.Refresh()
    End Sub
    Private Sub VA_MENGE_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VA_MENGE.KeyDown
        ' Up moves focus to H_POS; Down, Tab and Return all trigger F8. The other listed keys have
        ' empty cases, so they do nothing in this handler.
        Select Case e.KeyValue

            Case Keys.Up
                H_POS.Focus()

            Case Keys.Down
                F8.PerformClick()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Tab
                F8.PerformClick()

            Case Keys.Return
                F8.PerformClick()

            Case Keys.End

        End Select
    End Sub
    Private Sub VA_MENGE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VA_MENGE.Leave
        ' The value is reformatted to three decimals with group separators, so 1234,5 is shown as
        ' 1.234,500 under a culture that uses a comma for decimals.
        VA_MENGE.Value = iBSDec(VA_MENGE.Value).ToString("###,###,##0.000")

        ' The comparison text assumes a comma decimal separator; a zero is then cleared to an
        ' empty field, while under a dot culture "0.000" would not match and would remain.
        If VA_MENGE.Value = "0,000" Then
            VA_MENGE.Value = ""
        End If

        VA_MENGE.Appearance.ForeColor = FARBE_ANZ_V
        VA_MENGE.Appearance.BackColor = Color.LightGray
        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Both position buttons forward to the hidden F5/F6 controls, so toolbar and key paths share
    ''' one handler.
    ''' </summary>
    Private Sub tsb_POSR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_POSR.Click
        F5.PerformClick()
    End Sub

    Private Sub tsb_POSV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_POSV.Click
        F6.PerformClick()
    End Sub

    ''' <summary>
    ''' PerformClick runs F8's handler synchronously, so the stop image is in place for exactly the
    ''' duration of that call and is then replaced.
    ''' </summary>
    Private Sub tsb_F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_F8.Click
        tsb_F8.Image = My.Resources.stop_16
        F8.PerformClick()
        tsb_F8.Image = My.Resources.opts_16
    End Sub

    Private Sub tsm_EX215_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX215.Click
        F2.PerformClick()
    End Sub

    ''' <summary>
    ''' Loads the project's KABEKT rows whose KOF is 0 or NULL, ordered by OZ, TL and NR. If there
    ''' are none, it shows a single-button message. Otherwise the dialog's answer decides the
    ''' outcome: DollarStatus 3 exits, 1 sets KOF to 1 and logs each row, and any other value only
    ''' logs.
    ''' </summary>
    Private Sub tsm_KOF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KOF.Click
        Dim ogCmdF As OdbcCommand

        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(System.String))

        ogCmdF = New OdbcCommand
        ogCmdF.Parameters.Clear()
        ogCmdF.Connection = cnnPGMKAIBS
        ogCmdF.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND (KOF = 0 OR KOF IS NULL) ORDER BY OZ ASC, TL ASC, NR ASC"
        ogCmdF.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        ogCmdF.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

        ogCmdF.CommandType = CommandType.Text
        daKABEKT.SelectCommand = ogCmdF
        dtKABEKT = New DataTable
        ' Fill returns the number of rows loaded, so 0 means nothing in the project matched the
        ' query.
        If daKABEKT.Fill(dtKABEKT) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Korrekturfaktoren mit dem Wert '0' in diesem Projekt gefunden!")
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
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "In diesem Projekt wurden '" & dtKABEKT.Rows.Count & "' EKT's mit Korrekturfaktor '0' gefunden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK, auf '1' setzen und protokollieren")
            PutItemID(ASKText, "B1", "OK, nur protokollieren")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            ' Exiting here skips the log file and the OZ refresh; nothing has been changed yet.
            If DollarStatus = 3 Then
                Exit Sub
            End If


            Cursor.Current = Cursors.WaitCursor

            For X As Integer = 0 To dtKABEKT.Rows.Count - 1
                ' The row test repeats the query's condition; both sides of Or are evaluated for
                ' every row.
                If iBSDec(dtKABEKT.Rows(X).Item("KOF")) = 0 Or iBSStr(dtKABEKT.Rows(X).Item("KOF")).Trim = "" Then

                    ' G_DROZ, one of the outputs filled from the row's OZ, becomes the row's label
                    ' in the log text.
                    KAS113_LSHIFT(CStr(dtKABEKT.Rows(X).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    drPROTO = dtPROTO.NewRow

                    If DollarStatus = 1 Then

                        drPROTO.Item("TEXT") = G_DROZ & " / TL/EKT=" & dtKABEKT.Rows(X).Item("TL") & "/" & dtKABEKT.Rows(X).Item("NR") & ": Korrekturfaktor --> 1"


                        ' Update is called after each change, so every row is written as it is
                        ' processed. If a write fails, the error is shown and the loop ends. The
                        ' failing row's log line is never added because Rows.Add is skipped, and
                        ' rows already written stay at 1.
                        dtKABEKT.Rows(X).Item("KOF") = 1
                        Try
                            daKABEKT.Update(dtKABEKT)
                        Catch ex As Exception
                            Dim ErrMsg As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                            Exit For

                        End Try

                    Else
                        drPROTO.Item("TEXT") = G_DROZ & " / TL/EKT=" & dtKABEKT.Rows(X).Item("TL") & "/" & dtKABEKT.Rows(X).Item("NR") & ": Korrekturfaktor = 0"
                    End If

                    dtPROTO.Rows.Add(drPROTO)

                End If
            Next X

            Cursor.Current = Cursors.Arrow

            ' File.CreateText overwrites any earlier log for the same BENUTZER, so the file holds
            ' only the latest run.
            Dim DEST As String = TMPDIR & "\220_" & BENUTZER & ".txt"
            Dim protoWriter As StreamWriter = File.CreateText(DEST)
            protoWriter.Write("Protokoll KOF Normierung: " & Date.Now & " von: " & BENUTZERNAME & vbCrLf)

            ' Reading Rows(0) of dtKABPRO requires that table to be loaded with the project row
            ' before this menu is used; otherwise this line throws.
            protoWriter.Write("Projekt: " & iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & vbCrLf & vbCrLf)
            For Each row As DataRow In dtPROTO.Rows
                protoWriter.Write(row.Item("TEXT") & vbCrLf)

            Next row

            protoWriter.Close()

            ' Notepad opens the finished log after the writer is closed, so the whole content is
            ' flushed to disk.
            Process.Start("notepad.exe", DEST)

            ' The OZ display is refreshed only on the branch where matching rows were found.
            L_ANZ_OZ()
        End If

        Exit Sub

    End Sub

End Class
