' Handles the menu, toolbar, keyboard and lifecycle events of the KABPS115 form and holds its
' shared connections, adapters, tables and display settings. Most option-menu clicks follow one
' pattern: they keep a single item checked within a group, call L_LESE_OZ to reload the grid where
' needed, and reopen the drop-down so the user can keep choosing. StartMerker ties startup
' together: it stays True until the first Paint, which focuses DD_GW, and three menu handlers do
' nothing while it is set. Closing runs through FormClosed into L_ENDE, which calls L_SETZE_VG
' before the two ODBC connections are closed. The info lookup and the bidder list query
' cnnPGMKAIBS with parameterized commands.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABPS115


    Inherits CYLARIA.ENTW.iBS.iBSForm


    Sub New()

        ' Dieser Aufruf ist für Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    ''' <summary>
    ''' The handler reads the item's Checked state. When it is False, the item is set back to True
    ''' and the menu reopens without a reload. Otherwise the other three FP options are cleared,
    ''' tsm_ANZ_IB is switched on, and L_LESE_OZ rebuilds the grid before the FP menu is reopened.
    ''' </summary>
    Private Sub tsm_FP_TIEF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FP_TIEF.Click
        If tsm_FP_TIEF.Checked = False Then
            tsm_FP_TIEF.Checked = True
            tsm_FP.ShowDropDown()
        Else
            tsm_FP_NEIN.Checked = False
            tsm_FP_HOCH.Checked = False
            tsm_FP_MITT.Checked = False
            tsm_ANZ_IB.Checked = True
            L_LESE_OZ()
            tsm_FP.ShowDropDown()
        End If
    End Sub


    ''' <summary>
    ''' The four KZ_HOCH items (K, B, I, P) share this pattern. An item read as unchecked is only
    ''' re-checked. A checked item clears its three siblings and reloads through L_LESE_OZ. Each
    ''' branch reopens the options menu and then the submenu, parent first, so the submenu stays
    ''' visible.
    ''' </summary>
    Private Sub tsm_KZ_HOCH_K_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KZ_HOCH_K.Click
        If tsm_KZ_HOCH_K.Checked = False Then
            tsm_KZ_HOCH_K.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_HOCH.ShowDropDown()
        Else
            tsm_KZ_HOCH_B.Checked = False
            tsm_KZ_HOCH_I.Checked = False
            tsm_KZ_HOCH_P.Checked = False
            L_LESE_OZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_HOCH.ShowDropDown()
        End If
    End Sub
    Private Sub tsm_KZ_HOCH_B_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KZ_HOCH_B.Click
        If tsm_KZ_HOCH_B.Checked = False Then
            tsm_KZ_HOCH_B.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_HOCH.ShowDropDown()
        Else
            tsm_KZ_HOCH_K.Checked = False
            tsm_KZ_HOCH_I.Checked = False
            tsm_KZ_HOCH_P.Checked = False
            L_LESE_OZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_HOCH.ShowDropDown()
        End If
    End Sub
    Private Sub tsm_KZ_HOCH_I_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KZ_HOCH_I.Click
        If tsm_KZ_HOCH_I.Checked = False Then
            tsm_KZ_HOCH_I.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_HOCH.ShowDropDown()
        Else
            tsm_KZ_HOCH_K.Checked = False
            tsm_KZ_HOCH_B.Checked = False
            tsm_KZ_HOCH_P.Checked = False
            L_LESE_OZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_HOCH.ShowDropDown()
        End If
    End Sub
    Private Sub tsm_KZ_HOCH_P_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KZ_HOCH_P.Click
        If tsm_KZ_HOCH_P.Checked = False Then
            tsm_KZ_HOCH_P.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_HOCH.ShowDropDown()
        Else
            tsm_KZ_HOCH_K.Checked = False
            tsm_KZ_HOCH_B.Checked = False
            tsm_KZ_HOCH_I.Checked = False
            L_LESE_OZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_HOCH.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' The KZ_TIEF group (K, B, I, M) repeats the KZ_HOCH pattern with its own four items and its
    ''' own submenu.
    ''' </summary>
    Private Sub tsm_KZ_TIEF_K_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KZ_TIEF_K.Click
        If tsm_KZ_TIEF_K.Checked = False Then
            tsm_KZ_TIEF_K.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_TIEF.ShowDropDown()
        Else
            tsm_KZ_TIEF_B.Checked = False
            tsm_KZ_TIEF_I.Checked = False
            tsm_KZ_TIEF_M.Checked = False
            L_LESE_OZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_TIEF.ShowDropDown()
        End If
    End Sub
    Private Sub tsm_KZ_TIEF_B_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KZ_TIEF_B.Click
        If tsm_KZ_TIEF_B.Checked = False Then
            tsm_KZ_TIEF_B.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_TIEF.ShowDropDown()
        Else
            tsm_KZ_TIEF_K.Checked = False
            tsm_KZ_TIEF_I.Checked = False
            tsm_KZ_TIEF_M.Checked = False
            L_LESE_OZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_TIEF.ShowDropDown()
        End If
    End Sub
    Private Sub tsm_KZ_TIEF_I_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KZ_TIEF_I.Click
        If tsm_KZ_TIEF_I.Checked = False Then
            tsm_KZ_TIEF_I.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_TIEF.ShowDropDown()
        Else
            tsm_KZ_TIEF_K.Checked = False
            tsm_KZ_TIEF_B.Checked = False
            tsm_KZ_TIEF_M.Checked = False
            L_LESE_OZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_TIEF.ShowDropDown()
        End If
    End Sub
    Private Sub tsm_KZ_TIEF_M_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KZ_TIEF_M.Click
        If tsm_KZ_TIEF_M.Checked = False Then
            tsm_KZ_TIEF_M.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_TIEF.ShowDropDown()
        Else
            tsm_KZ_TIEF_K.Checked = False
            tsm_KZ_TIEF_B.Checked = False
            tsm_KZ_TIEF_I.Checked = False
            L_LESE_OZ()
            tsm_OPTIONEN.ShowDropDown()
            tsm_KZ_TIEF.ShowDropDown()
        End If
    End Sub
    ''' <summary>
    ''' The caption names the size that the next click applies, and the sizes cycle 10, 12, 8. With
    ''' the caption "Font 10", every OZANZ cell gets 10 points and the caption becomes "Font 12".
    ''' Any caption other than "Font 10" or "Font 12" falls into the last branch, which applies 8
    ''' points. Only rows already in the grid are changed; rows loaded later keep their own
    ''' appearance.
    ''' </summary>
    Private Sub B_FONT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_FONT.Click

        If B_FONT.Text = "Font 10" Then
            B_FONT.Text = "Font 12"
            Dim oz As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each oz In OZANZ.Rows
                Dim C As UltraGridCell
                For Each C In oz.Cells
                    C.Appearance.FontData.SizeInPoints = 10
                Next
            Next
        ElseIf B_FONT.Text = "Font 12" Then
            B_FONT.Text = "Font 8"
            Dim oz As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each oz In OZANZ.Rows
                Dim C As UltraGridCell
                For Each C In oz.Cells
                    C.Appearance.FontData.SizeInPoints = 12
                Next
            Next

        Else
            B_FONT.Text = "Font 10"
            Dim oz As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each oz In OZANZ.Rows
                Dim C As UltraGridCell
                For Each C In oz.Cells
                    C.Appearance.FontData.SizeInPoints = 8
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' This is reached from FormClosed and from the Ende menu item. L_SETZE_VG runs first, before
    ''' the form may be disposed and before both ODBC connections are closed.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()
        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub

    ''' <summary>
    ''' The F4 and F5 buttons are also clicked from ProcessDialogKey when those keys are pressed.
    ''' </summary>
    Private Sub F4_Click(sender As Object, e As EventArgs) Handles F4.Click
        L_UE_IB()
    End Sub

    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        L_UE_MB()
    End Sub

    ''' <summary>
    ''' Only the key of the first sorted column is passed to L_UE_GB; any further sort columns are
    ''' not passed on.
    ''' </summary>
    Private Sub OZANZ_AfterSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles OZANZ.AfterSortChange
        Dim s As String = e.Band.SortedColumns(0).Key
        L_UE_GB(s)

    End Sub


    Private Sub KABPS115_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABPS115_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' StartMerker makes this run once: the first paint clears the flag and puts focus on DD_GW.
    ''' Handlers that check StartMerker stay inactive until this first paint has happened.
    ''' </summary>
    Private Sub KABPS115_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then Exit Sub
        StartMerker = False
        DD_GW.Focus()

    End Sub
    ''' <summary>
    ''' Translation of the form's controls runs after L_START has finished the form's setup.
    ''' </summary>
    Private Sub KABPS115_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()

        '26.08.2020
        Call GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub

#Region "System Globale Deklarationen"

    Public Me_Text As String = "Preisspiegel [03.03.2024]"

    Public AppVar As New AppVariable
    Public AppFarbe As New AppFarben
    ''' <summary>
    ''' Both connections are closed in L_ENDE; the INFO lookup and L_HOLE_BI in this file use
    ''' cnnPGMKAIBS.
    ''' </summary>
    Public cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Public cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection

    Public x_pos As Integer = 0
    Public y_pos As Integer = 0

    Public daKAVOR As New OdbcDataAdapter
    Public dtKAVOR As New DataTable

    Public daKABPRO As New OdbcDataAdapter
    Public dtKABPRO As New DataTable

    Public daKABPRZ As New OdbcDataAdapter
    Public dtKABPRZ As New DataTable

    Public daKABPOS As New OdbcDataAdapter
    Public dtKABPOS As New DataTable

    ' Obere Stammdaten

    Public daKABGOZ As New OdbcDataAdapter
    Public dtKABGOZ As New DataTable
    ''' <summary>
    ''' Command builders are declared for KABGOZ, KABGOZ_H, KABTL and KABEKT only; the other
    ''' adapters here have no builder beside them.
    ''' </summary>
    Public cbKABGOZ As New OdbcCommandBuilder

    Public daKABGOZ_H As New OdbcDataAdapter
    Public dtKABGOZ_H As New DataTable
    Public cbKABGOZ_H As New OdbcCommandBuilder

    ''' <summary>
    ''' L_HOLE_BI refills this adapter, and it replaces dtKABBIE with a new table on each call
    ''' rather than clearing it.
    ''' </summary>
    Public daKABBIE As New OdbcDataAdapter
    Public dtKABBIE As New DataTable

    Public daKABTL As New OdbcDataAdapter
    Public dtKABTL As New DataTable
    Public cbKABTL As New OdbcCommandBuilder

    Public daKABEKT As New OdbcDataAdapter
    Public dtKABEKT As New DataTable
    Public cbKABEKT As New OdbcCommandBuilder

    ''' <summary>
    ''' This flag is True from construction until the first Paint. While it is True, tsm_NORM,
    ''' tsm_FAUTO and tsm_BIEANZ return at once.
    ''' </summary>
    Public StartMerker As Boolean = True


    ''' <summary>
    ''' Dranzeigebereich
    ''' </summary>
    Public DRANZ_ART As String = "" ' ?? keine Ahnung
    Public DRANZ_MERKER As Boolean = False
    Public MAX_ANZ As Integer = 0 ' ?? keine Ahnung
    Public BAUAKTE_PROJEKT As String = ""
    ''' <summary>
    ''' Row height for the DRANZ grid. It starts at 25, but tsm_NORM sets it to 55.
    ''' </summary>
    Public dranz_zh As Integer = 25

    ''' <summary>
    ''' VB array bounds are inclusive, so this array holds ten entries, indices 0 to 9.
    ''' </summary>
    Public PROREF(9) As String

    Public me_x As Integer = 1280

    Public ebene As Integer = 1

    Public AKT_FELD As String = ""
    Public anz_bie As Integer = 0

    Public ANZ_VOR As Integer = 7

    ''' <summary>
    ''' The anz_ arrays share the bound 100, so each has 101 slots, indices 0 to 100.
    ''' </summary>
    Public anz_tab(100) As Integer
    Public anz_bez(100) As String
    Public anz_sum(100) As Decimal
    Public anz_fel(100) As Decimal
    Public anz_rng(100) As Integer
    ''' <summary>
    ''' Row height for the OZANZ grid; tsm_NORM resets it to this same 55.
    ''' </summary>
    Public ozanz_zh As Integer = 55
    Public maanz_bi As Integer = 6

    Public dtOZ As New DataTable
    Public dtUEB As New DataTable
    Public dtBIL As New DataTable
    Public dtEX As New DataTable
    Public TLLoeschen As Boolean = False

#End Region ' System Globale Deklarationen

    '11.05.2021
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Keys are mapped onto the bottom buttons. F4 and F5 click their buttons, and F7 and
        ' Escape both click F7, which closes the form. Returning True marks the key as handled.
        ' Control alone, Return, End and all other keys fall through to the base class. keyData
        ' carries modifiers, so Shift+F4 does not equal Keys.F4 and passes on unchanged.
        If keyData = Keys.Control Then

        Else
            If keyData = Keys.F4 Then
                F4.Focus()
                F4.PerformClick()
                Return True
            ElseIf keyData = Keys.F5 Then
                F5.Focus()
                F5.PerformClick()
                Return True
            ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
                F7.Focus()
                F7.PerformClick()
                Return True
            ElseIf keyData = Keys.Return Then

            ElseIf keyData = Keys.End Then

            End If
        End If
        'F7 = Close()
        Return MyBase.ProcessDialogKey(keyData)



    End Function
    '===10-08-2021
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        '==15.04.2008
        If keyData = Keys.Return Then
            ' Return becomes Tab only when the message's LParam equals this fixed value. Every
            ' other Return press goes to the base class unchanged. SendKeys.Send queues the Tab
            ' without waiting, so focus moves after this method has returned True.
            If msg.LParam = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' The colour change plus Refresh and a 100 ms pause make the press visible before closing.
    ''' Close raises FormClosed, which flashes again and calls L_ENDE. The final colour reset runs
    ''' only after Close returns.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        Me.Close()
        F7.BackColor = F7_FARBE_H
    End Sub

    ''' <summary>
    ''' All shutdown work goes through L_ENDE here, so closing by F7, Escape or the window frame
    ''' ends the same way.
    ''' </summary>
    Private Sub KABPS115_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H '== 11.08.2021
        L_ENDE()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' This returns while StartMerker is set, so a toolbar click before the first paint does
    ''' nothing. Otherwise the window is placed at 0,0 with a 1280 by 1024 size, and WindowState is
    ''' set to Normal first so that SetDesktopBounds takes effect.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        If StartMerker = True Then
            Exit Sub
        End If

        x_pos = 0
        y_pos = 0

        Me.Width = 1280
        Me.Height = 1024

        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

        '31.01.2024
        Try
            ' If the grid has no active row, ActiveRow is Nothing, and the exception is swallowed.
            ' ozanz_zh is still set to 55, but no row changes height. The DRANZ block below
            ' behaves the same.
            ozanz_zh = 55
            OZANZ.ActiveRow.Height = ozanz_zh

        Catch ex As Exception

        End Try

        '31.01.2024
        Try
            dranz_zh = 55
            DRANZ.ActiveRow.Height = dranz_zh

        Catch ex As Exception

        End Try

        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Items tsm_08 to tsm_12 act as a radio group. An item read as unchecked is forced back to
    ''' checked and nothing else changes. A checked item clears the other four, so the group is
    ''' never left with none selected.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = True Then
        Else
            tsm_08.Checked = True
            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
    End Sub

    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = True Then
        Else
            tsm_09.Checked = True
            Exit Sub
        End If
        tsm_08.Checked = False

        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
    End Sub

    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = True Then
        Else
            tsm_10.Checked = True
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False

        tsm_11.Checked = False
        tsm_12.Checked = False
    End Sub

    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = True Then
        Else
            tsm_11.Checked = True
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False

        tsm_12.Checked = False
    End Sub

    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = True Then
        Else
            tsm_12.Checked = True
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

    End Sub

    ''' <summary>
    ''' The TLB items (U, 40, 30, 20, 10, 0) form a radio group like tsm_08 to tsm_12. Both branches
    ''' also reopen the options menu and the TLB submenu, so the menu stays open after each pick.
    ''' </summary>
    Private Sub tsm_TLB_U_Click(sender As Object, e As EventArgs) Handles tsm_TLB_U.Click
        If tsm_TLB_U.Checked = True Then
        Else
            tsm_TLB_U.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If
        tsm_TLB_40.Checked = False
        tsm_TLB_30.Checked = False
        tsm_TLB_20.Checked = False
        tsm_TLB_10.Checked = False
        tsm_TLB_0.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()
    End Sub

    Private Sub tsm_TLB_40_Click(sender As Object, e As EventArgs) Handles tsm_TLB_40.Click
        If tsm_TLB_40.Checked = True Then
        Else
            tsm_TLB_40.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If
        tsm_TLB_U.Checked = False
        tsm_TLB_30.Checked = False
        tsm_TLB_20.Checked = False
        tsm_TLB_10.Checked = False
        tsm_TLB_0.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()
    End Sub

    Private Sub tsm_TLB_30_Click(sender As Object, e As EventArgs) Handles tsm_TLB_30.Click
        If tsm_TLB_30.Checked = True Then
        Else
            tsm_TLB_30.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If
        tsm_TLB_U.Checked = False
        tsm_TLB_40.Checked = False
        tsm_TLB_20.Checked = False
        tsm_TLB_10.Checked = False
        tsm_TLB_0.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()
    End Sub

    Private Sub tsm_TLB_20_Click(sender As Object, e As EventArgs) Handles tsm_TLB_20.Click
        If tsm_TLB_20.Checked = True Then
        Else
            tsm_TLB_20.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If
        tsm_TLB_U.Checked = False
        tsm_TLB_40.Checked = False
        tsm_TLB_30.Checked = False
        tsm_TLB_10.Checked = False
        tsm_TLB_0.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()
    End Sub

    Private Sub tsm_TLB_10_Click(sender As Object, e As EventArgs) Handles tsm_TLB_10.Click
        If tsm_TLB_10.Checked = True Then
        Else
            tsm_TLB_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If
        tsm_TLB_U.Checked = False
        tsm_TLB_40.Checked = False
        tsm_TLB_30.Checked = False
        tsm_TLB_20.Checked = False
        tsm_TLB_0.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()
    End Sub

    Private Sub tsm_TLB_0_Click(sender As Object, e As EventArgs) Handles tsm_TLB_0.Click
        If tsm_TLB_0.Checked = True Then
        Else
            tsm_TLB_0.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If
        tsm_TLB_U.Checked = False
        tsm_TLB_40.Checked = False
        tsm_TLB_30.Checked = False
        tsm_TLB_20.Checked = False
        tsm_TLB_10.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub

    ''' <summary>
    ''' The tooltip component simply follows the item's Checked state, read after the click.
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
    ''' This item is also switched on by the FP handler, so turning it on by hand or through FP both
    ''' end in a reload.
    ''' </summary>
    Private Sub tsm_ANZ_IB_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_IB.Click
        L_LESE_OZ()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The handler builds PROGRAMM_INFO from the global settings and opens an ANZINFO window. If
    ''' the settings row is missing, a message is shown and no window opens. If the query throws,
    ''' the error is swallowed, PROGRAMM_INFO keeps its previous value, and the window still opens.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        '03.12.2018
        Dim cmdValue As OdbcCommand = New OdbcCommand()
        'Reset parameters
        cmdValue.Parameters.Clear()

        '03.01.2019
        Try

            'Setting command properties
            cmdValue.Connection = cnnPGMKAIBS
            ' The global settings row is keyed by PROGRAMM "GLOBAL" and BENUTZER "ALLE"; the
            ' positional ? markers are bound in the order the parameters are added.
            cmdValue.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdValue.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdValue.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            cmdValue.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdValue
            dtKAVOR.Clear()

            'Fill Adapter...
            daKAVOR.Fill(dtKAVOR)


            'Show message if ko value is not defined yet.
            Dim derPFAD As String = ""
            ' The message has one text line (T0) and one button (B0 "OK"), and the remaining slots
            ' are set to empty. ASK is shown before leaving, and Finally still disposes the
            ' command.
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

                PutItemID(ASKText, "BI", "W")

                DollarStatus = 0
                ASK()
                Exit Sub
            End If

            derPFAD = dtKAVOR.Rows(0)("DRVOR")
            ' Splitting the form caption at "[" drops the bracketed suffix. For example, a caption
            ' "Title [x]" gives derText(0) = "Title ", which Trim turns into "Title".
            Dim derText As String() = Text.Split(New [Char]() {"["c})

            ' The INFO item is taken from the DRVOR field of the first row, and the trimmed
            ' caption is appended as the file name. An INFO value "D:\info" with caption "Title
            ' [x]" gives "D:\info\Title".
            PROGRAMM_INFO = GL.iBSStr(GetItemID(derPFAD, "INFO")).Trim & "\" & GL.iBSStr(derText(0)).Trim

        Catch ex As Exception

        Finally
            If (cmdValue IsNot Nothing) Then
                CType(cmdValue, IDisposable).Dispose()
            End If
        End Try

        Dim INFO As New ANZINFO

        ' As an owned form, the info window stays in front of this form and closes with it; Show
        ' makes it non-modal.
        Me.AddOwnedForm(INFO)
        INFO.ShowInTaskbar = True
        INFO.Text = Me.Text
        Try
            INFO.Show()
            INFO.Activate()
        Catch ex As Exception
            ' A failure to show the window is reported through GL.Fehlermeldung, and the handler
            ' then ends.
            Dim st As New StackTrace()
            Dim er As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub

    ''' <summary>
    ''' This fills the H_BIE combo with the bidders of the current company, project and DD_GW
    ''' number, joined to GLADRES for their names and ordered by name. The first IDENT that is not
    ''' zero, in that name order, becomes the selected value.
    ''' </summary>
    Private Sub L_HOLE_BI()

        Dim KEY As Integer = 0

        Dim dt As New DataTable

        Dim cmd As OdbcCommand = New OdbcCommand()
        Try
            'Setting command properties
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT KABBIE.NUMMER,GLADRES.IDENT,GLADRES.NAME1 " _
                & "FROM KABBIE,GLADRES WHERE KABBIE.FIRMA = ? AND KABBIE.PROJEKT = ? " _
                & "AND KABBIE.NUMMER = ? AND KABBIE.BIETER = GLADRES.IDENT ORDER BY GLADRES.NAME1"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' DD_GW.Value is passed as the NUMMER filter, so the list follows whatever is chosen
            ' in DD_GW.
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = DD_GW.Value
            cmd.CommandType = CommandType.Text
            daKABBIE.SelectCommand = cmd
            dtKABBIE = New DataTable

            'Fill Adapter...
            daKABBIE.Fill(dtKABBIE)

            ' Exit Sub here still runs Finally, but it skips the binding below, so H_BIE is emptied
            ' first when no bidder matches.
            If dtKABBIE.Rows.Count = 0 Then
                H_BIE.DataSource = Nothing
                H_BIE.Value = Nothing
                Exit Sub
            End If

            ' KEY is a string column, yet integer IDENTs are added to it, so the bound values are
            ' stored as text.
            dt.Columns.Add("KEY", GetType(String))
            dt.Columns.Add("BEZ", GetType(String))

            'neue Zeilen
            For Each dr As DataRow In dtKABBIE.Rows
                dt.Rows.Add(GL.iBSInt(dr("IDENT")), GL.iBSStr(dr("NAME1")).Trim)

                ' KEY stays 0 until a non-zero IDENT appears, so a leading IDENT of 0 is skipped
                ' when choosing the initial selection.
                If KEY = 0 Then
                    KEY = GL.iBSInt(dr("IDENT"))
                End If

            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim er As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            If (cmd IsNot Nothing) Then
                CType(cmd, IDisposable).Dispose()
            End If
        End Try

        ' The binding runs after the Try block even when an exception was reported. In that case
        ' dt holds only the rows added before the failure.
        H_BIE.DataSource = dt
        H_BIE.DisplayMember = "BEZ"
        H_BIE.ValueMember = "KEY"
        H_BIE.Value = KEY
        H_BIE.Appearance.ForeColor = FARBE_WIF_V
        H_BIE.Appearance.BackColor = FARBE_WIF_H

    End Sub

    ''' <summary>
    ''' This item and tsm_BIEANZ below only reload the grid once startup has finished, and then keep
    ''' the options menu open.
    ''' </summary>
    Private Sub tsm_FAUTO_Click(sender As Object, e As EventArgs) Handles tsm_FAUTO.Click
        If StartMerker = True Then
            Exit Sub
        End If

        L_LESE_OZ()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_BIEANZ_Click(sender As Object, e As EventArgs) Handles tsm_BIEANZ.Click
        If StartMerker = True Then
            Exit Sub
        End If

        L_LESE_OZ()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The export caption is refreshed each time the mouse enters the functions menu. If neither
    ''' format is checked, the caption keeps its last text.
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
    ''' The TLB submenu is shown only while PDF export is checked, and hiding it does not change
    ''' which TLB item is checked.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        If tsm_EXART_PDF.Checked = True Then
            tsm_TLB.Visible = True
        Else
            tsm_TLB.Visible = False
        End If

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

End Class
