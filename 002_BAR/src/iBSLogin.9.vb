' Login-form logic for a progress bar, hover styling of two function keys, a data check on table
' KASEKT and key-style buttons. L_PB_ANZ prepares or hides the UPB bar, and L_CHECK_STL counts
' KASEKT rows over cnnKAIBS and resets KOF in bulk when most rows are zero, showing status in
' LB_ANZ. F2 and F3 switch the standard menu and then trigger F8, F4 forwards to B_FTP, and
' B_TP001 opens TP001 modally.
Imports Infragistics.Win

Partial Public Class iBSLOGIN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Bold font made on first use by FettFont and shared by the F7 and F8 hover handlers, so
    ''' mouse-enter builds no new Font.
    ''' </summary>
    Private _FTAfett As Font

    Private Function FettFont() As Font
        If _FTAfett Is Nothing Then _FTAfett = New Font(FTAfx, 8, FontStyle.Bold)
        Return _FTAfett
    End Function

    ''' <summary>
    ''' ART "AUS" only hides the bar; any other value resets it to 0, shows it and sets Maximum to
    ''' V_MAX for callers stepping by 1.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            Exit Sub
        End If
        UPB.Value = 0
        UPB.Show()
        UPB.Maximum = V_MAX
        ' Without UPB_WiN the themed fill is made transparent so the colors set below show.
        If UPB_WiN = True Then
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
            Try
                ' DayOfWeek.ToString gives the English enum name whatever the culture, so these
                ' literals match; Saturday and Sunday fall to Case Else with UPB_FARBE_V and
                ' UPB_FARBE_H.
                Select Case DateTime.Today.DayOfWeek.ToString()
                    Case "Monday"
                        UPB.Appearance.BackColor = System.Drawing.Color.Green
                    Case "Tuesday"
                        UPB.Appearance.BackColor = System.Drawing.Color.Bisque
                    Case "Wednesday"
                        UPB.Appearance.BackColor = System.Drawing.Color.Brown
                    Case "Thursday"
                        UPB.FillAppearance.BackColor = System.Drawing.Color.YellowGreen
                    Case "Friday"
                        UPB.Appearance.BackColor = System.Drawing.Color.Blue
                    Case Else
                        UPB.FillAppearance.ForeColor = UPB_FARBE_V
                        UPB.FillAppearance.BackColor = UPB_FARBE_H
                End Select

            Catch ex As Exception

            End Try
        End If

        UPB.Step = 1

    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = FettFont()
        F7.Focus()

    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0

    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = FettFont()
        F8.Focus()

    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0

    End Sub

    ''' <summary>
    ''' Counts all KASEKT rows and those with KOF = 0, then sets every zero KOF to 1 when zeros are
    ''' more than half the table.
    ''' </summary>
    Private Sub L_CHECK_STL()
        LB_ANZ.Text = "Stamm-TL auf Korrekturfaktor = 0 prüfen..."
        ' The UI thread is blocked by the queries, so Refresh and a short sleep let the status
        ' text paint first.
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        Dim ANZ_KASEKT As Integer = 0
        Dim ANZ_KASEKT_0 As Integer = 0
        Dim da As New Odbc.OdbcDataAdapter
        Dim dt As New DataTable

        Using cmmd As New Odbc.OdbcCommand
            Try
                With cmmd
                    .Connection = cnnKAIBS
                    .Parameters.Clear()
                    .CommandText = "SELECT FIRMA, KATALOG, NUMMER, KOF FROM KASEKT"
                    .CommandType = CommandType.Text
                    da.SelectCommand = cmmd
                    dt = New DataTable
                    ' Fill returns the number of rows loaded; only the counts are used.
                    ANZ_KASEKT = da.Fill(dt)
                End With
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim ver As New GL.Fehlermeldung(st, ex)
            End Try
        End Using

        Using cmmd As New Odbc.OdbcCommand
            Try
                With cmmd
                    .Connection = cnnKAIBS
                    .Parameters.Clear()
                    .CommandText = "SELECT FIRMA, KATALOG, NUMMER, KOF FROM KASEKT WHERE KOF = ?"
                    .Parameters.Add("KOF", Odbc.OdbcType.Int).Value = 0
                    .CommandType = CommandType.Text
                    da.SelectCommand = cmmd
                    dt = New DataTable
                    ANZ_KASEKT_0 = da.Fill(dt)
                End With
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim ver As New GL.Fehlermeldung(st, ex)
            End Try
        End Using

        ' The / operator gives a Double: with 10 rows, 5 zeros gives 5 > 5.0, false, and 6 gives
        ' true; with 7 rows, 4 zeros exceed 3.5. If the first query failed, ANZ_KASEKT is 0 and
        ' any zero row passes.
        If ANZ_KASEKT_0 > ANZ_KASEKT / 2 Then
            Using cmmd As New Odbc.OdbcCommand
                Try
                    With cmmd
                        .Connection = cnnKAIBS
                        .Parameters.Clear()
                        ' ODBC binds ? markers by position, not name, so the first parameter (1)
                        ' is the SET value and the second (0) the WHERE filter; swapping the Add
                        ' lines would invert the update.
                        .CommandText = "UPDATE KASEKT SET KOF = ? WHERE KOF = ?"
                        .Parameters.Add("KOF", Odbc.OdbcType.Int).Value = 1
                        .Parameters.Add("KOF", Odbc.OdbcType.Int).Value = 0
                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()

                    End With
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim ver As New GL.Fehlermeldung(st, ex)
                End Try
            End Using
        End If

        LB_ANZ.Text = ""
        Me.Refresh()

    End Sub
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        Dim altcolor As Color = F2.BackColor
        F2.BackColor = Color.LightGreen
        Me.Refresh()
        ' Flashes the key green for half a second; Sleep blocks painting, so each color change
        ' needs its Refresh.
        System.Threading.Thread.Sleep(500)
        F2.BackColor = altcolor
        Me.Refresh()
        ' If the 111 menu is already chosen nothing changes; otherwise the three menu checkboxes
        ' are set exclusively, StandardMenue is recorded and L_SETZE_BE applied. F8 is clicked
        ' either way.
        If CB_111.Checked = True Then
        Else
            CB_111.Checked = True
            CB_ALF.Checked = False
            CB_HOE.Checked = False
            StandardMenue = "111"
            L_SETZE_BE()
        End If

        F8.PerformClick()

    End Sub

    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click
        Dim altcolor As Color = F3.BackColor
        F3.BackColor = Color.LightGreen
        Me.Refresh()
        System.Threading.Thread.Sleep(500)
        F3.BackColor = altcolor
        Me.Refresh()
        If CB_ALF.Checked = True Then
        Else
            CB_111.Checked = False
            CB_HOE.Checked = False
            CB_ALF.Checked = True
            StandardMenue = "ALF"
            L_SETZE_BE()
        End If

        F8.PerformClick()

    End Sub

    Private Sub F4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F4.Click

        Dim altcolor As Color = F4.BackColor
        F4.BackColor = Color.LightGreen
        Me.Refresh()
        System.Threading.Thread.Sleep(500)
        F4.BackColor = altcolor
        Me.Refresh()

        ' After the flash, F4 runs the B_FTP button's Click handler.
        B_FTP.PerformClick()
        Exit Sub


    End Sub


    Private Sub B_TP001_Click(sender As Object, e As EventArgs) Handles B_TP001.Click

        Cursor.Current = Cursors.WaitCursor

        Dim frmHilfe_BAR As New TP001
        frmHilfe_BAR.ShowInTaskbar = False

        Try
            ' The form is disabled while the dialog runs; Finally re-enables it even if ShowDialog
            ' throws, in which case Dispose is skipped.
            Me.Enabled = False
            frmHilfe_BAR.ShowDialog()
            frmHilfe_BAR.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ver As New GL.Fehlermeldung(st, ex)

        Finally
            Me.Enabled = True

        End Try

    End Sub

End Class
