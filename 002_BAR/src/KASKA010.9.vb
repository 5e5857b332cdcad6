' Loads and saves this form's preferences per program name and user, and connects its function
' keys, menu items and checkboxes to the form's other routines. L_HOLE_VG reads the KAVOR row for
' the form name and user, and inserts a default row when none exists. It then applies the window
' size and position, the splitter distance, the panel order, the menu check marks and the GRAD
' choice. L_SETZE_VG writes the current state back into the same row. All settings are kept as one
' key/value string in the DRVOR column, read with GetItemID and written with PutItemID.
' StartMerker blocks the layout reset in tsm_NORM_Click until the first Paint, and ebene decides
' whether F7 steps back from level 2 or closes the form.
#Region "Imports"
Imports iBS
Imports System.Data.Odbc

Imports GL
Imports Infragistics.Win

Imports Microsoft.Win32

#End Region

Partial Class KASKA010
#Region "Verschiedenes"
    Inherits CYLARIA.ENTW.iBS.iBSForm
    Dim Me_Text As String = "010 Kostenarten [11.01.2024]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben


    ''' <summary>
    ''' Both connections are closed in the FormClosed handler; the KAVOR queries run on cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection

    Dim daGLSL_UST As New OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    ''' <summary>
    ''' Adapter and table for the KAVOR settings row; the load and save methods both rebind its
    ''' SelectCommand and regenerate its insert, update and delete commands before use.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKASKOA As New OdbcDataAdapter
    Dim dtKASKOA As New DataTable
    Dim cbKASKOA As New OdbcCommandBuilder

    Dim daKASKOE As New OdbcDataAdapter
    Dim dtKASKOE As New DataTable
    Dim cbKASKOE As New OdbcCommandBuilder

    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' True until the first Paint; while it is set, tsm_NORM_Click returns at once, so the layout
    ''' reset runs only on request or when L_HOLE_VG clears this flag for the call.
    ''' </summary>
    Dim StartMerker As Boolean = True

    ''' <summary>
    ''' Screen level, 1 or 2; F7 goes from 2 back to 1 and otherwise closes the form, and F8 always
    ''' sets it to 1.
    ''' </summary>
    Dim ebene As Integer = 1

    Dim letzte_ka As String = ""

    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""

    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0

    ''' <summary>
    ''' Stored window position; an X_POS of 0 makes L_HOLE_VG centre the form instead of applying
    ''' the stored bounds.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim rsplitter As Integer = 0

    ''' <summary>
    ''' Row height restored from the KAANZ_ZH setting, or 25 when that value is 0.
    ''' </summary>
    Dim kaanz_zh As Integer = 25

    ''' <summary>
    ''' 1 when Panel_LI and Panel_RE have been swapped between the splitter's two panels, else 0;
    ''' saved as the PanReLi setting.
    ''' </summary>
    Dim PanReLi As Integer = 0

    Dim Hinweis1 As Boolean = False
    Dim Hinweis2 As Boolean = False
    Dim NichtMehrWarnen As Boolean = False
#End Region

#Region "Laden der Vorgaben"
    ''' <summary>
    ''' Reads the preference row and applies it to the form; StartPosition and the desktop bounds
    ''' set here only take effect as intended before the form is first shown.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' Both controls get the same company, program, user, layout name STANDARD, connection
        ' string and layout-management flag from AppVar.
        KAANZ.iBSFirma = AppVar.FIRMA
        KAANZ.iBSProgramm = Me.Name
        KAANZ.iBSBenutzer = AppVar.BENUTZER
        KAANZ.iBSLayoutName = "STANDARD"
        KAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmmDBIBS As New OdbcCommand
        cmmDBIBS.Parameters.Clear()
        Try

            cmmDBIBS.Connection = cnnPGMKAIBS
            ' ODBC parameters bind by position: the ? markers take the parameters in the order
            ' they are added, program name first, then user.
            cmmDBIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmmDBIBS.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmmDBIBS.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmmDBIBS.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmmDBIBS
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete statements from the select, so
            ' daKAVOR.Update can write a new or changed row back to KAVOR.
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            With dtKAVOR

                Dim DRVOR As String = ""

                ' The row count returned by this Fill picks the branch: 0 means no stored row for
                ' this program and user, so a default settings string is built and inserted at
                ' once.
                If daKAVOR.Fill(dtKAVOR) = 0 Then
                    Dim drKAVOR As DataRow = dtKAVOR.NewRow
                    ' Defaults traced through the code below: X_POS 0 centres the form, the size
                    ' is 1290 x 700, the splitter is 305, tsm_TT and Excel export are checked, and
                    ' GRAD 8 checks tsm_08.
                    PutItemID(DRVOR, "tsm_TT", "T")
                    PutItemID(DRVOR, "GRAD", "8")
                    PutItemID(DRVOR, "OZANZ_ZH", "25")
                    PutItemID(DRVOR, "PDF_QUER", "F")
                    PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                    PutItemID(DRVOR, "EXART_EXCEL", "T")
                    PutItemID(DRVOR, "EXART_PDF", "F")
                    PutItemID(DRVOR, "SPLITTER_VER", "305")
                    PutItemID(DRVOR, "X_POS", "0")
                    PutItemID(DRVOR, "Y_POS", "0")
                    PutItemID(DRVOR, "ME_X", "1290")
                    PutItemID(DRVOR, "ME_Y", "700")
                    PutItemID(DRVOR, "MERKER_MAX", "F")

                    drKAVOR("DRVOR") = DRVOR
                    drKAVOR("PROGRAMM") = Me.Name
                    drKAVOR("BENUTZER") = AppVar.BENUTZER

                    dtKAVOR.Rows.Add(drKAVOR)
                    daKAVOR.Update(dtKAVOR)
                Else
                    ' Only the first returned row is used.
                    DRVOR = dtKAVOR.Rows(0)("DRVOR")
                End If

                ' A maximised form ignores the stored size and position.
                If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Dim ME_X As Integer = 1290
                    Dim ME_Y As Integer = 700

                    Try
                        ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                        ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                        ' Sizes under 200 pixels and unreadable values fall back to 1290 x 700;
                        ' for example, a stored ME_X of 150 becomes 1290.
                        If ME_X < 200 Then ME_X = 1290
                        If ME_Y < 200 Then ME_Y = 700

                    Catch ex As Exception
                        ME_X = 1290
                        ME_Y = 700
                    End Try

                    X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                    Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

                    ' Only X_POS is tested, so X 0 with Y 300 still centres the form.
                    If X_POS = 0 Then

                        Me.StartPosition = FormStartPosition.CenterScreen
                    Else

                        Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                    End If
                End If

                Dim bounds As Rectangle
                Dim allScreens As Screen() = System.Windows.Forms.Screen.AllScreens

                Dim all_in As Boolean = False

                Dim allen As String = ""
                Dim hoehe As Integer
                Dim breite As Integer

                ' Each monitor's Right and Bottom edges are compared with the stored top-left
                ' corner; for example, with one 1920 x 1080 monitor at the origin, a stored X_POS
                ' of 2500 leaves all_in False.
                For Each monitor As Screen In allScreens

                    allen = allen & monitor.DeviceName

                    breite = monitor.Bounds.Right
                    hoehe = monitor.Bounds.Bottom

                    ' The stored position counts as inside unless it is past the right or bottom
                    ' edge of every monitor; only then is the layout reset.
                    If X_POS <= breite AndAlso Y_POS <= hoehe Then
                        all_in = True
                        Exit For
                    End If

                Next

                If all_in = False Then
                    ' StartMerker is cleared for this call because tsm_NORM_Click returns
                    ' immediately while it is set; it is then restored so that the first Paint
                    ' still sets the focus.
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If

                ' Each check mark is stored as T or F; an empty value gives the menu default,
                ' which is unchecked for every item except tsm_TT and Excel export.
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                Else
                    If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then

                        tsm_SCHRIST.Checked = True
                        ' L_SCHRIST runs only when the stored value is T, not when the item is
                        ' left unchecked.
                        L_SCHRIST()
                    Else
                        tsm_SCHRIST.Checked = False
                    End If
                End If


                If iBSStr(GetItemID(DRVOR, "tsm_TON")) = "" Then
                    tsm_TON.Checked = False
                Else
                    If iBSStr(GetItemID(DRVOR, "tsm_TON")) = "T" Then

                        tsm_TON.Checked = True

                    Else
                        tsm_TON.Checked = False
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


                ' A PanReLi of 1 swaps the two panels between the splitter halves; any other value
                ' keeps the designer layout and leaves the field at its initial 0.
                If iBSStr(GetItemID(DRVOR, "PanReLi")) = "" Then
                    PanReLi = 0
                Else
                    If iBSInt(GetItemID(DRVOR, "PanReLi")) = 1 Then
                        SPLITTER_VER.Panel1.Controls.Remove(Panel_LI)
                        SPLITTER_VER.Panel2.Controls.Remove(Panel_RE)
                        SPLITTER_VER.Panel2.Controls.Add(Panel_LI)
                        SPLITTER_VER.Panel1.Controls.Add(Panel_RE)

                        PanReLi = 1
                        tsb_PANRELI.Checked = True
                    End If
                End If

                Dim splitp As Integer = 0
                Try
                    ' A stored 0 becomes 330. If setting the distance throws, 330 is used and the
                    ' method returns, so the border style, row height, PDF orientation, GRAD
                    ' choice and button colours below are not applied.
                    splitp = iBSInt(GetItemID(DRVOR, "SPLITTER_VER"))
                    If splitp = 0 Then splitp = 330
                    SPLITTER_VER.SplitterDistance = splitp

                Catch es As Exception
                    SPLITTER_VER.SplitterDistance = 330
                    Return
                End Try

                SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

                ' KAANZ_ZH is written by L_SETZE_VG from the height of the active grid row; 0
                ' falls back to 25.
                kaanz_zh = iBSInt(GetItemID(DRVOR, "KAANZ_ZH"))
                If kaanz_zh = 0 Then kaanz_zh = 25

                If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "" Then
                    tsm_QUER.Checked = False
                Else
                    If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                        tsm_QUER.Checked = True
                    Else
                        tsm_QUER.Checked = False
                    End If
                End If


                ' Only 9 to 12 select their own item; 8, empty or any other value checks tsm_08.
                ' Setting Checked in code does not raise Click, so L_HOLE_KA is not triggered
                ' here.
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

            End With


        Catch ex As Exception
            ' Any failure above ends the method with only the settings applied so far, and the
            ' button colours below are skipped as well.
            Return

        Finally
            If cmmDBIBS IsNot Nothing Then cmmDBIBS.Dispose()

        End Try

        ' The function-key buttons get their normal colours; the F7 and F8 click handlers flash
        ' their buttons and then restore these colours.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

    End Sub
#End Region

#Region "Schreiben der Vorgaben"
    ''' <summary>
    ''' Writes the form's current state into the DRVOR string of the same KAVOR row that L_HOLE_VG
    ''' reads, then saves it. The row must already exist: without it, Rows(0) throws and the error
    ''' dialog is shown instead.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmmDBIBS As New OdbcCommand
        cmmDBIBS.Parameters.Clear()

        Try

            cmmDBIBS.Connection = cnnPGMKAIBS
            cmmDBIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmmDBIBS.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmmDBIBS.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmmDBIBS.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmmDBIBS
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)


            Dim DRVOR As String = ""
            DRVOR = dtKAVOR.Rows(0)("DRVOR")

            With dtKAVOR.Rows(0)

                ' Location and size are read from the form as it is, so for a maximised form they
                ' describe the maximised window; on load, MERKER_MAX T makes them unused.
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(DRVOR, "MERKER_MAX", "T")
                Else
                    PutItemID(DRVOR, "MERKER_MAX", "F")
                End If

                ' A minimized form keeps the previously stored bounds.
                If Me.WindowState <> FormWindowState.Minimized Then
                    PutItemID(DRVOR, "X_POS", Me.Location.X)
                    PutItemID(DRVOR, "Y_POS", Me.Location.Y)
                    PutItemID(DRVOR, "ME_X", Me.Width)
                    PutItemID(DRVOR, "ME_Y", Me.Height)
                End If

                Dim rsplitter As Integer = 0

                rsplitter = SPLITTER_VER.SplitterDistance
                PutItemID(DRVOR, "SPLITTER_VER", rsplitter)

                If tsm_SCHRIST.Checked Then
                    PutItemID(DRVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(DRVOR, "tsm_SCHRIST", "F")
                End If

                If tsm_TON.Checked Then
                    PutItemID(DRVOR, "tsm_TON", "T")
                Else
                    PutItemID(DRVOR, "tsm_TON", "F")
                End If

                If tsm_TT.Checked Then
                    PutItemID(DRVOR, "tsm_TT", "T")
                Else
                    PutItemID(DRVOR, "tsm_TT", "F")
                End If

                If tsm_SW.Checked Then
                    PutItemID(DRVOR, "SCHWARZ_WEISS", "T")
                Else
                    PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                End If

                If tsm_EXART_EXCEL.Checked Then
                    PutItemID(DRVOR, "EXART_EXCEL", "T")
                Else
                    PutItemID(DRVOR, "EXART_EXCEL", "F")
                End If

                If tsm_EXART_PDF.Checked Then
                    PutItemID(DRVOR, "EXART_PDF", "T")
                Else
                    PutItemID(DRVOR, "EXART_PDF", "F")
                End If

                If tsm_QUER.Checked Then
                    PutItemID(DRVOR, "PDF_QUER", "T")
                Else
                    PutItemID(DRVOR, "PDF_QUER", "F")
                End If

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

                Try
                    ' If KAANZ has no active row, the exception is swallowed and the previous
                    ' KAANZ_ZH value stays in the string.
                    PutItemID(DRVOR, "KAANZ_ZH", iBSInt(KAANZ.ActiveRow.Height))
                Catch ex As Exception

                End Try

                ' Stored as "0" or "1", matching the test in L_HOLE_VG.
                PutItemID(DRVOR, "PanReLi", iBSStr(PanReLi).Trim)

                ' Program and user are rewritten with the same values the row was selected by.
                .Item("DRVOR") = DRVOR
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER

            End With
            ' Update sends the modified row back through the generated update command.
            daKAVOR.Update(dtKAVOR)


        Catch ex As Exception
            ' The failure is reported through the shared ASK dialog: ASKText is rebuilt from
            ' empty, with the message in T0, OK in B0 and the other slots cleared.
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

        Finally
            If cmmDBIBS IsNot Nothing Then cmmDBIBS.Dispose()

        End Try

    End Sub
#End Region

#Region "KASKA010_FormClosed"
    ''' <summary>
    ''' Settings are saved and the connections released only when VerboteneVarianten does not
    ''' contain "010"; the menu is told that the program ended whenever the form was not shown
    ''' modally.
    ''' </summary>
    Private Sub KASKA010_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If VerboteneVarianten.IndexOf("010") < 0 Then

            If tsm_TON.Checked Then
                SOUND(TonProgrammEnde, 1000)
            End If

            ' F7 is flashed for 100 ms before the settings are saved.
            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H

            ' L_SETZE_VG must run before the connections are closed, because it queries and
            ' updates KAVOR over cnnPGMKAIBS.
            L_SETZE_VG()

            Me.Dispose()

            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        If Not Modal Then
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If

    End Sub
#End Region


    Private Sub KASKA010_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub
    Private Sub KASKA010_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub
    ''' <summary>
    ''' The focus goes to H_NUMMER both when the form is shown and on the first Paint.
    ''' </summary>
    Private Sub KASKA010_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        H_NUMMER.Focus()
    End Sub
    ''' <summary>
    ''' The body runs once: after the first Paint, StartMerker stays False, which also lets
    ''' tsm_NORM_Click do its work.
    ''' </summary>
    Private Sub KASKA010_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Not StartMerker Then Return
        H_NUMMER.Focus()
        StartMerker = False
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "CNM 218"

    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")

    End Sub

#End Region

#Region "F7 - Zurück"
    ''' <summary>
    ''' F7 flashes, then either returns from level 2 to level 1 and refreshes through L_SCHALTEN and
    ''' L_ANZ, or closes the form when already at level 1.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()

        If ebene = 2 Then
            ebene = 1
            L_SCHALTEN()
            L_ANZ()
            DollarStatus = 0
            H_NUMMER.Focus()


        Else
            Me.Close()
        End If


    End Sub
#End Region

#Region "F8 - Ändern"
    ''' <summary>
    ''' L_SPEICHERN runs first; the level is then set to 1 before L_SCHALTEN, so the screen always
    ''' ends at level 1 whatever level F8 was pressed on.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        L_SPEICHERN()

        ebene = 1
        L_SCHALTEN()

        F8.BackColor = F8_FARBE_H
        Me.Refresh()
        H_NUMMER.Focus()

    End Sub
#End Region

#Region "Menü"
    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub
#End Region


    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()

    End Sub

    Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        EDITOR()

    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)

    End Sub

    ''' <summary>
    ''' Forwards to F12, whose handler calls L_LOESCHEN.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()

    End Sub

    ''' <summary>
    ''' Resets the form to position 0/0, size 1290 x 710, splitter 330 and normal window state,
    ''' clicks tsb_PANRELI if the panels are swapped, and saves the result at once with L_SETZE_VG.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Return

        X_POS = 0
        Y_POS = 0
        Me.Width = 1290
        Me.Height = 710
        SPLITTER_VER.SplitterDistance = 330

        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        If PanReLi = 1 Then tsb_PANRELI.PerformClick()

        L_SETZE_VG()
    End Sub
    Private Sub KASKA010_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim pos_x As Integer = Me.Location.X
        Dim pos_y As Integer = Me.Location.Y
        ' Shows the live position in the status text, for example "X=120 Y=80".
        Me.iBS_SetStatusText("X=" & pos_x & " Y=" & pos_y)
        Me.Refresh()

    End Sub
#Region "Aktionen aus der Kopfzeile"

#Region "F5 - Neu"
    Private Sub F5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F5.Click
        ' Both Boolean arguments are False, so the grid action runs as if neither Shift nor Ctrl
        ' were held.
        KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.UndoCell, False, False)

    End Sub

#End Region

#Region "F6 - Löschen"
    Private Sub F6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F6.Click

        KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.DeleteRows, False, False)

    End Sub

#End Region

#Region "F12 - Löschen"
    Private Sub F12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.Click
        L_LOESCHEN()

    End Sub
#End Region


#End Region

    ''' <summary>
    ''' CB_EUR and CB_STD work as a pair that keeps exactly one box checked: checking EUR clears
    ''' STD, whose handler then sets EUR to True, which it already is, so no further event fires.
    ''' </summary>
    Private Sub CB_EUR_CheckedChanged(sender As Object, e As EventArgs) Handles CB_EUR.CheckedChanged
        If CB_EUR.Checked Then
            CB_STD.Checked = False
        Else
            CB_STD.Checked = True
        End If

    End Sub

    Private Sub CB_STD_CheckedChanged(sender As Object, e As EventArgs) Handles CB_STD.CheckedChanged
        If CB_STD.Checked Then
            CB_EUR.Checked = False
        Else
            CB_EUR.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' The GRAD items act as one choice. If the click leaves this item unchecked, it is checked
    ''' again and nothing reloads; otherwise the other sizes are cleared and L_HOLE_KA runs. Both
    ''' menus are reopened so the user stays in the submenu.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If Not tsm_08.Checked Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_KA()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, here for the 9 setting.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If Not tsm_09.Checked Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_KA()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, here for the 10 setting.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If Not tsm_10.Checked Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_KA()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, here for the 11 setting.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If Not tsm_11.Checked Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_HOLE_KA()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, here for the 12 setting.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If Not tsm_12.Checked Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_KA()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

End Class
