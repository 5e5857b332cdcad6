' Loads and saves this form's per-user preferences, and handles its function-key buttons and menu
' options. L_HOLE_VG reads the KAVOR row for this program and user, creating one with defaults if
' none exists. It unpacks the keyed values in that row's DRVOR string and applies them to window
' size and position, menu check marks, the splitter and the order of the two panels. L_SETZE_VG
' does the reverse: it packs the current state back into DRVOR and updates the same row, on
' closing, from L_ENDE and after tsm_NORM resets the layout. StartMerker is shared by loading, the
' first Paint and tsm_NORM, and ebene decides whether F7 steps back a level or closes the form.
Imports System.Data.Odbc
Partial Class KASFO080
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
    End Sub

    Dim Me_Text As String = "080 Formelbausteine [11.11.2020]"
    Public WithEvents AppVar As New AppVariable
    Public WithEvents AppFarbe As New AppFarben
    ''' <summary>
    ''' Two ODBC connections; KAVOR preferences are read and written only through cnnPGMKAIBS, and
    ''' both are closed when the form ends.
    ''' </summary>
    Dim WithEvents cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim WithEvents cnnPGMKAIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' Adapter and table for the one KAVOR row of this program and user; both L_HOLE_VG and
    ''' L_SETZE_VG reload them before use.
    ''' </summary>
    Public daKAVOR As New Odbc.OdbcDataAdapter
    Public dtKAVOR As New DataTable

    Public daKASFIT As New Odbc.OdbcDataAdapter
    Public dtKASFIT As New DataTable
    Public daKASFOR As New Odbc.OdbcDataAdapter
    Public dtKASFOR As New DataTable
    Public cbKASFOR As New Odbc.OdbcCommandBuilder
    Public dtFOR As New DataTable

    Dim letztesFeld As Boolean = False
    ''' <summary>
    ''' While StartMerker is True, tsm_NORM_Click returns at once; the first Paint focuses H_NUMMER
    ''' and clears it.
    ''' </summary>
    Dim P_TRE As Boolean = True
    Dim ma_1 As String = ""
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' Screen level: F7 at level 2 returns to level 1, and at level 1 it closes the form; F8 always
    ''' sets level 1 after saving.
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
    ''' Saved window position; an X_POS of 0 makes L_HOLE_VG centre the form instead of placing it.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim rsplitter As Integer = 0
    ''' <summary>
    ''' Row height for FOANZ taken from the preferences; a stored 0 falls back to 25.
    ''' </summary>
    Private foanz_zh As Integer = 25
    ''' <summary>
    ''' 1 when Panel_LI and Panel_RE are swapped between the splitter halves, else 0; saved as the
    ''' PanReLi key.
    ''' </summary>
    Dim PanReLi As Integer = 0

    Private Sub L_HOLE_VG()

        ' FOANZ and DRANZ get the same company, program name, user, layout name and connection
        ' settings; only the target control differs.
        FOANZ.iBSFirma = AppVar.FIRMA
        FOANZ.iBSProgramm = Me.Name
        FOANZ.iBSBenutzer = AppVar.BENUTZER
        FOANZ.iBSLayoutName = "STANDARD"
        FOANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        FOANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()
        Try

            ' The same parameterised SELECT is used in L_SETZE_VG, so both methods work on the row
            ' keyed by form name and user.
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete statements from the SELECT;
            ' update and delete need the table to return a key column.
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            Dim drvor As String = ""

            ' With no row for this program and user, a row with default values is built and
            ' written at once, so that L_SETZE_VG later finds Rows(0).
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim neu As DataRow = dtKAVOR.NewRow
                PutItemID(drvor, "tsm_TT", "T")
                PutItemID(drvor, "GRAD", "8")
                PutItemID(drvor, "FOANZ_ZH", "25")

                PutItemID(drvor, "PDF_QUER", "F")
                PutItemID(drvor, "SCHWARZ_WEISS", "F")
                PutItemID(drvor, "EXART_EXCEL", "T")
                PutItemID(drvor, "EXART_PDF", "F")
                PutItemID(drvor, "SPLITTER_VER", "400")
                PutItemID(drvor, "X_POS", "0")
                PutItemID(drvor, "Y_POS", "0")
                PutItemID(drvor, "ME_X", "1100")
                PutItemID(drvor, "ME_Y", "750")
                PutItemID(drvor, "MERKER_MAX", "F")
                neu.Item("DRVOR") = drvor
                neu.Item("PROGRAMM") = Me.Name
                neu.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(neu)
                daKAVOR.Update(dtKAVOR)
            Else
                ' Otherwise the first matching row's DRVOR string holds the saved keys.
                drvor = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' A saved maximised state wins: size and position keys are then not read at all.
            If GL.GLModule.iBSStr(GetItemID(drvor, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim MeX As Integer = 1100
                Dim MeY As Integer = 750

                Try
                    MeX = GL.GLModule.iBSInt(GetItemID(drvor, "ME_X"))
                    MeY = GL.GLModule.iBSInt(GetItemID(drvor, "ME_Y"))
                    ' Sizes under 200 are treated as invalid, e.g. a stored ME_X of 150 becomes
                    ' 1100; a read error gives 1000 by 750.
                    If MeX < 200 Then MeX = 1100
                    If MeY < 200 Then MeY = 750
                Catch ex As Exception
                    MeX = 1000
                    MeY = 750
                End Try

                X_POS = GL.GLModule.iBSInt(GetItemID(drvor, "X_POS"))
                Y_POS = GL.GLModule.iBSInt(GetItemID(drvor, "Y_POS"))
                ' Only X_POS decides centring: X_POS 0 with Y_POS 300 still centres the form and
                ' ignores the saved size.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, MeX, MeY)
                End If

            End If
            Dim screens() As Screen = Screen.AllScreens

            Dim ok As Boolean = False
            Dim zz As String = ""
            Dim bi, ai As Integer
            ' The saved position is checked against each screen's right and bottom edge. If X_POS
            ' or Y_POS lies beyond them for every screen, ok stays False and the window is reset
            ' to its standard size and place.
            For Each scr As Screen In screens
                zz = zz & scr.DeviceName
                bi = scr.Bounds.Right
                ai = scr.Bounds.Bottom
                If X_POS <= bi AndAlso Y_POS <= ai Then
                    ok = True
                    Exit For
                End If

            Next
            ' StartMerker is cleared just for this call so tsm_NORM_Click does not return early;
            ' it is set back so the first Paint still focuses H_NUMMER.
            If ok = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            foanz_zh = GL.GLModule.iBSInt(GetItemID(drvor, "FOANZ_ZH"))
            If foanz_zh = 0 Then foanz_zh = 25
            ' Each option below is tri-state: an empty value gives the option's default, "T"
            ' checks it, anything else unchecks it. The defaults differ: tsm_TT and EXART_EXCEL
            ' start checked, the rest unchecked.
            If GL.GLModule.iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If GL.GLModule.iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
                    ' Checking the menu item alone does not apply the setting, so L_SCHRIST is
                    ' called here as well.
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If

            End If

            If GL.GLModule.iBSStr(GetItemID(drvor, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If GL.GLModule.iBSStr(GetItemID(drvor, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If

            End If

            If GL.GLModule.iBSStr(GetItemID(drvor, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If GL.GLModule.iBSStr(GetItemID(drvor, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If

            End If

            If GL.GLModule.iBSStr(GetItemID(drvor, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If GL.GLModule.iBSStr(GetItemID(drvor, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If
            ' GRAD

            If GL.GLModule.iBSStr(GetItemID(drvor, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf GL.GLModule.iBSStr(GetItemID(drvor, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf GL.GLModule.iBSStr(GetItemID(drvor, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf GL.GLModule.iBSStr(GetItemID(drvor, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If


            'SCHWARZ_WEISS
            If GL.GLModule.iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If GL.GLModule.iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            'EXART_EXCEL
            If GL.GLModule.iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If GL.GLModule.iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            'EXART_PDF
            If GL.GLModule.iBSStr(GetItemID(drvor, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If GL.GLModule.iBSStr(GetItemID(drvor, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If
            'PanReLi

            If GL.GLModule.iBSStr(GetItemID(drvor, "PanReLi")) = "" Then
                PanReLi = 0
            Else
                ' Only the value 1 swaps Panel_LI and Panel_RE between the two splitter halves; a
                ' saved "0" is non-empty but leaves the layout and PanReLi as they are.
                If GL.GLModule.iBSInt(GetItemID(drvor, "PanReLi")) = 1 Then
                    Me.SPLITTER_VER.Panel1.Controls.Remove(Me.Panel_LI)
                    Me.SPLITTER_VER.Panel2.Controls.Remove(Me.Panel_RE)
                    Me.SPLITTER_VER.Panel2.Controls.Add(Me.Panel_LI)
                    Me.SPLITTER_VER.Panel1.Controls.Add(Me.Panel_RE)
                    PanReLi = 1
                    tsb_PANRELI.Checked = True
                End If

            End If
            Dim rsplitter As Integer = 0
            ' A 0 or a distance the splitter rejects both end at 400.
            Try
                rsplitter = GL.GLModule.iBSInt(GetItemID(drvor, "SPLITTER_VER"))
                If rsplitter = 0 Then rsplitter = 400
                Me.SPLITTER_VER.SplitterDistance = rsplitter
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 400

            End Try
            ' A distance of exactly 550 is also reset to 400.
            If SPLITTER_VER.SplitterDistance = 550 Then SPLITTER_VER.SplitterDistance = 400
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
        Catch ex As Exception


        Finally
            If Not cmd Is Nothing Then cmd.Dispose()

        End Try
        ' The button and field colours sit outside the Try, so they are applied even when loading
        ' the preferences failed.
        Me.F7.ForeColor = F7_FARBE_V
        Me.F7.BackColor = F7_FARBE_H
        Me.F8.ForeColor = F8_FARBE_V
        Me.F8.BackColor = F8_FARBE_H
        Me.F12.ForeColor = F12_FARBE_V
        Me.F12.BackColor = F12_FARBE_H
        Me.H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        Me.H_NUMMER.Appearance.BackColor = FARBE_WIF_H

    End Sub

    ''' <summary>
    ''' Writes the form's current state back into the KAVOR row for this program and user; it needs
    ''' that row to exist, which L_HOLE_VG ensures.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()
        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            Dim drvor As String = ""
            ' If no row is found, Rows(0) throws and the Catch below shows the error dialog
            ' instead of saving.
            drvor = dtKAVOR.Rows(0).Item("DRVOR")
            Dim rowKAVOR As DataRow = dtKAVOR.Rows(0)
            ' When maximised, MERKER_MAX is "T" and the next load ignores the position and size
            ' stored below.
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(drvor, "MERKER_MAX", "T")
            Else
                PutItemID(drvor, "MERKER_MAX", "F")
            End If

            PutItemID(drvor, "X_POS", Me.Location.X)
            PutItemID(drvor, "Y_POS", Me.Location.Y)
            PutItemID(drvor, "ME_X", Me.Width)
            PutItemID(drvor, "ME_Y", Me.Height)
            Dim splitterv As Integer = 0
            splitterv = SPLITTER_VER.SplitterDistance
            PutItemID(drvor, "SPLITTER_VER", splitterv)

            If tsm_SCHRIST.Checked = True Then
                PutItemID(drvor, "tsm_SCHRIST", "T")
            Else
                PutItemID(drvor, "tsm_SCHRIST", "F")
            End If
            If tsm_TON.Checked = True Then
                PutItemID(drvor, "tsm_TON", "T")

            Else
                PutItemID(drvor, "tsm_TON", "F")

            End If
            If tsm_TT.Checked = True Then
                PutItemID(drvor, "tsm_TT", "T")

            Else
                PutItemID(drvor, "tsm_TT", "F")

            End If

            If tsm_EXART_EXCEL.Checked = True Then
                PutItemID(drvor, "EXART_EXCEL", "T")

            Else
                PutItemID(drvor, "EXART_EXCEL", "F")

            End If

            If tsm_SW.Checked = True Then
                PutItemID(drvor, "SCHWARZ_WEISS", "T")

            Else
                PutItemID(drvor, "SCHWARZ_WEISS", "F")

            End If

            If tsm_EXART_PDF.Checked = True Then
                PutItemID(drvor, "EXART_PDF", "T")

            Else
                PutItemID(drvor, "EXART_PDF", "F")

            End If
            If tsm_QUER.Checked = True Then
                PutItemID(drvor, "PDF_QUER", "T")
            Else
                PutItemID(drvor, "PDF_QUER", "F")
            End If

            ' GRAD

            If tsm_09.Checked = True Then
                PutItemID(drvor, "GRAD", "9")
            ElseIf tsm_10.Checked = True Then
                PutItemID(drvor, "GRAD", "10")
            ElseIf tsm_11.Checked = True Then
                PutItemID(drvor, "GRAD", "11")
            ElseIf tsm_12.Checked = True Then
                PutItemID(drvor, "GRAD", "12")
            Else
                PutItemID(drvor, "GRAD", "8")
            End If
            Try
                ' The row height comes from FOANZ's active row; if reading it fails, the FOANZ_ZH
                ' value already in DRVOR is kept.
                PutItemID(drvor, "FOANZ_ZH", GL.GLModule.iBSInt(FOANZ.ActiveRow.Height))
            Catch ex As Exception


            End Try

            ' Saved as "0" or "1", matching the check on the PanReLi key in L_HOLE_VG.
            PutItemID(drvor, "PanReLi", GL.GLModule.iBSStr(PanReLi).Trim)
            rowKAVOR.Item("DRVOR") = drvor
            rowKAVOR.Item("PROGRAMM") = Me.Name
            rowKAVOR.Item("BENUTZER") = AppVar.BENUTZER
            ' The update uses the commands built from the SELECT above, so only this one row is
            ' changed.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception

            ' The message is passed through the shared ASKText string: T0 holds the text and B0
            ' the only button, while the other text and button keys are left empty.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben [KAVOR]!")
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
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The button caption names the size the next click applies: "Font 10" applies 10 and shows
    ''' "Font 12", "Font 12" applies 12 and shows "Font 8", and any other caption applies 8 and
    ''' shows "Font 10".
    ''' </summary>
    Private Sub B_FONT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_FONT.Click

        If B_FONT.Text = "Font 10" Then
            BEZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            HFOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            NFOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            NERG.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            BEZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            HFOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            NFOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            NERG.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            BEZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            HFOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            NFOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            NERG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If

    End Sub

    Private Sub KASFO080_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' Only when "080" is not found in VerboteneVarianten does closing play the end sound,
        ' flash F7, save preferences and close the connections.
        If VerboteneVarianten.IndexOf("080") < 0 Then

            If tsm_TON.Checked = True Then
                KASOUT.SOUND(TonProgrammEnde, 1000)

            End If
            F7.BackColor = F7Farbe
            Me.Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            ' Preferences are saved before cnnPGMKAIBS is closed, because L_SETZE_VG reads and
            ' writes through that connection.
            L_SETZE_VG()
            Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        ' A non-modal form reports its end to the menu object held in AppVar.MENU, when there is
        ' one.
        If Me.Modal = False Then
            If Not AppVar.MENU Is Nothing Then
                Dim y As iBSMENU = AppVar.MENU
                y.PGMEnde(Me.Name)
            End If
        End If

    End Sub

    Private Sub KASFO080_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub KASFO080_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout


    End Sub

    ''' <summary>
    ''' Saves preferences, then releases the form and its connections; as in FormClosed, the save
    ''' must run while cnnPGMKAIBS is still open.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub

    Private Sub KASFO080_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        H_NUMMER.Focus()


    End Sub

    Private Sub KASFO080_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Only the first paint after start-up focuses H_NUMMER; clearing StartMerker also lets
        ' tsm_NORM work from then on.
        If StartMerker = False Then Exit Sub


        H_NUMMER.Focus()
        StartMerker = False
    End Sub

    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        Call System.Diagnostics.Process.Start("calc.exe")

    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        Call System.Diagnostics.Process.Start("notepad.exe")

    End Sub

    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        ' The short colour change with Refresh and Sleep makes the button visibly flash before it
        ' acts.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()

        ' At level 2, F7 goes back to level 1, refreshes the display and returns focus instead of
        ' closing.
        If ebene = 2 Then
            ebene = 1
            L_SCHALTEN()
            L_ANZ()
            DollarStatus = 0 ' 0 listnumer
            H_NUMMER.Focus()
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        ' Saving comes first, then the form returns to level 1 whatever level it was on.
        L_SPEICHERN()
        ebene = 1
        L_SCHALTEN()
        F8.BackColor = F8_FARBE_H
        Me.Refresh()
        H_NUMMER.Focus()

    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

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
    ''' Routed through F12, so the toolbar button and the key share L_LOESCHEN.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()

    End Sub


    ''' <summary>
    ''' Routed through the menu item, so the toolbar button and the menu share one reset path.
    ''' </summary>
    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()

    End Sub

    ''' <summary>
    ''' Resets the window to 1100 by 750 at 0,0 with splitter 400 and saves at once. With X_POS
    ''' saved as 0, the next load centres the form.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub

        X_POS = 0
        Y_POS = 0
        Me.Width = 1100
        Me.Height = 750
        SPLITTER_VER.SplitterDistance = 400
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        ' If the panels are swapped, tsb_PANRELI is triggered so the layout returns to its
        ' standard order before it is saved.
        If PanReLi = 1 Then
            tsb_PANRELI.PerformClick()
        End If
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Shows the current form position in the status bar, e.g. "X=120 Y=40", while the window is
    ''' moved.
    ''' </summary>
    Private Sub KASFO080_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        Dim x As Integer = Me.Location.X
        Dim y As Integer = Me.Location.Y
        iBS_SetStatusText("X=" & x & " Y=" & y)

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' F5 and F6 move the FOANZ grid selection to the next or previous row.
    ''' </summary>
    Private Sub F5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F5.Click
        FOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)


    End Sub

    Private Sub F6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F6.Click
        FOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)

    End Sub

    Private Sub F12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.Click
        L_LOESCHEN()
    End Sub

    ''' <summary>
    ''' If tsm_08 is found unchecked, it is checked again and the menus are reopened without
    ''' reloading, so size 8 cannot end with no size chosen. Otherwise the other sizes are cleared
    ''' and L_HOLE_FO runs. The menus are reopened in both cases.
    ''' </summary>
    Private Sub tsm_08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_08.Click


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
        L_HOLE_FO()
        tsm_OPTIONEN.ShowDropDown()

        tsm_GRAD.ShowDropDown()

    End Sub

End Class
