' Shows a dialog for picking a "from" and "to" date and hands the choice back through the shared
' DatumVon, DatumBis and DollarStatus values. F8 confirms, and F7, Escape or the end menu cancels.
' On load, L_START applies the font, tooltip and status bar settings. It then restores the window
' position and size from a KAVOR row kept per form name and user, creating that row if it is
' missing. Both pickers are preset from the current date. L_SETZE_VG writes the current location
' and size back into the same row, which it expects L_HOLE_VG to have created.
Imports System.Data.Odbc
Imports GL

Partial Public Class ASKDAT
    ''' <summary>
    ''' Caption assigned to the form in L_START.
    ''' </summary>
    Dim Me_Text As String = "Datum Von/Bis [16.04.2018]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Connection used for every KAVOR read and write in this form.
    ''' </summary>
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Adapter and table hold the KAVOR row for this form and user; L_HOLE_VG and L_SETZE_VG both
    ''' refill them before use.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    ''' <summary>
    ''' Saved window position; an x of 0 means the form is centred by L_HOLE_VG, and tsm_NORM resets
    ''' both to 0.
    ''' </summary>
    Dim x_pos As Int32 = 0
    Dim y_pos As Int32 = 0
    ''' <summary>
    ''' True while L_START runs; cleared at its end and again by the first Paint.
    ''' </summary>
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' Created on first use by L_HOVERFONT and then shared by both buttons.
    ''' </summary>
    Dim FntHover As Font = Nothing

    ''' <summary>
    ''' Each Enter/Leave pair swaps the field between active and display colours and sets or clears
    ''' the status hint.
    ''' </summary>
    Private Sub DATUM_VON_Enter(sender As Object, e As EventArgs) Handles DATUM_VON.Enter
        DATUM_VON.ForeColor = FARBE_AKT_V : DATUM_VON.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Geben Sie das gewünschte 'Datum Von' ein.")
    End Sub
    ''' <summary>
    ''' Down and Enter move on to DATUM_BIS and Up keeps focus here; the other listed keys are
    ''' matched but do nothing, so their default picker behaviour stays.
    ''' </summary>
    Private Sub DATUM_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles DATUM_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                DATUM_VON.Focus()
            Case Keys.Down
                DATUM_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                DATUM_BIS.Focus()
            Case 127
        End Select
    End Sub
    Private Sub DATUM_VON_Leave(sender As Object, e As EventArgs) Handles DATUM_VON.Leave
        DATUM_VON.ForeColor = FARBE_ANZ_V : DATUM_VON.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
    Private Sub DATUM_BIS_Enter(sender As Object, e As EventArgs) Handles DATUM_BIS.Enter
        DATUM_BIS.ForeColor = FARBE_AKT_V : DATUM_BIS.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Geben Sie das gewünschte 'Datum Bis' ein.")
    End Sub
    ''' <summary>
    ''' Up returns to DATUM_VON; Down and Enter move to the F8 button.
    ''' </summary>
    Private Sub DATUM_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles DATUM_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                DATUM_VON.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                F8.Focus()
            Case 127
        End Select
    End Sub
    Private Sub DATUM_BIS_Leave(sender As Object, e As EventArgs) Handles DATUM_BIS.Leave
        DATUM_BIS.ForeColor = FARBE_ANZ_V : DATUM_BIS.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
    Sub L_START()

        KASOUT.START_INI()
        L_SCHRIST()
        PALAB(Me)
        StartMerker = True

        '... Tooltip ...
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        Me.Text = Me_Text
        Me.AutoScroll = True

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' Window geometry is restored before focus is set, so a reset through tsm_NORM happens
        ' before the form is shown.
        L_HOLE_VG()

        DATUM_VON.ForeColor = FARBE_ANZ_V : DATUM_VON.BackColor = FARBE_ANZ_H
        DATUM_BIS.ForeColor = FARBE_ANZ_V : DATUM_BIS.BackColor = FARBE_ANZ_H

        ' Both pickers are preset from the current date through GL.MonatErsterTag and
        ' GL.MonatLetzterTag, each converted by GL.iBSDate.
        DATUM_VON.Value = GL.iBSDate(GL.MonatErsterTag(Now)) : DATUM_BIS.Value = GL.iBSDate(GL.MonatLetzterTag(Now))

        DATUM_VON.Focus()
        StartMerker = False
    End Sub
    ''' <summary>
    ''' Loads the KAVOR row for this form and user. If none exists, it first inserts a default one,
    ''' then applies the stored size and position.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Dim p1 As Odbc.OdbcParameter = cmd.Parameters.Add("PROGRAMM", OdbcType.Char) : p1.Value = Me.Name
            Dim p2 As Odbc.OdbcParameter = cmd.Parameters.Add("BENUTZER", OdbcType.Char) : p2.Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            Dim n_cnt As Int32 = daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete statements from the select, so
            ' KAVOR must return a key column for Update to work.
            Dim xCmd As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = xCmd.GetInsertCommand(True)
            daKAVOR.UpdateCommand = xCmd.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = xCmd.GetDeleteCommand(True)

            Dim DRVOR As String = "" ' Vorlage
            ' With no stored row, a default entry is saved at once: font 8, position 0/0, size
            ' 480x280. This lets L_SETZE_VG later rely on Rows(0).
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                Dim DR As DataRow
                DR = dtKAVOR.NewRow

                PutItemID(DRVOR, "FONT", "8") : PutItemID(DRVOR, "X_POS", "0") : PutItemID(DRVOR, "Y_POS", "0") : PutItemID(DRVOR, "ME_X", "480") : PutItemID(DRVOR, "ME_Y", "280")
                DR("DRVOR") = DRVOR
                DR("PROGRAMM") = Me.Name
                DR("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(DR)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' Sizes too small to use fall back to defaults. For example, a stored ME_X of 100
            ' becomes 480, while ME_Y 250 is kept; any read error resets both.
            Dim ME_X As Int32 = 480
            Dim ME_Y As Int32 = 280
            Try
                ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                If ME_X < 150 Then ME_X = 480
                If ME_Y < 200 Then ME_Y = 280
            Catch ex As Exception
                ME_X = 480
                ME_Y = 280
            End Try
            x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))
            ' Only x decides centring, so a stored position of 0/300 still centres the form and
            ' ignores y.
            If x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, ME_X, ME_Y)
            End If

            Dim amgScreens As Screen() = Screen.AllScreens
            Dim blnPos As Boolean = False

            Dim sDA As String = ""
            ' Screens are compared by their right and bottom desktop edges. A stored position beyond
            ' those edges of every screen resets the window through tsm_NORM.
            For Each X As Screen In amgScreens
                sDA = sDA & X.DeviceName
                Dim WidthW As Int32 = X.Bounds.Right
                Dim HeightW As Int32 = X.Bounds.Bottom
                ' Example: with one screen spanning 1920x1080 at the origin, a stored x of 2500
                ' fits no screen, so the window is reset to 0/0 at 480x250.
                If x_pos <= WidthW AndAlso y_pos <= HeightW Then blnPos = True : Exit For
            Next
            If blnPos = False Then tsm_NORM.PerformClick()

        Catch ex As Exception
            ' Any failure simply leaves the form with whatever geometry was set so far, without a
            ' message.
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
        End Try


    End Sub
    ''' <summary>
    ''' Rereads the row and stores the current location and size in it. If the table comes back
    ''' empty, Rows(0) throws and the catch shows an error dialog.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Dim p1 As Odbc.OdbcParameter = cmd.Parameters.Add("PROGRAMM", OdbcType.Char) : p1.Value = Me.Name
            Dim p2 As Odbc.OdbcParameter = cmd.Parameters.Add("BENUTZER", OdbcType.Char) : p2.Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            Dim n_cnt As Int32 = daKAVOR.Fill(dtKAVOR)
            Dim xCmd As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = xCmd.GetInsertCommand(True)
            daKAVOR.UpdateCommand = xCmd.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = xCmd.GetDeleteCommand(True)

            Dim DRVOR As String = "" ' Vorlage
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            Dim DR As DataRow = dtKAVOR.Rows(0)
            PutItemID(DRVOR, "X_POS", CStr(Me.Location.X)) : PutItemID(DRVOR, "Y_POS", CStr(Me.Location.Y)) : PutItemID(DRVOR, "ME_X", CStr(Me.Width)) : PutItemID(DRVOR, "ME_Y", CStr(Me.Height))
            DR("DRVOR") = DRVOR
            DR("PROGRAMM") = Me.Name
            DR("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Builds the ASK message with only T0 and the B0 "OK" button filled in; the other text
            ' and button slots are cleared.
            ASKText = "" : PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorlagen") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") _
                : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") _
                : PutItemID(ASKText, "BI", "F")
            DollarStatus = 0 : ASK()
        Finally
            If Not cmd Is Nothing Then cmd.Dispose() : cmd = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Uses a fixed 8-point font in bold or regular on the form's direct child controls only. Any
    ''' other SCHRIST value leaves fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        ' .. Schriftart und Schriftgröße in alle Maskenelemente übertragen ..
        If SCHRIST = "Bold" Then
            For Each Control As Control In Controls
                Control.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each Control As Control In Controls
                Control.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub

    Private Sub ASKDAT_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        L_START()

    End Sub
    ''' <summary>
    ''' If DatumVon still formats as the default date value, the close counts as a cancel however it
    ''' happened, for example via the title bar.
    ''' </summary>
    Private Sub ASKDAT_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Dim x As String = DatumVon.ToString
        If x.IndexOf("01.01.0001") >= 0 Then DollarStatus = -1
    End Sub
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    ''' <summary>
    ''' Does nothing beyond clearing StartMerker on the first paint.
    ''' </summary>
    Private Sub ASKDAT_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If StartMerker = False Then Exit Sub
        StartMerker = False
    End Sub
    ''' <summary>
    ''' F7 and Escape both route to the cancel button and F8 to confirm. Focusing first lets the
    ''' date field's Leave handler run, and returning True stops default handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        If keyData = (Keys.Control) Then

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus() : F7.PerformClick() : Return True
        ElseIf keyData = (Keys.F8) Then
            F8.Focus() : F8.PerformClick() : Return True

        ElseIf keyData = Keys.End Then
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        ' Is this the Return key?... 
        If keyData = Keys.Enter Then
            ' Yes... and does it have the KeyDown event value?... 
            If CInt(msg.LParam) = 20080415 Then
                ' The queued Tab moves focus to the next control in tab order.
                SendKeys.Send("{TAB}")
                ' Yes... indicate we've processed the keystroke. 
                ' (This prevents the ‘DING' sound that would normally play.)
                Return True
            End If
        End If
        ' If we didn't process the keystroke just now, call 
        ' the base version to handle processing as normal. 
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
    ''' <summary>
    ''' Cancels without copying the pickers, so DatumVon and DatumBis keep whatever values they held
    ''' before.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        ' Briefly flashes the button: change colour, repaint, block for 100 ms, restore, repaint.
        F7.BackColor = F7Farbe : Refresh() : System.Threading.Thread.Sleep(100) : F7.BackColor = F7_FARBE_H : Refresh()

        DollarStatus = -1

        Me.Close()
    End Sub
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe : Refresh() : System.Threading.Thread.Sleep(100) : F8.BackColor = F8_FARBE_H : Refresh()

        ' The picker values are copied before closing so the caller can read them together with
        ' DollarStatus 0.
        DatumVon = DATUM_VON.Value
        DatumBis = DATUM_BIS.Value


        DollarStatus = 0
        Me.Close()
    End Sub
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        ' Hovering also takes focus, so Enter then acts on the hovered button.
        F7.ForeColor = FTAbs : F7.Font = L_HOVERFONT() : F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi : F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs : F8.Font = L_HOVERFONT() : F8.Focus()
    End Sub
    Private Function L_HOVERFONT() As Font
        If FntHover Is Nothing Then FntHover = New Font(FTAfx, 8, FontStyle.Bold)
        Return FntHover
    End Function
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi : F8.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Toolbar button reuses the menu item's reset logic.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' Height 250 is below the 280 default but above the 200 minimum, so a saved reset size
        ' passes the check in L_HOLE_VG.
        x_pos = 0 : y_pos = 0 : Me.Width = 480 : Me.Height = 250 : Me.WindowState = FormWindowState.Normal : Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
    End Sub
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        ' Ending from the menu behaves exactly like F7: DollarStatus -1 and close.
        F7.PerformClick()
    End Sub
End Class
