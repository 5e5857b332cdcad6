' Per-user window settings for this form are kept as one keyed string (DRVOR) in a KAVOR row
' matched on program name and user. L_HOLE_VG reads that row, or creates it with defaults, and
' applies it to window state, size, position, splitter distances, grid row height and menu check
' states. It then loads the KABPRO row for the firm and project number in BAR_Global, builds the
' project caption and copies the ordinal-number digit counts into BAR_Global. L_SETZE_VG reads the
' same row again, writes the current form state into it and saves it, so it depends on the row
' already existing. Key overrides turn F7 and Escape into a click on F7, swallow F2, and turn one
' kind of Return message into Tab.
Imports GL

Partial Public Class KABTM305
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Window caption assigned at the start of L_HOLE_VG.
    ''' </summary>
    Private Me_Text As String = "305 Teilmengenfaktura [03.03.2024]"

    Public AppVar As AppVariable = New AppVariable
    Public AppFarbe As AppFarben = New AppFarben
    Public cnnPGMDBIBS As Odbc.OdbcConnection = New Odbc.OdbcConnection

    ''' <summary>
    ''' Connection that both KAVOR queries and the KABPRO query run on; it must be assigned before
    ''' L_HOLE_VG or L_SETZE_VG runs.
    ''' </summary>
    Public cnnPGMKAIBS As Odbc.OdbcConnection = New Odbc.OdbcConnection
    ''' <summary>
    ''' Saved desktop position from X_POS/Y_POS; an x_pos of 0 centers the form on screen, and y_pos
    ''' is then ignored.
    ''' </summary>
    Public x_pos As Integer = 0
    Public y_pos As Integer = 0
    Public HITS As Integer = 0
    Public daKAVOR As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Public dtKAVOR As DataTable = New DataTable

    Public daKABPRO As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Public dtKABPRO As DataTable = New DataTable

    Public daKABPRZ As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Public dtKABPRZ As DataTable = New DataTable
    Public cbKABPRZ As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder

    Public daKABPOS As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Public dtKABPOS As DataTable = New DataTable

    Public daKABMED As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Public dtKABMED As DataTable = New DataTable

    Public daKABKTM As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Public dtKABKTM As DataTable = New DataTable

    Public daKABKTR As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Public dtKABKTR As DataTable = New DataTable

    Public daKABPOS1 As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Public dtKABPOS1 As DataTable = New DataTable

    ''' <summary>
    ''' Stays True except while L_HOLE_VG simulates the tsm_NORM click; Paint returns at once while
    ''' it is True.
    ''' </summary>
    Public StartMerker As Boolean = True

    Public nichts_machen As Boolean = False
    Public p_sort As String = ""
    Public BAUAKTE_PROJEKT As String = ""

    Public sum_lv As Decimal = 0

    ''' <summary>
    ''' Grid row height restored from OZANZ_ZH; any value below 20 is replaced by 25, and L_SETZE_VG
    ''' saves the active row's height back.
    ''' </summary>
    Public ozanz_zh As Int32 = 25
    Public BlattNummer As String = ""

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Restores the saved settings, shows the form, then loads the project. An error in the
    ''' settings part ends the method before the project is loaded; a missing project closes the
    ''' form.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Me.Text = Me_Text
        Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        ' Screens under 991 pixels high get a panel anchored to top, left and right and a form 50
        ' pixels shorter than the screen, e.g. 900 gives a height of 850.
        If BAR_Global.SCREEN_VER < 991 Then
            Panel1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right

            Me.Height = BAR_Global.SCREEN_VER - 50
        End If

        Panel1.AutoScroll = True

        ' The grid receives firm, program, user and the STANDARD layout name so it can load its
        ' stored layout from the IBS database.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name()
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' KAVOR
        Dim sqlCOM As New Odbc.OdbcCommand
        sqlCOM.Parameters.Clear()

        Try
            sqlCOM.Connection = cnnPGMKAIBS
            ' The ? markers are positional, so the two parameters must be added in the order
            ' PROGRAMM, BENUTZER.
            sqlCOM.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            sqlCOM.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name()
            sqlCOM.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            sqlCOM.CommandType = CommandType.Text
            daKAVOR.SelectCommand = sqlCOM
            ' Clearing first keeps a repeated call from appending a second copy of the row.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives the insert, update and delete commands from the SELECT;
            ' daKAVOR.Update below uses them.
            Dim Build As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = Build.GetInsertCommand(True)
            daKAVOR.UpdateCommand = Build.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = Build.GetDeleteCommand(True)

            Dim DR As DataRow
            Dim DRVOR As String = ""

            ' With no row for this program and user, a row with default values is created and
            ' saved at once, so L_SETZE_VG later finds Rows(0).
            If dtKAVOR.Rows.Count = 0 Then

                DR = dtKAVOR.NewRow

                ' These defaults leave out tsm_SCHRIST, tsm_MIT and tsm_OHNE; on a first start
                ' those keys come back empty and take the empty-value branches below.
                PutItemID(DRVOR, "tst_AR_TEXT", ". Abschlagsrechnung")
                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")
                PutItemID(DRVOR, "OZANZ_ZH", "25")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1200")
                PutItemID(DRVOR, "ME_Y", "800")
                PutItemID(DRVOR, "SPLITTER_HOR", "150")
                PutItemID(DRVOR, "SPLITTER_VER", "1150")
                PutItemID(DRVOR, "MERKER_MAX", "T")

                DR.Item("DRVOR") = DRVOR
                DR.Item("PROGRAMM") = Me.Name
                DR.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(DR)
                daKAVOR.Update(dtKAVOR)

            Else

                DRVOR = dtKAVOR.Rows(0)("DRVOR")

            End If

            ' An empty MERKER_MAX counts as maximized; this changes only the local string and is
            ' not saved here.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "" Then

                PutItemID(DRVOR, "MERKER_MAX", "T")

            End If

            ' When maximized, the saved size and position are not applied. Otherwise a width or
            ' height below 200, or an unreadable value, falls back to 1200 by 800; e.g. ME_X 150
            ' becomes 1200.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then

                Me.WindowState = FormWindowState.Maximized

            Else

                Dim ME_X As Integer = 1200
                Dim ME_Y As Integer = 800
                Try
                    ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))

                    If ME_X < 200 Then
                        ME_X = 1200
                    End If

                    If ME_Y < 200 Then
                        ME_Y = 800
                    End If
                Catch ex As Exception
                    ME_X = 1200
                    ME_Y = 800
                End Try

                x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
                y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))

                If x_pos = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else

                    ' SetDesktopBounds sets position and size together from the saved values.
                    Me.SetDesktopBounds(x_pos, y_pos, ME_X, ME_Y)

                End If

            End If

            Dim SCR_X As Integer = 0
            Dim SCR_Y As Integer = 0
            ' The saved position is checked against each screen's bounds. If no screen contains
            ' X_POS and Y_POS, the window is reset to normal.
            Dim screens As Screen() = Screen.AllScreens
            Dim passt As Boolean = False
            Dim MONITOR As String = ""

            For Each srn As Screen In screens
                MONITOR = MONITOR & srn.DeviceName
                SCR_X = srn.Bounds.Width
                SCR_Y = srn.Bounds.Height
                ' If the form is maximized, x_pos and y_pos are not read here and keep their field
                ' values, so the screen check tests that point.
                If srn.Bounds.Contains(x_pos, y_pos) Then
                    passt = True
                End If

            Next

            ' StartMerker is False only while the click runs and is then set back to True.
            If passt = False Then

                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True

            End If

            ozanz_zh = iBSInt(GetItemID(DRVOR, "OZANZ_ZH"))

            ' A stored value of 12 becomes 25.
            If ozanz_zh < 20 Then
                ozanz_zh = 25
            End If

            ' An empty stored caption falls back to the default text; stored text is trimmed.
            If iBSStr(GetItemID(DRVOR, "tst_AR_TEXT")) = "" Then

                tst_AR_TEXT.Text = ". Abschlagsrechnung"

            Else

                tst_AR_TEXT.Text = iBSStr(GetItemID(DRVOR, "tst_AR_TEXT")).Trim

            End If

            ' For each flag a stored T checks the item and any other value unchecks it. An empty
            ' value checks tsm_TT, EXART_EXCEL and tsm_MIT but leaves tsm_SCHRIST, PDF_QUER,
            ' SCHWARZ_WEISS, EXART_PDF and tsm_OHNE unchecked.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else

                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True

                    ' L_SCHRIST runs only when the item is restored as checked, not when it is
                    ' unchecked or empty.
                    L_SCHRIST()

                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else

                If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "T" Then

                    tsm_QUER.Checked = True

                Else

                    tsm_QUER.Checked = False

                End If

            End If

            ' Only the matching item is set to checked; any value other than 9 to 12, including 8
            ' or empty, checks tsm_08.
            If iBSStr(GetItemID(DRVOR, "GRAD")) = "9" Then

                tsm_09.Checked = True

            ElseIf iBSStr(GetItemID(DRVOR, "GRAD")) = "10" Then

                tsm_10.Checked = True

            ElseIf iBSStr(GetItemID(DRVOR, "GRAD")) = "11" Then

                tsm_11.Checked = True

            ElseIf iBSStr(GetItemID(DRVOR, "GRAD")) = "12" Then

                tsm_12.Checked = True

            Else

                tsm_08.Checked = True

            End If

            If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "" Then

                tsm_EXART_EXCEL.Checked = True

            Else

                If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then

                    tsm_EXART_EXCEL.Checked = True

                Else

                    tsm_EXART_EXCEL.Checked = False

                End If

            End If

            If iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "" Then

                tsm_SW.Checked = False

            Else

                If iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "T" Then

                    tsm_SW.Checked = True

                Else

                    tsm_SW.Checked = False

                End If

            End If

            If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "" Then

                tsm_EXART_PDF.Checked = False

            Else

                If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "T" Then

                    tsm_EXART_PDF.Checked = True

                Else

                    tsm_EXART_PDF.Checked = False

                End If

            End If

            If iBSStr(GetItemID(DRVOR, "tsm_MIT")) = "" Then
                tsm_MIT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_MIT")) = "T" Then
                    tsm_MIT.Checked = True
                Else
                    tsm_MIT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_OHNE")) = "" Then
                tsm_OHNE.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_OHNE")) = "T" Then
                    tsm_OHNE.Checked = True
                Else
                    tsm_OHNE.Checked = False
                End If
            End If

            Dim SP_X As Integer = 0

            Try
                SP_X = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))

                ' A stored 0 or unreadable value uses 1150 for the vertical splitter; the
                ' horizontal one below uses 150.
                If SP_X = 0 Then
                    SP_X = 1150
                End If
            Catch ex As Exception
                SP_X = 1150
            End Try

            ' A distance outside the container's allowed range throws; the current distance then
            ' stays.
            Try
                SPLITTER_VER.SplitterDistance = SP_X
            Catch ex As Exception
            End Try

            Try
                SP_X = iBSInt(GetItemID(DRVOR, "SPLITTER_HOR"))

                If SP_X = 0 Then
                    SP_X = 150
                End If
            Catch ex As Exception
                SP_X = 150
            End Try

            Try
                SPLITTER_HOR.SplitterDistance = SP_X
            Catch ex As Exception
            End Try

            ' The form is shown before the project query, so it is already visible while KABPRO
            ' loads.
            Me.Show()
            Me.iBS_SetStatusText("Start aktiv...")
            Me.Refresh()

        Catch ex As Exception
            ' Fehlermeldung receives the stack trace and exception; Exit Sub skips the project
            ' load, and Finally still disposes the command.
            Dim ST As New StackTrace()
            Dim FM As New Fehlermeldung(ST, ex, False)
            Exit Sub

        Finally

            If Not sqlCOM Is Nothing Then

                sqlCOM.Dispose()

            End If

        End Try

        '============================================== KABPRO
        Dim COM_KABPRO As New Odbc.OdbcCommand
        ' Loads the project selected elsewhere, using firm and project number held in BAR_Global.
        Try
            COM_KABPRO.Connection = cnnPGMKAIBS
            COM_KABPRO.CommandText = "SELECT * FROM KABPRO WHERE " &
                                   "FIRMA = ? AND NUMMER = ?"
            COM_KABPRO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            COM_KABPRO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            COM_KABPRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = COM_KABPRO

            daKABPRO.Fill(dtKABPRO)

            ' The not-found message uses only line T0 and button B0 in BAR_Global.ASKText. The
            ' project shown in it comes from the first dtKAUSER row, not from PROJEKT_NR. The form
            ' then closes before the colors below are set.
            If dtKABPRO.Rows.Count = 0 Then
                BAR_Global.ASKText = ""

                PutItemID(BAR_Global.ASKText, "T0", "Projekt " & iBSStr(BAR_Global.dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                Me.Close()
                Exit Sub
            End If

            Dim projekt_nr As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim kubez1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim kubez2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim kubez3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

            ' Empty trailing parts are left off the caption; e.g. number 1001 with KUBEZ1 A,
            ' KUBEZ2 B and an empty KUBEZ3 gives "1001 - A - B".
            If kubez3 <> "" Then
                A_PROJEKT.Text = projekt_nr & " - " & kubez1 & " - " & kubez2 & " - " & kubez3
            Else
                If kubez2 <> "" Then
                    A_PROJEKT.Text = projekt_nr & " - " & kubez1 & " - " & kubez2
                Else
                    A_PROJEKT.Text = projekt_nr & " - " & kubez1
                End If
            End If
            ' Digit counts for each ordinal-number level, index and position are copied into
            ' BAR_Global for use outside this form.
            BAR_Global.G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            BAR_Global.G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            BAR_Global.G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            BAR_Global.G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            BAR_Global.G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            BAR_Global.G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            BAR_Global.G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            ' On an error the form is closed, but without Exit Sub, so the color assignments below
            ' still run.
            Dim ST As New StackTrace()
            Dim FM As New Fehlermeldung(ST, ex, False)

            Me.Close()

        Finally
            COM_KABPRO.Dispose()

            If Not COM_KABPRO Is Nothing Then

                COM_KABPRO.Dispose()

            End If

        End Try

        ' Project caption and F7 button take their colors from the global color settings.
        A_PROJEKT.Appearance.ForeColor = BAR_Global.FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = BAR_Global.FARBE_PRO_H
        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H

    End Sub


    ''' <summary>
    ''' Saves the current window and menu state into the existing KAVOR row. If the row is missing,
    ''' Rows(0) throws and the error handler shows the message, so nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()

        ' KAVOR
        Dim sqlCOM As New Odbc.OdbcCommand
        sqlCOM.Parameters.Clear()

        Try
            sqlCOM.Connection = cnnPGMKAIBS
            sqlCOM.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            sqlCOM.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name()
            sqlCOM.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            sqlCOM.CommandType = CommandType.Text
            daKAVOR.SelectCommand = sqlCOM
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim Build As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = Build.GetInsertCommand(True)
            daKAVOR.UpdateCommand = Build.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = Build.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' Only the keys written below are changed; any other keys already in DRVOR stay in the
            ' saved string.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim DR As DataRow = dtKAVOR.Rows(0)

            ' Position and size are saved even when maximized; on the next start a MERKER_MAX of T
            ' makes L_HOLE_VG ignore them.
            If Me.WindowState = FormWindowState.Maximized Then

                PutItemID(DRVOR, "MERKER_MAX", "T")

            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")

            End If

            PutItemID(DRVOR, "X_POS", CStr(Me.Location.X))
            PutItemID(DRVOR, "Y_POS", CStr(Me.Location.Y))

            PutItemID(DRVOR, "ME_X", CStr(Me.Width))
            PutItemID(DRVOR, "ME_Y", CStr(Me.Height))

            Dim W As Integer = 0

            W = SPLITTER_VER.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_VER", CStr(W))
            W = SPLITTER_HOR.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_HOR", CStr(W))

            Try

                ' With no active grid row this throws and is ignored, so the previously saved
                ' OZANZ_ZH remains.
                PutItemID(DRVOR, "OZANZ_ZH", CStr(iBSInt(OZANZ.ActiveRow.Height)))

            Catch ex As Exception

            End Try

            ' If the caption text cannot be read, the method ends without saving any of the
            ' changes.
            Try
                PutItemID(DRVOR, "tst_AR_TEXT", tst_AR_TEXT.Text)

            Catch ex As Exception
                Exit Sub
            End Try

            If tsm_SCHRIST.Checked = True Then
                PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(DRVOR, "tsm_TT", "T")
            Else
                PutItemID(DRVOR, "tsm_TT", "F")
            End If

            If tsm_EXART_EXCEL.Checked = True Then
                PutItemID(DRVOR, "EXART_EXCEL", "T")
            Else
                PutItemID(DRVOR, "EXART_EXCEL", "F")
            End If

            If tsm_EXART_PDF.Checked = True Then
                PutItemID(DRVOR, "EXART_PDF", "T")
            Else
                PutItemID(DRVOR, "EXART_PDF", "F")
            End If

            If tsm_SW.Checked = True Then
                PutItemID(DRVOR, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
            End If

            If tsm_QUER.Checked = True Then
                PutItemID(DRVOR, "PDF_QUER", "T")
            Else
                PutItemID(DRVOR, "PDF_QUER", "F")
            End If

            If tsm_MIT.Checked = True Then
                PutItemID(DRVOR, "tsm_MIT", "T")
            Else
                PutItemID(DRVOR, "tsm_MIT", "F")
            End If

            If tsm_OHNE.Checked = True Then
                PutItemID(DRVOR, "tsm_OHNE", "T")
            Else
                PutItemID(DRVOR, "tsm_OHNE", "F")
            End If

            ' The first checked item among 09 to 12 decides; if none is checked, 8 is stored.
            If tsm_09.Checked = True Then

                PutItemID(DRVOR, "GRAD", "9")

            ElseIf tsm_10.Checked = True Then

                PutItemID(DRVOR, "GRAD", "10")

            ElseIf tsm_11.Checked = True Then

                PutItemID(DRVOR, "GRAD", "11")

            ElseIf tsm_12.Checked = True Then

                PutItemID(DRVOR, "GRAD", "12")

            Else

                PutItemID(DRVOR, "GRAD", "8")

            End If

            ' PROGRAMM and BENUTZER are written back with the same values the SELECT filtered on.
            DR.Item("DRVOR") = DRVOR
            DR.Item("PROGRAMM") = Me.Name
            DR.Item("BENUTZER") = AppVar.BENUTZER

            ' The update uses the commands built from this SELECT a few lines above.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FM As New Fehlermeldung(ST, ex, False)
            Exit Sub

        Finally

            If Not sqlCOM Is Nothing Then

                sqlCOM.Dispose()

            End If

        End Try

    End Sub

    Private Sub KABTM305_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABTM305_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Returns early while StartMerker is True; no painting is done here in either case.
    ''' </summary>
    Private Sub KABTM305_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        If StartMerker = True Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' L_START runs first, then the form's control texts are translated.
    ''' </summary>
    Private Sub KABTM305_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        L_START()

        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' F2 is consumed and does nothing. F7 and Escape both trigger the F7 button. Control and Enter
    ''' fall through to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F2 Then

            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then

            ' Focus moves to F7 before the click, so the previously focused control's leave events
            ' run first.
            F7.Focus()
            F7.PerformClick()
            Return True

        ElseIf keyData = Keys.Enter Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Return becomes Tab only for messages whose LParam equals this exact value; every other
    ''' Return goes to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = System.Windows.Forms.Keys.Return Then


            If msg.LParam = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If


        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
