' Keeps this form's per-user settings in one KAVOR row, keyed by the form name and the user, and
' handles its function keys and menus. L_HOLE_VG reads that row at start, inserts a default row
' when none exists, and applies the window bounds, splitter distance, row height, font size and
' option checks. L_SETZE_VG writes the current state back into the same row, so it depends on
' L_HOLE_VG having created it. Closing goes through FormClosed or L_ENDE: each saves the settings
' and closes both ODBC connections, though FormClosed does so only when "007" is not listed in
' VerboteneVarianten. StartMerker marks the start-up phase.
Imports System.Data
Imports System.Data.Odbc
Imports System.Threading

Imports GL

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders

Partial Class KASST007
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variable"

    Private Me_Text As String = "007 Projektstati [11.11.2020]"

    Private AppVar As AppVariable = New AppVariable()
    Private AppFarbe As AppFarben = New AppFarben()

    Private cnnPGMDBIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' Connection used by every KAVOR settings query in L_HOLE_VG and L_SETZE_VG; the form closes
    ''' it on exit together with cnnPGMDBIBS.
    ''' </summary>
    Private cnnPGMKAIBS As New Odbc.OdbcConnection
    Private daKAVOR As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Holds at most the one settings row for this form and user; DRVOR carries all settings as one
    ''' string built with PutItemID and read with GetItemID.
    ''' </summary>
    Private dtKAVOR As New DataTable

    Private daKASFIT As New Odbc.OdbcDataAdapter
    Private dtKASFIT As New DataTable

    Private daKASPST As New Odbc.OdbcDataAdapter
    Private dtKASPST As New DataTable
    Private cbKASPST As New Odbc.OdbcCommandBuilder

    Private daKABPRO As New Odbc.OdbcDataAdapter
    Private dtKABPRO As New DataTable

    Private dtPST As New DataTable
    Private dtPROTO As New DataTable
    Private drPROTO As DataRow = dtPROTO.NewRow

    Private letztesFeld As Boolean = False

    Private P_TRE As Boolean = True
    Private ma_1 As String = ""

    ''' <summary>
    ''' True while the form is starting. It makes tsm_NORM_Click return at once, and the first Paint
    ''' clears it after focusing H_NUMMER.
    ''' </summary>
    Private StartMerker As Boolean = True

    ''' <summary>
    ''' Screen level. F7 returns from 2 to 1 and closes the form only when already at 1; F8 also
    ''' resets it to 1.
    ''' </summary>
    Private ebene As Integer = 1
    Private nicht_da_pr As Boolean = True

    Private AKT_FELD As String = ""

    Private P_SORT As String = ""

    Private loe_projekt As String = ""
    Private nichts_machen As Boolean = False
    Private HITS As Integer = 0
    Private hits_ba As Integer = 0
    Private ADNR As Integer = 0

    Private uk_tl As String = ""
    Private uk_ma As String = ""
    Private uk_ge As String = ""
    Private uk_lo As String = ""

    ''' <summary>
    ''' Saved window position. An X of 0 means the form opens centered rather than at the saved
    ''' bounds.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    Private rsplitter As Integer = 0
    ''' <summary>
    ''' Grid row height read from TXANZ_ZH; 0 or a missing value falls back to 25.
    ''' </summary>
    Private txanz_zh As Integer = 25

    Private projekte_mit_status As Integer = 0

    Private letzte_st As String = ""


#End Region

#Region "Eigene Vorgabenenlesen"

    ''' <summary>
    ''' Loads the saved settings, or creates defaults, and applies them to the window, splitter and
    ''' option menus. Any failure in the main block leaves the method early, and the F-key and
    ''' H_NUMMER colors at the end are then not set.
    ''' </summary>
    Private Sub L_HOLE_VG()

        STANZ.iBSFirma = AppVar.FIRMA
        STANZ.iBSProgramm = MyBase.Name
        STANZ.iBSBenutzer = AppVar.BENUTZER
        STANZ.iBSLayoutName = "STANDARD"
        STANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        STANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdKAVOR As New Odbc.OdbcCommand

        cmdKAVOR.Parameters.Clear()
        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText =
                    "SELECT * FROM KAVOR" & " " &
                    "WHERE PROGRAMM = ?" & " " &
                    "and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = MyBase.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With

            ' The command builder generates insert/update/delete commands from this SELECT, so the
            ' Update calls below can write the row back.
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim drvor As String = ""

            ' A count of zero means no saved settings exist yet for this program and user. A
            ' default DRVOR string is then built and stored as a new row. tsm_SCHRIST and tsm_TON
            ' are not part of these defaults, so they read as unchecked later.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim nrow As DataRow
                nrow = dtKAVOR.NewRow

                drvor = ""

                PutItemID(drvor, "tsm_TT", "T")
                PutItemID(drvor, "GRAD", "8")
                PutItemID(drvor, "TXANZ_ZH", "25")

                PutItemID(drvor, "PDF_QUER", "F")
                PutItemID(drvor, "SCHWARZ_WEISS", "F")
                PutItemID(drvor, "EXART_EXCEL", "T")
                PutItemID(drvor, "EXART_PDF", "F")

                PutItemID(drvor, "SPLITTER_VER", "550")
                PutItemID(drvor, "X_POS", "0")
                PutItemID(drvor, "Y_POS", "0")
                PutItemID(drvor, "ME_X", "1280")
                PutItemID(drvor, "ME_Y", "750")
                PutItemID(drvor, "MERKER_MAX", "F")
                nrow.Item("DRVOR") = drvor
                nrow.Item("PROGRAMM") = MyBase.Name
                nrow.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(nrow)
                daKAVOR.Update(dtKAVOR)
            Else
                drvor = CType(dtKAVOR.Rows(0).Item("DRVOR"), String)
            End If

            ' A maximized flag overrides the saved position and size. Otherwise the size is read
            ' with fallbacks: ME_X "150" is below 200 and becomes 1280. A read that throws gives
            ' 1000 x 750.
            If iBSStr(GetItemID(drvor, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim me_x As Integer = 1280
                Dim me_y As Integer = 750
                Try
                    me_x = iBSInt(GetItemID(drvor, "ME_X"))
                    me_y = iBSInt(GetItemID(drvor, "ME_Y"))
                    If me_x < 200 Then me_x = 1280
                    If me_y < 200 Then me_y = 750
                Catch ex As Exception
                    me_x = 1000
                    me_y = 750
                End Try

                X_POS = iBSInt(GetItemID(drvor, "X_POS"))
                Y_POS = iBSInt(GetItemID(drvor, "Y_POS"))
                ' With the default X_POS of 0 the form is centered and the saved size is not
                ' applied. An X of 300 with Y 100 and size 1280 x 750 sets those exact desktop
                ' bounds.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
                End If
            End If

            ''Check wegen Bildschirm
            Dim screens() As Screen = Screen.AllScreens
            Dim y As Boolean = False
            Dim xscreen As Integer
            Dim yscreen As Integer
            Dim screenbez As String = ""
            ' Each screen's right and bottom edge, including its offset among screens, is compared
            ' with the saved position. The position is kept if any screen reaches it.
            For Each screen2 As Screen In screens
                screenbez = screenbez & screen2.DeviceName
                xscreen = screen2.Bounds.Right
                yscreen = screen2.Bounds.Bottom
                If X_POS <= xscreen AndAlso Y_POS <= yscreen Then
                    y = True
                    Exit For
                End If
            Next

            ' No screen reaches the saved position, so the form is reset to normal bounds.
            ' StartMerker is cleared first because tsm_NORM_Click returns at once while it is
            ' True. It is then set back so the first Paint still focuses H_NUMMER.
            If Not y Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            txanz_zh = iBSInt(GetItemID(drvor, "TXANZ_ZH"))
            If txanz_zh = 0 Then txanz_zh = 25

            ' A missing key leaves the option unchecked. The stored "T" also applies L_SCHRIST at
            ' once, so the loaded state matches the check mark.
            If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(drvor, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If

            ' Unlike most options, tsm_TT and EXART_EXCEL default to checked when the key is
            ' missing.
            If iBSStr(GetItemID(drvor, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(drvor, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(drvor, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' Only 9, 10, 11 and 12 select a larger size. Any other value, including a missing
            ' key, checks tsm_08. Only one item is set here; the others keep their designer state.
            If iBSStr(GetItemID(drvor, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(drvor, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            Dim p_splitter_I As Integer = 0
            ' A stored distance the splitter rejects falls back to 550.
            Try
                p_splitter_I = iBSInt(GetItemID(drvor, "SPLITTER_VER"))
                If p_splitter_I = 0 Then p_splitter_I = 550
                SPLITTER_VER.SplitterDistance = p_splitter_I
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 550
            End Try

            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle


        Catch ex As Exception
            Exit Sub
        Finally
            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
        End Try

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H

    End Sub

#End Region

#Region "Eigene Vorgaben schreiben"
    ''' <summary>
    ''' Writes the current window, splitter, row-height and option state into the DRVOR string of
    ''' the existing settings row. If no row exists, Rows(0) throws and the error dialog in the
    ''' Catch is shown instead.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmdKAVOR As New Odbc.OdbcCommand

        cmdKAVOR.Parameters.Clear()
        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText =
                    "SELECT * FROM KAVOR" & " " &
                    "WHERE PROGRAMM = ?" & " " &
                    "and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = MyBase.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With

            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim drvor As String = ""

            drvor = CType(dtKAVOR.Rows(0).Item("DRVOR"), String)
            Dim nrow As DataRow = dtKAVOR.Rows(0)

            ' Position and size are still written when maximized. MERKER_MAX = "T" makes L_HOLE_VG
            ' maximize on the next start and ignore them.
            If MyBase.WindowState = FormWindowState.Maximized Then
                PutItemID(drvor, "MERKER_MAX", "T")
            Else
                PutItemID(drvor, "MERKER_MAX", "F")
            End If

            Dim pos As Point = MyBase.Location
            ' A minimized form's Location does not give its normal position, so the restore bounds
            ' are saved instead.
            If MyBase.WindowState = FormWindowState.Minimized Then pos = MyBase.RestoreBounds.Location
            PutItemID(drvor, "X_POS", CStr(pos.X))
            PutItemID(drvor, "Y_POS", CStr(pos.Y))
            PutItemID(drvor, "ME_X", CStr(MyBase.Width))
            PutItemID(drvor, "ME_Y", CStr(MyBase.Height))

            Dim p_splitter_I As Integer = 0
            p_splitter_I = SPLITTER_VER.SplitterDistance
            PutItemID(drvor, "SPLITTER_VER", CStr(p_splitter_I))

            If tsm_SCHRIST.Checked Then
                PutItemID(drvor, "tsm_SCHRIST", "T")
            Else
                PutItemID(drvor, "tsm_SCHRIST", "F")
            End If

            If tsm_TON.Checked Then
                PutItemID(drvor, "tsm_TON", "T")
            Else
                PutItemID(drvor, "tsm_TON", "F")
            End If

            If tsm_TT.Checked Then
                PutItemID(drvor, "tsm_TT", "T")
            Else
                PutItemID(drvor, "tsm_TT", "F")
            End If

            If tsm_EXART_EXCEL.Checked Then
                PutItemID(drvor, "EXART_EXCEL", "T")
            Else
                PutItemID(drvor, "EXART_EXCEL", "F")
            End If

            If tsm_SW.Checked Then
                PutItemID(drvor, "SCHWARZ_WEISS", "T")
            Else
                PutItemID(drvor, "SCHWARZ_WEISS", "F")
            End If

            If tsm_EXART_PDF.Checked Then
                PutItemID(drvor, "EXART_PDF", "T")
            Else
                PutItemID(drvor, "EXART_PDF", "F")
            End If

            If tsm_QUER.Checked Then
                PutItemID(drvor, "PDF_QUER", "T")
            Else
                PutItemID(drvor, "PDF_QUER", "F")
            End If

            ' The first checked size item wins. If none is checked, 8 is stored, which matches the
            ' fallback when loading.
            If tsm_09.Checked Then
                PutItemID(drvor, "GRAD", "9")
            ElseIf tsm_10.Checked Then
                PutItemID(drvor, "GRAD", "10")
            ElseIf tsm_11.Checked Then
                PutItemID(drvor, "GRAD", "11")
            ElseIf tsm_12.Checked Then
                PutItemID(drvor, "GRAD", "12")
            Else
                PutItemID(drvor, "GRAD", "8")
            End If

            ' Needs an active grid row. Without one the exception is swallowed, and TXANZ_ZH keeps
            ' the value already in DRVOR.
            Try
                PutItemID(drvor, "TXANZ_ZH", CStr(iBSInt(STANZ.ActiveRow.Height)))
            Catch ex As Exception
            End Try

            nrow.Item("DRVOR") = drvor
            nrow.Item("PROGRAMM") = MyBase.Name
            nrow.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception

            ' Builds the message text for ASK: the text goes in T0, only button B0 is labeled, and
            ' DollarStatus is reset before the dialog is shown.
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
            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
        End Try

    End Sub
#End Region


#Region "Private Subs "

    ''' <summary>
    ''' Cycles the BEZEICHNUNG font 8 → 10 → 12 → 8. The button caption always names the next size:
    ''' with caption "Font 10" the font becomes 10 pt and the caption becomes "Font 12".
    ''' </summary>
    Private Sub B_FONT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_FONT.Click
        If B_FONT.Text = "Font 10" Then
            BEZEICHNUNG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            BEZEICHNUNG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            BEZEICHNUNG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If

    End Sub

    Private Sub KASST007_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' When "007" is listed in VerboteneVarianten, the save and cleanup branch is skipped. The
        ' menu is still notified below.
        If Not VerboteneVarianten.IndexOf("007") < 0 Then
        Else

            If tsm_TON.Checked Then
                KASOUT.SOUND(TonProgrammEnde, 1000)
            End If

            ' Briefly flashes F7, then saves the settings before the form is disposed and both
            ' connections are closed.
            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            L_SETZE_VG()
            Me.Dispose()

            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()

        End If

        ' Only a non-modal form reports its end to the menu, and only if a menu is set.
        If Not MyBase.Modal Then
            If Not AppVar.MENU Is Nothing Then
                AppVar.MENU.PGMEnde(MyBase.Name)
            End If
        End If

    End Sub
    Private Sub KASST007_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub KASST007_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout
    End Sub
#End Region

#Region "Dispose"
    ''' <summary>
    ''' Closing path that saves the settings first. Both connections are closed after Dispose.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()

        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub

#End Region

#Region "Paint"
    ''' <summary>
    ''' Runs its body once, on the first paint, so that H_NUMMER gets focus after start-up.
    ''' </summary>
    Private Sub KASST007_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If StartMerker Then
            Me.H_NUMMER.Focus()
            StartMerker = False
        End If
    End Sub
#End Region


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Flashes the key color for 200 ms. On level 2 it goes back to level 1, switches and
    ''' redisplays the screen, and focuses H_NUMMER. On level 1 it closes the form.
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
            Me.H_NUMMER.Focus()
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Saves through L_SPEICHERN, then always returns to level 1 and focuses H_NUMMER.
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
        Me.H_NUMMER.Focus()

    End Sub

#Region "Menüstrip Beenden"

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

    Private Sub tsb_LOESCHEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click

        tsm_NORM.PerformClick()

    End Sub

    ''' <summary>
    ''' Resets the form to position 0,0, 1280 x 750 and splitter 550, then saves at once. Because
    ''' X_POS is then 0, the next start opens centered.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub

        X_POS = 0
        Y_POS = 0
        Me.Width = 1280
        Me.Height = 750
        SPLITTER_VER.SplitterDistance = 550


        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' Shows the current window coordinates in the status text while the form is moved.
    ''' </summary>
    Private Sub KASST007_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        Dim XPos As Integer = Me.Location.X
        Dim YPos As Integer = Me.Location.Y

        iBS_SetStatusText("X=" & CStr(XPos) & " Y=" & CStr(YPos))
        Me.Refresh()

    End Sub


    Private Sub F5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F5.Click
        Dim enterfarbe As Color
        enterfarbe = F5.BackColor
        F5.BackColor = Color.AntiqueWhite
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F5.BackColor = enterfarbe
        Me.Refresh()
        ' Flashes F5, then passes grid action code 2 to STANZ. F6 does the same with code 1.
        Me.STANZ.PerformAction(CType(2, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
    End Sub

    Private Sub F6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F6.Click
        Dim enterfarbe As Color
        enterfarbe = F6.BackColor
        F6.BackColor = Color.AntiqueWhite
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F6.BackColor = enterfarbe
        Me.Refresh()
        Me.STANZ.PerformAction(CType(1, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
    End Sub

    Private Sub F12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.Click
        L_LOESCHEN()
    End Sub

    ''' <summary>
    ''' The size items act as a radio group. If the clicked item reads unchecked here, it is checked
    ''' again, the menu is reopened and nothing reloads, so the group is never left empty. Otherwise
    ''' the other four are unchecked, L_HOLE_ST runs, and the dropdown is reopened so the menu stays
    ''' visible.
    ''' </summary>
    Private Sub tsm_08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_08.Click

        If tsm_08.Checked Then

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

        L_HOLE_ST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_09 as the selected item.
    ''' </summary>
    Private Sub tsm_09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_09.Click
        If tsm_09.Checked Then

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

        L_HOLE_ST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_10 as the selected item.
    ''' </summary>
    Private Sub tsm_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_10.Click
        If tsm_10.Checked Then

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

        L_HOLE_ST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_11.Click
        If tsm_11.Checked Then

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

        L_HOLE_ST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08_Click, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_12.Click
        If tsm_12.Checked Then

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

        L_HOLE_ST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub


End Class
