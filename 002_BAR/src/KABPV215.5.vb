' This form loads and saves one user's settings for this program from the KAVOR table, where the
' row keyed by program name and user holds all options as keyed items in the single DRVOR string,
' read with GetItemID and written with PutItemID. L_HOLE_VG reads that row, first inserting a
' default row if none exists, and restores window bounds, grid row height and menu check marks.
' L_SETZE_VG writes the current state back to the same row, so it relies on the row L_HOLE_VG
' creates. The StartMerker flag ties load, the first Paint and the tsm_NORM reset together. The
' font-size items tsm_08 to tsm_12 act as a single-choice group that calls L_ANZ.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports System.Threading

Partial Friend Class KABPV215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "Positionsvariable [11.11.2020]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ''' <summary>
    ''' Both connections are closed in KABPV215_FormClosed; cnnPGMKAIBS is the one the KAVOR
    ''' commands use.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As New Odbc.OdbcCommandBuilder

    Dim daKABPOV As New Odbc.OdbcDataAdapter
    Dim dtKABPOV As New DataTable
    Dim cbKABPOV As New Odbc.OdbcCommandBuilder

    Dim letztesFeld As Boolean = False

    Dim P_TRE As Boolean = True

    ''' <summary>
    ''' While True, tsm_NORM_Click does nothing and the next Paint runs its one-time grid focus
    ''' sequence; that Paint then sets it to False, which turns the reset on.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim ebene As Int32 = 1
    Dim nicht_da_pr As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0

    ''' <summary>
    ''' Window position last restored or reset; starts at 100 until L_HOLE_VG reads X_POS and Y_POS
    ''' from DRVOR.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    ''' <summary>
    ''' Grid row height; L_HOLE_VG replaces it with the stored PVEIN_ZH value, or 25 when that reads
    ''' as 0.
    ''' </summary>
    Dim pvein_zh As Integer = 25

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sets up the PVEIN grid's layout properties, then loads the settings row and applies it to
    ''' the window and menus; any exception inside the Try skips the remaining settings without a
    ''' message.
    ''' </summary>
    Private Sub L_HOLE_VG()
        PVEIN.iBSFirma = AppVar.FIRMA
        PVEIN.iBSProgramm = Me.Name
        PVEIN.iBSBenutzer = AppVar.BENUTZER
        PVEIN.iBSLayoutName = "STANDARD"
        PVEIN.iBSConnectionString = AppVar.cnnStrgDBIBS
        PVEIN.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE " &
                                   "PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the select command set
            ' just above, so daKAVOR.Update can write the row back later.
            Dim comKAVOR As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = comKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = comKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = comKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' When the query finds no row for this program and user, a row with defaults is built
            ' and saved at once, so later reads of Rows(0) in L_SETZE_VG have a row to work on.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim drKAVOR As DataRow = dtKAVOR.NewRow

                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "PVEIN_ZH", "25")
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")
                PutItemID(DRVOR, "X_POS", "377")
                PutItemID(DRVOR, "Y_POS", "129")
                PutItemID(DRVOR, "ME_X", "900")
                PutItemID(DRVOR, "ME_Y", "600")
                PutItemID(DRVOR, "MERKER_MAX", "F")
                drKAVOR("DRVOR") = DRVOR
                drKAVOR("PROGRAMM") = Me.Name
                drKAVOR("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                ' An existing row supplies DRVOR unchanged; keys missing from it fall back to the
                ' defaults applied below.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' A maximized window skips the size and position restore below; the menu options and
            ' row height after it are restored in both cases.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else

            Dim MEX, MEY As Int32

            ' Fallback size used when ME_X or ME_Y is unreadable or below 200, e.g. a stored ME_Y
            ' of 150 becomes 750.
            MEX = 1200
            MEY = 750


            Try
                MEX = iBSInt(GetItemID(DRVOR, "ME_X"))
                MEY = iBSInt(GetItemID(DRVOR, "ME_Y"))
                If MEX < 200 Then MEX = 1200
                If MEY < 200 Then MEY = 750
            Catch ex As Exception
                MEX = 1200
                MEY = 750
            End Try

            X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
            Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))
            ' Coordinates below 10 get the default corner, e.g. a stored X_POS of 5 opens the
            ' window at x 377.
            If X_POS < 10 Then X_POS = 377
            If Y_POS < 10 Then Y_POS = 129

            ' Width is capped at 900, so a stored ME_X of 1100, or the 1200 fallback, opens 900
            ' wide.
            If MEX > 900 Then MEX = 900

            If X_POS = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(X_POS, Y_POS, MEX, MEY)
            End If


            Dim Screens() = Screen.AllScreens

            Dim passt As Boolean = False

            Dim Hoehe As Integer = 0
            Dim Breite As Integer = 0
            Dim screenstring As String = ""

            ' Checks whether the saved top-left corner lies within the bounds of any screen. If no
            ' screen contains that point, the window is reset.
            For Each Screen As Screen In Screens
                screenstring &= Screen.DeviceName
                Breite = Screen.Bounds.Width
                Hoehe = Screen.Bounds.Height

                If Screen.Bounds.Contains(X_POS, Y_POS) Then passt = True : Exit For
            Next
            If passt = False Then
                ' tsm_NORM_Click returns at once while StartMerker is True, so the flag is dropped
                ' for this call to move the window to 0,0 at 1200 by 750 and save that. It is then
                ' set back so the first Paint still runs its grid sequence.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            End If

            ' Row height for the grid; a value that reads as 0, such as a missing key, gives 25.
            pvein_zh = iBSInt(GetItemID(DRVOR, "PVEIN_ZH"))
            If pvein_zh = 0 Then pvein_zh = 25

            ' Same pattern for every flag below: an empty value gives that option's default, "T"
            ' checks the item and any other value unchecks it. tsm_SCHRIST also runs L_SCHRIST
            ' when checked.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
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

            ' Only 9 to 12 select their own item; 8, an empty value or anything else selects
            ' tsm_08.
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

            If iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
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

            If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If
        Catch ex As Exception
            Exit Try

        Finally
            If cmdKAVOR IsNot Nothing Then cmdKAVOR.Dispose()
        End Try


        ' These color settings come after the Try, so they are applied even when loading the
        ' settings failed.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H
    End Sub
    ''' <summary>
    ''' Re-reads the settings row, rewrites each key from the current window and menu state and
    ''' saves it; with no row present, Rows(0) throws and the error dialog below is shown.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE " &
                                   "PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim comKAVOR As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = comKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = comKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = comKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            Dim drKAVOR As DataRow = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")
            End If
            ' Position and size are stored even when maximized; L_HOLE_VG ignores them while
            ' MERKER_MAX is "T".
            PutItemID(DRVOR, "X_POS", Me.Location.X)
            PutItemID(DRVOR, "Y_POS", Me.Location.Y)
            PutItemID(DRVOR, "ME_X", Me.Width)
            PutItemID(DRVOR, "ME_Y", Me.Height)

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

            If tsm_QUER.Checked = True Then
                PutItemID(DRVOR, "PDF_QUER", "T")
            Else
                PutItemID(DRVOR, "PDF_QUER", "F")
            End If

            ' The first checked size wins; with none checked the stored size is 8.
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

            ' With no active grid row the height read throws; the empty Catch keeps the PVEIN_ZH
            ' value already in DRVOR.
            Try
                PutItemID(DRVOR, "PVEIN_ZH", iBSInt(PVEIN.ActiveRow.Height))
            Catch ex As Exception

            End Try

            If tsm_SW.Checked = True Then
                PutItemID(DRVOR, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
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


            ' Assigning the columns marks the row modified, so Update sends the builder's UPDATE
            ' for it.
            drKAVOR("DRVOR") = DRVOR
            drKAVOR("PROGRAMM") = Me.Name
            drKAVOR("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' The dialog text is passed as keyed items in ASKText: T0 carries the message, B0 the
            ' only button caption, and the other T and B slots are cleared. DollarStatus is reset
            ' to 0 before ASK runs.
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

            Exit Try
        Finally
            If cmdKAVOR IsNot Nothing Then cmdKAVOR.Dispose()
        End Try
    End Sub

    Private Sub KABPV215_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Refresh repaints the form so the changed F7 color is visible during the 100 ms pause
        ' before it is set back.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()

        ' Both ODBC connections are closed after the form is disposed or left for its caller to
        ' dispose.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABPV215_Activated(sender As Object, e As EventArgs) Handles Me.Activated


    End Sub

    Private Sub KABPV215_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Focuses the grid and enters and leaves edit mode once; the first Paint after StartMerker is
    ''' True repeats the same sequence.
    ''' </summary>
    Private Sub XXX_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        PVEIN.Focus()
        PVEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
        PVEIN.PerformAction(UltraGridAction.ExitEditMode, False, False)

    End Sub

    ''' <summary>
    ''' Paint fires on every repaint, so StartMerker limits this body to one run; clearing it also
    ''' lets tsm_NORM_Click work from then on.
    ''' </summary>
    Private Sub KABPV215_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If StartMerker = False Then Exit Sub

        PVEIN.Focus()
        PVEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
        PVEIN.PerformAction(UltraGridAction.ExitEditMode, False, False)

        StartMerker = False

    End Sub


    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Call Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Call Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        Call RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

        Call HardCopy(Me)

    End Sub
    ''' <summary>
    ''' The toolbar button reuses the menu reset, including its StartMerker guard.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the window to 0,0 at 1200 by 750 and saves it at once. The next load caps the width
    ''' at 900 and moves x and y below 10 to 377 and 129.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 1200
        Me.Height = 750
        ' The form is set back to Normal before SetDesktopBounds, so a maximized window takes the
        ' new bounds.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        Call L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' Moving the window clears the status bar text; the read coordinates are not used further.
    ''' </summary>
    Private Sub KABPV215_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim xpos = Me.Location.X
        Dim ypos = Me.Location.Y
        Me.iBS_SetStatusText("")
    End Sub


    ''' <summary>
    ''' If the item is unchecked when the handler runs, it is checked again and the menu reopened
    ''' with no other change, so a size stays selected. Otherwise the other sizes are cleared, L_ANZ
    ''' applies the choice, and the Optionen and Grad menus are reopened so the new check mark stays
    ''' visible.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = True Then
        Else
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_ANZ()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same single-choice pattern as tsm_08_Click, for size 9.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = True Then
        Else
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_ANZ()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same single-choice pattern, for size 10.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = True Then
        Else
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_ANZ()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same single-choice pattern, for size 11.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = True Then
        Else
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        L_ANZ()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same single-choice pattern, for size 12.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = True Then
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()

            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        L_ANZ()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' The export caption follows the checked formats each time the Funktionen menu is entered;
    ''' with neither format checked the caption stays as it was.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    ''' <summary>
    ''' Export runs through L_EXCEL; its caption shows the formats chosen under tsm_EXART_EXCEL and
    ''' tsm_EXART_PDF.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        L_EXCEL()
    End Sub

End Class
