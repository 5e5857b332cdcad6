' Reads a semicolon-separated text file, whose path is in VerbindungsOffizier, into rows numbered
' LNR with text columns T01 to T10 in the EXANZ grid, and can export that grid to an .xls file
' opened in Excel. Load runs L_START, which opens both ODBC connections, then restores the user's
' window settings with L_HOLE_VG, then fills the grid with L_LESE_SE. Window position, centring,
' two menu check states and the splitter distance are stored as keyed items in the DRVOR text of
' one KAVOR row per program and user. L_HOLE_VG reads or creates that row, and L_SETZE_VG writes
' it back in FormClosed, so the KA connection must still be open then. F7 or Escape closes with
' DollarStatus -1, and F8 exports and closes with 0.
Imports CYLARIA.ENTW.iBS.iBSWindowsControls
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KAX265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Window title, assigned to Text in L_START.
    ''' </summary>
    Private Me_Text As String = "265 Formblatt 221 [EFB 1a][Excel][28.02.2018]"

    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    ''' <summary>
    ''' Both are opened in L_START and closed in FormClosed; within this form cnnPGMKAIBS carries
    ''' every KAVOR read and write.
    ''' </summary>
    Private cnnPGMDBIBS, cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' Saved window location read from DRVOR; an x_pos of 0 means the form is centred.
    ''' </summary>
    Private x_pos As Integer = 0
    Private y_pos As Integer = 0

    ''' <summary>
    ''' Shared by L_HOLE_VG and L_SETZE_VG; each one rebinds SelectCommand, refills dtKAVOR and
    ''' rebuilds the insert, update and delete commands before use.
    ''' </summary>
    Private daKAVOR As New System.Data.Odbc.OdbcDataAdapter
    Private dtKAVOR As New DataTable

    ''' <summary>
    ''' Gates the one-time setup in the Paint handler: True until the first Paint runs it, and
    ''' briefly False in L_HOLE_VG around the tsm_NORM click.
    ''' </summary>
    Private StartMerker As Boolean = True

    ''' <summary>
    ''' Grid data built by L_LESE_SE and bound to EXANZ, which F8 exports.
    ''' </summary>
    Private dtEX As New DataTable

    ''' <summary>
    ''' Each line longer than two characters gets a running number Z6 and becomes either a new grid
    ''' row or an overwrite of the previous row. Blank rows 07, 15 and 21 are inserted after rows
    ''' 06, 14 and 20, so after every add the row count equals Z6.
    ''' </summary>
    Private Sub L_LESE_SE()
        'Create table and add columns.
        dtEX.Columns.Clear()
        dtEX.Columns.Add("LNR", Type.GetType("System.String"))

        dtEX.Columns.Add("T01", Type.GetType("System.String"))
        dtEX.Columns.Add("T02", Type.GetType("System.String"))
        dtEX.Columns.Add("T03", Type.GetType("System.String"))
        dtEX.Columns.Add("T04", Type.GetType("System.String"))
        dtEX.Columns.Add("T05", Type.GetType("System.String"))
        dtEX.Columns.Add("T06", Type.GetType("System.String"))
        dtEX.Columns.Add("T07", Type.GetType("System.String"))
        dtEX.Columns.Add("T08", Type.GetType("System.String"))
        dtEX.Columns.Add("T09", Type.GetType("System.String"))
        dtEX.Columns.Add("T10", Type.GetType("System.String"))

        Dim SE As String = ""

        Dim E1 As String = ""
        Dim E2 As String = ""
        Dim E3 As String = ""
        Dim E4 As String = ""
        Dim E5 As String = ""
        Dim E6 As String = ""
        Dim E7 As String = ""
        Dim E8 As String = ""
        Dim E9 As String = ""
        Dim E10 As String = ""

        Dim SP As String()
        Dim x As Integer = 0

        ' Z6 counts grid rows, not file lines; lines of two characters or fewer are skipped
        ' without being counted.
        Dim Z6 As Integer = 0

        ' Each flag lets its merge rule, for Z6 17, 23 or 24, fire only once per read.
        Dim ZA As Boolean = False
        Dim Zb As Boolean = False
        Dim Zc As Boolean = False

        Try

            Using sR As IO.TextReader = New IO.StreamReader(VerbindungsOffizier)

                SE = sR.ReadLine

                Do Until SE Is Nothing

                    If SE.Length > 2 Then

                        Z6 = Z6 + 1

                        SP = SE.Split(CChar(";"))

                        E1 = ""
                        E2 = ""
                        E3 = ""
                        E4 = ""
                        E5 = ""
                        E6 = ""
                        E7 = ""
                        E8 = ""
                        E9 = ""
                        E10 = ""

                        x = 0

                        ' The bound includes SP.Length, so the last pass indexes one past the end
                        ' and lands in the Catch below.
                        Do While x <= SP.Length
                            Try
                                ' Empty fields are skipped and later values move left: "a;;b"
                                ' gives E1 "a" and E2 "b".
                                If SP(x) = "" Then
                                Else
                                    ' Quote characters are stripped, so a quoted CSV field keeps
                                    ' only its text.
                                    SP(x) = SP(x).Replace("""", "")

                                    If E1 = "" Then
                                        E1 = CStr(SP(x))
                                    ElseIf E1 = "" Then
                                        E1 = CStr(SP(x))
                                    ElseIf E2 = "" Then
                                        E2 = CStr(SP(x))
                                    ElseIf E3 = "" Then
                                        E3 = CStr(SP(x))
                                    ElseIf E4 = "" Then
                                        E4 = CStr(SP(x))
                                    ElseIf E5 = "" Then
                                        E5 = CStr(SP(x))
                                    ElseIf E6 = "" Then
                                        E6 = CStr(SP(x))
                                    ElseIf E7 = "" Then
                                        E7 = CStr(SP(x))
                                    ElseIf E8 = "" Then
                                        E8 = CStr(SP(x))
                                    ElseIf E9 = "" Then
                                        E9 = CStr(SP(x))
                                    Else
                                        ' From the tenth non-empty field on, each value overwrites
                                        ' E10, so E10 keeps the last one.
                                        E10 = CStr(SP(x))
                                    End If
                                End If
                            Catch ex As Exception

                                ' A row is written only here: reading SP past its last field
                                ' throws, so each line lands in this Catch once.
                                If Z6 = 17 And ZA = False Then
                                    ' Because the row count equals Z6 after each add, Rows(Z6 - 2)
                                    ' is the row added for the previous line. Its T02 to T10 take
                                    ' E1 to E9, its LNR and T01 stay, E10 is dropped, and Z6 steps
                                    ' back so the next line reuses the number. Trace: the 15th
                                    ' counted line reaches 17 and overwrites row 16, and the 16th
                                    ' line then becomes row 17.
                                    dtEX.Rows(Z6 - 2)("T02") = E1
                                    dtEX.Rows(Z6 - 2)("T03") = E2
                                    dtEX.Rows(Z6 - 2)("T04") = E3
                                    dtEX.Rows(Z6 - 2)("T05") = E4
                                    dtEX.Rows(Z6 - 2)("T06") = E5
                                    dtEX.Rows(Z6 - 2)("T07") = E6
                                    dtEX.Rows(Z6 - 2)("T08") = E7
                                    dtEX.Rows(Z6 - 2)("T09") = E8
                                    dtEX.Rows(Z6 - 2)("T10") = E9
                                    Z6 = Z6 - 1

                                    ZA = True

                                ElseIf Z6 = 23 And Zb = False Then

                                    ' The 21st counted line reaches 23 and overwrites row 22. With
                                    ' Zb set, the 22nd line is then added as row 23.
                                    dtEX.Rows(Z6 - 2)("T02") = E1
                                    dtEX.Rows(Z6 - 2)("T03") = E2
                                    dtEX.Rows(Z6 - 2)("T04") = E3
                                    dtEX.Rows(Z6 - 2)("T05") = E4
                                    dtEX.Rows(Z6 - 2)("T06") = E5
                                    dtEX.Rows(Z6 - 2)("T07") = E6
                                    dtEX.Rows(Z6 - 2)("T08") = E7
                                    dtEX.Rows(Z6 - 2)("T09") = E8
                                    dtEX.Rows(Z6 - 2)("T10") = E9
                                    Z6 = Z6 - 1

                                    Zb = True

                                ElseIf Z6 = 24 And Zc = False Then

                                    ' The 23rd counted line reaches 24 and overwrites row 23. With
                                    ' Zc set, the 24th line becomes row 24 and later lines are
                                    ' added normally.
                                    dtEX.Rows(Z6 - 2)("T02") = E1
                                    dtEX.Rows(Z6 - 2)("T03") = E2
                                    dtEX.Rows(Z6 - 2)("T04") = E3
                                    dtEX.Rows(Z6 - 2)("T05") = E4
                                    dtEX.Rows(Z6 - 2)("T06") = E5
                                    dtEX.Rows(Z6 - 2)("T07") = E6
                                    dtEX.Rows(Z6 - 2)("T08") = E7
                                    dtEX.Rows(Z6 - 2)("T09") = E8
                                    dtEX.Rows(Z6 - 2)("T10") = E9
                                    Z6 = Z6 - 1
                                    Zc = True
                                Else
                                    ' Normal case: the ten collected values become a new row whose
                                    ' LNR is Z6 as two digits, for example 5 gives "05".
                                    dtEX.Rows.Add(Z6.ToString("00"),
                                          E1, E2, E3, E4,
                                          E5, E6, E7, E8, E9, E10)
                                    ' The spacer row takes the next number, so the following line
                                    ' is numbered one higher: the 7th counted line gets LNR 08.
                                    If Z6 = 6 Then
                                        Z6 = 7
                                        dtEX.Rows.Add(Z6.ToString("00"), "", "", "", "", "", "", "", "", "", "")
                                    End If
                                    If Z6 = 14 Then
                                        Z6 = 15
                                        dtEX.Rows.Add(Z6.ToString("00"), "", "", "", "", "", "", "", "", "", "")
                                    End If
                                    If Z6 = 20 Then
                                        Z6 = 21
                                        dtEX.Rows.Add(Z6.ToString("00"), "", "", "", "", "", "", "", "", "", "")
                                    End If
                                End If
                                ' Leaves the field loop once the row is written, so each line is
                                ' handled exactly once.
                                Exit Do
                            End Try

                            x = x + 1
                        Loop
                    End If

                    SE = sR.ReadLine

                Loop

            End Using
        Catch ex As Exception

            ' Any read error, including a missing file, is reported here. The grid is still bound
            ' below to whatever rows were built.
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")

        End Try

        EXANZ.DataSource = dtEX

    End Sub

    ''' <summary>
    ''' Sets the grid's firm, program, user, layout and connection properties, then loads or creates
    ''' this user's KAVOR row and applies the stored bold-font, ZEINUM, centring, position and
    ''' splitter settings. It needs cnnPGMKAIBS already open.
    ''' </summary>
    Private Sub L_HOLE_VG()

        EXANZ.iBSFirma = AppVar.FIRMA
        EXANZ.iBSProgramm = Name
        EXANZ.iBSBenutzer = AppVar.BENUTZER
        EXANZ.iBSLayoutName = "STANDARD"
        EXANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        EXANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim KAVORcmd As New System.Data.Odbc.OdbcCommand

        KAVORcmd.Parameters.Clear()

        Try

            KAVORcmd.Connection = cnnPGMKAIBS

            ' The ODBC ? placeholders bind by position, so the parameters must be added in the
            ' order PROGRAMM, then BENUTZER.
            KAVORcmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            KAVORcmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            KAVORcmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            KAVORcmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = KAVORcmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives insert, update and delete commands from this SELECT, so
            ' daKAVOR.Update can write the new or changed row.
            Dim KAVORcb As New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = KAVORcb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = KAVORcb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = KAVORcb.GetDeleteCommand(True)

            Dim DR As String = ""

            ' On first use for this program and user, a row with position 0,0 is inserted at once,
            ' so L_SETZE_VG later finds Rows(0).
            If dtKAVOR.Rows.Count = 0 Then
                Dim nrow As DataRow = dtKAVOR.NewRow
                PutItemID(DR, "X_POS", "0")
                PutItemID(DR, "Y_POS", "0")

                nrow.Item("DRVOR") = DR
                nrow.Item("PROGRAMM") = Name
                nrow.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(nrow)
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first matching row is used.
                DR = dtKAVOR.Rows(0)("DRVOR")
            End If

            ' A missing item and any value other than "T" both leave the option off. Only "T" also
            ' reapplies fonts through L_SCHRIST.
            If iBSStr(GetItemID(DR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else

                If iBSStr(GetItemID(DR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If

            End If

            If iBSStr(GetItemID(DR, "tsm_ZEINUM")) = "" Then
                tsm_ZEINUM.Checked = False
            Else

                If iBSStr(GetItemID(DR, "tsm_ZEINUM")) = "T" Then
                    tsm_ZEINUM.Checked = True
                Else
                    tsm_ZEINUM.Checked = False
                End If

            End If

            x_pos = iBSInt(GetItemID(DR, "X_POS"))
            y_pos = iBSInt(GetItemID(DR, "Y_POS"))

            ' Centring overrides a stored position by zeroing it.
            If iBSStr(GetItemID(DR, "ZENTRIERT")) = "T" Then
                tsm_CENTER.Checked = True
                x_pos = 0
                y_pos = 0
            End If

            ' Only x_pos decides: x 0 with any y centres the form. Otherwise the stored location
            ' is applied with the current Width and Height.
            If x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else

                SetDesktopBounds(x_pos, y_pos, Width, Height)

            End If

            Dim screens = Screen.AllScreens
            Dim xOK As Boolean = True

            Dim iWIDTH As Integer
            Dim iHEIGHT As Integer
            Dim DEVICE As String = ""

            ' Each screen's own width and height are compared with the saved coordinates, and the
            ' first screen smaller than either ends the loop. For example, x_pos 2100 against a
            ' 1920-wide screen marks the position invalid.
            For Each s As Screen In screens

                DEVICE = DEVICE + s.DeviceName

                iWIDTH = s.Bounds.Width
                iHEIGHT = s.Bounds.Height

                If x_pos > iWIDTH Then
                    xOK = False
                    Exit For
                End If
                If y_pos > iHEIGHT Then
                    xOK = False
                    Exit For
                End If

            Next

            ' The Paint handler exits while StartMerker is False, so its one-time setup cannot run
            ' during the tsm_NORM click. Setting it back to True leaves that setup for the first
            ' real paint.
            If xOK = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            Dim SP_VER As Integer = 0

            ' A missing or zero value gives 860, and a value that fails conversion gives 400.
            Try
                SP_VER = iBSInt(GetItemID(DR, "SPLITTER_VER"))
                If SP_VER = 0 Then SP_VER = 860
            Catch ex As Exception
                SP_VER = 400
            End Try

            SPLITTER_VER.SplitterDistance = SP_VER
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")

            Exit Sub
        Finally
            KAVORcmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current settings back into the row that L_HOLE_VG read or created. If no row
    ''' exists, Rows(0) throws and the error is reported without saving.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim KAVORcmd As New System.Data.Odbc.OdbcCommand

        KAVORcmd.Parameters.Clear()

        Try

            KAVORcmd.Connection = cnnPGMKAIBS

            KAVORcmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            KAVORcmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            KAVORcmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            KAVORcmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = KAVORcmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim KAVORcb As New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = KAVORcb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = KAVORcb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = KAVORcb.GetDeleteCommand(True)

            Dim DR As String = ""

            DR = dtKAVOR.Rows(0)("DRVOR")

            Dim nRow As DataRow = dtKAVOR.Rows(0)

            ' Location is saved, not the bounds. L_HOLE_VG restores it with the current Width and
            ' Height. A minimized form keeps the previously stored position.
            If Me.WindowState <> FormWindowState.Minimized Then
                PutItemID(DR, "X_POS", CStr(Me.Location.X))
                PutItemID(DR, "Y_POS", CStr(Me.Location.Y))
            End If

            ' Each flag is written explicitly as "T" or "F", the values L_HOLE_VG tests for.
            If tsm_CENTER.Checked Then
                PutItemID(DR, "ZENTRIERT", "T")
            Else
                PutItemID(DR, "ZENTRIERT", "F")
            End If

            If tsm_SCHRIST.Checked Then
                PutItemID(DR, "tsm_SCHRIST", "T")
            Else
                PutItemID(DR, "tsm_SCHRIST", "F")
            End If

            If tsm_ZEINUM.Checked Then
                PutItemID(DR, "tsm_ZEINUM", "T")
            Else
                PutItemID(DR, "tsm_ZEINUM", "F")
            End If

            ' A stored 0 would be read back as 860 by L_HOLE_VG.
            PutItemID(DR, "SPLITTER_VER", CStr(iBSInt(SPLITTER_VER.SplitterDistance)))

            nRow.Item("DRVOR") = DR
            nRow.Item("PROGRAMM") = Name
            nRow.Item("BENUTZER") = AppVar.BENUTZER
            ' Sends the changed row through the update command that the builder generated above.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            KAVORcmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The order matters. The connections must be open before L_HOLE_VG queries KAVOR, and
    ''' L_HOLE_VG sets the grid's layout properties before L_LESE_SE assigns its DataSource.
    ''' </summary>
    Public Sub L_START()

        iBS_SetStatusText("")
        Refresh()

        START_INI()

        L_SCHRIST()
        PALAB(Me)

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        Try

            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' The failure is not shown here; DollarStatus -999 records it, and the KAVOR query in
            ' L_HOLE_VG then fails and is reported.
            DollarStatus = -999
        End Try

        Text = Me_Text

        iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' When SCREEN_VER is below 555, the form height becomes SCREEN_VER minus 50 (540 gives
        ' 490). Panel1 is then anchored only to top, left and right, so it no longer stretches
        ' with the form's height.
        If SCREEN_VER < 555 Then
            Panel1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
            Height = SCREEN_VER - 50
        End If

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        L_HOLE_VG()
        L_LESE_SE()

    End Sub

    ''' <summary>
    ''' A SCHRIST value of "Bold" takes precedence over the menu check. "Regular" applies only when
    ''' the check is off, and any other value with the check off changes nothing, so clearing the
    ''' check alone does not restore regular fonts. Only direct children of the form get the 8 point
    ''' font.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            Dim c As Control

            For Each c In Me.Controls
                c.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf tsm_SCHRIST.Checked Then

            Dim c As System.Windows.Forms.Control

            For Each c In Me.Controls
                c.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf SCHRIST = "Regular" Then
            Dim c As Control

            For Each c In Me.Controls
                c.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Runs once. KA_GS shows the sum of five fields with group separators and two decimals, for
    ''' example 1000 + 234.5 gives "1,234.50" under en-US, and focus then goes to KA_MA.
    ''' </summary>
    Private Sub KAX265_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        If StartMerker = False Then Exit Sub

        StartMerker = False

        KA_GS.Appearance.ForeColor = FARBE_WIF_V
        KA_GS.Appearance.BackColor = FARBE_WIF_H
        KA_GS.Value = (iBSDec(KA_LO.Value) + iBSDec(KA_MA.Value) + iBSDec(KA_GE.Value) + iBSDec(KA_SO.Value) + iBSDec(KA_SU.Value)).ToString("###,###,##0.00")

        KA_MA.Focus()

    End Sub

    Private Sub KAX265_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        L_START()
        ' Translation runs after L_START, so it sees the title and texts that L_START set.
        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    Private Sub KAX265_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        ' Flashes F7 for 100 ms: Refresh draws the colour before Sleep blocks the UI thread.
        F7.BackColor = F7Farbe

        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' Must run before Dispose and before the connections close, because it reads control
        ' states and writes through cnnPGMKAIBS. Errors in the cleanup below are swallowed.
        L_SETZE_VG()

        Try
            Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()

            ' The menu is told the program ended only for a non-modal form and only when a menu
            ' object exists.
            If Modal = False Then
                If Not AppVar.MENU Is Nothing Then
                    AppVar.MENU.PGMEnde(Name)
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        ' Control and End fall through to the base handling, as do all keys not listed here.
        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then

            ' F7 or Escape runs the same click handler as the button. Returning True consumes the
            ' key, so the base dialog handling never sees it.
            F7.Focus()
            F7.PerformClick()
            Return True

        ElseIf keyData = Keys.F8 Then

            F8.Focus()
            F8.PerformClick()
            Return True

        ElseIf keyData = Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            ' Only an Enter message carrying exactly this LParam is turned into Tab; a plain Enter
            ' goes to the base handler unchanged.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe

        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' Closing raises FormClosed, which saves the settings through L_SETZE_VG.
        DollarStatus = -1
        Close()

    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe

        Refresh()
        System.Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        ' The export target is the input path with ".xls" appended, so "data.csv" becomes
        ' "data.csv.xls".
        Dim D As String = VerbindungsOffizier & ".xls"

        Try
            ' A file that cannot be deleted is reported through ASK, and execution then still
            ' continues to the export attempt.
            If System.IO.File.Exists(D) = True Then
                System.IO.File.Delete(D)
            End If
        Catch ex As Exception
            ' ASK builds its dialog from the keyed items in ASKText. T0 and T1 carry the message
            ' text, and B0 carries "OK".
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei '" & D & "'kann nicht geöffnet werden!")
            PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
            ASK()
        End Try

        Try
            iBS_SetStatusText("Starten von Excel aktiv...[-->" & D & "]")
            Refresh()

            UltraGridExcelExporter.Export(EXANZ, D)

            ' Quoting keeps a path with spaces as one argument. Export or start failures are
            ' reported, and the form stays open.
            System.Diagnostics.Process.Start("excel.exe", """" & D & """")

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' The form closes only after both the export and the Excel start have succeeded.
        DollarStatus = 0
        Close()

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        ' Closing from the menu leaves DollarStatus unchanged, but FormClosed still saves the
        ' settings.
        Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

End Class
