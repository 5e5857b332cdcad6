' Drives a form that shows and outputs a position-by-position calculation held in ODBC tables,
' with menu options, function keys and an entry panel that all lead back to a small set of
' routines. Every option in the menus redraws the grid through L_ANZ over a fixed full range. F8
' works out a range from either the single position in Nur1OZ or the range controls. It then
' passes that range and the supplement bounds to L_NR and L_LESE_KA through BAR_Global, clears
' them again, and checks for marked rows before calling L_ANZ and L_AUSGABE. Load runs L_START,
' and the first Paint clears StartMerker, which tsm_NORM waits for. Closing restores settings,
' closes both connections and reports the end to the menu.
Imports EasyComb
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '**********************************
    '*** 255 : Urkalkulation Ansicht
    '**********************************
    '****************************************************
    '*                                                  *
    '*         Deklaration der Typen & Klassen          *
    '*                                                  *
    '****************************************************
    Public AppVar As New AppVariable
    Public AppFarbe As New AppFarben
    Dim Me_Text As String = "255 Urkalkulation [10.04.2024]"
    ''' <summary>
    ''' When not empty, F8 narrows both range bounds to this one value instead of the full range,
    ''' and applies it again after the range controls have been processed.
    ''' </summary>
    Public Nur1OZ As String = ""
    '
    '****************************************************
    '*                                                  *
    '***     Declaration of global variables          ***
    '*                                                  *
    '****************************************************
    Public cnnPGMDBIBS, cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' Origin for SetDesktopBounds in tsm_NORM, which resets both coordinates to 0, so a normalised
    ''' window lands in the top-left corner of the desktop.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim daKAVOR As New OdbcDataAdapter, dtKAVOR As New DataTable
    Dim daKASGEW As New OdbcDataAdapter, dtKASGEW As New DataTable
    Dim daKABPRO As New OdbcDataAdapter, dtKABPRO As New DataTable
    Dim daKABPRZ As New OdbcDataAdapter, dtKABPRZ As New DataTable
    Dim daKABPOS As New OdbcDataAdapter, dtKABPOS As New DataTable
    Dim daKABPOS_1 As New OdbcDataAdapter, dtKABPOS_1 As New DataTable
    Dim daKABPON As New OdbcDataAdapter, dtKABPON As New DataTable
    Dim daKABTL As New OdbcDataAdapter, dtKABTL As New DataTable
    ''' <summary>
    ''' Of all the adapters declared here, only daKABTL and daKABEKT have an OdbcCommandBuilder
    ''' declared beside them.
    ''' </summary>
    Dim cbKABTL As New OdbcCommandBuilder
    Dim daKABEKT As New OdbcDataAdapter, dtKABEKT As New DataTable
    Dim cbKABEKT As New OdbcCommandBuilder
    Dim daKABMED As New OdbcDataAdapter, dtKABMED As New DataTable
    Dim daKABKTM As New OdbcDataAdapter, dtKABKTM As New DataTable
    '
    Dim dtPOS As DataTable = New DataTable
    Dim drPOS As DataRow = dtPOS.NewRow()
    '
    Dim StartMerker As Boolean = True
    '
    Dim B_KD_MERKER As Boolean = False
    Dim DRANZ_MERKER As Boolean = False
    '
    Dim P_TRE As Boolean = True
    Dim P_SORT As String = ""
    Dim MAX_ANZ As Integer = 0
    Dim LEPO As String = ""
    Dim nichts_machen As Boolean = False
    Dim BAUAKTE_PROJEKT As String = ""
    '
    Dim dranz_zh As Integer = 25
    '
    Dim tl_fak As Decimal = 0.0
    Dim ek_fak As Decimal = 0.0
    Dim ek_kof As Decimal = 1.0
    Dim ek_lei As Decimal = 1.0
    Dim gs_fak As Decimal = 0.0
    '
    Dim po_lvm As Decimal = 0.0
    '
    Dim k1_bez As String = ""
    Dim k2_bez As String = ""
    Dim k3_bez As String = ""
    Dim k4_bez As String = ""
    Dim k5_bez As String = ""
    Dim k6_bez As String = ""
    Dim k7_bez As String = ""
    Dim k8_bez As String = ""
    Dim k9_bez As String = ""
    '
    Dim k1_zuf As Decimal = 1
    Dim k2_zuf As Decimal = 1
    Dim k3_zuf As Decimal = 1
    Dim k4_zuf As Decimal = 1
    Dim k5_zuf As Decimal = 1
    Dim k6_zuf As Decimal = 1
    Dim k7_zuf As Decimal = 1
    Dim k8_zuf As Decimal = 1
    Dim k9_zuf As Decimal = 1
    '
    '
    Dim k0_ein As Decimal = 0.0
    Dim k1_ein As Decimal = 0.0
    Dim k2_ein As Decimal = 0.0
    Dim k3_ein As Decimal = 0.0
    Dim k4_ein As Decimal = 0.0
    Dim k5_ein As Decimal = 0.0
    Dim k6_ein As Decimal = 0.0
    Dim k7_ein As Decimal = 0.0
    Dim k8_ein As Decimal = 0.0
    Dim k9_ein As Decimal = 0.0
    '
    Dim k1_anz As Integer = 0
    Dim k2_anz As Integer = 0
    Dim k3_anz As Integer = 0
    Dim k4_anz As Integer = 0
    Dim k5_anz As Integer = 0
    Dim k6_anz As Integer = 0
    Dim k7_anz As Integer = 0
    Dim k8_anz As Integer = 0
    Dim k9_anz As Integer = 0
    '
    Dim mlb As String = ""
    Dim bf2 As String = ""
    Dim bf3 As String = ""
    Dim bf4 As String = ""
    Dim bf5 As String = ""
    Dim bf6 As String = ""
    Dim bf7 As String = ""
    Dim bf8 As String = ""
    Dim bf9 As String = ""
    '
    Dim start_s5 As String = ""
    Dim start_t5 As String = ""
    Dim start_s4 As String = ""
    Dim start_t4 As String = ""
    Dim start_s3 As String = ""
    Dim start_t3 As String = ""
    Dim start_s2 As String = ""
    Dim start_t2 As String = ""
    Dim start_s1 As String = ""
    Dim start_t1 As String = ""
    '
    Dim gp0 As Decimal = 0.0
    Dim gpp As Decimal = 0.0
    Dim gp1 As Decimal = 0.0
    Dim gp2 As Decimal = 0.0
    Dim gp3 As Decimal = 0.0
    Dim gp4 As Decimal = 0.0
    Dim gp5 As Decimal = 0.0
    Dim gpg As Decimal = 0.0
    '
    Dim k0_pos As Decimal = 0.0
    Dim k0_poa As String = ""
    Dim k1_pos As Decimal = 0.0
    Dim k1_poa As String = ""
    Dim k2_pos As Decimal = 0.0
    Dim k2_poa As String = ""
    Dim k3_pos As Decimal = 0.0
    Dim k3_poa As String = ""
    Dim k4_pos As Decimal = 0.0
    Dim k4_poa As String = ""
    Dim k5_pos As Decimal = 0.0
    Dim k5_poa As String = ""
    Dim k6_pos As Decimal = 0.0
    Dim k6_poa As String = ""
    Dim k7_pos As Decimal = 0.0
    Dim k7_poa As String = ""
    Dim k8_pos As Decimal = 0.0
    Dim k8_poa As String = ""
    Dim k9_pos As Decimal = 0.0
    Dim k9_poa As String = ""
    '
    Dim k0_st1 As Decimal = 0.0
    Dim k0_sa1 As String = ""
    Dim k1_st1 As Decimal = 0.0
    Dim k1_sa1 As String = ""
    Dim k2_st1 As Decimal = 0.0
    Dim k2_sa1 As String = ""
    Dim k3_st1 As Decimal = 0.0
    Dim k3_sa1 As String = ""
    Dim k4_st1 As Decimal = 0.0
    Dim k4_sa1 As String = ""
    Dim k5_st1 As Decimal = 0.0
    Dim k5_sa1 As String = ""
    Dim k6_st1 As Decimal = 0.0
    Dim k6_sa1 As String = ""
    Dim k7_st1 As Decimal = 0.0
    Dim k7_sa1 As String = ""
    Dim k8_st1 As Decimal = 0.0
    Dim k8_sa1 As String = ""
    Dim k9_st1 As Decimal = 0.0
    Dim k9_sa1 As String = ""
    '
    Dim k0_st2 As Decimal = 0.0
    Dim k0_sa2 As String = ""
    Dim k1_st2 As Decimal = 0.0
    Dim k1_sa2 As String = ""
    Dim k2_st2 As Decimal = 0.0
    Dim k2_sa2 As String = ""
    Dim k3_st2 As Decimal = 0.0
    Dim k3_sa2 As String = ""
    Dim k4_st2 As Decimal = 0.0
    Dim k4_sa2 As String = ""
    Dim k5_st2 As Decimal = 0.0
    Dim k5_sa2 As String = ""
    Dim k6_st2 As Decimal = 0.0
    Dim k6_sa2 As String = ""
    Dim k7_st2 As Decimal = 0.0
    Dim k7_sa2 As String = ""
    Dim k8_st2 As Decimal = 0.0
    Dim k8_sa2 As String = ""
    Dim k9_st2 As Decimal = 0.0
    Dim k9_sa2 As String = ""
    '
    Dim k0_st3 As Decimal = 0.0
    Dim k0_sa3 As String = ""
    Dim k1_st3 As Decimal = 0.0
    Dim k1_sa3 As String = ""
    Dim k2_st3 As Decimal = 0.0
    Dim k2_sa3 As String = ""
    Dim k3_st3 As Decimal = 0.0
    Dim k3_sa3 As String = ""
    Dim k4_st3 As Decimal = 0.0
    Dim k4_sa3 As String = ""
    Dim k5_st3 As Decimal = 0.0
    Dim k5_sa3 As String = ""
    Dim k6_st3 As Decimal = 0.0
    Dim k6_sa3 As String = ""
    Dim k7_st3 As Decimal = 0.0
    Dim k7_sa3 As String = ""
    Dim k8_st3 As Decimal = 0.0
    Dim k8_sa3 As String = ""
    Dim k9_st3 As Decimal = 0.0
    Dim k9_sa3 As String = ""
    '
    Dim k0_st4 As Decimal = 0.0
    Dim k0_sa4 As String = ""
    Dim k1_st4 As Decimal = 0.0
    Dim k1_sa4 As String = ""
    Dim k2_st4 As Decimal = 0.0
    Dim k2_sa4 As String = ""
    Dim k3_st4 As Decimal = 0.0
    Dim k3_sa4 As String = ""
    Dim k4_st4 As Decimal = 0.0
    Dim k4_sa4 As String = ""
    Dim k5_st4 As Decimal = 0.0
    Dim k5_sa4 As String = ""
    Dim k6_st4 As Decimal = 0.0
    Dim k6_sa4 As String = ""
    Dim k7_st4 As Decimal = 0.0
    Dim k7_sa4 As String = ""
    Dim k8_st4 As Decimal = 0.0
    Dim k8_sa4 As String = ""
    Dim k9_st4 As Decimal = 0.0
    Dim k9_sa4 As String = ""
    '
    Dim k0_st5 As Decimal = 0.0
    Dim k0_sa5 As String = ""
    Dim k1_st5 As Decimal = 0.0
    Dim k1_sa5 As String = ""
    Dim k2_st5 As Decimal = 0.0
    Dim k2_sa5 As String = ""
    Dim k3_st5 As Decimal = 0.0
    Dim k3_sa5 As String = ""
    Dim k4_st5 As Decimal = 0.0
    Dim k4_sa5 As String = ""
    Dim k5_st5 As Decimal = 0.0
    Dim k5_sa5 As String = ""
    Dim k6_st5 As Decimal = 0.0
    Dim k6_sa5 As String = ""
    Dim k7_st5 As Decimal = 0.0
    Dim k7_sa5 As String = ""
    Dim k8_st5 As Decimal = 0.0
    Dim k8_sa5 As String = ""
    Dim k9_st5 As Decimal = 0.0
    Dim k9_sa5 As String = ""
    '
    Dim k0_ges As Decimal = 0.0
    Dim k0_gea As String = ""
    Dim k1_ges As Decimal = 0.0
    Dim k1_gea As String = ""
    Dim k2_ges As Decimal = 0.0
    Dim k2_gea As String = ""
    Dim k3_ges As Decimal = 0.0
    Dim k3_gea As String = ""
    Dim k4_ges As Decimal = 0.0
    Dim k4_gea As String = ""
    Dim k5_ges As Decimal = 0.0
    Dim k5_gea As String = ""
    Dim k6_ges As Decimal = 0.0
    Dim k6_gea As String = ""
    Dim k7_ges As Decimal = 0.0
    Dim k7_gea As String = ""
    Dim k8_ges As Decimal = 0.0
    Dim k8_gea As String = ""
    Dim k9_ges As Decimal = 0.0
    Dim k9_gea As String = ""
    '
    Dim st5_akt As String = ""
    Dim st4_akt As String = ""
    Dim st3_akt As String = ""
    Dim st2_akt As String = ""
    Dim st1_akt As String = ""
    Dim pos_akt As String = ""
    Dim ind_akt As String = ""
    '
    Dim TLTAB As New DataTable, EKTAB As New DataTable
    Dim UkaVorhanden As Boolean = False
    ''' <summary>
    ''' Recounted on each F8 run from the MARK cells of OZANZ; a count above zero makes F8 ask
    ''' before it produces output.
    ''' </summary>
    Dim AnzahlMarkierterPositionen As Int32 = 0
    '
    Private LLDRUCK As New DataSet
    ''' <summary>
    ''' Set by the mouse button that pressed F8: true for the right button, false for the left, and
    ''' unchanged for any other button.
    ''' </summary>
    Private LLDesignerAufrufen As Boolean = False
    Private DruckVorlage As String = ""
    '
    Dim dtPROTO As DataTable = New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow()
    Dim mwst_satz As Decimal = 19.0
    '
    Public daFISTAMM As New OdbcDataAdapter, dtFISTAMM As New DataTable
    Public daGLSL_UST As New OdbcDataAdapter, dtGLSL_UST As New DataTable
    '
    '
    Private Sub tsm_EP_NULL_Click(sender As Object, e As EventArgs) Handles tsm_EP_NULL.Click
        ' Each option handler below redraws with the same fixed range that F8 uses when Nur1OZ is
        ' empty, so changing an option always shows every position, never just the last F8
        ' selection.
        Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
        L_ANZ(rng_von, rng_bis)
    End Sub
    '
    Private Sub tsm_EKT_NULL_Click(sender As Object, e As EventArgs) Handles tsm_EKT_NULL.Click
        Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
        L_ANZ(rng_von, rng_bis)
    End Sub
    '
    Private Sub tsm_FIKTIV_Click(sender As Object, e As EventArgs) Handles tsm_FIKTIV.Click
        Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
        L_ANZ(rng_von, rng_bis)
    End Sub
    '
    Private Sub tsm_FORMEL_Click(sender As Object, e As EventArgs) Handles tsm_FORMEL.Click
        Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
        L_ANZ(rng_von, rng_bis)
        ' Reopening the Options menu after the redraw keeps it open, since clicking an item closes
        ' the dropdown; this lets the user toggle several options in a row.
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    '
    Private Sub tsm_EKTBEZ_Click(sender As Object, e As EventArgs) Handles tsm_EKTBEZ.Click
        Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
        L_ANZ(rng_von, rng_bis)
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    '
    Private Sub tsm_KOF_Click(sender As Object, e As EventArgs) Handles tsm_KOF.Click
        Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
        L_ANZ(rng_von, rng_bis)
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    '
    Private Sub tsm_UKA_Click(sender As Object, e As EventArgs) Handles tsm_UKA.Click
        Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
        L_ANZ(rng_von, rng_bis)
    End Sub
    '
    Private Sub tsm_EKTANZ_OTLNR_Click(sender As Object, e As EventArgs) Handles tsm_EKTANZ_OTLNR.Click
        Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
        L_ANZ(rng_von, rng_bis)
        ' The three dropdowns are opened parent first, because a nested dropdown can only show
        ' while the menu that holds it is open.
        tsm_OPTIONEN.ShowDropDown() : tsm_ANZART.ShowDropDown() : tsm_EKTANZ.ShowDropDown()
    End Sub
    '
    Private Sub tsm_EKTANZ_OEKNR_Click(sender As Object, e As EventArgs) Handles tsm_EKTANZ_OEKNR.Click
        Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
        L_ANZ(rng_von, rng_bis)
        tsm_OPTIONEN.ShowDropDown() : tsm_ANZART.ShowDropDown() : tsm_EKTANZ.ShowDropDown()
    End Sub
    '
    Private Sub tsm_ZG_O_Click(sender As Object, e As EventArgs) Handles tsm_ZG_O.Click
        ' An item that reads unchecked here is set checked again with no redraw. An item that
        ' reads checked clears the other three of tsm_ZG_O, tsm_ZG_A, tsm_ZG_S and tsm_ZG_P and
        ' redraws. Either way this item ends up checked, so the four behave as one choice.
        If tsm_ZG_O.Checked = False Then
            tsm_ZG_O.Checked = True
            tsm_OPTIONEN.ShowDropDown() : tsm_ZUFAK.ShowDropDown()
        Else
            tsm_ZG_A.Checked = False : tsm_ZG_S.Checked = False : tsm_ZG_P.Checked = False
            Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
            L_ANZ(rng_von, rng_bis)
            tsm_OPTIONEN.ShowDropDown() : tsm_ZUFAK.ShowDropDown()
        End If
    End Sub
    '
    Private Sub tsm_ZG_A_Click(sender As Object, e As EventArgs) Handles tsm_ZG_A.Click
        If tsm_ZG_A.Checked = False Then
            tsm_ZG_A.Checked = True
            tsm_OPTIONEN.ShowDropDown() : tsm_ZUFAK.ShowDropDown()
        Else
            tsm_ZG_O.Checked = False : tsm_ZG_S.Checked = False : tsm_ZG_P.Checked = False
            Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
            L_ANZ(rng_von, rng_bis)
            tsm_OPTIONEN.ShowDropDown() : tsm_ZUFAK.ShowDropDown()
        End If
    End Sub
    '
    Private Sub tsm_ZG_S_Click(sender As Object, e As EventArgs) Handles tsm_ZG_S.Click
        If tsm_ZG_S.Checked = False Then
            tsm_ZG_S.Checked = True
            tsm_OPTIONEN.ShowDropDown() : tsm_ZUFAK.ShowDropDown()
        Else
            tsm_ZG_A.Checked = False : tsm_ZG_O.Checked = False : tsm_ZG_P.Checked = False
            Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
            L_ANZ(rng_von, rng_bis)
            tsm_OPTIONEN.ShowDropDown() : tsm_ZUFAK.ShowDropDown()
        End If
    End Sub
    '
    Private Sub tsm_ZG_P_Click(sender As Object, e As EventArgs) Handles tsm_ZG_P.Click
        If tsm_ZG_P.Checked = False Then
            tsm_ZG_P.Checked = True
            tsm_OPTIONEN.ShowDropDown() : tsm_ZUFAK.ShowDropDown()
        Else
            tsm_ZG_A.Checked = False : tsm_ZG_S.Checked = False : tsm_ZG_O.Checked = False
            Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
            L_ANZ(rng_von, rng_bis)
            tsm_OPTIONEN.ShowDropDown() : tsm_ZUFAK.ShowDropDown()
        End If
    End Sub
    '
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        ' tsm_TLB is offered only while PDF export is checked; unchecking PDF hides it again.
        If tsm_EXART_PDF.Checked = True Then
            tsm_TLB.Visible = True
        Else
            tsm_TLB.Visible = False
        End If
        tsm_OPTIONEN.ShowDropDown() : tsm_EXART.ShowDropDown()
    End Sub
    '
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        ' Forwarding to the menu item makes the toolbar button and the menu entry run the same
        ' code, including the StartMerker guard.
        tsm_NORM.PerformClick()
    End Sub
    '
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        '
        If StartMerker = True Then Exit Sub
        '
        x_pos = 0 : y_pos = 0
        ' The size is set before WindowState is switched to Normal. SetDesktopBounds then places
        ' the restored window, so the bounds are not applied to a maximised window.
        ME.Width = 1280 : ME.Height = 1024
        ME.WindowState = FormWindowState.Normal
        ME.SetDesktopBounds(x_pos, y_pos, ME.Width, ME.Height)
        '
        dranz_zh = 25
        ' ActiveRow can be Nothing, for example on an empty grid; the exception is swallowed so
        ' the reset goes on to L_SETZE_VG and the redraw.
        Try
            DRANZ.ActiveRow.Height = dranz_zh
        Catch ex As Exception
        End Try
        '
        L_SETZE_VG()
        '
        Dim rng_von As String = "" : Dim rng_bis As String = "ZZZZZZZZZZ"
        ' The grid is redrawn after L_SETZE_VG, so the reset settings take effect in the display
        ' at once.
        L_ANZ(rng_von, rng_bis)
        '
    End Sub
    '
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        ' If neither export type is checked, none of the branches runs and the caption keeps
        ' whatever text it last had.
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub
    '
    Private Sub KABUR255_Activated(sender As Object, e As EventArgs) Handles ME.Activated
        '
    End Sub
    '
    Private Sub KABUR255_Layout(sender As Object, e As LayoutEventArgs) Handles ME.Layout
        '
    End Sub
    '
    Private Sub KABUR255_Paint(sender As Object, e As PaintEventArgs) Handles ME.Paint
        '
        If StartMerker = False Then Exit Sub
        ' Runs only on the first paint. Clearing StartMerker here also releases tsm_NORM, which
        ' does nothing before this point; it is cleared before the repaint that Refresh runs.
        StartMerker = False
        ' The status line is cleared once the form has drawn for the first time; Refresh then
        ' paints at once, before focus goes to the grid.
        ME.iBS_SetStatusText("")
        Me.Refresh()
        '
        DRANZ.Focus()
        '
    End Sub
    '
    Private Sub KABUR255_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' L_START runs before iBSTranslateControl, so the translation pass sees the controls as
        ' L_START leaves them.
        L_START()
        '
        iBSTranslate.iBSTranslateControl(Me)
    End Sub
    '
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        '
        If keyData = Keys.Control Then
            '
        ElseIf keyData = Keys.F5 Then
            ' Each handled function key moves focus to its button before clicking it, so the
            ' control being left gets its Leave and validation events first. Returning True stops
            ' the base class from handling the key again. The Control, Return and End branches are
            ' empty and fall through to the base call.
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' Escape is treated as F7, so it either cancels the open entry panel or closes the
            ' form, depending on the caption F7 shows.
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = Keys.Return Then
        ElseIf keyData = Keys.End Then
        End If
        '
        Return MyBase.ProcessDialogKey(keyData)
        '
    End Function
    '
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        '
        If keyData = Keys.Enter Then
            ' Only an Enter whose LParam holds exactly this value is turned into a Tab and
            ' reported as handled. Every other Enter goes to the base class unchanged.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        '
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    '
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' The caption of F7 serves as its mode. "F7: Abbruch" means the entry panel is open, and a
        ' click closes the panel, unlocks the menu, grid and F11, and relabels F7. Any other
        ' caption closes the form.
        If F7.Text = "F7: Abbruch" Then
            '
            PANEL_VOR.Hide()
            tsm_FUNKTIONEN.Enabled = True
            DRANZ.Enabled = True
            F11.Enabled = True
            F7.Text = "F7: Ende"
            L_F7_MOVE("R")
            '
        Else
            '
            '
            Dim f7_wahl As System.Drawing.Color
            ' Refresh paints the highlight colour at once, because the UI thread then blocks in
            ' Sleep. Without it the flash would never be seen before Close.
            f7_wahl = BAR_Global.F7Farbe
            F7.BackColor = f7_wahl
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = BAR_Global.F7_FARBE_H
            '
            ME.Close() : Exit Sub
            '
        End If
        '
    End Sub
    '
    Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown
        ' A button Click fires only for the left mouse button, so for the right button the flag is
        ' set and the click is raised here by hand. A middle click also runs PerformClick but
        ' keeps the flag from the previous press.
        Select Case e.Button
            Case MouseButtons.Right
                LLDesignerAufrufen = True
            Case MouseButtons.Left
                LLDesignerAufrufen = False
        End Select
        If e.Button <> MouseButtons.Left Then F8.PerformClick()
    End Sub
    '
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        '
        '
        Dim f8_wahl As System.Drawing.Color
        ' The button flashes for 200 ms and its colour is restored before any work starts.
        f8_wahl = BAR_Global.F8Farbe
        F8.BackColor = f8_wahl
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F8.BackColor = BAR_Global.F8_FARBE_H
        Me.Refresh()
        '
        Dim rng_von As String = ""
        Dim rng_bis As String = ""
        '
        If Nur1OZ = "" Then
            ' With no single position, the fixed full range is used, the same one the option
            ' handlers use; otherwise both bounds become Nur1OZ, which limits output to that one
            ' position.
            rng_von = ""
            rng_bis = "ZZZZZZZZZZ"
        Else
            rng_von = Nur1OZ
            rng_bis = Nur1OZ
        End If
        '
        PANEL_VOR.Hide()
        F7.Enabled = True
        F11.Enabled = True
        DRANZ.Enabled = True
        tsm_FUNKTIONEN.Enabled = True
        L_F7_MOVE("R")
        '
        KAS113.KAS113_RSHIFT(rng_von, "", ST5_VON.Value, ST4_VON.Value, ST3_VON.Value, ST2_VON.Value,
                             ST1_VON.Value, POS_VON.Value, IND_VON.Value)
        ' The same call is made for the upper bound with the seven BIS controls, as the line above
        ' does for the lower bound with the VON controls.
        KAS113.KAS113_RSHIFT(rng_bis, "", ST5_BIS.Value, ST4_BIS.Value, ST3_BIS.Value, ST2_BIS.Value,
                             ST1_BIS.Value, POS_BIS.Value, IND_BIS.Value)
        '
        rng_von = rng_von.TrimEnd(":"c, " "c)
        '
        f8_wahl = BAR_Global.F8Farbe
        ' The button shows its highlight colour again while reading and output run; it is restored
        ' only at the end of the normal path.
        F8.BackColor = f8_wahl
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        '
        If Nur1OZ = "" Then
        Else
            ' Nur1OZ is applied again after the range calls and the trim, so with a single
            ' position the bounds passed on are exactly Nur1OZ whatever the steps in between did
            ' to rng_von and rng_bis.
            rng_von = Nur1OZ
            rng_bis = Nur1OZ
        End If
        ' The range is handed to L_NR and L_LESE_KA through BAR_Global and reset right after both
        ' calls, so it only applies to these two calls.
        BAR_Global.Position_Von = rng_von
        BAR_Global.Position_Bis = rng_bis
        ' A supplement bound of 0 is not written. BAR_Global then keeps its current value, which
        ' is 0 after any earlier F8 run because of the reset below.
        If SB_NRVON.Value > 0 Then BAR_Global.Nachtrag_Von = SB_NRVON.Value
        If SB_NRBIS.Value > 0 Then BAR_Global.Nachtrag_Bis = SB_NRBIS.Value
        '
        L_NR() : L_LESE_KA()
        BAR_Global.Position_Von = "" : BAR_Global.Position_Bis = ""
        BAR_Global.Nachtrag_Von = 0 : BAR_Global.Nachtrag_Bis = 0
        '
        AnzahlMarkierterPositionen = 0
        For Each row As UltraGridRow In OZANZ.Rows
            Try
                If row.Cells("MARK").Value = True Then AnzahlMarkierterPositionen += 1
            Catch ex As Exception
                Exit For
            End Try
        Next
        If AnzahlMarkierterPositionen > 0 Then
            ' The dialog text is built from keyed parts: T0 to T5 for the message lines, B0 to B5
            ' for the buttons and BI for the icon, with unused parts left empty. For example,
            ' three marked rows produce the message parts "Sollen die", 3 and the question text.
            ' DollarStatus is reset first so that a value left from an earlier dialog is not read
            ' as the answer.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Sollen die")
            PutItemID(BAR_Global.ASKText, "T1", AnzahlMarkierterPositionen)
            PutItemID(BAR_Global.ASKText, "T2", "markierten Positionen gedruckt werden?")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "Abbruch und markierte Positionen entfernen")
            PutItemID(BAR_Global.ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "?")
            BAR_Global.DollarStatus = 0
            ASK()
            ' Only status 1 goes on to redraw and output. Any other status, including the 0 left
            ' by the reset, unselects the marked rows and leaves without output; status 2 also
            ' clears their MARK flag, so the next F8 does not ask again.
            If BAR_Global.DollarStatus = 1 Then
            Else
                For Each row As UltraGridRow In OZANZ.Rows
                    If row.Cells("MARK").Value = True Then
                        row.Selected = False
                        If BAR_Global.DollarStatus = 2 Then row.Cells("MARK").Value = False
                    End If
                Next
                Exit Sub
            End If
        End If
        '
        L_ANZ(rng_von, rng_bis)
        '
        L_AUSGABE()
        '
        F8.BackColor = BAR_Global.F8_FARBE_H
        '
    End Sub
    '
    Private Sub KABUR255_FormClosed(sender As Object, e As FormClosedEventArgs) Handles ME.FormClosed
        ' When "255" is found in VerboteneVarianten, closing skips everything below: no flash, no
        ' L_SETZE_VG, no connection close and no report to the menu.
        If BAR_Global.VerboteneVarianten.IndexOf("255") >= 0 Then Exit Sub
        '
        '
        Dim c_wahl As System.Drawing.Color
        c_wahl = BAR_Global.F7Farbe
        F7.BackColor = c_wahl
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H
        '
        L_SETZE_VG()
        ' The steps run in this order inside one Try, and the exception is swallowed. An exception
        ' at any step skips the steps after it without a message.
        Try
            Me.Dispose()
            Me.cnnPGMDBIBS.Close() : Me.cnnPGMKAIBS.Close()
            ' Only a form shown without ShowDialog reports its end to the menu, and only when
            ' AppVar.MENU is set.
            If Not Me.Modal Then
                If Not AppVar.MENU Is Nothing Then
                    Dim Menu As iBSMENU = AppVar.MENU : Menu.PGMEnde(Me.Name)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    '
    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        '
        RECHNER()
        '
    End Sub
    '
    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        '
        EDITOR()
        '
    End Sub
    '
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        '
        GL.GLModule.HardCopy(Me)
        '
    End Sub
    '
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        '
        KAS111.KAS111_FASTVIEWER_CLIENT()
        '
    End Sub
    '
    '
    Public Sub New()
        InitializeComponent()
    End Sub
    '
End Class
