' Loads, applies and saves one form's per-user preferences, and wires its function keys and menu
' entries to shared actions. L_HOLE_VG reads the KAVOR row selected by this form's name and the
' user over cnnPGMKAIBS, and writes a default row first if none exists. From the keyed entries in
' that row's DRVOR string it sets the window size and position, the menu check marks and the
' splitter. L_SETZE_VG writes the current state back into the same row on close, through L_ENDE,
' and when tsm_NORM resets the window. StartMerker is shared by L_HOLE_VG, tsm_NORM_Click and
' Paint, so the startup order of these calls matters.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL.UFModule
Imports GL.GLModule

Partial Friend Class KASSA012
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Me_Text As String = "012 Stammdatenarten [11.11.2020]"
    Public AppVar As New AppVariable
    Public AppFarbe As New AppFarben
    ''' <summary>
    ''' Both connections are closed on shutdown only after L_SETZE_VG has run, because the
    ''' preferences queries go through cnnPGMKAIBS.
    ''' </summary>
    Public cnnPGMDBIBS As New Odbc.OdbcConnection
    Public cnnPGMKAIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' L_HOLE_VG and L_SETZE_VG each give this adapter a new select command and command builder;
    ''' dtKAVOR holds the one preferences row for this form and user, and only row 0 is ever read.
    ''' </summary>
    Public daKAVOR As New Odbc.OdbcDataAdapter
    Public dtKAVOR As New DataTable
    Public daKASFIT As New Odbc.OdbcDataAdapter
    Public dtKASFIT As New DataTable
    Public daKASKOA As New Odbc.OdbcDataAdapter
    Public dtKASKOA As New DataTable
    Public daKASSDA As New Odbc.OdbcDataAdapter
    Public dtKASSDA As New DataTable
    Public cbKASSDA As New Odbc.OdbcCommandBuilder
    Public dtSDA As New DataTable
    Public letztesFeld As Boolean = False
    Public P_TRE As Boolean = True
    Dim ma_1 As String = ""
    ''' <summary>
    ''' Starts True; while True, tsm_NORM_Click does nothing, and the first Paint uses it to focus
    ''' H_NUMMER once and then clears it.
    ''' </summary>
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' Screen level: F7 at level 2 goes back to level 1 and refreshes, and at level 1 closes the
    ''' form; F8 always returns to level 1 after saving.
    ''' </summary>
    Dim ebene As Integer = 1
    Dim nicht_da_pr As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0
    ''' <summary>
    ''' Saved window position; an X_POS of 0 means the form is centered instead of placed at
    ''' X_POS/Y_POS.
    ''' </summary>
    Public X_POS As Integer = 100
    Public Y_POS As Integer = 100
    Dim rsplitter As Integer = 0
    ''' <summary>
    ''' Grid row height preference; a stored 0 falls back to 25, and the value is saved from the
    ''' grid's active row height.
    ''' </summary>
    Dim sdanz_zh As Integer = 25
    Dim letzte_sa As String = ""

    Private Sub L_HOLE_VG()
        ' Gives the SAANZ grid the company, this form's name, the user, the layout "STANDARD" and
        ' the connection string it needs for its own layout handling.
        SAANZ.iBSFirma = AppVar.FIRMA
        SAANZ.iBSProgramm = Me.Name
        SAANZ.iBSBenutzer = AppVar.BENUTZER
        SAANZ.iBSLayoutName = "STANDARD"
        SAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        SAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim command As New Odbc.OdbcCommand
        command.Parameters.Clear()

        Try
            '---->Datenadapter füllen
            command.Connection = cnnPGMKAIBS
            ' Matching on form name and user gives each user a separate preferences row for each
            ' form.
            command.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            command.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            command.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            command.CommandType = CommandType.Text
            daKAVOR.SelectCommand = command


            ' Clearing first keeps repeated loads from adding the same rows to the table again.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)

            ' The builder derives insert, update and delete commands from the select; True makes
            ' their parameter names follow the column names.
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)


            Dim vorgabe1 As String = ""
            ' Fill returns the number of rows read; zero means no stored preferences for this form
            ' and user, so a row of defaults is built and written at once.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim NEU As DataRow
                NEU = dtKAVOR.NewRow
                '-->Wenn nichts gefunden wurde, neuen Satz mit Grundwerten anlegen

                PutItemID(vorgabe1, "tsm_TT", "T")
                PutItemID(vorgabe1, "GRAD", "8")
                PutItemID(vorgabe1, "SDANZ_ZH", "25")
                PutItemID(vorgabe1, "PDF_QUER", "F")
                PutItemID(vorgabe1, "SCHWARZ_WEISS", "F")
                PutItemID(vorgabe1, "EXART_EXCEL", "T")
                PutItemID(vorgabe1, "EXART_PDF", "F")
                PutItemID(vorgabe1, "SPLITTER_VER", "400")
                PutItemID(vorgabe1, "X_POS", "0")
                PutItemID(vorgabe1, "Y_POS", "0")

                PutItemID(vorgabe1, "ME_X", "1000")
                PutItemID(vorgabe1, "ME_Y", "750")

                PutItemID(vorgabe1, "MERKER_MAX", "F")

                ' These defaults give a 1000 x 750 window at X_POS 0, so the code below centers
                ' it; grade 8, row height 25 and splitter 400 are also the fallbacks used when a
                ' value is missing.
                NEU.Item("DRVOR") = vorgabe1
                NEU.Item("PROGRAMM") = Me.Name
                NEU.Item("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(NEU)
                daKAVOR.Update(dtKAVOR)
            Else
                vorgabe1 = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' A maximized window ignores the stored size and position entirely.
            If GL.GLModule.iBSStr(GetItemID(vorgabe1, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim breite As Integer = 1000
                Dim hoehe As Integer = 750

                ' Sizes under 200 or values that fail to convert fall back; for example ME_X "150"
                ' gives a width of 1000.
                Try
                    breite = GL.GLModule.iBSInt(GetItemID(vorgabe1, "ME_X"))
                    hoehe = GL.GLModule.iBSInt(GetItemID(vorgabe1, "ME_Y"))
                    If breite < 200 Then breite = 1000
                    If hoehe < 200 Then hoehe = 750
                Catch ex As Exception
                    breite = 1000
                    hoehe = 750
                End Try

                X_POS = GL.GLModule.iBSInt(GetItemID(vorgabe1, "X_POS"))
                Y_POS = GL.GLModule.iBSInt(GetItemID(vorgabe1, "Y_POS"))

                ' Only X_POS is tested, so X_POS 0 with Y_POS 300 is still centered.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, breite, hoehe)
                End If
            End If

            Dim Screens() As Screen
            Screens = Screen.AllScreens

            Dim X_MEG As Boolean = False
            Dim DevStr As String = ""
            Dim w As Integer = 0
            Dim h As Integer = 0
            For Each scr As Screen In Screens
                DevStr += scr.DeviceName
                w = scr.Bounds.Right
                h = scr.Bounds.Bottom
                ' The saved position is checked against where each screen ends on the desktop. It
                ' is kept when at least one screen reaches that far right and down. For example,
                ' with two 1920-wide screens side by side, X_POS 2500 passes on the second screen.
                If X_POS <= w And Y_POS <= h Then
                    X_MEG = True
                    Exit For
                End If
            Next

            ' No screen reaches the saved position, for example after a monitor was removed;
            ' StartMerker is lowered so tsm_NORM_Click actually resets the window to 0,0 and saves
            ' it, then restored so the first Paint still sets focus.
            If X_MEG = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A stored 0 falls back to 25.
            sdanz_zh = GL.GLModule.iBSInt(GetItemID(vorgabe1, "SDANZ_ZH"))
            If sdanz_zh = 0 Then sdanz_zh = 25
            ' Each flag follows the same rule: a missing entry gives the default, "T" checks the
            ' item, anything else unchecks it. tsm_SCHRIST is not among the written defaults, so a
            ' new row starts unchecked, and "T" also runs L_SCHRIST.
            If GL.GLModule.iBSStr(GetItemID(vorgabe1, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If GL.GLModule.iBSStr(GetItemID(vorgabe1, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            ' Unlike most flags, tsm_TT defaults to checked when the entry is missing.
            If GL.GLModule.iBSStr(GetItemID(vorgabe1, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If GL.GLModule.iBSStr(GetItemID(vorgabe1, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GetItemID(vorgabe1, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If GL.GLModule.iBSStr(GetItemID(vorgabe1, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' Grades 9 to 12 check their own item; "8", a missing entry or any other value checks
            ' tsm_08.
            If GL.GLModule.iBSStr(GetItemID(vorgabe1, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf GL.GLModule.iBSStr(GetItemID(vorgabe1, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf GL.GLModule.iBSStr(GetItemID(vorgabe1, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf GL.GLModule.iBSStr(GetItemID(vorgabe1, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            If GL.GLModule.iBSStr(GetItemID(vorgabe1, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If GL.GLModule.iBSStr(GetItemID(vorgabe1, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            '---->Exporte in EXCEL oder PDF
            If GL.GLModule.iBSStr(GetItemID(vorgabe1, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If GL.GLModule.iBSStr(GetItemID(vorgabe1, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If
            If GL.GLModule.iBSStr(GetItemID(vorgabe1, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If GL.GLModule.iBSStr(GetItemID(vorgabe1, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If
            Dim rsplitter As Integer = 0
            Try
                rsplitter = GL.GLModule.iBSInt(GetItemID(vorgabe1, "SPLITTER_VER"))
                ' For an Integer, comparing with Nothing compares with 0, so a stored 0 becomes
                ' 400.
                If rsplitter = Nothing Then
                    rsplitter = 400
                End If
                SPLITTER_VER.SplitterDistance = rsplitter
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 400
                Exit Sub
            End Try

            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            Exit Sub
        Finally
            If Not command Is Nothing Then
                command.Dispose()
            End If
        End Try

        ' Function key and H_NUMMER colors come from module-level color values, which keeps them
        ' consistent across forms.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H


    End Sub

    ''' <summary>
    ''' Rereads the preferences row and updates entries in its DRVOR string, so entries not set here
    ''' keep their stored values. It needs the row that L_HOLE_VG creates; with an empty table
    ''' Rows(0) throws and the error dialog below is shown.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim command As New Odbc.OdbcCommand
        command.Parameters.Clear()

        Try


            '---->Datenadapter füllen
            command.Connection = cnnPGMKAIBS
            command.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            command.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            command.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            command.CommandType = CommandType.Text
            daKAVOR.SelectCommand = command


            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)


            Dim vorgabe1 As String = ""
            vorgabe1 = dtKAVOR.Rows(0).Item("DRVOR")

            Dim NEU As DataRow
            NEU = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(vorgabe1, "MERKER_MAX", "T")
            Else
                PutItemID(vorgabe1, "MERKER_MAX", "F")
            End If
            ' Position and size are saved in pixels as text, for example a form at 120,80 sized
            ' 1010 x 757 gives X_POS "120" and ME_X "1010".
            PutItemID(vorgabe1, "X_POS", CStr(Me.Location.X))
            PutItemID(vorgabe1, "Y_POS", CStr(Me.Location.Y))
            PutItemID(vorgabe1, "ME_X", CStr(Me.Width))
            PutItemID(vorgabe1, "ME_Y", CStr(Me.Height))

            Dim rspl As Integer = 0
            rspl = SPLITTER_VER.SplitterDistance
            PutItemID(vorgabe1, "SPLITTER_VER", CStr(rspl))

            If tsm_SCHRIST.Checked = True Then
                PutItemID(vorgabe1, "tsm_SCHRIST", "T")
            Else
                PutItemID(vorgabe1, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(vorgabe1, "tsm_TT", "T")
            Else
                PutItemID(vorgabe1, "tsm_TT", "F")
            End If

            If tsm_EXART_EXCEL.Checked = True Then
                PutItemID(vorgabe1, "EXART_EXCEL", "T")
            Else
                PutItemID(vorgabe1, "EXART_EXCEL", "F")
            End If

            If tsm_SW.Checked = True Then
                PutItemID(vorgabe1, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(vorgabe1, "SCHWARZ_WEISS", "F")
            End If

            If tsm_EXART_PDF.Checked = True Then
                PutItemID(vorgabe1, "EXART_PDF", "T")
            Else
                PutItemID(vorgabe1, "EXART_PDF", "F")
            End If

            If tsm_QUER.Checked = True Then
                PutItemID(vorgabe1, "PDF_QUER", "T")
            Else
                PutItemID(vorgabe1, "PDF_QUER", "F")
            End If
            ' Saves the first checked grade item, and "8" when none of 9 to 12 is checked.
            If tsm_09.Checked = True Then
                PutItemID(vorgabe1, "GRAD", "9")
            ElseIf tsm_10.Checked = True Then
                PutItemID(vorgabe1, "GRAD", "10")
            ElseIf tsm_11.Checked = True Then
                PutItemID(vorgabe1, "GRAD", "11")
            ElseIf tsm_12.Checked = True Then
                PutItemID(vorgabe1, "GRAD", "12")
            Else
                PutItemID(vorgabe1, "GRAD", "8")
            End If


            Try
                ' With no active grid row the height cannot be read; the exception is ignored and
                ' the previous SDANZ_ZH stays.
                PutItemID(vorgabe1, "SDANZ_ZH", CStr(GL.GLModule.iBSInt(SAANZ.ActiveRow.Height)))
            Catch ex As Exception
                Exit Try
            End Try

            NEU.Item("DRVOR") = vorgabe1
            NEU.Item("PROGRAMM") = Me.Name
            NEU.Item("BENUTZER") = AppVar.BENUTZER
            ' Writes the changed row back through the update command built above.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' Builds the dialog request for ASK: T0 holds the message, B0 the single OK button,
            ' and the other text and button entries are left empty.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben!")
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
            If Not command Is Nothing Then
                command.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Cycles the BEZ font 8, 10, 12 and back to 8; the button text always names the size the next
    ''' click will set, and any other text resets to 8.
    ''' </summary>
    Private Sub B_FONT_Click(sender As Object, e As EventArgs) Handles B_FONT.Click

        If B_FONT.Text = "Font 10" Then
            BEZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            BEZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            BEZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If

    End Sub

    Private Sub KASSA012_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Only when "012" is not in VerboteneVarianten are preferences saved and the connections
        ' closed, after flashing F7; saving comes first because it needs cnnPGMKAIBS.
        If VerboteneVarianten.IndexOf("012") < 0 Then
            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H

            L_SETZE_VG()
            Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        ' A non-modal form tells the menu object that it has ended, when there is one.
        If Me.Modal = False Then
            If AppVar.MENU Is Nothing = False Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If
    End Sub

    Private Sub KASSA012_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KASSA012_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Saves preferences before closing the connection they are written through, then closes the
    ''' form.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()
    End Sub

    Private Sub KASSA012_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Runs its body only on the first paint after startup, so H_NUMMER gets focus once; clearing
    ''' StartMerker also lets tsm_NORM_Click work from then on.
    ''' </summary>
    Private Sub KASSA012_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then
            Exit Sub
        End If

        H_NUMMER.Focus()
        StartMerker = False

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Starts the system calculator and editor directly, while the toolbar buttons tsb_CALC and
    ''' tsb_EDITOR go through RECHNER and EDITOR.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Flashes the key for 200 ms as click feedback before acting; closing at level 1 also saves
    ''' preferences through FormClosed.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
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

    ''' <summary>
    ''' Saves first, then returns to level 1 and puts focus back on H_NUMMER.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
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

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' The toolbar delete button reuses F12's handler.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(sender As Object, e As EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the window to the top-left corner at 1010 x 757 with splitter 400 in normal state,
    ''' and saves this at once; it is skipped while StartMerker is True, so it cannot run during
    ''' startup unless L_HOLE_VG clears the flag.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then
            Exit Sub
        End If

        X_POS = 0
        Y_POS = 0
        Me.Width = 1010
        Me.Height = 757

        SPLITTER_VER.SplitterDistance = 400
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Shows the window coordinates in the status bar while the form moves.
    ''' </summary>
    Private Sub KASSA012_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim x As Integer = Me.Location.X
        Dim y As Integer = Me.Location.Y
        Me.iBS_SetStatusText("X=" & CStr(x) & " Y=" & CStr(y))
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Flashes the key, restores its previous color, then moves the grid's active cell up one row;
    ''' F6 does the same moving down.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        Dim farbe As Color = F5.BackColor

        F5.BackColor = Color.AntiqueWhite
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F5.BackColor = farbe
        Me.Refresh()
        SAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
    End Sub

    Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click
        Dim farbe As Color = F6.BackColor

        F6.BackColor = Color.AntiqueWhite
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F6.BackColor = farbe
        Me.Refresh()
        SAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
    End Sub

    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        L_LOESCHEN()
    End Sub

    ''' <summary>
    ''' Grade items act as one group. If the clicked item reads unchecked here, it is checked again
    ''' so the current grade stays selected. Otherwise the other grades are cleared and L_HOLE_SA
    ''' runs. Both menus are reopened so the user stays in the grade submenu.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_SA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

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
        L_HOLE_SA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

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
        L_HOLE_SA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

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
        L_HOLE_SA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_SA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Labels the export entry with the chosen export types; if neither type is checked, the text
    ''' is left as it was.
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
    ''' The toolbar button, F11 and the menu entry all run the export through B_EXCEL.
    ''' </summary>
    Private Sub tsb_380_Click(sender As Object, e As EventArgs) Handles tsb_380.Click
        B_EXCEL.PerformClick()
    End Sub

    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        B_EXCEL.PerformClick()
    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        B_EXCEL.PerformClick()
    End Sub
End Class
