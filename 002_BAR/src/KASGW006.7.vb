' Part of the KASGW006 form: creates its data objects, restores and saves per-user window and menu
' settings, and wires the menu, toolbar and function-key handlers. The settings are one keyed
' string in the DRVOR column of the KAVOR row chosen by form name and user. L_HOLE_VG reads that
' string, first inserting a row of defaults when none exists, and L_SETZE_VG writes the current
' state back. Saving happens on FormClosed (unless VerboteneVarianten contains "006"), in L_ENDE
' and after a size reset through tsm_NORM. StartMerker blocks tsm_NORM until the first Paint, and
' ebene decides whether F7 steps back to level 1 or closes the form.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Threading
Imports System.Data.Odbc

Partial Class KASGW006
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Every adapter, table and connection is created before InitializeComponent, so handlers
    ''' raised while the designer code runs never see Nothing. StartMerker starts as True, which
    ''' makes tsm_NORM_Click do nothing until KASGW006_Paint clears the flag. ebene starts at 1, the
    ''' level where F7 closes the form.
    ''' </summary>
    Public Sub New()
        Me_Text = "006 Stammgruppen [Gewerke, Warengruppen...][19.03.2024]"
        AppVar = New AppVariable()
        AppFarbe = New AppFarben()
        cnnPGMDBIBS = New OdbcConnection()
        cnnPGMKAIBS = New OdbcConnection()
        daKAVOR = New OdbcDataAdapter()
        dtKAVOR = New DataTable()
        daKASFIT = New OdbcDataAdapter()
        dtKASFIT = New DataTable()
        daKASGER = New OdbcDataAdapter()
        dtKASGER = New DataTable()
        daKASMAT = New OdbcDataAdapter()
        dtKASMAT = New DataTable()
        cbKASMAT = New OdbcCommandBuilder()
        daKASLON = New OdbcDataAdapter()
        dtKASLON = New DataTable()
        daKASTL = New OdbcDataAdapter()
        dtKASTL = New DataTable()
        daKASGEW = New OdbcDataAdapter()
        dtKASGEW = New DataTable()
        cbKASGEW = New OdbcCommandBuilder()
        dtGEW = New DataTable()
        dtPROTO = New DataTable()
        drPROTO = dtPROTO.NewRow()
        letztesFeld = False
        P_TRE = True
        ma_1 = ""
        StartMerker = True
        ebene = 1
        nicht_da_pr = True
        AKT_FELD = ""
        P_SORT = ""
        loe_projekt = ""
        nichts_machen = False
        HITS = 0
        hits_ba = 0
        ADNR = 0
        X_POS = 100
        Y_POS = 100
        rsplitter = 0
        gwanz_zh = 25
        PanReLi = 0
        RAB_PRO_ORG = 0D
        InitializeComponent()
    End Sub

#Region "Verbindungen"
    ''' <summary>
    ''' Must run after cnnPGMKAIBS is usable, because it queries KAVOR on that connection. It first
    ''' passes firm, form name, user, layout name, connection string and layout-management flag to
    ''' GWANZ and BIANZ. It then turns the saved key/value string into window bounds, checked menu
    ''' items, grid row height, default group (ma_1), panel order and splitter distance.
    ''' </summary>
    Private Sub L_HOLE_VG()
        GWANZ.iBSFirma = AppVar.FIRMA
        GWANZ.iBSProgramm = Me.Name
        GWANZ.iBSBenutzer = AppVar.BENUTZER
        GWANZ.iBSLayoutName = "STANDARD"
        GWANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        GWANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        BIANZ.iBSFirma = AppVar.FIRMA
        BIANZ.iBSProgramm = Me.Name
        BIANZ.iBSBenutzer = AppVar.BENUTZER
        BIANZ.iBSLayoutName = "STANDARD"
        BIANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BIANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmd_pgmvo As New OdbcCommand
        cmd_pgmvo.Parameters.Clear()
        Try
            cmd_pgmvo.Connection = cnnPGMKAIBS

            cmd_pgmvo.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' Parameter festlegen 
            cmd_pgmvo.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd_pgmvo.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            ' Kommandotyp festlegen 
            cmd_pgmvo.CommandType = CommandType.Text

            ' DataAdapter zuweisen 
            daKAVOR.SelectCommand = cmd_pgmvo

            ' Dataset leeren, 
            dtKAVOR.Clear()

            ' Füllen der DataTable 
            daKAVOR.Fill(dtKAVOR)

            ' The builder takes its update, insert and delete commands from the SELECT above.
            ' Passing True names the parameters after the columns. daKAVOR.Update can only write
            ' back rows if that query returns a key column.
            Dim commandbuilder As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = commandbuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = commandbuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = commandbuilder.GetDeleteCommand(True)
            Dim drvor As String = ""
            ' A result of 0 means this form and user have no settings row yet. In that case the
            ' defaults are written into drvor, stored as a new row, and used for the rest of the
            ' method, so the first start behaves like a saved 1280×750 window at X_POS 0.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim drPGM As DataRow = dtKAVOR.NewRow
                PutItemID(drvor, "tsm_TT", "T")
                PutItemID(drvor, "GRAD", "8")
                PutItemID(drvor, "GRUPPE", "P")
                PutItemID(drvor, "GWANZ_ZH", "25")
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
                drPGM.Item("DRVOR") = drvor
                drPGM.Item("PROGRAMM") = Me.Name
                drPGM.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drPGM)
                daKAVOR.Update(dtKAVOR)
            Else
                drvor = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' "T" restores the maximised state and skips the size and position below. Any other
            ' value uses the saved size. Values under 200, or values that cannot be read, fall
            ' back to 1280×750. For example, ME_X = 150 gives a width of 1280.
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
                    me_x = 1280
                    me_y = 750
                End Try
                X_POS = iBSInt(GetItemID(drvor, "X_POS"))
                Y_POS = iBSInt(GetItemID(drvor, "Y_POS"))
                ' A stored X_POS of 0 means no saved position, so the window is centred. Any other
                ' value places the window at the saved coordinates with the size checked above.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, me_x, me_y)
                End If
            End If
            Dim screens() As Screen = Screen.AllScreens
            Dim cs As Boolean = True
            Dim gr As String = ""
            Dim wi As Integer
            Dim hi As Integer
            ' A saved position is kept only if it lies inside the combined bounds of all screens.
            ' For example, with X_POS beyond the right edge of the rightmost screen the loop stops
            ' and the window is reset to the standard size.
            For Each s As Screen In screens
                gr = gr + s.DeviceName
                wi = SystemInformation.VirtualScreen.Right
                hi = SystemInformation.VirtualScreen.Bottom
                If X_POS > wi Then
                    cs = False
                    Exit For
                End If
                If Y_POS > hi Then
                    cs = False
                    Exit For
                End If
            Next
            ' StartMerker is lowered only for this call, because tsm_NORM_Click exits while it is
            ' True. The reset then saves the standard bounds before the flag is raised again.
            If cs = False Then
                StartMerker = False
                Call tsm_NORM.PerformClick()
                StartMerker = True
            End If
            ' The boolean options share one pattern: "T" checks the item, and any other stored
            ' text unchecks it. Only an empty or missing key has its own default. That default is
            ' unchecked for tsm_SCHRIST, tsm_TON, tsm_QUER, tsm_SW and tsm_EXART_PDF, and checked
            ' for tsm_TT and tsm_EXART_EXCEL. tsm_SCHRIST additionally calls L_SCHRIST when it is
            ' set.
            If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    Call L_SCHRIST()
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
            ' A stored row height of 0, whether missing or unreadable through iBSInt, becomes 25.
            ' An empty GRUPPE becomes "P".
            gwanz_zh = iBSInt(GetItemID(drvor, "GWANZ_ZH"))
            If gwanz_zh = 0 Then gwanz_zh = 25
            ma_1 = iBSStr(GetItemID(drvor, "GRUPPE"))
            If ma_1 = "" Then ma_1 = "P"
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
            ' Font size is chosen from "9" to "12". Any other stored text, including an empty one,
            ' checks tsm_08, so exactly one size item is set here.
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
            If iBSStr(GetItemID(drvor, "PanReLi")) = "" Then
                PanReLi = 0
            Else
                ' PanReLi = 1 means Panel_LI and Panel_RE have swapped splitter halves. They are
                ' removed from their own half before being added to the other, and tsb_PANRELI
                ' shows the swapped state. Any other value leaves the designer layout in place and
                ' does not change PanReLi.
                If iBSInt(GetItemID(drvor, "PanReLi")) = 1 Then
                    Call SPLITTER_VER.Panel1.Controls.Remove(Panel_LI)
                    Call SPLITTER_VER.Panel2.Controls.Remove(Panel_RE)
                    Call SPLITTER_VER.Panel2.Controls.Add(Panel_LI)
                    Call SPLITTER_VER.Panel1.Controls.Add(Panel_RE)
                    PanReLi = 1
                    tsb_PANRELI.Checked = True
                End If
            End If
            Dim rsplitter As Integer = 0
            Try
                ' A distance of 0 becomes 550. If setting the distance throws, for example because
                ' the value does not fit the current splitter size, 550 is tried. If that also
                ' fails, the distance keeps its designer value.
                rsplitter = iBSInt(GetItemID(drvor, "SPLITTER_VER"))
                If rsplitter = 0 Then rsplitter = 550
                SPLITTER_VER.SplitterDistance = rsplitter
            Catch ex As Exception
                Try
                    SPLITTER_VER.SplitterDistance = 550
                Catch ex2 As Exception
                End Try

                ' The border style and the key and field colours below are still applied.
            End Try
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle


        Catch excp As Exception
            ' Any failure while reading or applying the settings ends the remaining steps. The
            ' message text and a single OK button are passed to ASK through the keyed ASKText
            ' string, with DollarStatus reset to 0 beforehand.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Lesen der Vorgaben")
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
            Call ASK()
        Finally
            If Not cmd_pgmvo Is Nothing Then cmd_pgmvo.Dispose()
        End Try
        ' Applied also when loading the settings failed.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H
        DD_TYP.Appearance.ForeColor = FARBE_WIF_V
        DD_TYP.Appearance.BackColor = FARBE_WIF_H
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
    End Sub
    ''' <summary>
    ''' Writes the current state back into the existing KAVOR row for this form and user. It reloads
    ''' the row first and edits only the keys it knows, so keys set by other code in DRVOR are kept.
    ''' If no row exists, Rows(0) throws and the error message is shown instead; L_HOLE_VG creates
    ''' that row on first start.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd_pgmvo As New OdbcCommand
        cmd_pgmvo.Parameters.Clear()
        Try
            cmd_pgmvo.Connection = cnnPGMKAIBS

            cmd_pgmvo.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd_pgmvo.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd_pgmvo.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            ' Kommandotyp festlegen 
            cmd_pgmvo.CommandType = CommandType.Text

            ' DataAdapter zuweisen 
            daKAVOR.SelectCommand = cmd_pgmvo

            ' Dataset leeren, 
            dtKAVOR.Clear()

            ' Füllen der DataTable 
            daKAVOR.Fill(dtKAVOR)

            Dim commandbuilder As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = commandbuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = commandbuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = commandbuilder.GetDeleteCommand(True)
            Dim drvor As String = ""

            drvor = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                ' Location and size are stored even when the window is maximised. The next
                ' L_HOLE_VG uses them only when MERKER_MAX is "F".
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(drvor, "MERKER_MAX", "T")
                Else
                    PutItemID(drvor, "MERKER_MAX", "F")
                End If
                PutItemID(drvor, "X_POS", CStr(Me.Location.X))
                PutItemID(drvor, "Y_POS", CStr(Me.Location.Y))
                PutItemID(drvor, "ME_X", CStr(Me.Width))
                PutItemID(drvor, "ME_Y", CStr(Me.Height))
                Dim rsplitter As Integer = 0
                rsplitter = SPLITTER_VER.SplitterDistance
                PutItemID(drvor, "SPLITTER_VER", CStr(rsplitter))
                ' The current DD_TYP value becomes GRUPPE, which L_HOLE_VG reads back into ma_1.
                PutItemID(drvor, "GRUPPE", DD_TYP.Value)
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
                ' The size items are checked in order 9, 10, 11, 12. If none of them is checked,
                ' "8" is stored, matching the fallback in L_HOLE_VG.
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
                ' The row height is taken from the active GWANZ row. Without an active row the
                ' exception is ignored and the earlier GWANZ_ZH value stays in drvor.
                Try
                    PutItemID(drvor, "GWANZ_ZH", CStr(iBSInt(GWANZ.ActiveRow.Height)))
                Catch ex As Exception
                End Try
                PutItemID(drvor, "PanReLi", iBSStr(PanReLi).Trim)
                .Item("DRVOR") = drvor
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With

            ' Sends the changed row through the UpdateCommand built from the SELECT above.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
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
            Call ASK()
        Finally
            If Not cmd_pgmvo Is Nothing Then cmd_pgmvo.Dispose()
        End Try

    End Sub
#End Region
    ''' <summary>
    ''' All closing work is skipped when VerboteneVarianten contains "006": no sound, no save and no
    ''' closing of connections. The menu notification below still runs. The F7 colour flash happens
    ''' before L_SETZE_VG, so the saved state is the one at closing time.
    ''' </summary>
    Private Sub KASGW006_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If VerboteneVarianten.IndexOf("006") < 0 Then
            If tsm_TON.Checked = True Then Call SOUND(TonProgrammEnde, 1000)
            F7.BackColor = F7Farbe
            Me.Refresh()
            Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            Call L_SETZE_VG()
            Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        ' Only non-modal instances are reported to AppVar.MENU via PGMEnde, and only when a menu
        ' object exists.
        If Me.Modal = False Then
            If Not AppVar.MENU Is Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If
    End Sub

    Private Sub KASGW006_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KASGW006_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    Private Sub L_ENDE()
        ' Save first, release the connections, then close and release the form.
        Call L_SETZE_VG()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        ' Close raises KASGW006_FormClosed. Unless VerboteneVarianten contains "006", that handler
        ' runs L_SETZE_VG again and closes both connections a second time.
        Me.Close()
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Runs its body once: the first paint moves focus to H_NUMMER and clears StartMerker, which
    ''' from then on lets tsm_NORM_Click work.
    ''' </summary>
    Private Sub KASGW006_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then Exit Sub
        Call H_NUMMER.Focus()
        StartMerker = False
        'nicht so schön, aber erst mal so
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' The button is flashed with F7Farbe for 200 ms before acting. At level 2 it returns to level
    ''' 1, calls L_SCHALTEN and L_ANZ, and focuses H_NUMMER. At level 1 it closes the form, which
    ''' leads into KASGW006_FormClosed.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()
        If ebene = 2 Then
            ebene = 1
            Call L_SCHALTEN()
            Call L_ANZ()
            DollarStatus = 0
            Call H_NUMMER.Focus()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' L_SPEICHERN runs before the switch back to level 1. L_SCHALTEN therefore works with level 1
    ''' after the save, whichever level F8 was pressed on.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        Thread.Sleep(100)
        Call L_SPEICHERN()
        ebene = 1
        Call L_SCHALTEN()
        F8.BackColor = F8_FARBE_H
        Me.Refresh()
        Call H_NUMMER.Focus()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        Call RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        Call EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        Call HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Goes through F12 so that the toolbar button and the function key share one path into
    ''' L_LOESCHEN.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(sender As Object, e As EventArgs) Handles tsb_LOESCHEN.Click
        Call F12.PerformClick()
    End Sub

    ''' <summary>
    ''' Goes through the menu item, so the StartMerker check in tsm_NORM_Click applies to the
    ''' toolbar button as well.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        Call tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets to 1280×750 at desktop position 0,0, with splitter 550 and the original panel order,
    ''' then saves at once. Because X_POS becomes 0, a saved 0 makes the next L_HOLE_VG centre the
    ''' window. Nothing happens while StartMerker is True, except when L_HOLE_VG lowers the flag for
    ''' its own reset.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 1280
        Me.Height = 750
        SPLITTER_VER.SplitterDistance = 550
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        ' tsb_PANRELI is clicked only while the panels are swapped, to return them to the designer
        ' layout before saving.
        If PanReLi = 1 Then Call tsb_PANRELI.PerformClick()
        Call L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Runs on every move of the window, showing the new coordinates in the status text and
    ''' repainting.
    ''' </summary>
    Private Sub KASGW006_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim posX As Integer = Me.Location.X
        Dim posY As Integer = Me.Location.Y
        Me.iBS_SetStatusText("X=" & CStr(posX) & " Y=" & CStr(posY))
        Me.Refresh()
    End Sub

    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        ' F5 and F6 pass grid actions to GWANZ by numeric UltraGridAction value, 2 here and 1 for
        ' F6.
        GWANZ.PerformAction(CType(2, UltraGridAction), False, False)
    End Sub

    Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click
        GWANZ.PerformAction(CType(1, UltraGridAction), False, False)
    End Sub

    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        Call L_LOESCHEN()
    End Sub

    ''' <summary>
    ''' The four size handlers work the same way. If the clicked item reads unchecked at this point,
    ''' it is checked again and only the menus are reopened, without calling L_HOLE_GW. Otherwise
    ''' the other sizes are unchecked, L_HOLE_GW is called, and tsm_OPTIONEN and tsm_GRAD are
    ''' reopened so the user stays in the menu.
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
        Call L_HOLE_GW()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same as tsm_08_Click for size 9: it unchecks 8, 10, 11 and 12 before calling L_HOLE_GW.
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
        Call L_HOLE_GW()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same as tsm_08_Click for size 10: it unchecks 8, 9, 11 and 12 before calling L_HOLE_GW.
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
        Call L_HOLE_GW()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same as tsm_08_Click for size 11: it unchecks 8, 9, 10 and 12 before calling L_HOLE_GW.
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
        Call L_HOLE_GW()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

End Class
