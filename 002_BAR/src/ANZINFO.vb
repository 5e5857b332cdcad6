' Shows the text of a program info file in a form and keeps, for each form name and user, the
' window position, size and text font size in one row of the KAVOR table. On load, L_START opens
' two ODBC connections and calls L_HOLE_VG, which reads or creates that row and applies it, then
' loads the file into INFO_ANZ. F8 steps the font through 8, 10 and 12, and the caption of F8
' holds the current step. Closing through F7, Escape or the menu calls L_SETZE_VG to write the
' settings back. L_SETZE_VG queries the row again through the shared adapter and table before it
' updates it.
Imports System.IO
Imports System.Data.Odbc
Imports System.Text.Encoding
Public Class ANZINFO
    Private Me_Text As String = "Programminformation [28.02.2018]"
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    Private cnnPGMDBIBS As New OdbcConnection
    Private cnnPGMKAIBS As New OdbcConnection
    Private transPGM As OdbcTransaction
    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable
    ''' <summary>
    ''' An X_POS of 0 means the form opens centred on screen. tsm_NORM sets both fields to 0.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    ''' <summary>
    ''' Created on the first hover and then shared by F7 and F8.
    ''' </summary>
    Private FTAfHover As Font

    ''' <summary>
    ''' Loads the settings row for this form and user, or inserts default values, and applies
    ''' position, size and font.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim SCMD As New OdbcCommand
        SCMD.Parameters.Clear()
        Try
            With SCMD
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = SCMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder is created after SelectCommand is set, because it builds its
            ' insert, update and delete statements from that query. True names the parameters
            ' after the columns.
            Dim cBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cBuilder.GetDeleteCommand(True)
            Dim Dr As String = ""
            Dim SaveDr As DataRow
            ' Fill returns the number of rows read. A result of 0 means there is no row for this
            ' form and user, so a default row is saved (font 8, position 0,0, size 250x650).
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                SaveDr = dtKAVOR.NewRow
                PutItemID(Dr, "FONT", "8")
                PutItemID(Dr, "X_POS", "0")
                PutItemID(Dr, "Y_POS", "0")
                PutItemID(Dr, "ME_X", "250")
                PutItemID(Dr, "ME_Y", "650")
                ' Every setting is kept in the single DRVOR string as keyed entries written by
                ' PutItemID and read back by GetItemID.
                SaveDr("DRVOR") = Dr
                SaveDr("PROGRAMM") = Me.Name
                SaveDr("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(SaveDr)
                daKAVOR.Update(dtKAVOR)
            Else
                Dr = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' These defaults replace stored values that fail to convert or are too small. For
            ' example, a stored ME_X of 120 is below 150 and becomes 250.
            Dim ME_X As Integer = 250
            Dim ME_Y As Integer = 650
            Try
                ME_X = iBSInt(GetItemID(Dr, "ME_X"))
                ME_Y = iBSInt(GetItemID(Dr, "ME_Y"))
                If ME_X < 150 Then ME_X = 250
                If ME_Y < 200 Then ME_Y = 650
            Catch ex As Exception
                ME_X = 250
                ME_Y = 650
            End Try

            X_POS = iBSInt(GetItemID(Dr, "X_POS"))
            Y_POS = iBSInt(GetItemID(Dr, "Y_POS"))
            ' With X_POS 0 the stored Y_POS and size are not applied, and the form opens centred.
            If X_POS = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
            End If
            Dim allScreens As Screen() = Screen.AllScreens()
            Dim Bildoffen As Boolean = False
            Dim STest As String = ""
            ' Each screen's bounds are compared with the stored position. When no screen contains
            ' that position, the window is reset to defaults.
            For Each singleScreen As Screen In allScreens
                STest = STest + singleScreen.DeviceName
                Dim DW As Integer = singleScreen.Bounds.Width
                Dim DH As Integer = singleScreen.Bounds.Height
                If singleScreen.Bounds.Contains(X_POS, Y_POS) Then
                    Bildoffen = True
                    Exit For
                End If
            Next

            ' If no screen contains the stored corner, for example because a monitor was removed,
            ' the form resets to 0,0 with size 338x811.
            If Bildoffen = False Then tsm_NORM.PerformClick()

            ' The caption names the next font size, not the current one. A stored "10" gives font
            ' 10 and the caption "F8: Font 12". Any other value, including a missing one, gives
            ' font 8.
            If iBSStr(GetItemID(Dr, "FONT")).Trim = "10" Then
                F8.Text = "F8: Font 12"
                INFO_ANZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            ElseIf iBSStr(GetItemID(Dr, "FONT")).Trim = "12" Then
                F8.Text = "F8: Font 8"
                INFO_ANZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            Else
                F8.Text = "F8: Font 10"
                INFO_ANZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            End If
        Catch ex As Exception
            ' On any error the form keeps the fonts and position it had before the call. The
            ' command is still disposed in Finally.
            Exit Sub
        Finally
            If SCMD IsNot Nothing Then
                SCMD.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current position, size and font step back into the first KAVOR row for this form
    ''' and user.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim SCMD As New OdbcCommand
        SCMD.Parameters.Clear()
        Try
            With SCMD
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = SCMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cBuilder.GetDeleteCommand(True)
            Dim Dr As String = ""

            ' This expects the row created by L_HOLE_VG. If the row is missing, the exception goes
            ' to the Catch, which shows a message.
            Dr = dtKAVOR.Rows(0).Item("DRVOR")

            Dim DR_Row As DataRow = dtKAVOR.Rows(0)
            ' Location does not give the normal place of a minimized form, so RestoreBounds
            ' supplies the coordinates in that case.
            PutItemID(Dr, "X_POS", CStr(If(WindowState = FormWindowState.Minimized, RestoreBounds.X, Location.X)))
            PutItemID(Dr, "Y_POS", CStr(If(WindowState = FormWindowState.Minimized, RestoreBounds.Y, Location.Y)))
            PutItemID(Dr, "ME_X", CStr(Width))
            PutItemID(Dr, "ME_Y", CStr(Height))
            ' The caption is mapped back to the current size. "F8: Font 10" means font 8 is shown,
            ' "F8: Font 12" means font 10, and anything else means 12.
            If F8.Text = "F8: Font 10" Then
                PutItemID(Dr, "FONT", "8")
            ElseIf F8.Text = "F8: Font 12" Then
                PutItemID(Dr, "FONT", "10")
            Else
                PutItemID(Dr, "FONT", "12")
            End If
            DR_Row("DRVOR") = Dr
            DR_Row("PROGRAMM") = Me.Name
            DR_Row("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' The message is built as keyed entries in ASKText, and DollarStatus is set to 0
            ' before ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorlagen")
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
            Call ASK()
            Exit Sub
        Finally
            If SCMD IsNot Nothing Then
                SCMD.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. START_INI and L_SCHRIST run before the connections open, and the settings
    ''' are loaded before the info file is read.
    ''' </summary>
    Public Sub L_START()
        Call START_INI()
        Call L_SCHRIST()

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed open only sets DollarStatus to -999. L_HOLE_VG then fails in its own Catch,
            ' and the form keeps its designer layout.
            DollarStatus = -999
        End Try
        Call L_HOLE_VG()
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        Try
            ' The file is read as Windows code page 1252 text.
            INFO_ANZ.Value = File.ReadAllText(PROGRAMM_INFO, Unicode.GetEncoding(1252))
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Kann die INFO Datei: '" & PROGRAMM_INFO & "' nicht lesen!")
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
            Call ASK()
            ' Closing here raises FormClosed, which still saves the settings.
            Me.Close()
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' SCHRIST applies an 8-point bold or regular font to the form's direct controls only. Any
    ''' other value leaves the designer fonts in place.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next ctrl
        ElseIf SCHRIST = "Regular" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next ctrl
        End If
    End Sub

    Private Sub ANZINFO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call L_START()
    End Sub
    ''' <summary>
    ''' F7 and Escape both go through the F7 click, which saves and closes. F8 advances the font.
    ''' All other keys get the default handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Control
            Case Keys.F7, Keys.Escape
                F7.Focus()
                F7.PerformClick()
                Return True
            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
                Return True
            Case Keys.End
            Case Else
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' F7 flashes its F7Farbe colour for 100 ms, then the settings are saved and the form and both
    ''' connections are released. Closing through F7 therefore runs L_SETZE_VG twice, and the second
    ''' run queries the row again first.
    ''' </summary>
    Private Sub KABPF220_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Call L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    ''' <summary>
    ''' Each click applies the size named in the caption and then shows the next one, so the cycle
    ''' goes 8 → 10 → 12 → 8. L_SETZE_VG reads this caption to find the size to store.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        If F8.Text = "F8: Font 10" Then
            INFO_ANZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            F8.Text = "F8: Font 12"
        ElseIf F8.Text = "F8: Font 12" Then
            INFO_ANZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            F8.Text = "F8: Font 8"
        Else
            INFO_ANZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            F8.Text = "F8: Font 10"
        End If
    End Sub

    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        Call L_SETZE_VG()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The hover style uses the FTAbs colour and the bold font, and moves the focus to the button.
    ''' MouseLeave restores FTAbi and FTAf0.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = FTAfHover
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Font = FTAfHover
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    ''' <summary>
    ''' The toolbar button shares the reset logic of the menu item.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' WindowState is set to Normal first, so the new bounds take effect even if the form was
    ''' minimized or maximized.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        X_POS = 0
        Y_POS = 0
        Me.Width = 338
        Me.Height = 811
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
    End Sub

    ''' <summary>
    ''' The menu exit goes through the F7 path, so the settings are saved before closing.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        F7.PerformClick()
    End Sub
End Class
