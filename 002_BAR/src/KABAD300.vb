' Shows two address blocks, AG and PL, in a dialog. The caller fills the public KABRK300_ fields,
' the Load handler copies them into the editors, and only the F8 path copies edited values back
' before closing. F7, Escape and key 127 close the form and leave the fields as passed in. Window
' position is kept per program and user in one KAVOR row whose DRVOR string holds X_POS and Y_POS
' items: L_HOLE_VG reads or creates that row at start, and L_SETZE_VG writes the current location
' when the form closes through F7 or F8 and from the reset menu. L_START must run first, because
' it opens the connection both KAVOR routines use.
Option Explicit On

Imports GL
Imports Infragistics.Win
Imports System.Threading

''' <summary>
''' Callers exchange data only through the public KABRK300_ fields: set them before the form loads
''' and read them after it closes. After F8 each field holds the CStr of its editor's value; after
''' any other close they keep what the caller set.
''' </summary>
Public Class KABAD300
    ''' <summary>
    ''' Caption text; L_HOLE_VG assigns it to Me.Text before the KAVOR lookup, so the title is set
    ''' even if that lookup fails.
    ''' </summary>
    Private Me_Text As String = "Anschriften AG und Planung [01.02.2024]"
    ''' <summary>
    ''' Supplies both connection strings and BENUTZER, the user half of the KAVOR row key.
    ''' </summary>
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    Private cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' Connection used by both KAVOR queries in L_HOLE_VG and L_SETZE_VG; L_START opens it before
    ''' calling L_HOLE_VG.
    ''' </summary>
    Private cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' Input and output values for the AG block: L_START copies each into the editor with the same
    ''' suffix, and F8_Click writes the editor value back. AG_MAIL has no counterpart in the PL
    ''' block below.
    ''' </summary>
    Public KABRK300_AG_ANREDE As String = ""
    Public KABRK300_AG_NAME1 As String = ""
    Public KABRK300_AG_NAME2 As String = ""
    Public KABRK300_AG_NAME3 As String = ""
    Public KABRK300_AG_NAME4 As String = ""
    Public KABRK300_AG_STR As String = ""
    Public KABRK300_AG_LKZ As String = ""
    Public KABRK300_AG_PLZ As String = ""
    Public KABRK300_AG_ORT As String = ""
    Public KABRK300_AG_MAIL As String = ""
    ''' <summary>
    ''' PL block counterparts: nine fields, matching the nine PL editors that B_12 swaps with the AG
    ''' block.
    ''' </summary>
    Public KABRK300_PL_ANREDE As String = ""
    Public KABRK300_PL_NAME1 As String = ""
    Public KABRK300_PL_NAME2 As String = ""
    Public KABRK300_PL_NAME3 As String = ""
    Public KABRK300_PL_NAME4 As String = ""
    Public KABRK300_PL_STR As String = ""
    Public KABRK300_PL_LKZ As String = ""
    Public KABRK300_PL_PLZ As String = ""
    Public KABRK300_PL_ORT As String = ""
    ''' <summary>
    ''' Window position parsed from DRVOR in L_HOLE_VG and set to 0 by B_NORM_Click and
    ''' tsm_NORM_Click; an x_pos of 0 is what makes the form open centred.
    ''' </summary>
    Private x_pos As Integer = 0
    Private y_pos As Integer = 0
    ''' <summary>
    ''' Adapter and table shared by L_HOLE_VG and L_SETZE_VG. Each routine replaces the select
    ''' command, clears the table and refills it, so rows never carry over between calls.
    ''' </summary>
    Private daKAVOR As New System.Data.Odbc.OdbcDataAdapter
    Private dtKAVOR As New DataTable

    ''' <summary>
    ''' Runs from the Load handler, and the order of steps matters. L_HOLE_VG queries through
    ''' cnnPGMKAIBS, so the connections are opened first. The editor values are filled after the
    ''' colours, so every field starts in display colours with the caller's values. Focus ends on
    ''' AG_NAME1, whose Enter handler then shows its hint text.
    ''' </summary>
    Public Sub L_START()
        KASOUT.START_INI()
        'Schriftart aendern
        L_SCHRIST()
        Call PALAB(Me)
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        ' A failure opening either connection is only recorded as DollarStatus = -999; start-up
        ' continues, and the KAVOR lookup that follows runs with the connection in whatever state
        ' it is in.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try
        'Bildschirmvorgaenge aus Datei KASBV holen - Farben/Caption etc
        L_HOLE_VG()
        'Bildschirmmasken mit Daten füllen
        AG_ANREDE.Appearance.ForeColor = FARBE_ANZ_V
        ' Every editor starts with the display colour pair FARBE_ANZ_V/FARBE_ANZ_H, the same pair
        ' the Leave handlers restore.
        AG_ANREDE.Appearance.BackColor = FARBE_ANZ_H
        ' Values go in as strings, so each editor starts out showing exactly what the caller set;
        ' a KABRK300_ field the caller never set shows the empty string from its initializer.
        AG_ANREDE.Value = KABRK300_AG_ANREDE
        AG_NAME1.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME1.Appearance.BackColor = FARBE_ANZ_H
        AG_NAME1.Value = KABRK300_AG_NAME1
        AG_NAME2.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME2.Appearance.BackColor = FARBE_ANZ_H
        AG_NAME2.Value = KABRK300_AG_NAME2
        AG_NAME3.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME3.Appearance.BackColor = FARBE_ANZ_H
        AG_NAME3.Value = KABRK300_AG_NAME3
        AG_NAME4.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME4.Appearance.BackColor = FARBE_ANZ_H
        AG_NAME4.Value = KABRK300_AG_NAME4
        AG_STR.Appearance.ForeColor = FARBE_ANZ_V
        AG_STR.Appearance.BackColor = FARBE_ANZ_H
        AG_STR.Value = KABRK300_AG_STR
        AG_LKZ.Appearance.ForeColor = FARBE_ANZ_V
        AG_LKZ.Appearance.BackColor = FARBE_ANZ_H
        AG_LKZ.Value = KABRK300_AG_LKZ
        AG_PLZ.Appearance.ForeColor = FARBE_ANZ_V
        AG_PLZ.Appearance.BackColor = FARBE_ANZ_H
        AG_PLZ.Value = KABRK300_AG_PLZ
        AG_ORT.Appearance.ForeColor = FARBE_ANZ_V
        AG_ORT.Appearance.BackColor = FARBE_ANZ_H
        AG_ORT.Value = KABRK300_AG_ORT
        AG_MAIL.Appearance.ForeColor = FARBE_ANZ_V
        AG_MAIL.Appearance.BackColor = FARBE_ANZ_H
        AG_MAIL.Value = KABRK300_AG_MAIL

        PL_ANREDE.Appearance.ForeColor = FARBE_ANZ_V
        PL_ANREDE.Appearance.BackColor = FARBE_ANZ_H
        PL_ANREDE.Value = KABRK300_PL_ANREDE
        PL_NAME1.Appearance.ForeColor = FARBE_ANZ_V
        PL_NAME1.Appearance.BackColor = FARBE_ANZ_H
        PL_NAME1.Value = KABRK300_PL_NAME1
        PL_NAME2.Appearance.ForeColor = FARBE_ANZ_V
        PL_NAME2.Appearance.BackColor = FARBE_ANZ_H
        PL_NAME2.Value = KABRK300_PL_NAME2
        PL_NAME3.Appearance.ForeColor = FARBE_ANZ_V
        PL_NAME3.Appearance.BackColor = FARBE_ANZ_H
        PL_NAME3.Value = KABRK300_PL_NAME3
        PL_NAME4.Appearance.ForeColor = FARBE_ANZ_V
        PL_NAME4.Appearance.BackColor = FARBE_ANZ_H
        PL_NAME4.Value = KABRK300_PL_NAME4
        PL_STR.Appearance.ForeColor = FARBE_ANZ_V
        PL_STR.Appearance.BackColor = FARBE_ANZ_H
        PL_STR.Value = KABRK300_PL_STR
        PL_LKZ.Appearance.ForeColor = FARBE_ANZ_V
        PL_LKZ.Appearance.BackColor = FARBE_ANZ_H
        PL_LKZ.Value = KABRK300_PL_LKZ
        PL_PLZ.Appearance.ForeColor = FARBE_ANZ_V
        PL_PLZ.Appearance.BackColor = FARBE_ANZ_H
        PL_PLZ.Value = KABRK300_PL_PLZ
        PL_ORT.Appearance.ForeColor = FARBE_ANZ_V
        PL_ORT.Appearance.BackColor = FARBE_ANZ_H
        PL_ORT.Value = KABRK300_PL_ORT

        'Focus und aktuelle Zelle setzen
        AG_NAME1.Focus()
    End Sub
    ''' <summary>
    ''' Only the values "Bold" and "Regular" change anything; any other SCHRIST value leaves the
    ''' designer fonts in place. The loop covers only controls placed directly on the form, so
    ''' controls nested inside containers keep their fonts. It runs before PALAB and the colour
    ''' setup in L_START.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each CTL As System.Windows.Forms.Control In Me.Controls
                CTL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each CTL As System.Windows.Forms.Control In Me.Controls
                CTL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Loads this user's saved window position for this form and creates a KAVOR row with X_POS and
    ''' Y_POS of 0 on first use. It then places the form: a point that lies on no screen is reset
    ''' through B_NORM_Click, an x_pos of 0 centres the form, and any other value becomes the
    ''' desktop location. Any exception shows a Fehlermeldung and leaves the sub early, which skips
    ''' the F7/F8 colour setup at its end.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Me.Text = Me_Text
        Call iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        '---------------------------------------------------------------
        '------------------- Verschiedene Einstellungen
        Dim cmdVG As New System.Data.Odbc.OdbcCommand
        cmdVG.Parameters.Clear()
        Try
            cmdVG.Connection = cnnPGMKAIBS
            ' The row key is the form's Name plus AppVar.BENUTZER, so each user has one stored
            ' position per form; L_SETZE_VG repeats the same query.
            cmdVG.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdVG.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdVG.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdVG.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdVG
            ' Clearing first makes Rows(0) the freshly read row rather than one left over from an
            ' earlier fill.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives its insert, update and delete statements from the select
            ' command just assigned, so it must come after SelectCommand is set. Generating the
            ' update and delete commands needs key information in the KAVOR result; without it
            ' they throw, and control lands in the Catch below.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim zeile As String = ""
            ' First use for this program and user: a row is inserted at once with both items at
            ' "0", which reads as the centred position, and it gives L_SETZE_VG the Rows(0) it
            ' reads later.
            If dtKAVOR.Rows.Count = 0 Then
                Dim newRow As DataRow = dtKAVOR.NewRow
                ' DRVOR holds a keyed-item string. X_POS and Y_POS are written into it with
                ' PutItemID here and read back with GetItemID below.
                GL.UFModule.PutItemID(zeile, "X_POS", "0")
                GL.UFModule.PutItemID(zeile, "Y_POS", "0")
                newRow("DRVOR") = zeile
                newRow("PROGRAMM") = Me.Name
                newRow("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(newRow)
                daKAVOR.Update(dtKAVOR)
            Else
                zeile = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' Both items are read from the DRVOR string and converted with iBSInt before the
            ' screen check uses them.
            x_pos = GL.GLModule.iBSInt((GL.UFModule.GetItemID(zeile, "X_POS")))
            y_pos = GL.GLModule.iBSInt((GL.UFModule.GetItemID(zeile, "Y_POS")))

            Dim AllScreens() As System.Windows.Forms.Screen = System.Windows.Forms.Screen.AllScreens
            Dim ok As Boolean = False
            Dim fname As String = ""
            Dim X As Integer
            Dim Y As Integer
            ' The stored point must lie within the bounds of at least one screen, in desktop
            ' coordinates; otherwise the reset is triggered.
            For Each screen As System.Windows.Forms.Screen In AllScreens
                fname &= screen.DeviceName
                X = screen.Bounds.Width
                Y = screen.Bounds.Height
                ' Worked example: with one 1920x1080 screen at the origin, a stored 2500/300 lies
                ' in no screen's Bounds, so ok stays False and the form is reset. A stored 800/300
                ' lies inside, and the loop stops at the first match.
                If screen.Bounds.Contains(x_pos, y_pos) Then
                    ok = True
                    Exit For
                End If
            Next
            ' B_NORM_Click sets x_pos and y_pos to 0 and moves the form to 0/0 at 1000x400, so the
            ' branch below then takes the centring path. The reset is not written back to KAVOR
            ' here.
            If ok = False Then
                Call B_NORM_Click(B_NORM, EventArgs.Empty)
            End If

            ' Only x_pos is tested: a stored X_POS of 0 with Y_POS 250 still centres the form. A
            ' stored 0/0 passes the screen check above whenever some screen contains the origin.
            If x_pos = 0 Then
                '------------ fenstermitte
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                ' Width and Height stay as they are; only the top-left corner comes from the
                ' stored items.
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

        Catch ex As Exception
            ' Errors go to Fehlermeldung with the current stack trace and the exception; Exit Sub
            ' still runs the Finally block that disposes the command.
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            cmdVG.Dispose()
        End Try
        ' Reached only when no exception occurred, because the Catch leaves the sub.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H


    End Sub
    ''' <summary>
    ''' Writes the form's current Location into the X_POS and Y_POS items of the existing KAVOR row
    ''' and saves it. It re-reads the row instead of reusing what L_HOLE_VG loaded, and it expects
    ''' that row to exist: with zero rows, Rows(0) throws, the Catch reports it, and nothing is
    ''' saved. Called from F7_Click, F8_Click and tsm_NORM_Click.
    ''' </summary>
    Private Sub L_SETZE_VG()

        '---------------------------------------------------------------
        '------------------- Verschiedene Einstellungen
        Dim cmdVG As New System.Data.Odbc.OdbcCommand
        cmdVG.Parameters.Clear()
        Try
            cmdVG.Connection = cnnPGMKAIBS
            cmdVG.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdVG.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdVG.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdVG.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdVG
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim zeile As String = ""
            ' The DRVOR string read from the row is the starting point, and both position items
            ' are then written into it.
            zeile = dtKAVOR.Rows(0).Item("DRVOR")
            Dim newRow As DataRow = dtKAVOR.Rows(0)
            ' Location is the form's top-left corner; the next L_HOLE_VG checks this point against
            ' the screens before reusing it.
            GL.UFModule.PutItemID(zeile, "X_POS", Me.Location.X)
            GL.UFModule.PutItemID(zeile, "Y_POS", Me.Location.Y)
            ' PROGRAMM and BENUTZER get back the values the row was selected by. The change to
            ' DRVOR marks the row as modified, so Update runs the builder's update command rather
            ' than an insert.
            newRow("DRVOR") = zeile
            newRow("PROGRAMM") = Me.Name
            newRow("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            cmdVG.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Translation runs after L_START, so it acts on controls that already hold their values,
    ''' colours and fonts.
    ''' </summary>
    Private Sub KABAD300_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()

        'Bildschirm übersetzen
        Call iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Repeats the F7 colour flash after the form has closed and holds the UI thread for 100 ms; it
    ''' saves nothing and copies no values.
    ''' </summary>
    Private Sub KABAD300_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        'Lastschritte durchführen
        F7.BackColor = F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Handled before the focused control sees the key: F7 and Escape click F7, F8 clicks F8, and
    ''' returning True stops further processing. keyData includes modifier bits, so a combination
    ''' such as Shift+F8 matches no case. The Control and End cases are empty and fall through to
    ''' the base call.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Control
            Case Keys.F7, Keys.Escape
                ' Focusing the button first fires Leave on the current editor, so its colours are
                ' reset before the click handler runs.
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
    ''' Return becomes a Tab only when msg.LParam equals exactly 20080415. Every other Return goes
    ''' on to the base class and then reaches the editors' KeyDown handlers as key value 13.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        '---------------------------------------------------------------------
        '--------------------- als windows forms keyDown event aufzufassen
        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then   '--------- es kommt von der Zehnertastatur
                ' SendKeys sends Tab to the active control, so focus follows the form's tab order
                ' instead of the KeyDown chains.
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Every editor has an Enter/Leave pair: Enter switches to the active pair
    ''' FARBE_AKT_V/FARBE_AKT_H, and Leave switches back to the display pair. Both set the status
    ''' text, so a field that shows a hint on Enter clears it on Leave, and Me.Refresh repaints at
    ''' once.
    ''' </summary>
    Private Sub AG_ANREDE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_ANREDE.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        AG_ANREDE.Appearance.ForeColor = FARBE_AKT_V
        AG_ANREDE.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Each editor's KeyDown moves focus by raw KeyValue: 38 goes to the previous field, 40 and 13
    ''' to the next, and 127 clicks F7, which closes without copying values. The cases for 39, 37,
    ''' 34, 36 and 35 are empty and do not set e.Handled, so the editor keeps its own handling of
    ''' those keys.
    ''' </summary>
    Private Sub AG_ANREDE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_ANREDE.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                ' AG_ANREDE is the first AG field, so up keeps focus here.
                AG_ANREDE.Focus()
            Case 40 ' down
                AG_NAME1.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                AG_NAME1.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub AG_ANREDE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_ANREDE.Leave
        AG_ANREDE.Appearance.ForeColor = FARBE_ANZ_V
        AG_ANREDE.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Besides the colours, this field shows an input hint; PL_NAME1 shows the same text.
    ''' </summary>
    Private Sub AG_NAME1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME1.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        AG_NAME1.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME1.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Name oder nur Identnummer eingeben.")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Same key map as AG_ANREDE_KeyDown. The AG chain runs ANREDE, NAME1 to NAME4, STR, LKZ, PLZ,
    ''' ORT, MAIL and ends on F8.
    ''' </summary>
    Private Sub AG_NAME1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME1.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                AG_ANREDE.Focus()
            Case 40 ' down
                AG_NAME2.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                AG_NAME2.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub AG_NAME1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME1.Leave
        AG_NAME1.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME1.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub AG_NAME2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME2.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        AG_NAME2.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME2.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub AG_NAME2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME2.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                AG_NAME1.Focus()
            Case 40 ' down
                AG_NAME3.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                AG_NAME3.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub AG_NAME2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME2.Leave
        AG_NAME2.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME2.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub AG_NAME3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME3.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        AG_NAME3.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME3.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub AG_NAME3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME3.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                AG_NAME2.Focus()
            Case 40 ' down
                AG_NAME4.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                AG_NAME4.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub AG_NAME3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME3.Leave
        AG_NAME3.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME3.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub AG_NAME4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME4.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        AG_NAME4.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME4.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Down and Enter leave the name fields for AG_STR; up returns to AG_NAME3.
    ''' </summary>
    Private Sub AG_NAME4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME4.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                AG_NAME3.Focus()
            Case 40 ' down
                AG_STR.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                AG_STR.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub AG_NAME4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME4.Leave
        AG_NAME4.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME4.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub AG_STR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_STR.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        AG_STR.Appearance.ForeColor = FARBE_AKT_V
        AG_STR.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub AG_STR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_STR.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                AG_NAME4.Focus()
            Case 40 ' down
                AG_LKZ.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                AG_LKZ.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub AG_STR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_STR.Leave
        AG_STR.Appearance.ForeColor = FARBE_ANZ_V
        AG_STR.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub AG_LKZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_LKZ.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        AG_LKZ.Appearance.ForeColor = FARBE_AKT_V
        AG_LKZ.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub AG_LKZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_LKZ.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                AG_STR.Focus()
            Case 40 ' down
                AG_PLZ.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                AG_PLZ.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub AG_LKZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_LKZ.Leave
        AG_LKZ.Appearance.ForeColor = FARBE_ANZ_V
        AG_LKZ.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Unlike most Enter handlers, only the background changes here, so the text keeps FARBE_ANZ_V,
    ''' the foreground set at start and by Leave.
    ''' </summary>
    Private Sub AG_PLZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_PLZ.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        AG_PLZ.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub AG_PLZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_PLZ.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                AG_LKZ.Focus()
            Case 40 ' down
                AG_ORT.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                AG_ORT.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub AG_PLZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_PLZ.Leave
        AG_PLZ.Appearance.ForeColor = FARBE_ANZ_V
        AG_PLZ.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub AG_ORT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_ORT.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        AG_ORT.Appearance.ForeColor = FARBE_AKT_V
        AG_ORT.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub AG_ORT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_ORT.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                AG_PLZ.Focus()
            Case 40 ' down
                AG_MAIL.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                AG_MAIL.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub AG_ORT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_ORT.Leave
        AG_ORT.Appearance.ForeColor = FARBE_ANZ_V
        AG_ORT.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Shows the mail hint while this field has focus; AG_MAIL_Leave clears it again.
    ''' </summary>
    Private Sub AG_MAIL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_MAIL.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        AG_MAIL.Appearance.ForeColor = FARBE_AKT_V
        AG_MAIL.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Mailadresse des AG")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Last AG field: down and Enter go to F8, not into the PL block, because no key handler links
    ''' the two blocks.
    ''' </summary>
    Private Sub AG_MAIL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_MAIL.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                AG_ORT.Focus()
            Case 40 ' down
                F8.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                F8.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub AG_MAIL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_MAIL.Leave
        AG_MAIL.Appearance.ForeColor = FARBE_ANZ_V
        AG_MAIL.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_ANREDE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_ANREDE.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        PL_ANREDE.Appearance.ForeColor = FARBE_AKT_V
        PL_ANREDE.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' First PL field; as in the AG block, up keeps focus here.
    ''' </summary>
    Private Sub PL_ANREDE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PL_ANREDE.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                PL_ANREDE.Focus()
            Case 40 ' down
                PL_NAME1.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                PL_NAME1.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub PL_ANREDE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_ANREDE.Leave
        PL_ANREDE.Appearance.ForeColor = FARBE_ANZ_V
        PL_ANREDE.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Shows the same input hint as AG_NAME1.
    ''' </summary>
    Private Sub PL_NAME1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_NAME1.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        PL_NAME1.Appearance.ForeColor = FARBE_AKT_V
        PL_NAME1.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("Name oder nur Identnummer eingeben.")
        Me.Refresh()
    End Sub
    Private Sub PL_NAME1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PL_NAME1.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                PL_ANREDE.Focus()
            Case 40 ' down
                PL_NAME2.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                PL_NAME2.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub PL_NAME1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_NAME1.Leave
        PL_NAME1.Appearance.ForeColor = FARBE_ANZ_V
        PL_NAME1.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_NAME2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_NAME2.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        PL_NAME2.Appearance.ForeColor = FARBE_AKT_V
        PL_NAME2.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_NAME2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PL_NAME2.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                PL_NAME1.Focus()
            Case 40 ' down
                PL_NAME3.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                PL_NAME3.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub PL_NAME2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_NAME2.Leave
        PL_NAME2.Appearance.ForeColor = FARBE_ANZ_V
        PL_NAME2.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_NAME3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_NAME3.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        PL_NAME3.Appearance.ForeColor = FARBE_AKT_V
        PL_NAME3.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_NAME3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PL_NAME3.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                PL_NAME2.Focus()
            Case 40 ' down
                PL_NAME4.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                PL_NAME4.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub PL_NAME3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_NAME3.Leave
        PL_NAME3.Appearance.ForeColor = FARBE_ANZ_V
        PL_NAME3.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_NAME4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_NAME4.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        PL_NAME4.Appearance.ForeColor = FARBE_AKT_V
        PL_NAME4.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_NAME4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PL_NAME4.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                PL_NAME3.Focus()
            Case 40 ' down
                PL_STR.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                PL_STR.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub PL_NAME4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_NAME4.Leave
        PL_NAME4.Appearance.ForeColor = FARBE_ANZ_V
        PL_NAME4.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_STR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_STR.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        PL_STR.Appearance.ForeColor = FARBE_AKT_V
        PL_STR.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_STR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PL_STR.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                PL_NAME4.Focus()
            Case 40 ' down
                PL_LKZ.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                PL_LKZ.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub PL_STR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_STR.Leave
        PL_STR.Appearance.ForeColor = FARBE_ANZ_V
        PL_STR.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_LKZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_LKZ.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        PL_LKZ.Appearance.ForeColor = FARBE_AKT_V
        PL_LKZ.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub PL_LKZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PL_LKZ.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                PL_STR.Focus()
            Case 40 ' down
                PL_PLZ.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                PL_PLZ.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub PL_LKZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_LKZ.Leave
        PL_LKZ.Appearance.ForeColor = FARBE_ANZ_V
        PL_LKZ.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' As with AG_PLZ, only the background switches to the active colour, and the foreground stays
    ''' FARBE_ANZ_V.
    ''' </summary>
    Private Sub PL_PLZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_PLZ.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        PL_PLZ.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_PLZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PL_PLZ.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                PL_LKZ.Focus()
            Case 40 ' down
                PL_ORT.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                PL_ORT.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub PL_PLZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_PLZ.Leave
        PL_PLZ.Appearance.ForeColor = FARBE_ANZ_V
        PL_PLZ.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub PL_ORT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_ORT.Enter
        'Focus - Farben der Dateneingabe setzen, aktuelle Zeile setzen
        PL_ORT.Appearance.ForeColor = FARBE_AKT_V
        PL_ORT.Appearance.BackColor = FARBE_AKT_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' PL has no mail field, so PL_ORT is its last editor and hands focus to F8.
    ''' </summary>
    Private Sub PL_ORT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PL_ORT.KeyDown
        Select Case e.KeyValue
            Case 38 ' up
                PL_PLZ.Focus()
            Case 40 ' down
                F8.Focus()
            Case 39 'right
            Case 37 ' left
            Case 34 'page down
            Case 36 'pos1
            Case 13 ' enter
                F8.Focus()
            Case 127 'del
                F7.PerformClick()
            Case 35 'end
        End Select
    End Sub
    Private Sub PL_ORT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PL_ORT.Leave
        PL_ORT.Appearance.ForeColor = FARBE_ANZ_V
        PL_ORT.Appearance.BackColor = FARBE_ANZ_H
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Only this handler copies the editors back into the public fields, all nineteen of them,
    ''' before it saves the position and closes. A caller that reads the fields after the form
    ''' closes sees edited values only when F8 was used.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        KABRK300_AG_ANREDE = CStr(AG_ANREDE.Value)
        KABRK300_AG_NAME1 = CStr(AG_NAME1.Value)
        KABRK300_AG_NAME2 = CStr(AG_NAME2.Value)
        KABRK300_AG_NAME3 = CStr(AG_NAME3.Value)
        KABRK300_AG_NAME4 = CStr(AG_NAME4.Value)
        KABRK300_AG_STR = CStr(AG_STR.Value)
        KABRK300_AG_LKZ = CStr(AG_LKZ.Value)
        KABRK300_AG_PLZ = CStr(AG_PLZ.Value)
        KABRK300_AG_ORT = CStr(AG_ORT.Value)
        KABRK300_AG_MAIL = CStr(AG_MAIL.Value)
        KABRK300_PL_ANREDE = CStr(PL_ANREDE.Value)
        KABRK300_PL_NAME1 = CStr(PL_NAME1.Value)
        KABRK300_PL_NAME2 = CStr(PL_NAME2.Value)
        KABRK300_PL_NAME3 = CStr(PL_NAME3.Value)
        KABRK300_PL_NAME4 = CStr(PL_NAME4.Value)
        KABRK300_PL_STR = CStr(PL_STR.Value)
        KABRK300_PL_LKZ = CStr(PL_LKZ.Value)
        KABRK300_PL_PLZ = CStr(PL_PLZ.Value)
        KABRK300_PL_ORT = CStr(PL_ORT.Value)

        ' Saving before Close means Location is still the position of the open form.
        L_SETZE_VG()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Flashes F7 in F7Farbe for 100 ms, saves the window position and closes. The public fields
    ''' are not touched, so they keep the values set before the form opened. Reached by mouse, by F7
    ''' or Escape, and by key 127 in any editor.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        'Lastschritte durchführen
        F7.BackColor = F7Farbe
        Me.Refresh()
        ' Refresh paints the flash colour before Sleep blocks the UI thread; without it the colour
        ' change would not be seen before it is reset.
        Thread.Sleep(100)
        L_SETZE_VG()
        F7.BackColor = F7_FARBE_H
        Me.Refresh()

        Me.Close()
    End Sub


    ''' <summary>
    ''' Resets the position to 0/0 and the size to 1000x400 in the normal window state, but does not
    ''' call L_SETZE_VG. The stored position therefore stays unchanged until the form is closed
    ''' through F7 or F8. L_HOLE_VG also calls this handler directly when the stored point lies on
    ''' no screen.
    ''' </summary>
    Private Sub B_NORM_Click(sender As Object, e As EventArgs) Handles B_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.Width = 1000
        Me.Height = 400
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

    End Sub

    ''' <summary>
    ''' Hovering highlights the button with FTAbs and a bold FTAfx font and also takes focus, which
    ''' fires Leave on the field being edited. MouseLeave restores FTAbi and FTAf0 but leaves focus
    ''' on the button.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8.0!, System.Drawing.FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover highlight and focus move as F7_MouseEnter, applied to F8.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8.0!, System.Drawing.FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub



    ''' <summary>
    ''' Swaps the AG and PL blocks field by field: the AG values are saved as strings, AG takes the
    ''' PL values, then PL takes the saved ones. AG_MAIL is not part of the swap, because PL has no
    ''' mail field. The public fields stay unchanged until F8.
    ''' </summary>
    Private Sub B_12_Click(sender As Object, e As EventArgs) Handles B_12.Click
        ' The copies are taken before AG is overwritten; without them both blocks would end up
        ' with the PL values. Example: AG_ORT "Bonn" and PL_ORT "Köln" become AG_ORT "Köln" and
        ' PL_ORT "Bonn".
        Dim v_ANREDE As String = CStr(AG_ANREDE.Value)
        Dim v_NAME1 As String = CStr(AG_NAME1.Value)
        Dim v_NAME2 As String = CStr(AG_NAME2.Value)
        Dim v_NAME3 As String = CStr(AG_NAME3.Value)
        Dim v_NAME4 As String = CStr(AG_NAME4.Value)
        Dim v_STR As String = CStr(AG_STR.Value)
        Dim v_LKZ As String = CStr(AG_LKZ.Value)
        Dim v_PLZ As String = CStr(AG_PLZ.Value)
        Dim v_ORT As String = CStr(AG_ORT.Value)

        AG_ANREDE.Value = PL_ANREDE.Value
        AG_NAME1.Value = PL_NAME1.Value
        AG_NAME2.Value = PL_NAME2.Value
        AG_NAME3.Value = PL_NAME3.Value
        AG_NAME4.Value = PL_NAME4.Value
        AG_STR.Value = PL_STR.Value
        AG_LKZ.Value = PL_LKZ.Value
        AG_PLZ.Value = PL_PLZ.Value
        AG_ORT.Value = PL_ORT.Value

        PL_ANREDE.Value = v_ANREDE
        PL_NAME1.Value = v_NAME1
        PL_NAME2.Value = v_NAME2
        PL_NAME3.Value = v_NAME3
        PL_NAME4.Value = v_NAME4
        PL_STR.Value = v_STR
        PL_LKZ.Value = v_LKZ
        PL_PLZ.Value = v_PLZ
        PL_ORT.Value = v_ORT
    End Sub


    ''' <summary>
    ''' Performs the same reset as B_NORM_Click, then calls L_SETZE_VG, so the location reached by
    ''' the reset is stored at once. If that location has an X of 0, the next start centres the
    ''' form.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.Width = 1000
        Me.Height = 400
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub
End Class
