' Holds a form's per-user settings and its Excel import panel. At load, L_HOLE_VG reads the KAVOR
' row for this program and user, or creates one with defaults. That row sets the window size and
' position, the splitter, two menu toggles, the import file and nine column mappings. L_SETZE_VG
' writes the same keys back to that row, both from the reset command and when the form closes.
' StartMerker is shared state: while it is True, tsm_NORM_Click and tsm_SCHRIST_CheckedChanged
' return at once. The first Paint sets it to False, so those handlers only act once loading is
' over.
Imports System.Drawing.Printing
Imports System.Threading
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinMaskedEdit
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CompilerServices
Imports Infragistics.Win.UltraWinToolTip
Imports System.Security.Permissions
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.iBSForm

Imports Infragistics.Win.UltraWinEditors
Imports GL
Imports Infragistics


Partial Friend Class KASEU020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Steuerfelder
    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' Startup guard, True until the first Paint, so handlers fired while settings are applied do
    ''' nothing; L_HOLE_VG drops it briefly when it needs a real reset.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim ebene As Integer = 1
    Dim nicht_da_pr As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0

    Dim EXCEL_EIN As New DataTable
    '-----------------Dimensionierung

    Dim X_POS As Integer = 100
    ''' <summary>
    ''' Window position from the stored settings, overwritten by L_HOLE_VG when the form is not
    ''' maximized; 0 in X_POS means centre the window, and tsm_NORM_Click sets both to 0.
    ''' </summary>
    Dim Y_POS As Integer = 100
    Dim ae_merker As Boolean = False

    ''' <summary>
    ''' Loads this user's stored settings for the form and applies them; any exception is passed to
    ''' Fehlermeldung and the remaining settings are skipped, but the F7/F8 colours after the Try
    ''' are still set.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Dim Dr As DataRow

        EXANZ.iBSFirma = AppVar.FIRMA
        EXANZ.iBSProgramm = Name
        EXANZ.iBSBenutzer = AppVar.BENUTZER
        EXANZ.iBSLayoutName = "STANDARD"
        EXANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        EXANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' The same SELECT on PROGRAMM and BENUTZER is built again in L_SETZE_VG, so both methods
        ' address the one row per form name and user.
        Dim cmdKAVOR = New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()      'Vorbelegungen
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives the insert, update and delete commands from the SELECT,
            ' which daKAVOR.Update needs to write a new or changed row.
            Dim cbKAVOR = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            'Vorgaben holen
            Dim M_DRVOR As String = ""
            ' Fill returns the number of rows it read; zero means this user has no settings row
            ' for the form yet, so one is created with defaults and stored at once.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dr = dtKAVOR.NewRow
                PutItemID(M_DRVOR, "tsm_TT", "T")
                PutItemID(M_DRVOR, "SPLITTER_VER", "680")
                PutItemID(M_DRVOR, "X_POS", "0")
                PutItemID(M_DRVOR, "Y_POS", "0")
                PutItemID(M_DRVOR, "ME_X", "1100")
                PutItemID(M_DRVOR, "ME_Y", "880")
                ' MERKER_MAX "F" together with X_POS 0 makes the first start a centred,
                ' non-maximized 1100 x 880 window.
                PutItemID(M_DRVOR, "MERKER_MAX", "F")

                Dr.Item("DRVOR") = M_DRVOR
                Dr.Item("PROGRAMM") = Name
                Dr.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(Dr)
                daKAVOR.Update(dtKAVOR)
            Else
                ' Later keys are read from this one DRVOR string, so keys absent from it come back
                ' empty and each read below needs its own default.
                M_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            'Fenstergröße festlegen
            If iBSStr(GetItemID(M_DRVOR, "MERKER_MAX")) = "T" Then
                WindowState = FormWindowState.Maximized
            Else
                Dim D_SCREEN_X As Integer = 1100
                Dim D_SCREEN_Y As Integer = 880
                Try
                    D_SCREEN_X = iBSInt(GetItemID(M_DRVOR, "ME_X"))
                    D_SCREEN_Y = iBSInt(GetItemID(M_DRVOR, "ME_Y"))
                    ' Sizes under 200 are treated as unusable, for example a stored ME_X of 150
                    ' becomes 1100, so the window cannot be restored almost invisibly small.
                    If D_SCREEN_X < 200 Then D_SCREEN_X = 1100
                    If D_SCREEN_Y < 200 Then D_SCREEN_Y = 880
                Catch ex As Exception
                    ' If the stored size cannot be converted, the window falls back to 1100 x 900.
                    D_SCREEN_X = 1100
                    D_SCREEN_Y = 900
                End Try
                X_POS = iBSInt(GetItemID(M_DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(M_DRVOR, "Y_POS"))

                ' Only X is checked: a stored X of 0 centres the window whatever Y holds,
                ' otherwise the stored position and size are applied together.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    SetDesktopBounds(X_POS, Y_POS, D_SCREEN_X, D_SCREEN_Y)
                End If
            End If

            'Position NV-Monitor setzen
            Dim AS_SCREEN() As Screen = Screen.AllScreens
            Dim ok As Boolean = False
            Dim bezeichnung As String = ""
            ' The position counts as visible if any screen's right and bottom edges lie at or
            ' beyond it; with one 1920 x 1080 screen, a stored X of 2500 fails and triggers the
            ' reset below.
            For Each art In AS_SCREEN
                bezeichnung &= art.DeviceName
                Dim x As Integer = art.Bounds.Right
                Dim y As Integer = art.Bounds.Bottom
                If X_POS <= x AndAlso Y_POS <= y Then
                    ok = True
                End If

            Next
            If ok = False Then
                ' StartMerker is cleared only around this call so that tsm_NORM_Click really runs,
                ' moving the window to 0,0 at 1100 x 880 and saving that at once.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            '--------------------------
            Dim D_SPLI As Integer = 0
            Try
                D_SPLI = iBSInt(GetItemID(M_DRVOR, "SPLITTER_VER"))
                ' A missing or zero value gives 0, which would collapse the splitter, so 680 is
                ' used instead.
                If D_SPLI = 0 Then D_SPLI = 680
                SPLITTER_VER.SplitterDistance = D_SPLI
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 680
                ' An invalid splitter value falls back to 680, and loading continues with the
                ' remaining settings.
            End Try
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            Dim t1 As String = iBSStr(GetItemID(M_DRVOR, "tsm_SCHRIST"))
            Dim r1 As String
            ' tsm_SCHRIST stays off unless the stored value is exactly "T"; an empty or any other
            ' value leaves it unchecked.
            If t1 = "" Then
                tsm_SCHRIST.Checked = False
            Else
                r1 = iBSStr(GetItemID(M_DRVOR, "tsm_SCHRIST"))
                If r1 = "T" Then

                    tsm_SCHRIST.Checked = True
                    ' Setting Checked raises CheckedChanged, but that handler exits while
                    ' StartMerker is True, so L_SCHRIST has to be called directly here.
                    L_SCHRIST()

                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            Dim t2 As String = iBSStr(GetItemID(M_DRVOR, "tsm_TT"))
            Dim r2 As String
            ' Unlike tsm_SCHRIST, tooltips default to on: only a stored value other than "T"
            ' unchecks the item, and an empty one leaves it checked.
            If t2 = "" Then
                tsm_TT.Checked = True
            Else

                r2 = iBSStr(GetItemID(M_DRVOR, "tsm_TT"))
                If r2 = "T" Then

                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            'Import
            NEU_EIN.Value = iBSStr(GetItemID(M_DRVOR, "ImportDatei"))
            'Zuordnung nach Spalten für sql
            NEU_SP1.Value = iBSStr(GetItemID(M_DRVOR, "NEU_SP1"))
            NEU_SP2.Value = iBSStr(GetItemID(M_DRVOR, "NEU_SP2"))
            NEU_SP3.Value = iBSStr(GetItemID(M_DRVOR, "NEU_SP3"))
            NEU_SP4.Value = iBSStr(GetItemID(M_DRVOR, "NEU_SP4"))
            NEU_SP5.Value = iBSStr(GetItemID(M_DRVOR, "NEU_SP5"))
            NEU_SP6.Value = iBSStr(GetItemID(M_DRVOR, "NEU_SP6"))
            NEU_SP7.Value = iBSStr(GetItemID(M_DRVOR, "NEU_SP7"))
            NEU_SP8.Value = iBSStr(GetItemID(M_DRVOR, "NEU_SP8"))
            NEU_SP9.Value = iBSStr(GetItemID(M_DRVOR, "NEU_SP9"))
        Catch ex As Exception
            Dim Fehler As New StackTrace
            Dim FM As New Fehlermeldung(Fehler, ex, False)
        Finally
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F8.Text = "F8: Import"
    End Sub
    ''' <summary>
    ''' Writes the current window state, splitter, toggles and import fields into the existing
    ''' settings row; it assumes L_HOLE_VG already created that row.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim Dr As DataRow

        Dim cmdKAVOR = New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()      'Vorbelegungen
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            'Vorgaben holen
            Dim M_DRVOR As String = ""
            ' If no row exists, Rows(0) throws, and the catch reports a write error instead of
            ' inserting a row.
            M_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            Dr = dtKAVOR.Rows(0)

            ' Location and size below are saved whether or not the window is maximized; MERKER_MAX
            ' decides at the next load which of them is used.
            If WindowState = FormWindowState.Maximized Then
                PutItemID(M_DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(M_DRVOR, "MERKER_MAX", "F")
            End If

            PutItemID(M_DRVOR, "X_POS", CStr(Location.X))
            PutItemID(M_DRVOR, "Y_POS", CStr(Location.Y))
            PutItemID(M_DRVOR, "ME_X", CStr(Width))
            PutItemID(M_DRVOR, "ME_Y", CStr(Height))

            'Splitter
            Dim D_SPLI As Integer = 0
            D_SPLI = SPLITTER_VER.SplitterDistance
            PutItemID(M_DRVOR, "SPLITTER_VER", CStr(D_SPLI))

            If tsm_SCHRIST.Checked = True Then
                PutItemID(M_DRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(M_DRVOR, "tsm_SCHRIST", "F")
            End If
            If tsm_TT.Checked = True Then
                PutItemID(M_DRVOR, "tsm_TT", "T")
            Else
                PutItemID(M_DRVOR, "tsm_TT", "F")
            End If

            ' Saves the same keys that L_HOLE_VG reads back, so a key added in one method needs
            ' the matching line in the other.
            PutItemID(M_DRVOR, "ImportDatei", NEU_EIN.Value)
            PutItemID(M_DRVOR, "NEU_SP1", NEU_SP1.Value)
            PutItemID(M_DRVOR, "NEU_SP2", NEU_SP2.Value)
            PutItemID(M_DRVOR, "NEU_SP3", NEU_SP3.Value)
            PutItemID(M_DRVOR, "NEU_SP4", NEU_SP4.Value)
            PutItemID(M_DRVOR, "NEU_SP5", NEU_SP5.Value)
            PutItemID(M_DRVOR, "NEU_SP6", NEU_SP6.Value)
            PutItemID(M_DRVOR, "NEU_SP7", NEU_SP7.Value)
            PutItemID(M_DRVOR, "NEU_SP8", NEU_SP8.Value)
            PutItemID(M_DRVOR, "NEU_SP9", NEU_SP9.Value)

            Dr.Item("DRVOR") = M_DRVOR
            Dr.Item("PROGRAMM") = Name
            Dr.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception

            ' The ASK dialog text is built as keyed entries: T0 carries the message, B0 the only
            ' button caption, and the remaining T and B keys are blanked.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben.")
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
            ' Leaving here still runs the Finally block, so the command is disposed on the error
            ' path too.
            Exit Sub
        Finally
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Briefly shows F7 in its pressed colour, then saves settings before the connections are
    ''' closed, because L_SETZE_VG still reads and writes through cnnPGMKAIBS.
    ''' </summary>
    Private Sub KASEU020_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)

        F7.BackColor = F7_FARBE_H

        L_SETZE_VG()

        Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        ' Only a non-modal form reports its end to the menu, passing the form name.
        If Not Modal Then
            If AppVar.MENU IsNot Nothing Then AppVar.MENU.PGMEnde(Name)
        End If
    End Sub

    Private Sub KASEU020_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KASEU020_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub
    ''' <summary>
    ''' Runs its body only on the first paint. Because StartMerker is still True at this point,
    ''' tsm_NORM_Click returns at once and the loaded layout stays; then focus moves to B_EXCEL and
    ''' the guard is lifted.
    ''' </summary>
    Private Sub KASEU020_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then Exit Sub
        tsm_NORM.PerformClick()
        EXANZ.Focus()
        B_EXCEL.Focus()
        StartMerker = False
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Flashes F7 for 200 ms as click feedback and then closes the form, which triggers the save in
    ''' the FormClosed handler.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe

        Refresh()
        System.Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Refresh()
        Close()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Close()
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
    ''' Restores the default layout: position 0,0, size 1100 x 880 and splitter 680, in normal
    ''' window state. It saves this immediately through L_SETZE_VG, so the reset survives a crash
    ''' before closing.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        If StartMerker = True Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Width = 1100
        Height = 880

        SPLITTER_VER.SplitterDistance = 680

        WindowState = FormWindowState.Normal
        SetDesktopBounds(X_POS, Y_POS, Width, Height)
        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' Shows the window's current coordinates in the status bar while it is being moved.
    ''' </summary>
    Private Sub KASEU020_LocationChanged(sender As Object, e As EventArgs) Handles MyBase.LocationChanged

        Dim CAP As Integer = Location.X
        Dim CAP1 As Integer = Location.Y
        iBS_SetStatusText("X=" & CAP & " Y=" & CAP1)
        Refresh()

    End Sub

    Private Sub B_EXCEL_Click(sender As Object, e As EventArgs) Handles B_EXCEL.Click
        OFD.Filter = "Excel(*.xls)|*.xls|Excel1(*.xlsx)|*.xlsx|Alle Dateien(*.*)|*.*"
        OFD.FileName = ""
        If OFD.ShowDialog() = DialogResult.OK Then
            ' The file name is wrapped in quotes so that paths with spaces reach Excel as one
            ' argument.
            Process.Start("excel.exe", """" & OFD.FileName & """")
        Else
        End If

    End Sub
    Private Sub B_EXCEL_Enter(sender As Object, e As EventArgs) Handles B_EXCEL.Enter
        iBS_SetStatusText("Excelvorlage wählen und dann spaltenweise zuordnen")
        Refresh()
    End Sub

    ''' <summary>
    ''' Tooltips follow the item's checked state, and the Options menu is reopened so that more
    ''' options can be changed without opening it again.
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
    ''' Reads the shared settings row (program GLOBAL, user ALLE) for the info file folder and opens
    ''' the info window for this form.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()      'Vorbelegungen
            daKAVOR.Fill(dtKAVOR)

            Dim M_DRVOR As String = ""

            ' Without the global row there is no folder to show, so the user is told and the info
            ' window is not opened.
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
                M_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                ' The trimmed INFO folder gets a fixed subfolder appended, so an INFO value of "
                ' Docs " gives "Docs\Datenimport Excel".
                PROGRAMM_INFO = iBSStr(GetItemID(M_DRVOR, "INFO")).Trim & "\Datenimport Excel"
            End If

        Catch ex As Exception
            Dim Fehler As New StackTrace
            Dim FM As New Fehlermeldung(Fehler, ex, False)
            Exit Sub
        Finally
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try
        Dim M_FRM As New ANZINFO()
        ' Making the info window an owned form keeps it above this form and closes it together
        ' with this form.
        AddOwnedForm(M_FRM)
        M_FRM.ShowInTaskbar = True
        M_FRM.Text = "Datenimport Excel"
        Try
            M_FRM.Show()
            M_FRM.Activate()
        Catch ex As Exception
            Dim Fehler As New StackTrace
            Dim FM As New Fehlermeldung(Fehler, ex, False)
            Exit Sub
        Finally
        End Try
    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub


    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F8.Focus()

    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub


    Private Sub tsm_DIREKT_Click(sender As Object, e As EventArgs) Handles tsm_DIREKT.Click
        NEU_DIREKT.PerformClick()
    End Sub
    ''' <summary>
    ''' Toggles the import panel with a slide animation, redrawing after every 10-pixel step.
    ''' Docking is switched off during the slide, because a docked panel ignores Location.
    ''' </summary>
    Private Sub NEU_DIREKT_Click(sender As Object, e As EventArgs) Handles NEU_DIREKT.Click

        If GB_NEU.Visible = True Then
            GB_NEU.Dock = DockStyle.None
            Dim P_Y As Integer = 0
            ' Closing slides the panel from Y 0 to 300 in 31 steps; it is then docked at the
            ' bottom, hidden, and the grid is shown again.
            For P_Y = 0 To 300 Step +10
                GB_NEU.Location = New Drawing.Point(0, P_Y)
                Refresh()
            Next
            GB_NEU.Dock = DockStyle.Bottom

            GB_NEU.Visible = False
            EXANZ.Visible = True
            NEU_DIREKT.Checked = False
        Else

            GB_NEU.Dock = DockStyle.None
            GB_NEU.Visible = True
            Dim P_Y As Integer = GB_NEU.Location.Y
            ' Opening slides from the panel's current Y down to 0; if that Y is not a multiple of
            ' 10, for example 305, the last step stops at 5 and Dock Top snaps the panel into
            ' place.
            For P_X = P_Y To 0 Step -10
                GB_NEU.Location = New Drawing.Point(0, P_X)
                Refresh()
            Next
            GB_NEU.Dock = DockStyle.Top

            EXANZ.Visible = False
            NEU_DIREKT.Checked = True
            NEU_EIN.Focus()
            ' Each time the panel opens, NEU_ZVON and NEU_NR are set to 1 and UPB is hidden, while
            ' the file name and column mappings keep their values.
            NEU_ZVON.Value = "1"
            NEU_NR.Value = "1"
            UPB.Visible = False
        End If

    End Sub
    Private Sub NEU_B_EIN_Click(sender As Object, e As EventArgs) Handles NEU_B_EIN.Click
        OFD.Filter = "Alle Dateien(*.*)|*.*"
        ' The dialog opens with the current file name; cancelling leaves NEU_EIN unchanged.
        OFD.FileName = NEU_EIN.Value
        If OFD.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            NEU_EIN.Value = OFD.FileName

        End If
    End Sub
    ''' <summary>
    ''' Highlights the file field with the active-field colours and shows its hint in the status bar
    ''' while it has focus.
    ''' </summary>
    Private Sub NEU_EIN_Enter(sender As Object, e As EventArgs) Handles NEU_EIN.Enter
        NEU_EIN.Appearance.ForeColor = FARBE_AKT_V
        NEU_EIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Dateiname des Arbeitsblatttes (Excelsheets).")
        Refresh()
    End Sub

End Class
