' Partial form for entering buyer references used for XRechnungen: Leitweg ID, order number,
' contract number and contract date. L_HOLE_VG reads this user's saved layout for this form from
' the KAVOR table, which stores it as one key/value string in DRVOR through GetItemID/PutItemID,
' and applies it to window size, position, splitter and menu checkmarks. L_SETZE_VG writes the
' current state back into the same row; it runs on FormClosed and after a reset to the standard
' layout. The StartMerker flag is true during startup so that some handlers do nothing, and the
' first Paint clears it. Arrow and Return keys move focus through the input fields in a fixed
' order.
Imports GL

Partial Friend Class KABXR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "XRechnung | ZUGFeRD [10.06.2024]"
    ''' <summary>
    ''' Shared application settings: firm, user name, connection string and layout management flag
    ''' are all read from here.
    ''' </summary>
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ''' <summary>
    ''' The KA connection is the one every query in this file uses; both connections are closed in
    ''' FormClosed.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daGLFIRMA As New Odbc.OdbcDataAdapter
    Dim dtGLFIRMA As New DataTable


    Dim daGLSL_UST As New Odbc.OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    Dim daGLZB As New Odbc.OdbcDataAdapter
    Dim dtGLZB As New DataTable

    Dim daFIBANK As New Odbc.OdbcDataAdapter
    Dim dtFIBANK As New DataTable

    Dim daFISTAMM As New Odbc.OdbcDataAdapter
    Dim dtFISTAMM As New DataTable

    Dim daFIPERS As New Odbc.OdbcDataAdapter
    Dim dtFIPERS As New DataTable

    Dim daFISACH As New Odbc.OdbcDataAdapter
    Dim dtFISACH As New DataTable

    Dim daBBKSTK As New Odbc.OdbcDataAdapter
    Dim dtBBKSTK As New DataTable

    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    ''' <summary>
    ''' These command builders are created empty here; the KAVOR and KAUSER adapters instead get
    ''' local builders bound at query time.
    ''' </summary>
    Dim cbKABPRO As New Odbc.OdbcCommandBuilder

    Dim daKABPRN As New Odbc.OdbcDataAdapter
    Dim dtKABPRN As New DataTable
    Dim cbKABPRN As New Odbc.OdbcCommandBuilder

    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New Odbc.OdbcCommandBuilder

    Dim daKABKOE As New Odbc.OdbcDataAdapter
    Dim dtKABKOE As New DataTable
    Dim cbKABKOE As New Odbc.OdbcCommandBuilder


    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' True while the form is starting up. tsm_NORM_Click and tsm_SCHRIST_CheckedChanged return
    ''' early while it is set, and the first Paint clears it.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim ebene As Integer = 1        '021116
    Dim nicht_da_pr As Boolean = True
    ''' <summary>
    ''' Name of the input field that last received focus, set by each Enter handler.
    ''' </summary>
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False

    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0
    ''' <summary>
    ''' Saved window position, read back in L_HOLE_VG; tsm_NORM_Click resets it to 0,0.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim rsplitter As Integer = 0
    Dim RKostenstelle As Integer = 0
    Dim dtBPO As New DataTable
    ''' <summary>
    ''' drBPO is a row created from dtBPO, a table that has no columns yet.
    ''' </summary>
    Dim drBPO As DataRow = dtBPO.NewRow

    ''' <summary>
    ''' Loads the layout saved for this form and this user and applies it, then reads the user's
    ''' current project. If the KAVOR query fails, the error is reported and the KAUSER step still
    ''' runs.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' The grid BAANZ gets firm, program, user and connection so it can load its own "STANDARD"
        ' layout.
        BAANZ.iBSFirma = AppVar.FIRMA
        BAANZ.iBSProgramm = Me.Name
        BAANZ.iBSBenutzer = AppVar.BENUTZER
        BAANZ.iBSLayoutName = "STANDARD"
        BAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        Using cmdKAVOR As New System.Data.Odbc.OdbcCommand()
            cmdKAVOR.Parameters.Clear()
            Try
                cmdKAVOR.Connection = cnnPGMKAIBS
                cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmdKAVOR.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' The command builder creates insert, update and delete commands from the SELECT,
                ' so daKAVOR.Update can later write the row back.
                Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
                '06.10.2016
                Dim V_ As String = ""
                ' When no row exists yet for this program and user, a default layout string is
                ' built, stored as a new row, and then used as V_ for the steps below.
                If daKAVOR.Fill(dtKAVOR) = 0 Then
                    Dim drKAVOR As DataRow = dtKAVOR.NewRow()
                    PutItemID(V_, "tsm_TT", "T")
                    PutItemID(V_, "SPLITTER_VER", "250")
                    PutItemID(V_, "X_POS", "275")
                    PutItemID(V_, "Y_POS", "129")
                    PutItemID(V_, "ME_X", "1180")
                    PutItemID(V_, "ME_Y", "800")
                    PutItemID(V_, "MERKER_MAX", "F")
                    drKAVOR("DRVOR") = V_
                    drKAVOR("PROGRAMM") = Me.Name
                    drKAVOR("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(drKAVOR)
                    daKAVOR.Update(dtKAVOR)
                Else
                    V_ = dtKAVOR.Rows(0)("DRVOR")
                End If
                If iBSStr(GetItemID(V_, "MERKER_MAX")) = "T" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' Fallback size, used when the stored values cannot be converted.
                    Dim ME_X As Integer = 1180 'd290111
                    Dim ME_Y As Integer = 800
                    Try
                        ME_X = iBSInt(GetItemID(V_, "ME_X"))
                        ME_Y = iBSInt(GetItemID(V_, "ME_Y"))
                        ' Stored sizes that are too small are replaced. A width of 150 becomes
                        ' 750. A height of 600 or less becomes 800, so a stored height of 600
                        ' loads as 800, while 700 is kept.
                        If ME_X < 200 Then ME_X = 750
                        If ME_Y < 200 Or ME_Y <= 600 Then
                            ME_Y = 800
                        End If
                    Catch ex As Exception
                        ME_X = 1180
                        ME_Y = 800
                    End Try
                    X_POS = iBSInt(GetItemID(V_, "X_POS"))
                    Y_POS = iBSInt(GetItemID(V_, "Y_POS"))
                    ' Coordinates below 10 fall back to the default position, so a stored X of 5
                    ' becomes 275.
                    If X_POS < 10 Then X_POS = 275
                    If Y_POS < 10 Then Y_POS = 129
                    If X_POS = 0 Then
                        Me.StartPosition = FormStartPosition.CenterScreen 'd050716CenterScreen
                    Else
                        Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                    End If
                End If
                ' Checks the stored position against every attached screen; the loop stops at the
                ' first screen that contains the position.
                Dim Screens As Screen() = Screen.AllScreens
                Dim ok As Boolean = False
                Dim Screennamen As String = ""
                Dim w As Integer
                Dim h As Integer
                For Each S As Screen In Screens
                    Screennamen = Screennamen & S.DeviceName
                    w = S.Bounds.Width
                    h = S.Bounds.Height
                    ' If the stored position is past the right or bottom edge of every attached
                    ' screen, the window is reset to the default placement below.
                    If X_POS <= S.Bounds.Right AndAlso Y_POS <= S.Bounds.Bottom Then
                        ok = True
                        Exit For
                    End If
                Next
                ' tsm_NORM_Click does nothing while StartMerker is set. It is cleared only for
                ' this call, so the window moves to 0,0 at 800x750 and that layout is saved. It is
                ' then set again so that the first Paint still runs its focus step.
                If Not ok Then
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If
                ' 130710
                ' Initialisierung des Splitters
                Dim rsplitter As Integer = 0

                Try
                    rsplitter = iBSInt(GetItemID(V_, "SPLITTER_VER"))
                    ' A stored value of 0 means nothing usable was saved, so 360 is used. If the
                    ' value cannot be converted or the splitter rejects it, 250 is used.
                    If rsplitter = 0 Then rsplitter = 360
                    SPLITTER_VER.SplitterDistance = rsplitter
                Catch ex As Exception
                    SPLITTER_VER.SplitterDistance = 250         '180812
                End Try
                SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
                ' An empty or missing tsm_SCHRIST entry leaves the option off. L_SCHRIST is called
                ' directly here because the CheckedChanged handler returns early while StartMerker
                ' is set.
                If iBSStr(GetItemID(V_, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                Else
                    If iBSStr(GetItemID(V_, "tsm_SCHRIST")) = "T" Then
                        tsm_SCHRIST.Checked = True
                        L_SCHRIST()
                    Else
                        tsm_SCHRIST.Checked = False
                    End If
                End If
                ' The tooltip option defaults to on when no value was stored, and is off only when
                ' the entry is not "T".
                If iBSStr(GetItemID(V_, "tsm_TT")) = "" Then
                    tsm_TT.Checked = True
                Else
                    If iBSStr(GetItemID(V_, "tsm_TT")) = "T" Then
                        tsm_TT.Checked = True
                    Else
                        tsm_TT.Checked = False
                    End If
                End If

            Catch ex As Exception
                Dim MEcc = New System.Diagnostics.StackTrace()
                Dim ff As Fehlermeldung = New Fehlermeldung(MEcc, ex, False, "")
            End Try
        End Using
        ' Projekt lesen und vorstellen
        Using cmdKAUSER As New System.Data.Odbc.OdbcCommand
            Try
                cmdKAUSER.Connection = cnnPGMKAIBS
                cmdKAUSER.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
                cmdKAUSER.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmdKAUSER.CommandType = CommandType.Text
                daKAUSER.SelectCommand = cmdKAUSER
                daKAUSER.Fill(dtKAUSER)
                PROJEKT_NR = iBSStr(dtKAUSER.Rows(0)("PROJEKT")).Trim
                Dim cbKAUSER As New Odbc.OdbcCommandBuilder(daKAUSER)

                daKAUSER.InsertCommand = cbKAUSER.GetInsertCommand(True)
                daKAUSER.UpdateCommand = cbKAUSER.GetUpdateCommand(True)
                daKAUSER.DeleteCommand = cbKAUSER.GetDeleteCommand(True)
            Catch ex As Exception
                Dim MEcc = New System.Diagnostics.StackTrace()
                Dim ff As Fehlermeldung = New Fehlermeldung(MEcc, ex, False, "")
                Exit Sub
            End Try
        End Using
        ' Gives the close (F7) and save (F8) buttons their normal foreground and background
        ' colors.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub
    ''' <summary>
    ''' Writes the current window state, position, size, splitter distance and option checkmarks
    ''' into this user's KAVOR row for this form. It reloads the row first, so it does not depend on
    ''' what an earlier query left in dtKAVOR.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Using cmdKAVOR As New System.Data.Odbc.OdbcCommand()
            cmdKAVOR.Parameters.Clear()
            Try
                cmdKAVOR.Connection = cnnPGMKAIBS
                cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmdKAVOR.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
                Dim V_ As String = ""
                ' Expects the row created by L_HOLE_VG. If the row is missing, Rows(0) throws and
                ' the user sees the error dialog in the Catch block below.
                V_ = dtKAVOR.Rows(0)("DRVOR")
                Dim drKAVOR As DataRow
                drKAVOR = dtKAVOR.Rows(0)
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(V_, "MERKER_MAX", "T")
                Else
                    PutItemID(V_, "MERKER_MAX", "F")
                End If
                ' The position and size are saved even when the window is maximized; on the next
                ' load MERKER_MAX = "T" means only the maximized state is applied.
                PutItemID(V_, "X_POS", Me.Location.X)
                PutItemID(V_, "Y_POS", Me.Location.Y)
                PutItemID(V_, "ME_X", Me.Width)
                PutItemID(V_, "ME_Y", Me.Height)
                Dim rsplitter As Integer = 0
                rsplitter = SPLITTER_VER.SplitterDistance 'nein 12.09.2019
                PutItemID(V_, "SPLITTER_VER", rsplitter)
                If tsm_SCHRIST.Checked Then
                    PutItemID(V_, "tsm_SCHRIST", "T")
                Else
                    PutItemID(V_, "tsm_SCHRIST", "F")
                End If
                If tsm_TT.Checked Then
                    PutItemID(V_, "tsm_TT", "T")
                Else
                    PutItemID(V_, "tsm_TT", "F")
                End If
                drKAVOR("DRVOR") = V_
                drKAVOR("PROGRAMM") = Me.Name
                drKAVOR("BENUTZER") = AppVar.BENUTZER
                daKAVOR.Update(dtKAVOR)
            Catch e As Exception
                '12.05.2015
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
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Flashes F7, saves the layout, then disposes the form and closes both ODBC connections.
    ''' Saving has to come before the connections are closed, because L_SETZE_VG queries through
    ''' cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABXR111_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Call L_SETZE_VG()
        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub
    Private Sub KABXR111_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub
    Private Sub KABXR111_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub
    ''' <summary>
    ''' Runs its body only on the first Paint after startup: it clears StartMerker so the
    ''' startup-guarded handlers become active, and puts focus on the first input field.
    ''' </summary>
    Private Sub KABXR111_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Not StartMerker Then Exit Sub
        StartMerker = False
        Leitweg_ID.Focus()
    End Sub
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe") 'nein 291121
    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe") 'nein 291121
    End Sub
    ''' <summary>
    ''' Changes the button color, repaints, and waits 100 ms so the press is visible before the form
    ''' closes.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()
    End Sub
    ''' <summary>
    ''' Same visual flash as F7, but calls L_SPEICHERN and restores the color after it returns.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        L_SPEICHERN()
        F8.BackColor = F8_FARBE_H
    End Sub
    Private Sub tsmiMaskeBeenden_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
    Private Sub tsm_ENDE_Click(ByVal sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub
    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    ''' <summary>
    ''' Resets the window to a normal 800x750 window at 0,0 and saves that layout at once. It is
    ''' ignored during startup unless StartMerker has been cleared first.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 800
        Me.Height = 750
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub
    ''' <summary>
    ''' Shows the new window coordinates in the status bar each time the form is moved.
    ''' </summary>
    Private Sub KABXR111_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim X As Integer = Me.Location.X
        Dim Y As Integer = Me.Location.Y
        Me.iBS_SetStatusText("X=" & X & " Y=" & Y)
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Enables or disables the tooltip component to match the menu checkmark, then reopens the
    ''' Optionen menu so it stays open after the click.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Finds the folder for info files in the global KAVOR row (program GLOBAL, user ALLE) and
    ''' appends the subfolder Auftragsdaten. For example, an INFO entry of "D:\Docs " gives
    ''' "D:\Docs\Auftragsdaten". If there is no global row, a message is shown and no window opens.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Using cmdKAVOR As New System.Data.Odbc.OdbcCommand()
            cmdKAVOR.Parameters.Clear()
            Try
                cmdKAVOR.Connection = cnnPGMKAIBS
                cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                cmdKAVOR.CommandType = CommandType.Text
                ' This reuses the form's KAVOR adapter and table, so afterwards dtKAVOR holds the
                ' global row; L_SETZE_VG reloads before writing.
                daKAVOR.SelectCommand = cmdKAVOR
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim V_ As String = ""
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
                End If

                V_ = dtKAVOR.Rows(0)("DRVOR")

                PROGRAMM_INFO = iBSStr(GetItemID(V_, "INFO")).Trim & "\" & "Auftragsdaten"


            Catch ex As Exception
                Dim MEcc = New System.Diagnostics.StackTrace()
                Dim ff As Fehlermeldung = New Fehlermeldung(MEcc, ex, False, "")
                Exit Sub
            End Try
        End Using
        ' Opens the info window as a form owned by this one, so it stays tied to this form.
        Dim INFOScreen As New ANZINFO
        Me.AddOwnedForm(INFOScreen)
        INFOScreen.ShowInTaskbar = True
        INFOScreen.Text = "" & "Auftragsdaten" & ""
        Try
            INFOScreen.Show()
            INFOScreen.Activate()
        Catch ex As Exception
            Dim MEcc = New System.Diagnostics.StackTrace()
            Dim fm As Fehlermeldung = New Fehlermeldung(MEcc, ex, False, "")
        Finally
        End Try
    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    ''' <summary>
    ''' Ignored during startup, because L_HOLE_VG sets the checkmark itself and calls L_SCHRIST
    ''' directly.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Each field's Enter handler highlights the field in the active colors, shows a hint in the
    ''' status bar and records the field name in AKT_FELD; its Leave handler restores the display
    ''' colors and clears the hint.
    ''' </summary>
    Private Sub Leitweg_ID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Leitweg_ID.Enter
        Leitweg_ID.Appearance.ForeColor = FARBE_AKT_V
        Leitweg_ID.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Leitweg ID des AG für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Leitweg_ID"
    End Sub
    ''' <summary>
    ''' Key value 40 (down arrow) and 13 (Return) move to Bestellnummer, 38 (up arrow) stays on this
    ''' first field, and 127 closes the form through F7. The other listed keys do nothing.
    ''' </summary>
    Private Sub Leitweg_ID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Leitweg_ID.KeyDown
        Select Case e.KeyValue
            Case 38             'Up pfeil
                Leitweg_ID.Focus()

            Case 40             'Down Pfeil
                Bestellnummer.Focus()

            Case 39             'Right pfeil

            Case 37             'Left pfeil

            Case 34             'PgDn

            Case 36             'Pos1
            Case 13             'Return
                Bestellnummer.Focus()
            Case 127            'Del
                F7.PerformClick()
            Case 35             'End
        End Select
    End Sub
    Private Sub Leitweg_ID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Leitweg_ID.Leave
        Leitweg_ID.Appearance.ForeColor = FARBE_ANZ_V
        Leitweg_ID.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub Bestellnummer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bestellnummer.Enter
        Bestellnummer.Appearance.ForeColor = FARBE_AKT_V
        Bestellnummer.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Bestellnummer des AG für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Bestellnummer"
    End Sub
    ''' <summary>
    ''' Up goes back to Leitweg_ID; down and Return go on to Vertragsnummer; key value 127 closes
    ''' the form through F7.
    ''' </summary>
    Private Sub Bestellnummer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Bestellnummer.KeyDown
        Select Case e.KeyValue
            Case 38             'Up pfeil
                Leitweg_ID.Focus()

            Case 40             'Down Pfeil
                Vertragsnummer.Focus()

            Case 39             'Right pfeil

            Case 37             'Left pfeil

            Case 34             'PgDn

            Case 36             'Pos1
            Case 13             'Return
                Vertragsnummer.Focus()
            Case 127            'Del
                F7.PerformClick()
            Case 35             'End
        End Select
    End Sub
    Private Sub Bestellnummer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bestellnummer.Leave
        Bestellnummer.Appearance.ForeColor = FARBE_ANZ_V
        Bestellnummer.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub Vertragsnummer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vertragsnummer.Enter
        Vertragsnummer.Appearance.ForeColor = FARBE_AKT_V
        Vertragsnummer.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Vertragsnummer des AG für XRechnungen.")
        Me.Refresh()
        AKT_FELD = "Vertragsnummer"
    End Sub
    ''' <summary>
    ''' Up goes back to Bestellnummer; down and Return go on to Vertragvom; key value 127 closes the
    ''' form through F7.
    ''' </summary>
    Private Sub Vertragsnummer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Vertragsnummer.KeyDown
        Select Case e.KeyValue
            Case 38             'Up pfeil
                Bestellnummer.Focus()

            Case 40             'Down Pfeil
                Vertragvom.Focus()

            Case 39             'Right pfeil

            Case 37             'Left pfeil

            Case 34             'PgDn

            Case 36             'Pos1
            Case 13             'Return
                Vertragvom.Focus()
            Case 127            'Del
                F7.PerformClick()
            Case 35             'End
        End Select
    End Sub
    Private Sub Vertragsnummer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vertragsnummer.Leave
        Vertragsnummer.Appearance.ForeColor = FARBE_ANZ_V
        Vertragsnummer.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The status hint here gives no XRechnung context, unlike the other three fields.
    ''' </summary>
    Private Sub Vertragvom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Vertragvom.Enter
        Vertragvom.Appearance.ForeColor = FARBE_AKT_V
        Vertragvom.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Vertrag vom.")
        Me.Refresh()
        AKT_FELD = "Vertragvom"
    End Sub
End Class
