' Formats numeric columns for Excel export, keeps the widths of the five bidder price columns and
' their five sum columns in step, and loads and saves per-user window and menu settings in the
' KAVOR table. L_START prepares the form: it opens the two ODBC connections, adjusts size and
' colors, and then calls L_HOLE_VG. L_HOLE_VG reads the KAVOR row for this form and user, creating
' it if needed, and applies the stored flags and position. L_SETZE_VG writes the current state
' back into that same row through the shared daKAVOR and dtKAVOR, so it relies on the row
' L_HOLE_VG creates. The StartMerker and KeineEvents flags suppress the width sync while startup
' is running and while the sync is changing widths itself.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Runtime.InteropServices
Imports Infragistics.Win
Imports System.Data.Odbc
Imports GL

Imports Ionic.Zip
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports System.Drawing.Printing

Partial Public Class KAX285
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Sets Excel number formats per column key during export, upper-casing the key so any casing
    ''' matches. T03 gets three decimals and T06 to T15 get two, all with thousands grouping; every
    ''' other key keeps the exporter's default. Example: 1234567.891 exports as 1,234,567.891 in T03
    ''' and as 1,234,567.89 in T06, with separators shown according to Excel's locale.
    ''' </summary>
    Private Sub xlsAusgabe_InitializeColumn(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try

            If e.Column.Key.ToUpper = "T03" Then
                e.ExcelFormatStr = "###,###,##0.000"
            End If

            ' T03 is handled by its own If above, so this chain starts fresh; T04, T05 and keys
            ' outside T06 to T15 fall through unchanged.
            If e.Column.Key.ToUpper = "T06" Then
                e.ExcelFormatStr = "###,###,##0.00"

            ElseIf e.Column.Key.ToUpper = "T07" Then
                e.ExcelFormatStr = "###,###,##0.00"

            ElseIf e.Column.Key.ToUpper = "T08" Then
                e.ExcelFormatStr = "###,###,##0.00"

            ElseIf e.Column.Key.ToUpper = "T09" Then
                e.ExcelFormatStr = "###,###,##0.00"

            ElseIf e.Column.Key.ToUpper = "T10" Then
                e.ExcelFormatStr = "###,###,##0.00"

            ElseIf e.Column.Key.ToUpper = "T11" Then
                e.ExcelFormatStr = "###,###,##0.00"

            ElseIf e.Column.Key.ToUpper = "T12" Then
                e.ExcelFormatStr = "###,###,##0.00"

            ElseIf e.Column.Key.ToUpper = "T13" Then
                e.ExcelFormatStr = "###,###,##0.00"

            ElseIf e.Column.Key.ToUpper = "T14" Then
                e.ExcelFormatStr = "###,###,##0.00"

            ElseIf e.Column.Key.ToUpper = "T15" Then
                e.ExcelFormatStr = "###,###,##0.00"
            End If

        Catch ex As Exception

            ' Errors are passed to GL.Fehlermeldung and the handler returns normally, leaving the
            ' column with whatever format it already had.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
        End Try
    End Sub
    ''' <summary>
    ''' When a column header is moved or resized and sync is on, gives all five price columns EP1 to
    ''' EP5 the width of the one whose header changed, then does the same for the sum columns GP1 to
    ''' GP5. Only the first header in e.ColumnHeaders is examined.
    ''' </summary>
    Private Sub EXANZ_AfterColPosChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterColPosChangedEventArgs) Handles EXANZ.AfterColPosChanged
        ' Handling is skipped while startup is running, while a sync is already in progress, and
        ' whenever tsm_SYNC is unchecked.
        If StartMerker = True Then Exit Sub

        If KeineEvents = True Then Exit Sub

        If tsm_SYNC.Checked = False Then Exit Sub
        ' Setting widths below raises this event again, and this flag makes those nested calls
        ' exit at once.
        KeineEvents = True

        Try

            ' Price columns are matched by a caption equal to the full bidder name in Bieter_01 to
            ' Bieter_05, so the header captioned with Bieter_01 is treated as EP1, and so on.
            If CType(e.ColumnHeaders(0), Infragistics.Win.UltraWinGrid.HeaderBase).Caption = Bieter_01 Then

                EXANZ.DisplayLayout.Bands(0).Columns("EP2").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP1").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP3").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP1").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP4").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP1").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP5").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP1").Width

            ElseIf CType(e.ColumnHeaders(0), Infragistics.Win.UltraWinGrid.HeaderBase).Caption = Bieter_02 Then

                EXANZ.DisplayLayout.Bands(0).Columns("EP1").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP2").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP3").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP2").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP4").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP2").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP5").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP2").Width

            ElseIf CType(e.ColumnHeaders(0), Infragistics.Win.UltraWinGrid.HeaderBase).Caption = Bieter_03 Then

                EXANZ.DisplayLayout.Bands(0).Columns("EP1").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP3").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP2").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP3").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP4").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP3").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP5").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP3").Width

            ElseIf CType(e.ColumnHeaders(0), Infragistics.Win.UltraWinGrid.HeaderBase).Caption = Bieter_04 Then

                EXANZ.DisplayLayout.Bands(0).Columns("EP1").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP4").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP2").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP4").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP3").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP4").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP5").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP4").Width

            ElseIf CType(e.ColumnHeaders(0), Infragistics.Win.UltraWinGrid.HeaderBase).Caption = Bieter_05 Then

                EXANZ.DisplayLayout.Bands(0).Columns("EP1").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP5").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP2").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP5").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP3").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP5").Width
                EXANZ.DisplayLayout.Bands(0).Columns("EP4").Width = EXANZ.DisplayLayout.Bands(0).Columns("EP5").Width

            End If

        Catch ex As Exception
            ' A failure here ends the handler before the sum columns are processed.
            Exit Sub
        End Try

        Dim Bieter1 As String = ""
        Dim Bieter2 As String = ""
        Dim Bieter3 As String = ""
        Dim Bieter4 As String = ""
        Dim Bieter5 As String = ""

        ' Sum column captions use only the first five characters of the bidder name, and names of
        ' five characters or fewer are used whole. Example: "Lieferant" becomes "Liefe", which
        ' matches the header "Σ Liefe".
        If Bieter_01.Length > 5 Then
            Bieter1 = Bieter_01.Substring(0, 5)
        Else
            Bieter1 = Bieter_01
        End If
        If Bieter_02.Length > 5 Then
            Bieter2 = Bieter_02.Substring(0, 5)
        Else
            Bieter2 = Bieter_02
        End If
        If Bieter_03.Length > 5 Then
            Bieter3 = Bieter_03.Substring(0, 5)
        Else
            Bieter3 = Bieter_03
        End If

        If Bieter_04.Length > 5 Then
            Bieter4 = Bieter_04.Substring(0, 5)
        Else
            Bieter4 = Bieter_04
        End If
        If Bieter_05.Length > 5 Then
            Bieter5 = Bieter_05.Substring(0, 5)
        Else
            Bieter5 = Bieter_05
        End If

        Try

            ' Applies the same width copying to the GP columns, matched by "Σ " followed by the
            ' shortened name.
            If CType(e.ColumnHeaders(0), Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Σ " & Bieter1 Then

                EXANZ.DisplayLayout.Bands(0).Columns("GP2").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP1").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP3").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP1").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP4").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP1").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP5").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP1").Width

            ElseIf CType(e.ColumnHeaders(0), Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Σ " & Bieter2 Then

                EXANZ.DisplayLayout.Bands(0).Columns("GP1").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP2").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP3").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP2").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP4").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP2").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP5").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP2").Width

            ElseIf CType(e.ColumnHeaders(0), Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Σ " & Bieter3 Then

                EXANZ.DisplayLayout.Bands(0).Columns("GP1").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP3").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP2").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP3").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP4").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP3").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP5").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP3").Width

            ElseIf CType(e.ColumnHeaders(0), Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Σ " & Bieter4 Then

                EXANZ.DisplayLayout.Bands(0).Columns("GP1").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP4").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP2").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP4").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP3").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP4").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP5").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP4").Width

            ElseIf CType(e.ColumnHeaders(0), Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Σ " & Bieter5 Then

                EXANZ.DisplayLayout.Bands(0).Columns("GP1").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP5").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP2").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP5").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP3").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP5").Width
                EXANZ.DisplayLayout.Bands(0).Columns("GP4").Width = EXANZ.DisplayLayout.Bands(0).Columns("GP5").Width

            End If

        Catch ex As Exception
            Exit Sub
        End Try

        ' Re-enables handling only after both blocks have finished.
        KeineEvents = False
    End Sub

    ''' <summary>
    ''' Configures the EXANZ grid's layout-storage properties, then loads this form's per-user
    ''' settings string DRVOR from KAVOR and applies it to the menu checks, window state and
    ''' position. It needs cnnPGMKAIBS to be open, which L_START does before calling it.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim CMD As New OdbcCommand

        EXANZ.iBSFirma = AppVar.FIRMA
        EXANZ.iBSProgramm = Me.Name
        EXANZ.iBSBenutzer = AppVar.BENUTZER
        EXANZ.iBSLayoutName = "STANDARD"
        EXANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        EXANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        CMD.Parameters.Clear()
        Try
            CMD.Connection = cnnPGMKAIBS

            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            CMD.Parameters.Add("PROGRAMM", Data.Odbc.OdbcType.Char).Value = Me.Name
            CMD.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            CMD.CommandType = CommandType.Text


            ' The adapter and table are fields, so L_SETZE_VG reuses them for the write back.
            daKAVOR.SelectCommand = CMD

            dtKAVOR.Clear()
            Dim AnzRows As Integer = daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete statements from the SELECT;
            ' passing True names the parameters after the columns.
            Dim cbK As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbK.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbK.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbK.GetDeleteCommand(True)

            Dim DrVorgabe As String = ""

            ' When no row exists for this program and user, a row with zero coordinates is
            ' inserted at once, so later reads and L_SETZE_VG find a row 0.
            If dtKAVOR.Rows.Count = 0 Then

                Dim MYROW As DataRow = dtKAVOR.NewRow
                PutItemID(DrVorgabe, "X_POS", "0")
                PutItemID(DrVorgabe, "Y_POS", "0")


                MYROW("DRVOR") = DrVorgabe
                MYROW("PROGRAMM") = Me.Name
                MYROW("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(MYROW)
                daKAVOR.Update(dtKAVOR)

            Else
                DrVorgabe = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' An empty entry, or any value other than "T", leaves tsm_SCHRIST unchecked; only "T"
            ' checks it and also calls L_SCHRIST.
            If CStr(iBSStr(GetItemID(DrVorgabe, "tsm_SCHRIST"))) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If CStr(iBSStr(GetItemID(DrVorgabe, "tsm_SCHRIST"))) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If CStr(iBSStr(GetItemID(DrVorgabe, "tsm_ZEINUM"))) = "" Then
                tsm_ZEINUM.Checked = False
            Else
                If CStr(iBSStr(GetItemID(DrVorgabe, "tsm_ZEINUM"))) = "T" Then
                    tsm_ZEINUM.Checked = True

                Else
                    tsm_ZEINUM.Checked = False
                End If
            End If

            ' Unlike the other flags, tsm_SYNC defaults to checked when its entry is empty, so
            ' column width sync starts on for a new row.
            If CStr(iBSStr(GetItemID(DrVorgabe, "tsm_SYNC"))) = "" Then
                tsm_SYNC.Checked = True
            Else
                If CStr(iBSStr(GetItemID(DrVorgabe, "tsm_SYNC"))) = "T" Then
                    tsm_SYNC.Checked = True

                Else
                    tsm_SYNC.Checked = False
                End If
            End If

            ' A maximized window ignores the stored coordinates. "ZENTRIERT" = "T" zeroes them,
            ' and a zero x_pos later selects CenterScreen.
            If CStr(iBSStr(GetItemID(DrVorgabe, "MERKER_MAX"))) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                x_pos = iBSInt(GetItemID(DrVorgabe, "X_POS"))
                y_pos = iBSInt(GetItemID(DrVorgabe, "Y_POS"))

                If CStr(iBSStr(GetItemID(DrVorgabe, "ZENTRIERT"))) = "T" Then
                    tsm_CENTER.Checked = True
                    x_pos = 0
                    y_pos = 0

                End If
            End If

            ' Each screen is checked against its own bounds, and the loop stops at the first
            ' screen whose width is below x_pos or whose height is below y_pos. Example: an x_pos
            ' of 2000 checked against a screen 1920 wide sets resolutionOK to False.
            Dim screens() As Screen = Screen.AllScreens
            Dim resolutionOK As Boolean = True
            Dim availableScreens As String = ""
            Dim ScrWidth As Integer
            Dim ScrHeight As Integer
            For Each scr As Screen In screens
                availableScreens += scr.DeviceName
                ScrWidth = scr.Bounds.Width
                ScrHeight = scr.Bounds.Height

                If x_pos > ScrWidth Then
                    resolutionOK = False
                    Exit For
                End If

                If y_pos > ScrHeight Then
                    resolutionOK = False
                    Exit For
                End If
            Next scr

            ' StartMerker reads False only while the simulated tsm_NORM click runs and is set back
            ' to True right after it.
            If resolutionOK = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True

            End If
            ' A zero x_pos centers the form; this covers a new row, a centered setting, or a
            ' window stored at the left edge. Any other value places the form at the stored point
            ' with its current size.
            If x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            ' The splitter value becomes 860 when it is stored as zero, and 400 if reading it
            ' throws.
            Dim v_ver As Integer = 0
            Try
                v_ver = iBSInt(GetItemID(DrVorgabe, "SPLITTER_VER"))
                If v_ver = 0 Then v_ver = 860
            Catch ex As Exception
                v_ver = 400
            End Try


        Catch ex As System.Exception

            ' Errors go to GL.Fehlermeldung and the settings not yet applied are skipped; the
            ' command is disposed in Finally either way.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub

        Finally

            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Writes the window state, position, centering flag and three menu flags back into the DRVOR
    ''' string of this form's KAVOR row. It reads row 0 directly, so it depends on the row that
    ''' L_HOLE_VG inserts when none exists.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim CMD As New OdbcCommand
        CMD.Parameters.Clear()
        Try
            CMD.Connection = cnnPGMKAIBS

            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            CMD.Parameters.Add("PROGRAMM", Data.Odbc.OdbcType.Char).Value = Me.Name
            CMD.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            CMD.CommandType = CommandType.Text


            daKAVOR.SelectCommand = CMD

            dtKAVOR.Clear()
            Dim AnzRows As Integer = daKAVOR.Fill(dtKAVOR)
            Dim cbK As New Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbK.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbK.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbK.GetDeleteCommand(True)

            Dim DrVorgabe As String = ""
            DrVorgabe = dtKAVOR.Rows(0).Item("DRVOR")

            Dim MYROW As DataRow
            MYROW = dtKAVOR.Rows(0)

            ' Flags are stored as "T" or "F", and L_HOLE_VG tests for "T".
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DrVorgabe, "MERKER_MAX", "T")
            Else
                PutItemID(DrVorgabe, "MERKER_MAX", "F")
            End If

            ' The position is stored even when the window is maximized. On load, MERKER_MAX "T"
            ' skips X_POS and Y_POS entirely. A minimized form keeps the previously stored
            ' position.
            If Me.WindowState <> FormWindowState.Minimized Then
                PutItemID(DrVorgabe, "X_POS", Me.Location.X)
                PutItemID(DrVorgabe, "Y_POS", Me.Location.Y)
            End If

            If Me.tsm_CENTER.Checked = True Then
                PutItemID(DrVorgabe, "ZENTRIERT", "T")
            Else
                PutItemID(DrVorgabe, "ZENTRIERT", "F")
            End If

            If Me.tsm_SCHRIST.Checked = True Then
                PutItemID(DrVorgabe, "tsm_SCHRIST", "T")
            Else
                PutItemID(DrVorgabe, "tsm_SCHRIST", "F")
            End If


            If Me.tsm_ZEINUM.Checked = True Then
                PutItemID(DrVorgabe, "tsm_ZEINUM", "T")
            Else
                PutItemID(DrVorgabe, "tsm_ZEINUM", "F")
            End If


            If Me.tsm_SYNC.Checked = True Then
                PutItemID(DrVorgabe, "tsm_SYNC", "T")
            Else
                PutItemID(DrVorgabe, "tsm_SYNC", "F")
            End If

            ' Only row 0 is modified after the fresh Fill, so Update sends just that row through
            ' the builder-made update command.
            MYROW("DRVOR") = DrVorgabe
            MYROW("PROGRAMM") = Me.Name
            MYROW("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)


        Catch ex As System.Exception

            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub

        Finally

            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Prepares the form in a fixed order: initial settings, tooltips, the two ODBC connections,
    ''' size and colors, and finally the stored user settings and L_LESE_SE. L_HOLE_VG must come
    ''' after the connections are opened because it queries over cnnPGMKAIBS.
    ''' </summary>
    Public Sub L_START()
        Me.iBS_SetStatusText("")
        Me.Refresh()

        Call START_INI()
        ' L_SCHRIST runs here unconditionally; L_HOLE_VG calls it again when the stored
        ' tsm_SCHRIST flag is "T".
        L_SCHRIST()


        PALAB(Me)


        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' If an open fails, DollarStatus is set to -999 and setup continues. Both opens share one
        ' Try, so cnnPGMKAIBS stays unopened when cnnPGMDBIBS already failed.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        Me.Text = Me_Text

        Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' When SCREEN_VER is below 555, the form height becomes SCREEN_VER minus 50 (for example
        ' 540 gives 490), and Panel1 is no longer anchored to the bottom, so it does not stretch
        ' with the height.
        If SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        Me.F7.ForeColor = F7_FARBE_V
        Me.F7.BackColor = F7_FARBE_H
        Me.F8.ForeColor = F8_FARBE_V
        Me.F8.BackColor = F8_FARBE_H

        L_HOLE_VG()
        L_LESE_SE()
    End Sub
End Class
