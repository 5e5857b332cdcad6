' Restores and saves this form's per-user window layout as a keyed settings string in the KAVOR
' row matching the form name and user, reads the user's project from KAUSER, and handles the menu,
' toolbar and F7/F8 buttons. On load, L_START runs first; L_HOLE_VG reads position, size, splitter
' distance and the tooltip and font options, creating a default row when none exists. L_SETZE_VG
' writes the current layout back on close and after a layout reset. StartMerker is True during
' startup so the reset and font-option handlers stay inactive, and the first Paint clears it. The
' helper routines copy values between data rows and numeric editors or combos, treating empty and
' zero as no value.
Option Explicit On
Imports CLASSES
Imports GL

Partial Friend Class KABOZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Me_Text As String = "OZ Maske [07.07.2021]"

    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    ''' <summary>
    ''' cnnPGMKAIBS carries every KAVOR and KAUSER query in this class; both connections are closed
    ''' in FormClosed only after the settings have been saved.
    ''' </summary>
    Dim cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection

    ''' <summary>
    ''' daKAVOR and dtKAVOR are shared by L_HOLE_VG, L_SETZE_VG and tsm_INFO_Click; each clears and
    ''' refills dtKAVOR with its own query, so the table holds the result of whichever ran last.
    ''' </summary>
    Private daKAVOR As New Odbc.OdbcDataAdapter
    Private dtKAVOR As New DataTable
    Private daGLSL_UST As New Odbc.OdbcDataAdapter
    Private dtGLSL_UST As New DataTable
    Private daKASFIT As New Odbc.OdbcDataAdapter
    Private dtKASFIT As New DataTable

    Private daKABPRO As New Odbc.OdbcDataAdapter
    Private dtKABPRO As New DataTable
    Private cbKABPRO As New Odbc.OdbcCommandBuilder
    Private daKABPRN As New Odbc.OdbcDataAdapter
    Private dtKABPRN As New DataTable
    Private cbKABPRN As New Odbc.OdbcCommandBuilder
    Private daKABPRZ As New Odbc.OdbcDataAdapter
    Private dtKABPRZ As New DataTable
    Private cbKABPRZ As New Odbc.OdbcCommandBuilder

    Private letztesFeld As Boolean = False
    Private P_TRE As Boolean = True
    ''' <summary>
    ''' While True, tsm_NORM_Click and tsm_SCHRIST_CheckedChanged return at once; the first Paint
    ''' sets it False, and L_HOLE_VG lowers it briefly to force a reset.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private ebene As Integer = 1
    Private nicht_da_pr As Boolean = True
    Private AKT_FELD As String = ""
    Private P_SORT As String = ""
    Private loe_projekt As String = ""
    Private nichts_machen As Boolean = False
    Private HITS As Integer = 0
    Private hits_ba As Integer = 0
    Private ADNR As Integer = 0

    ''' <summary>
    ''' Saved desktop position; an X_POS of 0 means the form opens centred on screen.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    Private rsplitter As Integer = 0

    Private anzanz As Integer = 0

    ''' <summary>
    ''' One bold hover font shared by F7 and F8, created on mouse enter and disposed on mouse leave.
    ''' </summary>
    Private fntF7F8 As Drawing.Font = Nothing

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' A DBNull column gives "" through ToString, so both an empty column and 0 clear the editor;
    ''' for example 42 shows 42, while 0 and DBNull show nothing.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CType(ue_dr.Item(ue_FeldName), Integer) <> 0 Then
                ue_UNE.Value = CType(ue_dr.Item(ue_FeldName), Integer)
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Same mapping as DB2UNEInteger for Long columns.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CType(ue_dr.Item(ue_FeldName), Long) <> 0 Then
                ue_UNE.Value = CType(ue_dr.Item(ue_FeldName), Long)
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' With no combo selection, writes DBNull when ue_DBNull is True, otherwise the fallback
    ''' ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr.Item(ue_FeldName) = CType(ue_UCBO.Value, Integer)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Nothing, empty text and zero all count as no value; for example 0.0 with ue_DBNull False and
    ''' ue_Wert 1 stores 1.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Double) <> 0 Then
            ue_dr.Item(ue_FeldName) = CType(ue_UNE.Value, Double)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' The zero test converts to Double, so a fraction such as 0.4 counts as a value, and CType
    ''' then rounds it to the stored Integer 0.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Double) <> 0 Then
            ue_dr.Item(ue_FeldName) = CType(ue_UNE.Value, Integer)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rules as UNE2DBInteger, with the zero test and the stored value both as Long.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Long) <> 0 Then
            ue_dr.Item(ue_FeldName) = CType(ue_UNE.Value, Long)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs the startup routine, translates the controls, then puts focus on OZ_PO_STELLEN.
    ''' </summary>
    Private Sub KABOZ111_Load(sender As System.Object,
                              e As System.EventArgs) Handles Me.Load
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
        OZ_PO_STELLEN.Focus()
    End Sub

    ''' <summary>
    ''' Loads the settings row for this form name and user, builds a default row if none exists, and
    ''' applies size, position, splitter and menu options; then reads the user's project and sets
    ''' the F7/F8 colours.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim SelectCommand_Local As New System.Data.Odbc.OdbcCommand
        SelectCommand_Local.Parameters.Clear()

        Try
            SelectCommand_Local.Connection = cnnPGMKAIBS
            SelectCommand_Local.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            SelectCommand_Local.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            SelectCommand_Local.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            SelectCommand_Local.CommandType = Data.CommandType.Text
            daKAVOR.SelectCommand = SelectCommand_Local
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim DR As System.Data.DataRow
            Dim DRVOR As String = ""
            ' The check uses the row count returned by this second Fill; zero means no stored row,
            ' so a default settings string is built and inserted through the generated insert
            ' command.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                DR = dtKAVOR.NewRow
                ' Defaults: tooltips on, splitter 300, position 0/0 (which later means centred)
                ' and size 1040 by 470.
                PutItemID(DRVOR, "tsm_TT", "T")

                PutItemID(DRVOR, "SPLITTER_VER", "300")

                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1040")
                PutItemID(DRVOR, "ME_Y", "470")
                DR.Item("DRVOR") = DRVOR
                DR.Item("PROGRAMM") = Me.Name
                DR.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(DR)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' Fallback size used when the stored values are missing, unreadable or below 200; for
            ' example ME_X "150" gives a width of 1040.
            Dim breite As Integer = 1040
            Dim hoehe As Integer = 470

            Try
                breite = iBSInt(GetItemID(DRVOR, "ME_X"))
                hoehe = iBSInt(GetItemID(DRVOR, "ME_Y"))
                If breite < 200 Then breite = 1040
                If hoehe < 200 Then hoehe = 470
            Catch ex As Exception
                breite = 1040
                hoehe = 470
            End Try

            X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
            Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

            ' Only X is tested, so a stored X of 0 centres the form whatever Y holds.
            If X_POS = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(X_POS, Y_POS, breite, hoehe)
            End If

            Dim screens = Screen.AllScreens
            Dim ssss As Boolean = False
            Dim xx As String = ""
            Dim g_X As Integer
            Dim g_Y As Integer
            ' If the saved position lies past the right or bottom edge of every attached screen,
            ' the layout is reset to the defaults. For example, X_POS 2500 with a single
            ' 1920-pixel screen resets it.
            For Each scrn In screens
                xx &= scrn.DeviceName
                g_X = scrn.Bounds.Width
                g_Y = scrn.Bounds.Height

                If X_POS <= scrn.Bounds.Right And Y_POS <= scrn.Bounds.Bottom Then
                    ssss = True
                    Exit For
                End If
            Next
            ' StartMerker is lowered so the guard in tsm_NORM_Click lets the reset run; that reset
            ' also saves the defaults straight away through L_SETZE_VG.
            If ssss = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If


            ' Setting Checked here raises CheckedChanged, but that handler returns while
            ' StartMerker is True, so L_SCHRIST is called directly; only "T" turns the option on.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                Select Case iBSStr(GetItemID(DRVOR, "tsm_SCHRIST"))
                    Case "T"
                        tsm_SCHRIST.Checked = True
                        L_SCHRIST()
                    Case Else
                        tsm_SCHRIST.Checked = False
                End Select
            End If

            ' An empty value leaves tooltips on; any stored value other than "T" turns them off.
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                Select Case iBSStr(GetItemID(DRVOR, "tsm_TT"))
                    Case "T"
                        tsm_TT.Checked = True
                    Case Else
                        tsm_TT.Checked = False
                End Select
            End If

            Dim x1 As Integer = 0
            Try
                ' A stored 0 becomes 300; if assigning the distance throws, 300 is used and Exit
                ' Sub leaves the whole method, so the border style, the KAUSER lookup and the
                ' F7/F8 colours are skipped.
                x1 = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                If x1 = 0 Then
                    x1 = 300
                End If
                SPLITTER_VER.SplitterDistance = x1
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 300
                Exit Sub
            End Try

            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle



        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and the method goes on to the user lookup.
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
        Finally
            If SelectCommand_Local IsNot Nothing Then
                SelectCommand_Local.Dispose()
            End If
        End Try


        'User.....
        Dim SelectCommand_Local2 As New System.Data.Odbc.OdbcCommand
        Try
            SelectCommand_Local2.Connection = cnnPGMKAIBS
            ' PROJEKT_NR comes from the first KAUSER row for the user; with no row, Rows(0)
            ' throws, the error is shown and the method exits before the colours are set.
            SelectCommand_Local2.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            SelectCommand_Local2.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            SelectCommand_Local2.CommandType = Data.CommandType.Text
            daKAUSER.SelectCommand = SelectCommand_Local2
            daKAUSER.Fill(dtKAUSER)
            PROJEKT_NR = iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")).Trim

            ' Generated commands let later changes in dtKAUSER be written back through
            ' daKAUSER.Update.
            Dim cbUSER As New Odbc.OdbcCommandBuilder(daKAUSER)
            daKAUSER.InsertCommand = cbUSER.GetInsertCommand(True)
            daKAUSER.UpdateCommand = cbUSER.GetUpdateCommand(True)
            daKAUSER.DeleteCommand = cbUSER.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If SelectCommand_Local2 IsNot Nothing Then SelectCommand_Local2.Dispose()
        End Try
        'User.....

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub

    ''' <summary>
    ''' Re-reads the settings row and writes back the current layout; it needs the row that
    ''' L_HOLE_VG creates, since a missing row makes Rows(0) throw and shows the error dialog.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim SelectCommand_Local As New System.Data.Odbc.OdbcCommand
        SelectCommand_Local.Parameters.Clear()

        Try
            SelectCommand_Local.Connection = cnnPGMKAIBS
            SelectCommand_Local.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            SelectCommand_Local.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            SelectCommand_Local.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            SelectCommand_Local.CommandType = Data.CommandType.Text
            daKAVOR.SelectCommand = SelectCommand_Local
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dim DR As DataRow
            DR = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")
            End If

            Dim bnds As Drawing.Rectangle = Me.Bounds
            ' A minimized form reports a parked position such as -32000, so the restore bounds are
            ' saved instead.
            If Me.WindowState = FormWindowState.Minimized Then bnds = Me.RestoreBounds
            PutItemID(DRVOR, "X_POS", CType(bnds.X, String))
            PutItemID(DRVOR, "Y_POS", CType(bnds.Y, String))
            PutItemID(DRVOR, "ME_X", CType(bnds.Width, String))
            PutItemID(DRVOR, "ME_Y", CType(bnds.Height, String))

            Dim x1 As Integer = 0
            x1 = SPLITTER_VER.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_VER", CType(x1, String))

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

            DR.Item("DRVOR") = DRVOR
            DR.Item("PROGRAMM") = Me.Name
            DR.Item("BENUTZER") = AppVar.BENUTZER
            ' Writes the changed row through the update command generated from the builder.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' The dialog text is a keyed string: T0 to T5 hold text lines and B0 to B5 button
            ' captions, with only T0 and the OK button filled; DollarStatus is reset to 0 before
            ' ASK.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
            Exit Sub
        Finally
            If SelectCommand_Local IsNot Nothing Then
                SelectCommand_Local.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Flashes F7, saves the layout, then closes the connections; the save has to come first
    ''' because L_SETZE_VG queries through cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABOZ111_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        ' The pause after Refresh keeps the pressed colour visible for 100 ms before the normal
        ' colour returns.
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        L_SETZE_VG()
        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABOZ111_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub KABOZ111_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub

    ''' <summary>
    ''' One-shot handler: the first paint ends the startup phase, which enables the guarded menu
    ''' handlers, and sets the focus.
    ''' </summary>
    Private Sub KABOZ111_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then Exit Sub
        StartMerker = False
        OZ_PO_STELLEN.Focus()
        Exit Sub
    End Sub

#Region "L_SPEICHERN 208,50"
    ''' <summary>
    ''' Starts the system calculator; the handler below starts Notepad the same way.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
        Exit Sub
    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
        Exit Sub
    End Sub
    ''' <summary>
    ''' Closing raises FormClosed, which saves the layout.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()
    End Sub
    ''' <summary>
    ''' The pressed colour stays on F8 for the whole of L_SPEICHERN and is reset only after it
    ''' returns.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        L_SPEICHERN()

        F8.BackColor = F8_FARBE_H
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        GLModule.HardCopy(Me)
    End Sub


    ''' <summary>
    ''' Forwards to the menu item so both entries share the StartMerker guard and the reset logic.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    ''' <summary>
    ''' Resets to the default size and splitter at the top-left of the desktop and saves at once;
    ''' with the working area starting at 0 the stored X_POS is 0, so the next start opens centred.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 1040
        Me.Height = 470
        SPLITTER_VER.SplitterDistance = 300
        Me.WindowState = FormWindowState.Normal

        Me.SetDesktopBounds(0, 0, Me.Width, Me.Height)
        L_SETZE_VG()
        Exit Sub
    End Sub

    Private Sub B_Excel_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Reopens the options drop-down so the menu stays open after the toggle.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reads the GLOBAL/ALLE settings row to build PROGRAMM_INFO, for example an INFO value of
    ''' "X:\Info" gives "X:\Info\OZ Maske", then opens the info window; this replaces the form's row
    ''' in dtKAVOR, which L_SETZE_VG refills before writing.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim SelectCommand_Local As New System.Data.Odbc.OdbcCommand
        SelectCommand_Local.Parameters.Clear()

        Try
            SelectCommand_Local.Connection = cnnPGMKAIBS
            SelectCommand_Local.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            SelectCommand_Local.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            SelectCommand_Local.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            SelectCommand_Local.CommandType = Data.CommandType.Text
            daKAVOR.SelectCommand = SelectCommand_Local
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                Exit Sub
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\OZ Maske"

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If SelectCommand_Local IsNot Nothing Then
                SelectCommand_Local.Dispose()
            End If
        End Try


        ' Added as an owned form so it stays above this form and closes with it.
        Dim formA = New ANZINFO
        Me.AddOwnedForm(formA)
        formA.ShowInTaskbar = True
        formA.Text = "OZ Maske"
        Try
            formA.Show()
            formA.Activate()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' Ignored during startup, when L_HOLE_VG calls L_SCHRIST itself.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
#End Region

#Region "F7-Start"
    ''' <summary>
    ''' The bold font is created only when none is held, so repeated enters reuse one instance.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        If fntF7F8 Is Nothing Then fntF7F8 = New Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F7.Font = fntF7F8
        F7.Focus()
    End Sub
    ''' <summary>
    ''' The control is switched back to FTAf0 before the shared font is disposed, so it never keeps
    ''' a disposed font.
    ''' </summary>
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
        If fntF7F8 IsNot Nothing Then fntF7F8.Dispose() : fntF7F8 = Nothing
    End Sub
#End Region

#Region "F8-Weiter"
    ''' <summary>
    ''' Same hover handling as F7, sharing the same font field.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        If fntF7F8 Is Nothing Then fntF7F8 = New Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F8.Font = fntF7F8
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        If fntF7F8 IsNot Nothing Then fntF7F8.Dispose() : fntF7F8 = Nothing
    End Sub
#End Region

End Class
