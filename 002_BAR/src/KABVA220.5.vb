' Per-user window and option settings for this form are kept as keyed values in one KAVOR row per
' program name and user, and project data comes from KABPRO. L_HOLE_VG restores the size,
' position, splitter, font-size and export options, then reads the project header and the
' item-number digit counts. L_SETZE_VG writes the settings back on FormClosed, before both ODBC
' connections are closed. The first Paint activates a grid cell once, guarded by StartMerker, and
' the size menu items act as a radio group that rebuilds the list through L_OZ_LIST.
Imports System.Data.Odbc
Imports GLOBALMODULE
Partial Friend Class KABVA220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "VA Mengenbearbeitung [10.02.2023]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' Both connections are closed in FormClosed, and every query in this file runs on cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' L_HOLE_VG and L_SETZE_VG share this adapter and table. Each call rebinds the select command,
    ''' clears the table and regenerates the write commands.
    ''' </summary>
    Dim daKAVOR As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKAVOR As New System.Data.DataTable
    Dim daKASFIT As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKASFIT As New System.Data.DataTable
    ''' <summary>
    ''' Only the first row of dtKABPRO is ever read, and its fields fill the project caption and the
    ''' G_OZ* globals.
    ''' </summary>
    Dim daKABPRO As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPRO As New System.Data.DataTable
    Dim daKABPOS As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPOS As New System.Data.DataTable
    Dim cbKABPOS As New System.Data.Odbc.OdbcCommandBuilder
    Dim dtPOS As New DataTable
    ''' <summary>
    ''' NewRow creates a row with dtPOS's schema but does not add it to the table.
    ''' </summary>
    Private drPOS As DataRow = dtPOS.NewRow
    Private AKPR As String = ""
    Private LEPO As String = ""
    Private MEMA As String = ""
    Private letztesFeld As Boolean = False
    Private P_TRE As Boolean = True
    ''' <summary>
    ''' StartMerker starts True and the Paint handler lowers it after its first run. L_HOLE_VG
    ''' lowers it only while it clicks tsm_NORM and then raises it again.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private ebene As Integer = 1
    Private nicht_da_oz As Boolean = True
    Private nicht_da_no As Boolean = True
    Private AKT_FELD As String = ""
    Private P_SORT As String = ""
    Private ka_gruppe As String = "A"
    Private nichts_machen As Boolean = False
    Private HITS As Integer = 0
    ''' <summary>
    ''' X_POS and Y_POS are overwritten from the stored settings. An X_POS of 0 means the form is
    ''' centred rather than placed.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    ''' <summary>
    ''' ozanz_zh keeps 25 unless OZANZ_ZH holds a non-zero value. L_SETZE_VG saves the active grid
    ''' row's height under OZANZ_ZH.
    ''' </summary>
    Private ozanz_zh As Integer = 25

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Settings are restored first, then the project is loaded. A failure in the settings phase is
    ''' reported, but the project load still runs.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' The grid's layout identity is set before any data is read, so the layout is tied to
        ' firma, form name and user.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim CMD As New OdbcCommand

        CMD.Parameters.Clear()

        Try
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            CMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            CMD.CommandType = CommandType.Text
            daKAVOR.SelectCommand = CMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives the insert, update and delete commands from the select,
            ' so daKAVOR.Update can write the row back. Passing True names the parameters after
            ' the columns.
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            Dim DRVOR = ""
            ' Zero rows means this user has no stored settings for the form yet. A row with
            ' defaults is then inserted and saved at once, and L_SETZE_VG later reads it as
            ' Rows(0).
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim DR_AZ_VG As DataRow
                DR_AZ_VG = dtKAVOR.NewRow
                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "OZANZ_ZH", "25")
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")
                PutItemID(DRVOR, "SPLITTER_VER", "820")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1100")
                PutItemID(DRVOR, "ME_Y", "800")
                PutItemID(DRVOR, "MERKER_MAX", "F")
                ' All settings live as key/value pairs in the single DRVOR column. They are
                ' written with PutItemID and read back with GetItemID.
                DR_AZ_VG("DRVOR") = DRVOR
                DR_AZ_VG("PROGRAMM") = Me.Name
                DR_AZ_VG("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(DR_AZ_VG)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            If GL.iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' 1280 x 998 is the fallback size. For example, a stored ME_X of 150 fails the 200
                ' check and becomes 1280, and if reading either value throws, both values fall
                ' back.
                Dim me_x = 1280
                Dim me_y = 998
                Try
                    me_x = GL.iBSInt(GetItemID(DRVOR, "ME_X"))
                    me_y = GL.iBSInt(GetItemID(DRVOR, "ME_Y"))
                    If me_x < 200 Then me_x = 1280
                    If me_y < 200 Then me_y = 998
                Catch ex As Exception
                    me_x = 1280
                    me_y = 998
                End Try
                X_POS = GL.iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = GL.iBSInt(GetItemID(DRVOR, "Y_POS"))
                ' The default row stores X_POS 0, so the first start centres the form. Any other
                ' value sets the exact stored bounds.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
                End If
            End If
            Dim ScreenArr = System.Windows.Forms.Screen.AllScreens
            Dim MerkerInsideScreen As Boolean = False
            Dim StrgScrData = ""
            Dim xmax As Integer
            Dim ymax As Integer
            ' The stored position is tested against the right and bottom edge of each screen,
            ' and the loop stops at the first screen that holds it. Only a position beyond every
            ' screen is reset.
            For Each scr In ScreenArr
                StrgScrData = StrgScrData & scr.DeviceName
                xmax = scr.Bounds.Width
                ymax = scr.Bounds.Height
                If X_POS <= scr.Bounds.Right AndAlso Y_POS <= scr.Bounds.Bottom Then
                    MerkerInsideScreen = True
                    Exit For
                End If
            Next
            ' If the position lies beyond every screen, tsm_NORM is clicked with StartMerker
            ' lowered, and the flag is then restored for the Paint handler.
            If MerkerInsideScreen = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ozanz_zh = GL.iBSInt(GetItemID(DRVOR, "OZANZ_ZH"))

            ' A missing or non-numeric OZANZ_ZH that yields 0 falls back to 25, the same as the
            ' default row.
            If ozanz_zh = 0 Then ozanz_zh = 25
            ' An empty value means the key is absent. Each such key falls back to the default the
            ' first-run row would have written: tsm_TT checked, PDF_QUER unchecked.
            If GL.iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If GL.iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            If GL.iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If GL.iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If
            ' Only 9 to 12 select their item. The value 8, an empty value or anything else checks
            ' tsm_08.
            If GL.iBSStr(GetItemID(DRVOR, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf GL.iBSStr(GetItemID(DRVOR, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf GL.iBSStr(GetItemID(DRVOR, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf GL.iBSStr(GetItemID(DRVOR, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If
            If GL.iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If GL.iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If
            If GL.iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If GL.iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If
            If GL.iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If GL.iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If
            ' tsm_SCHRIST is not among the first-run defaults, so it starts unchecked. When it is
            ' stored as T, L_SCHRIST is applied immediately.
            If GL.iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If GL.iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            Dim SPLITTER_VER = 0
            Try
                ' This reads the key "SPLITTER", which L_SETZE_VG writes. A missing or zero value
                ' becomes 820. If setting the distance throws, 820 is tried and the loading of the
                ' project header and item numbering goes on.
                SPLITTER_VER = GL.iBSInt(GetItemID(DRVOR, "SPLITTER"))
                If SPLITTER_VER = 0 Then SPLITTER_VER = 820
                SPLITTER.SplitterDistance = SPLITTER_VER
            Catch ex As Exception
                SPLITTER.SplitterDistance = 820
            End Try
            SPLITTER.BorderStyle = BorderStyle.FixedSingle
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(stack, ex, False, "")
        Finally
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try
        ' The previous command was disposed in Finally, so a new one is needed for the project
        ' query.
        CMD = New OdbcCommand
        Try
            CMD.Connection = cnnPGMKAIBS
            ' The project is looked up by PR_FIRMA and PROJEKT_NR.
            CMD.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            CMD.CommandType = CommandType.Text
            daKABPRO.SelectCommand = CMD
            daKABPRO.Fill(dtKABPRO)
            ' If the project is missing, a one-button message is built in ASKText from keys T0 to
            ' T5, B0 to B5 and BI, then shown by ASK. The form then closes, and Exit Sub skips the
            ' colouring below. The message takes the project number from the first row of
            ' dtKAUSER, not from PROJEKT_NR.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & GL.iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                ASK()
                Me.Close()
                Exit Sub
            End If

            Dim PR_NUMMER = GL.iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim KUBEZ1 = GL.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim KUBEZ2 = GL.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim KUBEZ3 = GL.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            ' The caption is cut off at the last non-empty name field only. For NUMMER 4711,
            ' KUBEZ1 A, KUBEZ2 empty and KUBEZ3 C, the caption is "4711 - A -  - C", keeping the
            ' empty middle part.
            If KUBEZ3 <> "" Then
                A_PROJEKT.Text = PR_NUMMER & " - " & KUBEZ1 & " - " & KUBEZ2 & " - " & KUBEZ3
            ElseIf KUBEZ2 <> "" Then
                A_PROJEKT.Text = PR_NUMMER & " - " & KUBEZ1 & " - " & KUBEZ2
            Else
                A_PROJEKT.Text = PR_NUMMER & " - " & KUBEZ1
            End If

            ' These per-level digit counts go into globals, so other code that formats item
            ' numbers depends on this load having run.
            G_OZST5 = GL.iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = GL.iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = GL.iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = GL.iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = GL.iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = GL.iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = GL.iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(stack, ex, False, "")
            Me.Close()
        Finally
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H
        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub
    ''' <summary>
    ''' Writes the current window and menu state into the existing KAVOR row. It runs from
    ''' FormClosed while cnnPGMKAIBS is still open.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim CMD As New OdbcCommand
        CMD.Parameters.Clear()
        Try
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            CMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            CMD.CommandType = CommandType.Text
            daKAVOR.SelectCommand = CMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            Dim DRVOR = ""
            ' The row created by L_HOLE_VG is expected here. With no row, Rows(0) throws and the
            ' catch shows the error dialog without saving.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim DR_AZ_VG As DataRow
            DR_AZ_VG = dtKAVOR.Rows(0)
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")
            End If
            ' While the form is minimised, the previously stored position and size are kept,
            ' because those bounds are not written.
            If Me.WindowState <> FormWindowState.Minimized Then
                PutItemID(DRVOR, "X_POS", Me.Location.X)
                PutItemID(DRVOR, "Y_POS", Me.Location.Y)
                PutItemID(DRVOR, "ME_X", Me.Width)
                PutItemID(DRVOR, "ME_Y", Me.Height)
            End If
            If tsm_SCHRIST.Checked Then
                PutItemID(DRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If
            If tsm_TT.Checked Then
                PutItemID(DRVOR, "tsm_TT", "T")
            Else
                PutItemID(DRVOR, "tsm_TT", "F")
            End If
            If tsm_QUER.Checked Then
                PutItemID(DRVOR, "PDF_QUER", "T")
            Else
                PutItemID(DRVOR, "PDF_QUER", "F")
            End If

            ' The checks run in the order 9, 10, 11, 12. The first checked item wins, and 8 is
            ' stored when none of them is checked.
            If tsm_09.Checked Then
                PutItemID(DRVOR, "GRAD", "9")
            ElseIf tsm_10.Checked Then
                PutItemID(DRVOR, "GRAD", "10")
            ElseIf tsm_11.Checked Then
                PutItemID(DRVOR, "GRAD", "11")
            ElseIf tsm_12.Checked Then
                PutItemID(DRVOR, "GRAD", "12")
            Else
                PutItemID(DRVOR, "GRAD", "8")
            End If
            ' With no active grid row, reading the height throws. The error is swallowed and the
            ' earlier OZANZ_ZH value stays in DRVOR.
            Try
                PutItemID(DRVOR, "OZANZ_ZH", GL.iBSInt(OZANZ.ActiveRow.Height))
            Catch ex As Exception
            End Try
            If tsm_EXART_EXCEL.Checked Then
                PutItemID(DRVOR, "EXART_EXCEL", "T")
            Else
                PutItemID(DRVOR, "EXART_EXCEL", "F")
            End If
            If tsm_SW.Checked Then
                PutItemID(DRVOR, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
            End If
            If tsm_EXART_PDF.Checked Then
                PutItemID(DRVOR, "EXART_PDF", "T")
            Else
                PutItemID(DRVOR, "EXART_PDF", "F")
            End If
            ' The distance is stored under SPLITTER, the key that L_HOLE_VG reads.
            Dim SPLITTER_VER = 0
            SPLITTER_VER = SPLITTER.SplitterDistance
            PutItemID(DRVOR, "SPLITTER", SPLITTER_VER)

            ' The existing row is edited in place, so Update sends the generated update command
            ' rather than an insert.
            DR_AZ_VG("DRVOR") = DRVOR
            DR_AZ_VG("PROGRAMM") = Me.Name
            DR_AZ_VG("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Benutzervorgaben")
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
            ASK()
        Finally
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' F7 flashes before the settings are saved. L_SETZE_VG must run before the connections close,
    ''' because it queries cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABVA220_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        ' Refresh paints the flash colour, and the 100 ms pause keeps it visible before the normal
        ' colour returns.
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        L_SETZE_VG()
        ' A non-modal instance is disposed here, and a modal one is left for its caller.
        If Not Me.Modal Then Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub
    Private Sub KABVA220_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
    End Sub
    Private Sub KABVA220_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout
    End Sub
    ''' <summary>
    ''' StartMerker makes this body run on the first paint only, when the grid can take focus.
    ''' </summary>
    Private Sub KABVA220_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        If StartMerker = False Then Exit Sub
        StartMerker = False
        OZANZ.Focus()
        Try
            ' This activates the VAME cell of the first row for editing. If the grid has no rows,
            ' the exception is reported and nothing is activated.
            OZANZ.Rows(0).Cells("VAME").Activated = True
            OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ActivateCell, False, False)
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(stack, ex, False, "")
        End Try
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        ' calc.exe is started as a separate process, which does not depend on this form.
        Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub
#Region "Toolstrip"
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' F7 gives the same visual flash as FormClosed. Close then raises FormClosed, which saves the
    ''' settings.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()
    End Sub

    ''' <summary>
    ''' A click that leaves the item unchecked is reversed and changes nothing else, so one size
    ''' always stays selected. Otherwise the other sizes are cleared and the list is rebuilt.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            ' Both menu levels are reopened, so the menu stays open after each choice.
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' This handler follows the same radio pattern as tsm_08, with 9 as the kept choice.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        ' The list is rebuilt only after the other items are cleared, so L_OZ_LIST sees a single
        ' checked size.
        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' This handler follows the same radio pattern as tsm_08, with 10 as the kept choice.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' This handler follows the same radio pattern as tsm_08, with 11 as the kept choice.
    ''' L_SETZE_VG saves the chosen size under GRAD.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        ' L_OZ_LIST runs only on a real switch, not when the current size is clicked again.
        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

#End Region

End Class
