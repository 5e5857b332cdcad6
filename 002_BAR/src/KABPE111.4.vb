' A settings form edits sixteen values (PA01 to PA14_BAR) and keeps them, together with its own
' position, size and splitter width, as one packed string in the DRVOR column of a single KAVOR
' row selected by a fixed program and user value. L_HOLE_VG reads that row, creating a default row
' first if none exists, and pushes the values into the form. L_SETZE_VG re-reads the row,
' overwrites the keys from the current controls and writes it back. F7, F8 and Escape all save
' this way and then close the form. While PA01 has focus, its value is looked up in the NUMMER
' column of the PAANZ grid, and the matching row is activated.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports GL

Partial Public Class KABPE111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Me_Text As String = "Positionsartenersetzungsliste [04.04.2020]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ''' <summary>
    ''' Not referenced by any code in this file; KAVOR reads and writes go through cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection       ' Connection mit den DB IBS von einigen Prgs 

    Dim cnnPGMKAIBS As New OdbcConnection      ' Connection KontierungsAssistent 

    ''' <summary>
    ''' The adapter and table are shared by L_HOLE_VG and L_SETZE_VG; each of them re-fills the
    ''' table and rebuilds the adapter's insert, update and delete commands before saving.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable


    ''' <summary>
    ''' False only while L_HOLE_VG raises tsm_NORM's click itself; it is True at all other times.
    ''' </summary>
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' Lets the Paint handler set the first focus once and ignore every later repaint.
    ''' </summary>
    Dim ErstPaint As Boolean = True
    ''' <summary>
    ''' Name of the input field that last gained focus, set in the Enter handlers.
    ''' </summary>
    Dim AKT_FELD As String = ""

    ''' <summary>
    ''' Saved desktop position from X_POS/Y_POS; an X of 0 means no position has been saved yet.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Loads the stored settings into the form: title, status colours, PAANZ grid setup, then the
    ''' KAVOR row, the window bounds, the field values and the splitter.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim cmdoDB As OdbcCommand

        Me.Text = Me_Text


        Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H


        PAANZ.iBSFirma = AppVar.FIRMA
        PAANZ.iBSProgramm = Me.Name
        PAANZ.iBSBenutzer = AppVar.BENUTZER
        PAANZ.iBSLayoutName = "STANDARD"
        PAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' A single parameterised command serves as the adapter's SelectCommand; the Finally block
        ' disposes of it on every path.
        cmdoDB = New OdbcCommand()
        cmdoDB.Parameters.Clear()
        Try
            cmdoDB.Connection = cnnPGMKAIBS
            cmdoDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdoDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABDT111"
            cmdoDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = "PAEL"
            cmdoDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdoDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete from the SELECT, so the KAVOR
            ' columns it needs must be present in that result.
            Dim da As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = da.GetInsertCommand(True)
            daKAVOR.UpdateCommand = da.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = da.GetDeleteCommand(True)

            Dim drVOR As String = ""

            ' On first use there is no row, so a default string with empty PA01..PA10, splitter
            ' 335 and position 0/0 is built and saved right away, giving L_SETZE_VG a row 0 to
            ' update later.
            If dtKAVOR.Rows.Count = 0 Then
                Dim reVOR As DataRow = dtKAVOR.NewRow
                PutItemID(drVOR, "PA01", "")
                PutItemID(drVOR, "PA02", "")
                PutItemID(drVOR, "PA03", "")
                PutItemID(drVOR, "PA04", "")
                PutItemID(drVOR, "PA05", "")
                PutItemID(drVOR, "PA06", "")
                PutItemID(drVOR, "PA07", "")
                PutItemID(drVOR, "PA08", "")
                PutItemID(drVOR, "PA09", "")
                PutItemID(drVOR, "PA10", "")
                PutItemID(drVOR, "SPLITTER_VER", "335")
                PutItemID(drVOR, "X_POS", "0")
                PutItemID(drVOR, "Y_POS", "0")
                reVOR.Item("DRVOR") = drVOR
                reVOR.Item("PROGRAMM") = "KABDT111"
                reVOR.Item("BENUTZER") = "PAEL"
                dtKAVOR.Rows.Add(reVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                drVOR = GL.iBSStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If


            ' Window width and height default to 923 x 534; a stored value below 200 or one that
            ' fails to convert falls back to the default, so a saved ME_X of 150 gives a width of
            ' 923.
            Dim me_x_pos As Integer
            Dim me_y_pos As Integer
            me_x_pos = 923
            me_y_pos = 534
            Try
                me_x_pos = GL.iBSInt(GetItemID(drVOR, "ME_X"))
                me_y_pos = GL.iBSInt(GetItemID(drVOR, "ME_Y"))
                If me_x_pos < 200 Then
                    me_x_pos = 923
                End If
                If me_y_pos < 200 Then
                    me_y_pos = 534
                End If
            Catch ex As Exception
                me_x_pos = 923
                me_y_pos = 534
            End Try


            Me.x_pos = GL.iBSInt(GetItemID(drVOR, "X_POS"))
            Me.y_pos = GL.iBSInt(GetItemID(drVOR, "Y_POS"))
            Me.x_pos = GL.iBSInt(GetItemID(drVOR, "X_POS"))
            Me.y_pos = GL.iBSInt(GetItemID(drVOR, "Y_POS"))
            ' X_POS 0, as written by the default row, centres the form; otherwise the saved
            ' position is used with the width and height worked out above.
            If Me.x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(Me.x_pos, Me.y_pos, me_x_pos, me_y_pos)
            End If
            ' Prüfen ob X_POS , Y_POS für aktuellen Bildschirm zu groß ist 
            Dim dblDisplays() As Screen = Screen.AllScreens
            Dim RechtGültig As Boolean = False
            Dim RechtMax As Integer
            Dim UntenMax As Integer
            Dim T As String = ""
            Dim d As Screen
            ' The saved position is compared with each screen's right and bottom edge. It is valid
            ' as soon as one screen reaches it.
            For Each d In dblDisplays
                T = T & d.DeviceName
                RechtMax = d.Bounds.Right
                UntenMax = d.Bounds.Bottom
                ' Only the right and bottom edges are checked; for example, X_POS 2500 on one
                ' screen whose right edge is 1920 matches no screen, so tsm_NORM is clicked.
                If Me.x_pos <= RechtMax And Me.y_pos <= UntenMax Then
                    RechtGültig = True
                    Exit For
                End If
            Next d
            If Not RechtGültig Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' Every field gets the display colours here; the Enter handlers switch to the active
            ' colours and the Leave handlers switch back.
            PA01.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA01.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA01.Value = GL.iBSStr(GetItemID(drVOR, "PA01"))

            PA02.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA02.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA02.Value = GL.iBSStr(GetItemID(drVOR, "PA02"))

            PA03.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA03.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA03.Value = GL.iBSStr(GetItemID(drVOR, "PA03"))

            PA04.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA04.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA04.Value = GL.iBSStr(GetItemID(drVOR, "PA04"))

            PA05.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA05.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA05.Value = GL.iBSStr(GetItemID(drVOR, "PA05"))

            PA06.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA06.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA06.Value = GL.iBSStr(GetItemID(drVOR, "PA06"))

            PA07.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA07.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA07.Value = GL.iBSStr(GetItemID(drVOR, "PA07"))

            PA08.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA08.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA08.Value = GL.iBSStr(GetItemID(drVOR, "PA08"))

            PA09.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA09.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA09.Value = GL.iBSStr(GetItemID(drVOR, "PA09"))

            PA10.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA10.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA10.Value = GL.iBSStr(GetItemID(drVOR, "PA10"))

            PA11.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA11.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA11.Value = GL.iBSStr(GetItemID(drVOR, "PA11"))

            PA12.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA12.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA12.Value = GL.iBSStr(GetItemID(drVOR, "PA12"))

            PA13_XML.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA13_XML.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA13_XML.Value = GL.iBSStr(GetItemID(drVOR, "PA13_XML"))

            PA13_BAR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA13_BAR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA13_BAR.Value = GL.iBSStr(GetItemID(drVOR, "PA13_BAR"))

            PA14_XML.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA14_XML.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA14_XML.Value = GL.iBSStr(GetItemID(drVOR, "PA14_XML"))

            PA14_BAR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            PA14_BAR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            PA14_BAR.Value = GL.iBSStr(GetItemID(drVOR, "PA14_BAR"))


            ' A stored splitter width of 0 or a missing key gives 335; if setting it throws, the
            ' method returns early, so the border style and the F7/F8 colours below are not
            ' applied.
            Dim splitterWert As Integer = 0
            Try
                splitterWert = GL.iBSInt(GetItemID(drVOR, "SPLITTER_VER"))
                If splitterWert = 0 Then
                    splitterWert = 335
                End If
                Me.SPLITTER_VER.SplitterDistance = splitterWert

            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 335
                Return
            End Try

            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
        Catch ex As Exception
            Dim s As New StackTrace
            Dim fehler As New Fehlermeldung(s, ex, False, "")
            Return

        Finally
            If cmdoDB IsNot Nothing Then
                cmdoDB.Dispose()
            End If
        End Try


        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H
        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H


    End Sub

    ''' <summary>
    ''' Saves the form state back into the KAVOR row. Row 0 must already exist, as created by
    ''' L_HOLE_VG; with no row, Rows(0) throws and the error is reported instead.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdoDB As OdbcCommand
        cmdoDB = New OdbcCommand()
        cmdoDB.Parameters.Clear()
        Try
            cmdoDB.Connection = cnnPGMKAIBS
            cmdoDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdoDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABDT111"
            cmdoDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = "PAEL"
            cmdoDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdoDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim da As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = da.GetInsertCommand(True)
            daKAVOR.UpdateCommand = da.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = da.GetDeleteCommand(True)

            Dim drVOR As String = ""
            ' Starts from the stored string instead of an empty one, so keys that are not written
            ' below keep their stored values.
            drVOR = GL.iBSStr(dtKAVOR.Rows(0).Item("DRVOR"))

            Dim reVOR As DataRow = dtKAVOR.Rows(0)

            PutItemID(drVOR, "PA01", PA01.Value)
            PutItemID(drVOR, "PA02", PA02.Value)
            PutItemID(drVOR, "PA03", PA03.Value)
            PutItemID(drVOR, "PA04", PA04.Value)
            PutItemID(drVOR, "PA05", PA05.Value)
            PutItemID(drVOR, "PA06", PA06.Value)
            PutItemID(drVOR, "PA07", PA07.Value)
            PutItemID(drVOR, "PA08", PA08.Value)
            PutItemID(drVOR, "PA09", PA09.Value)
            PutItemID(drVOR, "PA10", PA10.Value)
            PutItemID(drVOR, "PA11", PA11.Value)
            PutItemID(drVOR, "PA12", PA12.Value)
            PutItemID(drVOR, "PA13_XML", PA13_XML.Value)
            PutItemID(drVOR, "PA13_BAR", PA13_BAR.Value)
            PutItemID(drVOR, "PA14_XML", PA14_XML.Value)
            PutItemID(drVOR, "PA14_BAR", PA14_BAR.Value)

            PutItemID(drVOR, "X_POS", Me.Location.X)
            PutItemID(drVOR, "Y_POS", Me.Location.Y)


            ' Width and height are stored as ME_X/ME_Y and are read back by L_HOLE_VG as the size
            ' passed to SetDesktopBounds.
            PutItemID(drVOR, "ME_X", Me.Width)
            PutItemID(drVOR, "ME_Y", Me.Height)

            ' This local variable hides the SPLITTER_VER control, so the control has to be reached
            ' through Me.
            Dim SPLITTER_VER As Integer = 0
            SPLITTER_VER = Me.SPLITTER_VER.SplitterDistance
            PutItemID(drVOR, "SPLITTER_VER", SPLITTER_VER)

            reVOR.Item("DRVOR") = drVOR
            reVOR.Item("PROGRAMM") = "KABDT111"
            reVOR.Item("BENUTZER") = "PAEL"
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim s As New StackTrace
            Dim fehler As New Fehlermeldung(s, ex, False, "")
        Finally
            If cmdoDB IsNot Nothing Then
                cmdoDB.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Translation runs after L_START, so it covers the controls as set up at start.
    ''' </summary>
    Private Sub KABPE111_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Briefly shows the F7 highlight colour for 100 ms, then restores the normal colour.
    ''' </summary>
    Private Sub KABPE111_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

    End Sub

    ''' <summary>
    ''' Focus is set on the first paint, when the form is visible, and ErstPaint stops later
    ''' repaints from pulling focus back to PA01.
    ''' </summary>
    Private Sub KABPA111_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Not ErstPaint Then
            Return
        End If
        ErstPaint = False
        Me.PA01.Focus()
    End Sub

    ''' <summary>
    ''' F7 and Escape both go to the F7 button, and F8 to the F8 button; each is handled here and
    ''' returns True. The Control and End cases do nothing and fall through to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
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
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' A Return key whose LParam carries this exact marker value is turned into a Tab; every other
    ''' Return is passed on to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Raising the click on mouse down runs the action when the button is pressed instead of when
    ''' it is released.
    ''' </summary>
    Private Sub F7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub

    ''' <summary>
    ''' Flashes the button colour for 100 ms, saves through L_SETZE_VG and closes the form.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H
        L_SETZE_VG()
        Me.Close()
    End Sub

    Private Sub F8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles F8.MouseDown
        F8.PerformClick()
    End Sub

    ''' <summary>
    ''' Same sequence as F7_Click with the F8 colours; this path also saves before closing.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = BAR_Global.F8_FARBE_H
        L_SETZE_VG()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Marks PA01 as the active field, highlights it and activates the PAANZ row whose NUMMER text
    ''' equals PA01's text; for example, 12 activates the row with NUMMER 12.
    ''' </summary>
    Private Sub PA01_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA01.Enter
        AKT_FELD = "PA01"
        PA01.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        PA01.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("")
        Try
            ' If comparing the value with Nothing throws, the field is reset to 0 and the lookup
            ' is skipped.
            If PA01.Value = Nothing Then
                Return
            End If
        Catch ex As Exception
            PA01.Value = 0
            Return
        End Try
        For Each row As UltraGridRow In PAANZ.Rows
            If row.Cells("NUMMER").Value.ToString() = PA01.Value.ToString() Then
                row.Activated = True
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Key codes 38 (Up), 40 (Down) and 13 (Enter) are handled: Up keeps focus on PA01, while Down
    ''' and Enter move it to PA02. The other listed codes do nothing.
    ''' </summary>
    Private Sub PA01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PA01.KeyDown
        Select Case e.KeyValue
            Case 38
                PA01.Focus()
            Case 40
                PA02.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                PA02.Focus()
            Case 9
            Case 35
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours and repeats the grid lookup; a non-empty value with no matching
    ''' NUMMER row is rejected.
    ''' </summary>
    Private Sub PA01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PA01.Leave
        PA01.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        PA01.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Try
            If PA01.Value = Nothing Then
                Return
            End If
        Catch ex As Exception
            PA01.Value = 0
            Return
        End Try
        For Each row As UltraGridRow In PAANZ.Rows
            If row.Cells("NUMMER").Value.ToString() = PA01.Value.ToString() Then
                row.Activated = True
                Return
            End If
        Next
        ' Builds the packed ASKText for BAR_Subs.ASK: text T0 says that the entered position type
        ' does not exist, and button B0 is OK. After the dialog, PA01 is cleared and gets focus
        ' again, so the user cannot leave the field with an unknown value.
        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "F")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()
        PA01.Value = Nothing
        PA01.Focus()
    End Sub
End Class
