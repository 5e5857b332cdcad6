' Implements the event side of the "115 Ausschreibung" form: menu items, toolbar buttons and
' F-keys mostly forward to one another or to the form's L_ routines, so each action has one
' handler. Choosing a project via the PRSUCH dialog loads its KABPRO row and sets the shared OZ
' digit counts. It then clears the grids and reloads them through L_HOLE_OZ, L_HOLE_PG and
' L_HOLE_GO. Splitter sizes stored by tsm_NORM_Click are read back by the collapse toggles, and
' StartMerker blocks the layout reset until the form has painted once.
Imports iBSComponents
Imports iBSComponents.DBBase
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports System.Data.Odbc
Imports Microsoft.VisualBasic
Imports System.Drawing

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Dim Me_Text As String = "115 Ausschreibung [03.03.2024]"

    Friend WithEvents AppVar As New AppVariable
    Friend WithEvents AppFarbe As New AppFarben

    ''' <summary>
    ''' Both connections are form-wide; of the two, the handlers here run queries (KABPRO and KAVOR)
    ''' only over cnnPGMKAIBS.
    ''' </summary>
    Friend WithEvents cnnPGMDBIBS As New OdbcConnection
    Friend WithEvents cnnPGMKAIBS As New OdbcConnection


    ''' <summary>
    ''' Desktop position used by tsm_NORM_Click, which always resets it to 0,0 before calling
    ''' SetDesktopBounds.
    ''' </summary>
    Dim x_pos As Integer = 0, y_pos As Integer = 0

    ''' <summary>
    ''' Adapter/table pairs; the handlers below reuse an adapter by replacing its SelectCommand and
    ''' clearing the table before Fill, so each table holds only the last query's rows.
    ''' </summary>
    Friend WithEvents daKAVOR As New OdbcDataAdapter
    Friend WithEvents dtKAVOR As New DataTable
    Friend WithEvents daKASGEW As New OdbcDataAdapter
    Friend WithEvents dtKASGEW As New DataTable
    Friend WithEvents daKABPRO As New OdbcDataAdapter
    Friend WithEvents dtKABPRO As New DataTable
    Friend WithEvents daKABPRZ As New OdbcDataAdapter
    Friend WithEvents dtKABPRZ As New DataTable
    Friend WithEvents daKABPOS As New OdbcDataAdapter
    Friend WithEvents dtKABPOS As New DataTable
    Friend WithEvents daKABGOZ As New OdbcDataAdapter
    Friend WithEvents dtKABGOZ As New DataTable
    Friend WithEvents cbKABGOZ As New OdbcCommandBuilder
    Friend WithEvents daKABAUS As New OdbcDataAdapter
    Friend WithEvents dtKABAUS As New DataTable
    Friend WithEvents cbKABAUS As New OdbcCommandBuilder
    Friend WithEvents daKABBIE As New OdbcDataAdapter
    Friend WithEvents dtKABBIE As New DataTable
    Friend WithEvents cbKABBIE As New OdbcCommandBuilder
    Friend WithEvents daKABTL As New OdbcDataAdapter
    Friend WithEvents dtKABTL As New DataTable
    Friend WithEvents cbKABTL As New OdbcCommandBuilder
    Friend WithEvents daKABEKT As New OdbcDataAdapter
    Friend WithEvents dtKABEKT As New DataTable
    Friend WithEvents cbKABEKT As New OdbcCommandBuilder

    Friend WithEvents daKABTL1 As New OdbcDataAdapter
    Friend WithEvents dtKABTL1 As New DataTable
    Friend WithEvents cbKABTL1 As New OdbcCommandBuilder
    Friend WithEvents daKABEK1 As New OdbcDataAdapter
    Friend WithEvents dtKABEK1 As New DataTable
    Friend WithEvents cbKABEK1 As New OdbcCommandBuilder

    Friend WithEvents cbKABPOA As New OdbcCommandBuilder
    Friend WithEvents daKASPOA As New OdbcDataAdapter
    Friend WithEvents dtKASPOA As New DataTable
    Friend WithEvents dtUEB As New DataTable

    ''' <summary>
    ''' True until the first Paint event clears it; tsm_NORM_Click returns at once while it is still
    ''' set.
    ''' </summary>
    Dim StartMerker As Boolean = True

    Dim DRANZ_ART As String = ""
    Dim DRANZ_MERKER As Boolean = False

    Dim MAX_ANZ As Integer = 0

    Dim bipo_anzeige As Boolean = False

    Public nichts_machen As Boolean = False

    Dim BAUAKTE_PROJEKT As String = ""

    ''' <summary>
    ''' Grid row heights in pixels; tsm_NORM_Click sets each back to 25 and applies it to the active
    ''' row of its grid.
    ''' </summary>
    Dim dranz_zh As Integer = 25
    Dim me_x As Integer = 1280
    Dim ebene As Integer = 1

    Dim AKT_FELD As String = ""

    Dim pganz_zh As Integer = 25
    Dim sganz_zh As Integer = 25
    Dim goanz_zh As Integer = 25
    Dim bianz_zh As Integer = 25
    Dim ozanz_zh As Integer = 25

    ''' <summary>
    ''' mima_bip and mima_lvp record whether the splitter collapse toggles are on; mima_oli,
    ''' mima_ore and mima_ges hold the distances tsm_NORM_Click last stored, and stay 0 until it has
    ''' run, which the toggles then restore.
    ''' </summary>
    Dim mima_bip As Boolean = False
    Dim mima_oli As Integer = 0
    Dim mima_ore As Integer = 0
    Dim mima_lvp As Boolean = False
    Dim mima_ges As Integer = 0

    Dim bieter_nr As Integer = 0
    Dim bieter_bz As String = ""
    Dim bieter_nl As Decimal = 0
    Dim bieter_ko As String = ""

    Dim dtGO As New DataTable
    Dim epakt As Decimal = 0

    Dim dtBIL As New DataTable
    Dim PREIN_Anzahl As Integer = 0

    Dim TLLoeschen As Boolean = False
    Dim Gewerkebezeichnung As String = ""

    Dim tsbOZMerker As Integer = 0

    Dim dtMARK As New DataTable

    Dim drMARK As DataRow = dtMARK.NewRow

    ''' <summary>
    ''' Lets the user pick a project, loads it and refreshes the dependent grids.
    ''' </summary>
    Private Sub tsm_PRO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_PRO.Click
        Dim fSuche As New PRSUCH
        fSuche.ShowInTaskbar = False
        ' Puts a sentinel into the shared field before the dialog; if the dialog leaves it
        ' unchanged or empty, the selection counts as cancelled.
        PROZUF_NR = "PROZUF_NR"

        Try
            ' The form is disabled while the modal search runs and re-enabled in Finally, even
            ' when the dialog throws.
            Me.Enabled = False
            fSuche.ShowDialog()
            fSuche.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim iError As New Fehlermeldung(st, ex, False)    'fehlerbehandlung geändert am  12.07.2013
        Finally
            Me.Enabled = True
        End Try

        'PROJEKTNUMMER übernehmen 

        If PROZUF_NR = "" Or PROZUF_NR = "PROZUF_NR" Then
            PROZUF_NR = ""
            Exit Sub
        End If

        ' Kept so the previous project can be restored when the new number has no KABPRO row.
        Dim PROJEKT_ALT As String = PROJEKT_NR
        PROJEKT_NR = PROZUF_NR

        'Daten holen und eintragen

        Dim cmd As New OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            ' Parameterised lookup by company and project number; only the first returned row is
            ' used below.
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            dtKABPRO.Clear()
            daKABPRO.Fill(dtKABPRO)

            ' No row: a one-button message is built into ASKText (T0-T5 text lines, B0-B5 buttons,
            ' BI "F"), DollarStatus is reset before ASK, and the old project number is put back.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Projekt " & GLModule.iBSStr(PROJEKT_NR) & " nicht gefunden!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                PROJEKT_NR = PROJEKT_ALT
                Exit Sub
            End If

            Dim NUMMER As String = GLModule.iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim KUBEZ1 As String = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim KUBEZ2 As String = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim KUBEZ3 As String = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            A_PROJEKT.Text = NUMMER & " " & KUBEZ1 & " " & KUBEZ2 & " " & KUBEZ3

            ' Digit counts for each OZ level (S5 down to S1, position, index), read from the
            ' project row into shared fields.
            G_OZST5 = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim iError As New Fehlermeldung(st, ex, False)    'fehlerbehandlung geändert am  12.07.2013
        Finally
            cmd.Dispose()
        End Try
        ' An exception in the load above is only reported, so this reset and the reloads below
        ' still run.
        PGANZ.DataSource = Nothing
        GOANZ.DataSource = Nothing
        BIANZ.DataSource = Nothing

        ' OZ data is loaded first, then the PG grid with an empty argument, then trade groups.
        L_HOLE_OZ()
        L_HOLE_PG("")

        ' The trade groups are loaded only when DollarStatus is 0 at this point.
        If DollarStatus = 0 Then L_HOLE_GO()

    End Sub

    Private Sub KABGO115_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated


    End Sub


    Private Sub KABGO115_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout


    End Sub

    ''' <summary>
    ''' Runs its body only on the first paint, marking start-up as finished.
    ''' </summary>
    Private Sub KABGO115_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Not StartMerker Then Exit Sub
        StartMerker = False

    End Sub

    ''' <summary>
    ''' Translation of the controls runs after L_START has set up the form.
    ''' </summary>
    Private Sub KABGO115_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()
        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Maps F1, F2, F4, F7, F8 and F12 to their buttons; Escape is treated like F7. Each button
    ''' gets focus before its click, which takes focus from the control being edited. Control alone,
    ''' Enter and End hit empty branches and go on to the base class like any other key.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = (Keys.Control) Then
        ElseIf keyData = Keys.F1 Then
            F1.Focus()
            F1.PerformClick()
            Return True
        ElseIf keyData = Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return True
        ElseIf keyData = Keys.F4 Then
            F4.Focus()
            F4.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.Enter Then
        ElseIf keyData = Keys.End Then
        ElseIf keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function


    ''' <summary>
    ''' Enter becomes a TAB only when the message's LParam equals this specific value; any other
    ''' Enter goes to the base class unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'ENTER-Taste wie TAB-Taste behandeln (mit F4/5-Merkmal)
        If keyData = Keys.Enter Then
            If CType(msg.LParam, Integer) = 20080415 Then
                SendKeys.Send("{TAB}")  'nicht DoEvents wegen D500 und D1500
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Menu entry forwarding to the toolbar toggle, so both share one handler.
    ''' </summary>
    Private Sub tsm_BI_MAX_Click(sender As Object, e As EventArgs) Handles tsm_BI_MAX.Click
        tsb_MIMA.PerformClick()
    End Sub

    ''' <summary>
    ''' Toggle: collapses both upper splitters to 10 pixels, or restores the distances saved in
    ''' mima_ore and mima_oli; the icon and check state show which state is active.
    ''' </summary>
    Private Sub tsb_MIMA_Click(sender As Object, e As EventArgs) Handles tsb_MIMA.Click
        If mima_bip = False Then
            mima_bip = True
            tsb_MIMA.CheckState = CheckState.Checked
            tsb_MIMA.Image = My.Resources.forwd_16
            SPLITTER_ORE.SplitterDistance = 10
            SPLITTER_OLI.SplitterDistance = 10
        Else
            mima_bip = False
            tsb_MIMA.CheckState = CheckState.Unchecked
            tsb_MIMA.Image = My.Resources.back_16
            SPLITTER_ORE.SplitterDistance = mima_ore
            SPLITTER_OLI.SplitterDistance = mima_oli
        End If
    End Sub

    ''' <summary>
    ''' Menu entry forwarding to the toolbar toggle tsb_HOTI.
    ''' </summary>
    Private Sub tsm_OZ_MAX_Click(sender As Object, e As EventArgs) Handles tsm_OZ_MAX.Click
        tsb_HOTI.PerformClick()
    End Sub

    ''' <summary>
    ''' Toggle: shrinks SPLITTER_GES to 40 pixels, or restores mima_ges and also sets SPLITTER_TEX
    ''' back to 100.
    ''' </summary>
    Private Sub tsb_HOTI_Click(sender As Object, e As EventArgs) Handles tsb_HOTI.Click
        If mima_lvp = False Then
            mima_lvp = True
            tsb_HOTI.CheckState = CheckState.Checked
            tsb_HOTI.Image = My.Resources.down_16
            SPLITTER_GES.SplitterDistance = 40
        Else
            mima_lvp = False
            tsb_HOTI.CheckState = CheckState.Unchecked
            tsb_HOTI.Image = My.Resources.up_16
            SPLITTER_GES.SplitterDistance = mima_ges
            SPLITTER_TEX.SplitterDistance = 100
        End If

    End Sub

    ''' <summary>
    ''' Expands or collapses all BIANZ rows, nested bands included, and tracks the state in
    ''' bipo_anzeige.
    ''' </summary>
    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click
        If bipo_anzeige = False Then
            BIANZ.Rows.ExpandAll(True)
            bipo_anzeige = True
            tsb_EXPAND.CheckState = CheckState.Checked
        Else
            BIANZ.Rows.CollapseAll(True)
            bipo_anzeige = False
            tsb_EXPAND.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Same as F2, which calls L_ZUORDNEN_BI with "0".
    ''' </summary>
    Private Sub tsbNeu_Click(sender As Object, e As EventArgs) Handles tsb_Neu.Click

        F2.PerformClick()
    End Sub

    ''' <summary>
    ''' Menu entries here forward to the toolbar buttons, which call the delete routines.
    ''' </summary>
    Private Sub tsm_LOE_GW_Click(sender As Object, e As EventArgs) Handles tsm_LOE_GW.Click
        tsb_LOE_GEW.PerformClick()
    End Sub

    Private Sub tsb_LOE_GEW_Click(sender As Object, e As EventArgs) Handles tsb_LOE_GEW.Click
        L_LOESCHEN_GEW()
    End Sub

    Private Sub tsm_LOE_BI_Click(sender As Object, e As EventArgs) Handles tsm_LOE_BI.Click
        tsb_LOE_BIE.PerformClick()
    End Sub

    Private Sub tsb_LOE_BIE_Click(sender As Object, e As EventArgs) Handles tsb_LOE_BIE.Click
        L_LOESCHEN_BIE()
    End Sub

    ''' <summary>
    ''' Shows the position search modally over dtKABPOA, disabling the form for the duration as in
    ''' tsm_PRO_Click.
    ''' </summary>
    Private Sub tsb_POSUCH_Click(sender As Object, e As EventArgs) Handles tsb_POSUCH.Click

        Dim fSuche As New POSUCH
        fSuche.dtKABPOA = dtKABPOA
        fSuche.ShowInTaskbar = False
        Try
            Me.Enabled = False
            fSuche.ShowDialog()
            fSuche.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim iError As New Fehlermeldung(st, ex, False)    'fehlerbehandlung geändert am  12.07.2013
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        L_ZUORDNEN_BI("0")
    End Sub

    Private Sub F4_Click(sender As Object, e As EventArgs) Handles F4.Click
        L_HOLE_BI()
    End Sub

    ''' <summary>
    ''' Flashes the button colour for 100 ms. If the PREIN panel is open, F7/Escape cancels it via
    ''' PREIN_AB and restores the F8 caption; otherwise the form is closed.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        If PREIN_Panel.Visible = True Then
            PREIN_AB.PerformClick()
            F8.Text = "F8: Zuordnen"
        Else
            Me.Close()
            F7.BackColor = F7_FARBE_H
        End If

    End Sub

    ''' <summary>
    ''' Same 100 ms flash. With the PREIN panel open, F8 confirms it via PREIN_OK; otherwise it runs
    ''' L_ZUORDNEN_GP.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        If PREIN_Panel.Visible = True Then
            F8.Text = "F8: Zuordnen"
            PREIN_OK.PerformClick()
        Else
            L_ZUORDNEN_GP()
        End If
    End Sub

    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click

        L_LOESCHEN()

    End Sub

    ''' <summary>
    ''' The end sound, button flash and L_ENDE run only when "115" does not occur in
    ''' VerboteneVarianten. A non-modal form always reports its end to the menu, if one is set.
    ''' </summary>
    Private Sub KABGO115_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        If VerboteneVarianten.IndexOf("115") < 0 Then

            If tsm_TON.Checked = True Then
                SOUND(TonProgrammEnde, 1000)
            End If

            F7.BackColor = F7Farbe
            Me.Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H

            L_ENDE()

        End If

        If Not Me.Modal Then
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Restores the default layout: 1280x1031 normal window, row heights of 25, fixed splitter
    ''' distances, and the position 0,0.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub

        Me.Width = 1280
        Me.Height = 1031
        Me.WindowState = FormWindowState.Normal

        pganz_zh = 25
        sganz_zh = 25
        goanz_zh = 25
        bianz_zh = 25
        ozanz_zh = 25

        dranz_zh = 25
        ' ActiveRow can be Nothing when a grid has no active row; the exception is swallowed so
        ' the remaining grids are still reset.
        Try
            DRANZ.ActiveRow.Height = dranz_zh
        Catch ex As Exception
        End Try

        Try
            PGANZ.ActiveRow.Height = pganz_zh
        Catch ex As Exception
        End Try

        Try
            GOANZ.ActiveRow.Height = goanz_zh
        Catch ex As Exception
        End Try
        Try
            BIANZ.ActiveRow.Height = bianz_zh
        Catch ex As Exception
        End Try
        Try
            SGANZ.ActiveRow.Height = sganz_zh
        Catch ex As Exception
        End Try
        Try
            OZANZ.ActiveRow.Height = ozanz_zh
        Catch ex As Exception
        End Try

        SPLITTER_GES.SplitterDistance = 410
        SPLITTER_OLI.SplitterDistance = 300
        SPLITTER_ORE.SplitterDistance = 450

        SPLITTER_ULI.SplitterDistance = 300
        SPLITTER_URE.SplitterDistance = 600

        SPLITTER_TEX.SplitterDistance = 100

        ' These three distances are what the collapse toggles restore, so they must be captured
        ' after the fixed values are applied.
        mima_ges = SPLITTER_GES.SplitterDistance
        mima_oli = SPLITTER_OLI.SplitterDistance
        mima_ore = SPLITTER_ORE.SplitterDistance

        x_pos = 0  'nicht iBSDimension.ME_X wegen D500 und D1500
        y_pos = 0  'nicht iBSDimension.ME_Y wegen D500 und D1500

        'nicht iBSDimension.ME_X / iBSDimension.ME_Y wegen D500 und D1500
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

        ' L_SETZE_VG runs last, after size, splitters and position have been set.
        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' tsm_08 to tsm_12 form one group. If the clicked item is unchecked when the handler runs, it
    ''' is checked and the others are left alone. If it is already checked, the other four are
    ''' cleared, e.g. with tsm_10 checked, 08, 09, 11 and 12 become unchecked. Both paths reopen
    ''' OPTIONEN and GRAD so the menu stays open.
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
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same logic as tsm_08_Click, for tsm_09.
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
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same logic as tsm_08_Click, for tsm_10.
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
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same logic as tsm_08_Click, for tsm_11.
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
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same logic as tsm_08_Click, for tsm_12.
    ''' </summary>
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
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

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
    ''' Tooltips follow the menu check state; the options menu is reopened afterwards.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' Looks up the INFO directory in the global settings and opens the info window for this
    ''' program.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click


        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = Me.cnnPGMKAIBS
            ' The global settings row is the one with PROGRAMM "GLOBAL" and BENUTZER "ALLE"; its
            ' DRVOR field holds keyed items read with GetItemID.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text
            Me.daKAVOR.SelectCommand = cmd
            Me.dtKAVOR.Clear()
            Me.daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""
            ' Without that row a warning (BI "W") is shown and no info window opens.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                DRVOR = CType(dtKAVOR.Rows(0).Item("DRVOR"), String)
                ' The info path is the trimmed INFO item with "\115 Ausschreibung" appended.
                PROGRAMM_INFO = GLModule.iBSStr(UFModule.GetItemID(DRVOR, "INFO")).Trim & "\115 Ausschreibung"

            End If

        Catch ex As Exception

        End Try

        ' Non-modal window owned by this form, with the same caption as this form.
        Dim fInfo As New ANZINFO
        Me.AddOwnedForm(fInfo)
        fInfo.ShowInTaskbar = True

        fInfo.Text = Me.Text
        Try
            fInfo.Show()
            fInfo.Activate()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim iError As New Fehlermeldung(st, ex, False)    'fehlerbehandlung geändert am  12.07.2013
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Calls L_ENDE directly, without the sound, flash and VerboteneVarianten check done in
    ''' FormClosed.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub

End Class
