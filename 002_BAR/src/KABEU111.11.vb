' Runs a Windows form for importing Excel data, holding ODBC connections, adapters, command
' builders and data tables as form-level state. The first paint does one-time setup and then
' clears StartMerker, which tsm_NORM_Click checks before it resizes the window. B_EXCEL lets the
' user pick a workbook, opens it in Excel and shows GB_EIN. GB_EIN holds rows of checkboxes where
' checking one box clears the others in its row. Checking a box also makes L_PRUEF_PKT look for a
' '.' at that row's position in MUSTER.Text.
Option Strict Off
Option Explicit On

Imports BN.Enumerations
Imports combit.ListLabel27
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports Ionic.Zip

Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' One-time setup on the first paint: StartMerker starts True, so this body runs once and then
    ''' clears the flag; every later Paint exits at once.
    ''' </summary>
    Private Sub KABEU111_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Not StartMerker Then
            Exit Sub
        End If

        ' tsm_NORM_Click returns early while StartMerker is True, and the flag is only cleared at
        ' the end of this handler, so its sizing does not run from this call.
        Me.tsm_NORM.PerformClick()

        ' Focus moves through EXANZ and ends on B_EXCEL, so B_EXCEL_Enter runs and sets the status
        ' hint.
        EXANZ.Focus()
        B_EXCEL.Focus()
        ' GB_EIN stays hidden until a workbook has been chosen in B_EXCEL_Click.
        Me.GB_EIN.Visible = False
        StartMerker = False
    End Sub

    ''' <summary>
    ''' Built once when the form instance is created, so a later change to PROJEKT_ANZ is not
    ''' reflected here.
    ''' </summary>
    Dim Me_Text As String = "722 Datenimport Excel [11.03.2024][" & PROJEKT_ANZ & "]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
    Dim daGLSL_UST As New Odbc.OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    ''' <summary>
    ''' Each command builder is named after the adapter declared just above it.
    ''' </summary>
    Dim cbKABPRO As New Odbc.OdbcCommandBuilder
    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New Odbc.OdbcCommandBuilder
    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim cbKABPOS As New Odbc.OdbcCommandBuilder
    Dim daOKABPOS As New Odbc.OdbcDataAdapter
    Dim dtOKABPOS As New DataTable
    Dim cbOKABPOS As New Odbc.OdbcCommandBuilder
    Dim daKABMEK As New Odbc.OdbcDataAdapter
    Dim dtKABMEK As New DataTable
    Dim daKABMED As New Odbc.OdbcDataAdapter
    Dim dtKABMED As New DataTable
    Dim daKASGEW As New Odbc.OdbcDataAdapter
    Dim dtKASGEW As New DataTable
    Dim cbKASGEW As New Odbc.OdbcCommandBuilder
    Dim daKABGOZ As New Odbc.OdbcDataAdapter
    Dim dtKABGOZ As New DataTable
    Dim cbKABGOZ As New Odbc.OdbcCommandBuilder
    Dim dtPOS As New DataTable
    ''' <summary>
    ''' Each of these rows is created while its table has no columns yet.
    ''' </summary>
    Dim drPOS As DataRow = dtPOS.NewRow
    Dim dtREF As New DataTable
    Dim drREF As DataRow = dtREF.NewRow
    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow
    Private letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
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
    ''' <summary>
    ''' Start at 100, but tsm_NORM_Click resets both to 0 before it positions the window.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim ae_merker As Boolean = False
    Dim v_st5 As String = ""
    Dim v_st4 As String = ""
    Dim v_st3 As String = ""
    Dim v_st2 As String = ""
    Dim v_st1 As String = ""
    Dim v_pos As String = ""
    Dim v_ind As String = ""
    ''' <summary>
    ''' Three sets of seven fields whose suffixes (5, 4, 3, 2, 1, then P/po/p and I/ix/i) follow the
    ''' checkbox suffixes 5, 4, 3, 2, 1, P and I.
    ''' </summary>
    Dim l5 As Integer = 0
    Dim l4 As Integer = 0
    Dim l3 As Integer = 0
    Dim l2 As Integer = 0
    Dim l1 As Integer = 0
    Dim lp As Integer = 0
    Dim li As Integer = 0
    Dim oz_s5 As Integer = 0
    Dim oz_s4 As Integer = 0
    Dim oz_s3 As Integer = 0
    Dim oz_s2 As Integer = 0
    Dim oz_s1 As Integer = 0
    Dim oz_po As Integer = 0
    Dim oz_ix As Integer = 0
    Dim Import_aktiv As Boolean = False
    Dim EinlesenEP As Integer = 0
    Dim EinlesenOZ As Integer = 0

    Dim Start_Adr As String = ""
    Dim Bieternummer As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    Private Sub tsmFernwartung_Click(sender As Object, e As EventArgs) Handles tsmFernwartung.Click
        tsm_FAVI.PerformClick()
    End Sub

    ''' <summary>
    ''' The colour change and Refresh repaint F7 before the 100 ms pause, so the press stays visible
    ''' briefly before the form closes.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        Me.F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        Me.Close()
        ' Runs after Close has been requested, so it resets the button colour on the closing form.
        Me.F7.BackColor = BAR_Global.F7_FARBE_H
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.HardCopy(Me)
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        Me.tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Sets a fixed 1290 x 1000 window at the desktop origin with the splitter at 680. It is
    ''' skipped while StartMerker is still True, which holds until the end of the first Paint.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then
            Exit Sub
        End If

        X_POS = 0
        Y_POS = 0
        Me.Width = 1290
        Me.Height = 1000
        Me.SPLITTER_VER.SplitterDistance = 680
        Me.WindowState = FormWindowState.Normal
        ' Bounds are set after WindowState is Normal, because a maximized or minimized window
        ' would not take the new position and size.
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub

    Private Sub KABEU111_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim tempX, tempY As Integer

        With Me.Location
            tempX = .X
            tempY = .Y
        End With

    End Sub

    Private Sub B_EXCEL_Enter(sender As Object, e As EventArgs) Handles B_EXCEL.Enter
        Me.iBS_SetStatusText("Excelvorlage wählen und dann spaltenweise zuordnen")
        Me.Refresh()
    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        B_EXCEL.PerformClick()
    End Sub

    Private Sub B_EXCEL_Click(sender As Object, e As EventArgs) Handles B_EXCEL.Click
        ' A single double-quote character, wrapped around the path so a file name with spaces
        ' reaches excel.exe as one argument.
        Dim _anf As String = """"
        Me.GB_EIN.Visible = True
        ' The filter order makes *.xlsx the default choice, with *.xls and all files as
        ' alternatives.
        OFD.Filter = "Excel(*.xlsx)|*.xlsx|Excel(*.xls)|*.xls|Alle Dateien(*.*)|*.*"
        OFD.FileName = ""
        ' On Cancel nothing is started, but GB_EIN has already been made visible.
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Process.Start("excel.exe", _anf & OFD.FileName & _anf)
        End If
    End Sub

    ''' <summary>
    ''' Checks whether MUSTER.Text has a '.' at the position of the row named by the first two
    ''' digits of _k. The position is 15 plus the row number, so "024" (row 02) tests index 17 and
    ''' "153" (row 15) tests index 30. It does nothing when MUSTER is empty, and it also does
    ''' nothing for a key that matches no branch, such as an "N" suffix. MUSTER.Text must be longer
    ''' than the tested index, or Substring throws.
    ''' </summary>
    Private Sub L_PRUEF_PKT(ByVal _k As String)
        Dim _ok As Boolean = True

        If MUSTER.Text = "" Then
            Exit Sub
        End If

        ' Row 01 tests index 16, and each later row moves one character right, up to row 15 at
        ' index 30.
        If _k = "015" Or _k = "014" Or _k = "013" Or _k = "012" Or _k = "011" Or _k = "01P" Or _k = "01I" Then
            If MUSTER.Text.Substring(16, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "025" Or _k = "024" Or _k = "023" Or _k = "022" Or _k = "021" Or _k = "02P" Or _k = "02I" Then
            If MUSTER.Text.Substring(17, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "035" Or _k = "034" Or _k = "033" Or _k = "032" Or _k = "031" Or _k = "03P" Or _k = "03I" Then
            If MUSTER.Text.Substring(18, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "045" Or _k = "044" Or _k = "043" Or _k = "042" Or _k = "041" Or _k = "04P" Or _k = "04I" Then
            If MUSTER.Text.Substring(19, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "055" Or _k = "054" Or _k = "053" Or _k = "052" Or _k = "051" Or _k = "05P" Or _k = "05I" Then
            If MUSTER.Text.Substring(20, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "065" Or _k = "064" Or _k = "063" Or _k = "062" Or _k = "061" Or _k = "06P" Or _k = "06I" Then
            If MUSTER.Text.Substring(21, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "075" Or _k = "074" Or _k = "073" Or _k = "072" Or _k = "071" Or _k = "07P" Or _k = "07I" Then
            If MUSTER.Text.Substring(22, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "085" Or _k = "084" Or _k = "083" Or _k = "082" Or _k = "081" Or _k = "08P" Or _k = "08I" Then
            If MUSTER.Text.Substring(23, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "095" Or _k = "094" Or _k = "093" Or _k = "092" Or _k = "091" Or _k = "09P" Or _k = "09I" Then
            If MUSTER.Text.Substring(24, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "105" Or _k = "104" Or _k = "103" Or _k = "102" Or _k = "101" Or _k = "10P" Or _k = "10I" Then
            If MUSTER.Text.Substring(25, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "115" Or _k = "114" Or _k = "113" Or _k = "112" Or _k = "111" Or _k = "11P" Or _k = "11I" Then
            If MUSTER.Text.Substring(26, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "125" Or _k = "124" Or _k = "123" Or _k = "122" Or _k = "121" Or _k = "12P" Or _k = "12I" Then
            If MUSTER.Text.Substring(27, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "135" Or _k = "134" Or _k = "133" Or _k = "132" Or _k = "131" Or _k = "13P" Or _k = "13I" Then
            If MUSTER.Text.Substring(28, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "145" Or _k = "144" Or _k = "143" Or _k = "142" Or _k = "141" Or _k = "14P" Or _k = "14I" Then
            If MUSTER.Text.Substring(29, 1) = "." Then
                _ok = False
            End If

        ElseIf _k = "155" Or _k = "154" Or _k = "153" Or _k = "152" Or _k = "151" Or _k = "15P" Or _k = "15I" Then
            If MUSTER.Text.Substring(30, 1) = "." Then
                _ok = False
            End If

        End If

        ' Only a '.' found at the tested position gets past this point to the warning.
        If _ok Then
            Exit Sub
        End If

        ' The message goes into T0 and the single button into B0, with every other text and button
        ' slot cleared so no entries from an earlier ASKText remain. DollarStatus is set to 0
        ' before ASK is called.
        ASKText = ""
        PutItemID(ASKText, "T0", "Achtung: An der Stelle ist ein '.' in der Ordnungszahl!")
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
        PutItemID(ASKText, "BI", "I")

        DollarStatus = 0
        ASK()

    End Sub
    ''' <summary>
    ''' Row 01 behaves like a radio group: checking one box unchecks the other seven. Each cleared
    ''' box raises its own CheckedChanged, but that handler does nothing because its box is now
    ''' unchecked, so the calls do not loop. L_PRUEF_PKT runs only after the row has been cleared.
    ''' </summary>
    Private Sub CB_015_CheckedChanged(sender As Object, e As EventArgs) Handles CB_015.CheckedChanged
        If CB_015.Checked Then
            CB_014.Checked = False
            CB_013.Checked = False
            CB_012.Checked = False
            CB_011.Checked = False
            CB_01P.Checked = False
            CB_01I.Checked = False
            CB_01N.Checked = False
            L_PRUEF_PKT("015")
        End If
    End Sub

    Private Sub CB_014_CheckedChanged(sender As Object, e As EventArgs) Handles CB_014.CheckedChanged
        If CB_014.Checked Then
            CB_015.Checked = False
            CB_013.Checked = False
            CB_012.Checked = False
            CB_011.Checked = False
            CB_01P.Checked = False
            CB_01I.Checked = False
            CB_01N.Checked = False
            L_PRUEF_PKT("014")
        End If

    End Sub

    Private Sub CB_013_CheckedChanged(sender As Object, e As EventArgs) Handles CB_013.CheckedChanged
        If CB_013.Checked Then
            CB_014.Checked = False
            CB_015.Checked = False
            CB_012.Checked = False
            CB_011.Checked = False
            CB_01P.Checked = False
            CB_01I.Checked = False
            CB_01N.Checked = False
            L_PRUEF_PKT("013")
        End If
    End Sub

    Private Sub CB_012_CheckedChanged(sender As Object, e As EventArgs) Handles CB_012.CheckedChanged
        If CB_012.Checked Then
            CB_014.Checked = False
            CB_013.Checked = False
            CB_015.Checked = False
            CB_011.Checked = False
            CB_01P.Checked = False
            CB_01I.Checked = False
            CB_01N.Checked = False
            L_PRUEF_PKT("012")
        End If
    End Sub

    Private Sub CB_011_CheckedChanged(sender As Object, e As EventArgs) Handles CB_011.CheckedChanged
        If CB_011.Checked Then
            CB_014.Checked = False
            CB_013.Checked = False
            CB_012.Checked = False
            CB_015.Checked = False
            CB_01P.Checked = False
            CB_01I.Checked = False
            CB_01N.Checked = False
            L_PRUEF_PKT("011")
        End If
    End Sub

    Private Sub CB_01P_CheckedChanged(sender As Object, e As EventArgs) Handles CB_01P.CheckedChanged
        If CB_01P.Checked Then
            CB_014.Checked = False
            CB_013.Checked = False
            CB_012.Checked = False
            CB_011.Checked = False
            CB_015.Checked = False
            CB_01I.Checked = False
            CB_01N.Checked = False
            L_PRUEF_PKT("01P")
        End If
    End Sub

    Private Sub CB_01I_CheckedChanged(sender As Object, e As EventArgs) Handles CB_01I.CheckedChanged
        If CB_01I.Checked Then
            CB_014.Checked = False
            CB_013.Checked = False
            CB_012.Checked = False
            CB_011.Checked = False
            CB_01P.Checked = False
            CB_015.Checked = False
            CB_01N.Checked = False
            L_PRUEF_PKT("01I")
        End If
    End Sub

    ''' <summary>
    ''' The N box clears its row like the others but does not call L_PRUEF_PKT, so choosing it never
    ''' triggers the '.' warning.
    ''' </summary>
    Private Sub CB_01N_CheckedChanged(sender As Object, e As EventArgs) Handles CB_01N.CheckedChanged
        If CB_01N.Checked Then
            CB_014.Checked = False
            CB_013.Checked = False
            CB_012.Checked = False
            CB_011.Checked = False
            CB_01P.Checked = False
            CB_01I.Checked = False
            CB_015.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Row 02 follows the same exclusive pattern as row 01, and its checks go to index 17 of
    ''' MUSTER.Text.
    ''' </summary>
    Private Sub CB_025_CheckedChanged(sender As Object, e As EventArgs) Handles CB_025.CheckedChanged
        If CB_025.Checked Then
            CB_024.Checked = False
            CB_023.Checked = False
            CB_022.Checked = False
            CB_021.Checked = False
            CB_02P.Checked = False
            CB_02I.Checked = False
            CB_02N.Checked = False
            L_PRUEF_PKT("025")
        End If
    End Sub

    Private Sub CB_024_CheckedChanged(sender As Object, e As EventArgs) Handles CB_024.CheckedChanged
        If CB_024.Checked Then
            CB_025.Checked = False
            CB_023.Checked = False
            CB_022.Checked = False
            CB_021.Checked = False
            CB_02P.Checked = False
            CB_02I.Checked = False
            CB_02N.Checked = False
            L_PRUEF_PKT("024")
        End If
    End Sub

    Private Sub CB_023_CheckedChanged(sender As Object, e As EventArgs) Handles CB_023.CheckedChanged
        If CB_023.Checked Then
            CB_024.Checked = False
            CB_025.Checked = False
            CB_022.Checked = False
            CB_021.Checked = False
            CB_02P.Checked = False
            CB_02I.Checked = False
            CB_02N.Checked = False
            L_PRUEF_PKT("023")
        End If
    End Sub

End Class
