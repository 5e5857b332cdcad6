' Shows a small progress window. AKTION with any kind other than STOP or STEP places and shows the
' form and resets the progress bar UPB. STEP advances the bar, and STOP hides the form, first
' sliding it off screen if CB_ANI_E is checked. Four option checkboxes and the window position are
' kept per form name and user in one KAVOR row, packed into its DRVOR text. L_HOLE_VG reads that
' row on Load and creates it if it is missing, and L_SETZE_VG rewrites it when an option changes,
' the options panel closes or the form closes.
Imports System.Data.Odbc
Imports System.Threading
Imports Infragistics.Win
Imports GL

Public Class PLASCH
    Dim AppVar As New AppVariable

    ''' <summary>
    ''' Opened in L_HOLE_VG on Load and closed only in FormClosed, so both settings routines share
    ''' it for the form's lifetime.
    ''' </summary>
    Dim cnnPGMKAIBS As New OdbcConnection
    ''' <summary>
    ''' Reused by L_HOLE_VG and L_SETZE_VG; each call replaces the SelectCommand and clears the
    ''' table before refilling it.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable


    ''' <summary>
    ''' Saved window position read by L_HOLE_VG; an X of 0 means no position was stored, which makes
    ''' AKTION center the window.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    ''' <summary>
    ''' Counts animated STOP calls for the whole life of the form; its remainders pick the slide
    ''' direction.
    ''' </summary>
    Dim akt As Integer = 0

    ''' <summary>
    ''' _text becomes the window title on every call, including STEP and STOP.
    ''' </summary>
    Public Sub AKTION(_art As String, _max As Integer, _text As String)
        Try
            Me.Text = _text

            If _art = "STOP" Then
                If CB_ANI_E.Checked = True Then
                    akt += 1

                    ' Tests run in order, so the first matching divisor wins: akt 1 slides down, 2
                    ' left, 3 right, 4 left, 5 up, 7 left, 11 down.
                    If akt Mod 2 = 0 Then
                        ' The loop bounds are fixed at the start and each pass moves 10 pixels.
                        ' From X = 500 it runs 51 times and ends at X = -10, fully past the left
                        ' edge.
                        For a = Me.Location.X To 0 Step -10
                            Me.Location = New Point(Me.Location.X - 10, Me.Location.Y)
                            Me.Refresh()
                            ' With CB_ZEIT each pass pauses 100 ms, so that 51-pass slide blocks
                            ' the UI thread for about five seconds.
                            If CB_ZEIT.Checked = True Then
                                Thread.Sleep(100)
                            End If
                        Next
                    ElseIf akt Mod 3 = 0 Then
                        For a = Me.Location.X To 1900 Step +10
                            Me.Location = New Point(Me.Location.X + 10, Me.Location.Y)
                            Me.Refresh()
                            If CB_ZEIT.Checked = True Then
                                Thread.Sleep(100)
                            End If
                        Next
                    ElseIf akt Mod 5 = 0 Then
                        ' Upward moves are 5 pixels per pass; from Y = 300 the form ends at Y =
                        ' -5.
                        For a = Me.Location.Y To 0 Step -5
                            Me.Location = New Point(Me.Location.X, Me.Location.Y - 5)
                            Me.Refresh()
                            If CB_ZEIT.Checked = True Then
                                Thread.Sleep(100)
                            End If
                        Next
                    ElseIf akt Mod 7 = 0 Then
                        For a = Me.Location.X To 0 Step -10
                            Me.Location = New Point(Me.Location.X - 10, Me.Location.Y)
                            Me.Refresh()
                            If CB_ZEIT.Checked = True Then
                                Thread.Sleep(100)
                            End If
                        Next
                    ElseIf akt Mod 9 = 0 Then
                        For a = Me.Location.X To 1900 Step +10
                            Me.Location = New Point(Me.Location.X + 10, Me.Location.Y)
                            Me.Refresh()
                            If CB_ZEIT.Checked = True Then
                                Thread.Sleep(100)
                            End If
                        Next
                    Else
                        For a = Me.Location.Y To 1000 Step +5
                            Me.Location = New Point(Me.Location.X, Me.Location.Y + 5)
                            Me.Refresh()
                            If CB_ZEIT.Checked = True Then
                                Thread.Sleep(100)
                            End If
                        Next
                    End If

                    If CB_TON.Checked = True Then
                        KASOUT.SOUND("Blop", 500)
                    End If

                End If

                ' Hiding keeps the form instance, so a later AKTION call can show it again with
                ' its settings and akt intact.
                Me.Hide()

                ' Returning here skips the positioning and bar reset below, which only a start
                ' call should do.
                Exit Sub
            ElseIf _art = "STEP" Then
                ' CB_ZEIT adds a one-second pause before every step.
                If CB_ZEIT.Checked = True Then
                    Thread.Sleep(1000)
                End If
                UPB.PerformStep()
                Exit Sub
            End If

            ' On the first call, Show below raises Load after this check has run with x_pos still
            ' 0, and L_HOLE_VG then places the window. CB_CENTER is checked here as well.
            If x_pos = 0 Or CB_CENTER.Checked = True Then
                Me.StartPosition = CType(FormStartPosition.CenterScreen, FormStartPosition)
                Me.CenterToScreen()
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            Me.Show()

            ' Reset before the new maximum so a bar reused from an earlier run starts empty.
            UPB.Value = 0
            UPB.Show()
            UPB.Width = 200

            ' With Step 1, a _max of 10 is filled by exactly ten STEP calls.
            UPB.Maximum = _max

            ' UPB_WiN selects the themed fill; otherwise the fill colors come from UPB_FARBE_V and
            ' UPB_FARBE_H.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opening grows the form by 200 pixels and places GB_OPT at its top-left corner. Closing saves
    ''' the settings, shrinks the form by the same 200 pixels and hides it.
    ''' </summary>
    Private Sub B_OPT_Click(sender As Object, e As EventArgs) Handles B_OPT.Click

        If GB_OPT.Visible = False Then

            Me.Height = Me.Height + 200

            GB_OPT.Width = 380
            GB_OPT.Height = 200
            GB_OPT.Location = New Point(0, 0)
            GB_OPT.Visible = True
        Else
            L_SETZE_VG()

            Me.Height = Me.Height - 200

            GB_OPT.Visible = False
            Me.Hide()
        End If


    End Sub

    ''' <summary>
    ''' Each option checkbox saves at once, so the choice is kept even if the form is never closed.
    ''' </summary>
    Private Sub CB_ANI_E_Click(sender As Object, e As EventArgs) Handles CB_ANI_E.Click
        L_SETZE_VG()
    End Sub
    Private Sub CB_CENTER_Click(sender As Object, e As EventArgs) Handles CB_CENTER.Click
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Load must run before any save, because L_HOLE_VG sets the connection string and ensures the
    ''' row that L_SETZE_VG reads.
    ''' </summary>
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_HOLE_VG()
    End Sub

    Private Sub PLASCH_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        L_SETZE_VG()
    End Sub

    Private Sub PLASCH_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub L_HOLE_VG()
        Try
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' Only DollarStatus records a failed open; the query below still runs and its failure
            ' reaches the catch further down.
            DollarStatus = -999
        End Try

        Dim dbCmd1 As New OdbcCommand
        dbCmd1.Parameters.Clear()

        Try
            dbCmd1.Connection = cnnPGMKAIBS
            ' The row is keyed by the form's Name and the user, so each user has separate settings
            ' per form.
            dbCmd1.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Dim p11 As OdbcParameter = dbCmd1.Parameters.Add("PROGRAMM", OdbcType.Char)
            p11.Value = Me.Name
            Dim p12 As OdbcParameter = dbCmd1.Parameters.Add("BENUTZER", OdbcType.Char)
            p12.Value = AppVar.BENUTZER

            dbCmd1.CommandType = CommandType.Text

            daKAVOR.SelectCommand = dbCmd1
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives insert, update and delete statements from this SELECT; True
            ' makes their parameters use column names.
            Dim uaKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = uaKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = uaKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = uaKAVOR.GetDeleteCommand(True)

            Dim neu_drvor As String = ""

            ' With no row yet, a default at position 0,0 is inserted at once, so L_SETZE_VG can
            ' always take Rows(0).
            If dtKAVOR.Rows.Count = 0 Then
                Dim rowKAVOR As DataRow = dtKAVOR.NewRow()
                PutItemID(neu_drvor, "X_POS", "0")
                PutItemID(neu_drvor, "Y_POS", "0")
                rowKAVOR.Item("DRVOR") = neu_drvor
                rowKAVOR.Item("PROGRAMM") = Me.Name
                rowKAVOR.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(rowKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                ' If several rows match, only the first is used.
                neu_drvor = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' Only a stored value of T, after trimming, checks the box; anything else leaves it
            ' unchecked.
            If iBSStr(GetItemID(neu_drvor, "CB_ANI_E")).Trim = "T" Then
                CB_ANI_E.Checked = True
            Else
                CB_ANI_E.Checked = False
            End If

            If iBSStr(GetItemID(neu_drvor, "CB_CENTER")).Trim = "T" Then
                CB_CENTER.Checked = True
            Else
                CB_CENTER.Checked = False
            End If

            If iBSStr(GetItemID(neu_drvor, "CB_ZEIT")).Trim = "T" Then
                CB_ZEIT.Checked = True
            Else
                CB_ZEIT.Checked = False
            End If
            If iBSStr(GetItemID(neu_drvor, "CB_TON")).Trim = "T" Then
                CB_TON.Checked = True
            Else
                CB_TON.Checked = False
            End If

            x_pos = iBSInt(GetItemID(neu_drvor, "X_POS"))
            y_pos = iBSInt(GetItemID(neu_drvor, "Y_POS"))

            ' Same rule as in AKTION: an X of 0 or CB_CENTER centers the window, otherwise the
            ' saved bounds are applied.
            If x_pos = 0 Or CB_CENTER.Checked = True Then
                Me.StartPosition = CType(FormStartPosition.CenterScreen, FormStartPosition)
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

        Catch ex As Exception
            Dim myTrace As New StackTrace
            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")
        Finally
            If Not dbCmd1 Is Nothing Then
                dbCmd1.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rereads the settings row and writes back the position and checkbox states. If the table is
    ''' empty, Rows(0) throws and the catch reports it.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim dbCmd1 As New OdbcCommand
        dbCmd1.Parameters.Clear()

        Try

            dbCmd1.Connection = cnnPGMKAIBS
            dbCmd1.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Dim p11 As OdbcParameter = dbCmd1.Parameters.Add("PROGRAMM", OdbcType.Char)
            p11.Value = Me.Name
            Dim p12 As OdbcParameter = dbCmd1.Parameters.Add("BENUTZER", OdbcType.Char)
            p12.Value = AppVar.BENUTZER

            dbCmd1.CommandType = CommandType.Text

            daKAVOR.SelectCommand = dbCmd1
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim uaKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = uaKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = uaKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = uaKAVOR.GetDeleteCommand(True)

            Dim neu_drvor As String = ""
            neu_drvor = dtKAVOR.Rows(0).Item("DRVOR")

            Dim dr As DataRow = dtKAVOR.Rows(0)

            ' Position is saved only when both coordinates are positive, so a window slid off to
            ' (-10, 300) keeps the previously stored position.
            If Me.Location.X > 0 And Me.Location.Y > 0 Then
                PutItemID(neu_drvor, "X_POS", Me.Location.X)
                PutItemID(neu_drvor, "Y_POS", Me.Location.Y)
            End If

            ' Each checkbox is stored as T or F, the values L_HOLE_VG tests for.
            If CB_ANI_E.Checked = True Then
                PutItemID(neu_drvor, "CB_ANI_E", "T")
            Else
                PutItemID(neu_drvor, "CB_ANI_E", "F")
            End If
            If CB_CENTER.Checked = True Then
                PutItemID(neu_drvor, "CB_CENTER", "T")
            Else
                PutItemID(neu_drvor, "CB_CENTER", "F")
            End If
            If CB_ZEIT.Checked = True Then
                PutItemID(neu_drvor, "CB_ZEIT", "T")
            Else
                PutItemID(neu_drvor, "CB_ZEIT", "F")
            End If
            If CB_TON.Checked = True Then
                PutItemID(neu_drvor, "CB_TON", "T")
            Else
                PutItemID(neu_drvor, "CB_TON", "F")
            End If


            dr.Item("DRVOR") = neu_drvor
            dr.Item("PROGRAMM") = Me.Name
            dr.Item("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim myTrace As New StackTrace
            Dim myFehler As New Fehlermeldung(myTrace, ex, False, "")
        Finally
            If Not dbCmd1 Is Nothing Then
                dbCmd1.Dispose()
            End If
        End Try
    End Sub
End Class
