' Handles the window's lifetime events, function-key buttons and menu items, and passes the real
' work to routines such as L_ANZ, L_HOLE_GE, L_SPEICHERN and L_AUSGABE. F5 and F6 move the GEANZ
' grid to the previous or next row, copy that row's GNR into H_NUMMER and call L_ANZ. F7 works
' back one level at a time: it clears the SUEIN field, or collapses PANEL_VOR, or drops ebene from
' 2 to 1, or closes the form. F8 calls L_AUSGABE when PANEL_VOR is open and L_SPEICHERN otherwise.
' The shared state is ebene, StartMerker, PANEL_VOR's visibility and the two ODBC connections,
' which both closing paths shut after L_SETZE_VG and Dispose.
Imports System.Drawing.Graphics
Imports System.ComponentModel
Imports combit.ListLabel27
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Interaction
Imports Microsoft.VisualBasic.Conversion
Imports CYLARIA.ENTW.iBS
Imports BAR.GL.GLModule
Imports BAR.LOGIN.MandantModule
Imports BAR.LOGIN.SprachModul
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Aloaha_ZUGFeRD
Imports BAR.BAR_Subs

Partial Friend Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "022 Geräte [01.01.2024]"

    Dim AppVar As New AppVariable

    Dim AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection

    'Init
    Dim daKAVOR As New System.Data.Odbc.OdbcDataAdapter()
    Dim dtKAVOR As New System.Data.DataTable()

    Dim daKASFIT As New System.Data.Odbc.OdbcDataAdapter()
    Dim dtKASFIT As New System.Data.DataTable()

    Dim daKASKAT As New System.Data.Odbc.OdbcDataAdapter()
    Dim dtKASKAT As New System.Data.DataTable()

    Dim daKASKOA As New System.Data.Odbc.OdbcDataAdapter()
    Dim dtKASKOA As New System.Data.DataTable()

    Dim daKASGEW As New System.Data.Odbc.OdbcDataAdapter()
    Dim dtKASGEW As New System.Data.DataTable()

    Dim daKASGER_ALL As New System.Data.Odbc.OdbcDataAdapter()
    Dim dtKASGER_ALL As New System.Data.DataTable()

    Dim getre As Boolean = True
    Dim gegru As Boolean = False

    Dim gest1 As Integer = 0
    Dim gest2 As Integer = 0
    Dim gest3 As Integer = 0
    Dim gest4 As Integer = 0
    Dim gest5 As Integer = 0

    Dim ge_nr As String = ""
    Dim ozmas As String = ""
    Dim gezae As Integer = 0

    Dim daKASLON As New System.Data.Odbc.OdbcDataAdapter()
    Dim dtKASLON As New System.Data.DataTable()
    'InitEnde
    Dim daKASMAT As New System.Data.Odbc.OdbcDataAdapter()
    Dim dtKASMAT As New System.Data.DataTable()

    Dim daKASGER As New System.Data.Odbc.OdbcDataAdapter()
    Dim dtKASGER As New System.Data.DataTable()
    ''' <summary>
    ''' Created without an adapter, so it produces update commands only after its DataAdapter
    ''' property is assigned, which would be daKASGER.
    ''' </summary>
    Dim cbKASGER As New System.Data.Odbc.OdbcCommandBuilder()

    Dim dtGER As New DataTable()

    Dim letztesFeld As Boolean = False

    Dim P_TRE As Boolean = True

    Dim StartMerker As Boolean = True

    ' Ebenen 1=Tree
    Dim ebene As Integer = 1

    Dim nicht_da_pr As Boolean = True

    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False

    Dim HITS As Integer = 0

    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0

    Dim uk_tl As String = ""
    Dim uk_ma As String = ""
    Dim uk_ge As String = ""
    Dim uk_lo As String = ""

    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim rsplitter As Integer = 0

    Dim geanz_zh As Integer = 25

    Dim bfak_lo As Decimal = 1D
    Dim bfak_ma As Decimal = 1D
    Dim bfak_afa As Decimal = 1D
    Dim bfak_zins As Decimal = 1D
    Dim bfak_steuer As Decimal = 1D
    Dim bfak_versi As Decimal = 1D
    Dim bfak_rep As Decimal = 1D
    Dim bfak_reifen As Decimal = 1D
    Dim kosten_v As Decimal = 0D
    Dim kosten_l As Decimal = 0D

    Dim PanReLi As Integer = 0

    Dim MA_GRU_ORG As String = ""
    Dim LO_GRU_ORG As String = ""
    Dim NummerAlt As String = ""
    Dim LetzteGruppe As String = ""

    'LL
    Dim LLDRUCK As New DataSet

    Dim LLDesignerAufrufen As Boolean = False

    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow

    Dim DruckVorlage As String = ""
    Dim daDRUCK As New System.Data.Odbc.OdbcDataAdapter()
    Dim dtDRUCK As New System.Data.DataTable()

    Dim DruckenAktiv As Boolean = False
    Dim AnzahlHinweise As Integer = 0

    Dim lka_tl As String = ""
    Dim lka_ma As String = ""
    Dim lka_ge As String = ""
    Dim lka_lo As String = ""

    ''' <summary>
    ''' Cycles BEZ's font size 10 → 12 → 8 → 10, and the button text names the next size. For
    ''' example, with the text "Font 12" the font becomes size 12 and the text becomes "Font 8". Any
    ''' text other than the first two leads to size 8.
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

    Private Sub KASGE022_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' The sound, the F7 flash, L_SETZE_VG, Dispose and the closing of the connections all run
        ' only when "022" does not appear in VerboteneVarianten. The menu notification below runs
        ' either way.
        If VerboteneVarianten.IndexOf("022") < 0 Then

            If Me.tsm_TON.Checked = True Then
                Call KASOUT.SOUND(TonProgrammEnde, 1000)
            End If

            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H

            Call L_SETZE_VG()

            Me.Dispose()

            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        ' A modeless form reports its own Name to AppVar.MENU, so only non-modal instances take
        ' part in that notification.
        If Not Me.Modal Then
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If

    End Sub

    Private Sub KASGE022_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KASGE022_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' The same closing sequence as FormClosed, but without the VerboteneVarianten check or the
    ''' sound, and it ends with Me.Close.
    ''' </summary>
    Private Sub L_ENDE()

        Call L_SETZE_VG()

        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub

    Private Sub KASGE022_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        H_NUMMER.Focus()
    End Sub

    Private Sub KASGE022_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        ' Paint runs many times, so StartMerker limits the focus call to the first paint. Clearing
        ' StartMerker also unlocks tsm_NORM_Click.
        If StartMerker = True Then
            H_NUMMER.Focus()
            StartMerker = False
        End If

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

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' A non-empty or visible SUEIN takes the whole F7 press: it is cleared and hidden, and the
        ' panel, ebene and the form stay as they are.
        If SUEIN.Value <> "" Or SUEIN.Visible = True Then
            SUEIN.Value = ""
            SUEIN.Visible = False
            H_NUMMER.Focus()
        Else

            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(200)
            F7.BackColor = F7_FARBE_H
            Me.Refresh()

            If Me.PANEL_VOR.Visible = True Then

                Dim FarbeAlt As Color = Me.B_AB.BackColor
                Me.B_AB.BackColor = Color.LightPink
                Me.Refresh()
                System.Threading.Thread.Sleep(200)
                Me.B_AB.BackColor = FarbeAlt
                Me.Refresh()

                ' Undocking lets the width change show as a step-by-step shrink animation.
                Me.PANEL_VOR.Dock = DockStyle.None
                Try
                    Dim w As Integer = Me.PANEL_VOR.Width
                    ' Shrinks in 20-pixel steps. The 300–320 check is 21 pixels wide, so any start
                    ' width of 320 or more lands in it. The 11-pixel 700–710 check depends on the
                    ' start width: from 725 the loop passes 705 and hides LB_VON, LB_BIS and
                    ' DD_DRU, but from 715 it passes 715 and 695 and they stay visible until the
                    ' panel hides.
                    For i As Integer = w To 0 Step -20
                        If i >= 700 And i <= 710 Then
                            Me.LB_VON.Visible = False
                            Me.LB_BIS.Visible = False
                            Me.DD_DRU.Visible = False

                        End If
                        If i >= 300 And i <= 320 Then
                            Me.GE_VON.Visible = False
                            Me.GE_BIS.Visible = False
                            Me.DD_DV.Visible = False
                            Me.B_OK.Visible = False
                        End If

                        Me.PANEL_VOR.Width = i
                        Me.Refresh()
                    Next
                Catch ex As Exception
                End Try
                Me.PANEL_VOR.Visible = False

                ' Puts the controls the animation hid back to visible, so they appear the next
                ' time PANEL_VOR opens.
                Me.LB_VON.Visible = True
                Me.LB_BIS.Visible = True
                Me.DD_DRU.Visible = True

                Me.GE_VON.Visible = True
                Me.GE_BIS.Visible = True
                Me.DD_DV.Visible = True
                Me.B_OK.Visible = True

                Me.F7.Text = "F7: Ende"

                ' Re-enables the function keys, which are presumably disabled while the panel is
                ' open, and clears LLDesignerAufrufen so the next output does not carry that flag
                ' over.
                Me.F1.Enabled = True
                Me.F2.Enabled = True
                Me.F5.Enabled = True
                Me.F6.Enabled = True
                Me.F7.Enabled = True
                Me.F8.Enabled = True
                Me.F11.Enabled = True
                Me.F12.Enabled = True

                LLDesignerAufrufen = False

                H_NUMMER.Focus()

            Else

                ' Level 2 steps back to level 1 instead of closing. L_SCHALTEN and then L_ANZ
                ' refresh the view for level 1, and DollarStatus is reset.
                If ebene = 2 Then
                    ebene = 1
                    Call L_SCHALTEN()
                    Call L_ANZ()
                    DollarStatus = 0
                    H_NUMMER.Focus()

                Else
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        ' With the panel open, F8 runs L_AUSGABE and then presses F7 to collapse the panel through
        ' the animation above. If SUEIN is showing at that point, that F7 press only clears SUEIN
        ' and the panel stays open.
        If Me.PANEL_VOR.Visible = True Then
            F8.BackColor = F8_FARBE_H
            Me.Refresh()
            L_AUSGABE()
            F7.PerformClick()
            H_NUMMER.Focus()
        Else
            ' Without the panel, F8 saves, returns to level 1 and calls L_SCHALTEN. The F8 colour
            ' is restored afterwards, so the highlight lasts for the whole save.
            L_SPEICHERN()
            ebene = 1
            L_SCHALTEN()
            F8.BackColor = F8_FARBE_H
            Me.Refresh()
            H_NUMMER.Focus()
        End If
    End Sub

#Region "Menueübergreifend"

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
        Call HardCopy(Me)
    End Sub

    Private Sub tsb_LOESCHEN_Click(sender As Object, e As EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        ' Ignored until the first Paint has cleared StartMerker, so it cannot run during startup.
        If StartMerker = True Then
            Exit Sub
        End If

        ' Resets the window to a fixed 1210×810 at the top-left corner, with the vertical splitter
        ' at 380.
        X_POS = 0
        Y_POS = 0
        Me.Width = 1210
        Me.Height = 810

        SPLITTER_VER.SplitterDistance = 380

        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        ' When PanReLi is 1, clicking tsb_PANRELI is expected to toggle the panel layout back,
        ' before L_SETZE_VG runs.
        If PanReLi = 1 Then
            tsb_PANRELI.PerformClick()
        End If

        Call L_SETZE_VG()

    End Sub

    Private Sub KASGE022_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim p_X As Integer = Me.Location.X
        Dim p_Y As Integer = Me.Location.Y
        iBS_SetStatusText("X=" & p_X & " Y=" & p_Y)

        Me.Refresh()

    End Sub
#End Region

    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click

        ' The button text holds the state: "F2: Struktur Ein" switches to the view from L_GE_TREE,
        ' and any other text returns to the list from L_HOLE_GE.
        If F2.Text = "F2: Struktur Ein" Then
            F2.Text = "F2: Struktur Aus"
            L_GE_TREE()
        Else
            F2.Text = "F2: Struktur Ein"
            L_HOLE_GE()
        End If
    End Sub

    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click

        ' The grid moves first, then the number of the new active row drives L_ANZ.
        Me.GEANZ.PerformAction(UltraGridAction.PrevRow, False, False)
        Try
            H_NUMMER.Value = iBSStr(GEANZ.ActiveRow.Cells("GNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            ' With no active row, the catch does nothing. If the exception came from L_ANZ while a
            ' row was active, the assignment and L_ANZ run once more.
            If GEANZ.ActiveRow IsNot Nothing Then
                H_NUMMER.Value = iBSStr(GEANZ.ActiveRow.Cells("GNR").Value).Trim
                L_ANZ()
            End If
        End Try
    End Sub

    Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click

        ' Same as F5, but moves to the next row.
        Me.GEANZ.PerformAction(UltraGridAction.NextRow, False, False)
        Try
            H_NUMMER.Value = iBSStr(GEANZ.ActiveRow.Cells("GNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            If GEANZ.ActiveRow IsNot Nothing Then
                H_NUMMER.Value = iBSStr(GEANZ.ActiveRow.Cells("GNR").Value).Trim
                L_ANZ()
            End If
        End Try

    End Sub

    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        L_LOESCHEN()
    End Sub

    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        ' If the item reads unchecked when this handler runs, it is checked again, the menu is
        ' reopened and nothing is reloaded. Otherwise the other four items in the group 08–12 are
        ' cleared and L_HOLE_GE reloads with this choice. Either way the clicked item ends up
        ' checked.
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_GE()

        ' Reopens the Options and Grad menus so the user can change the choice again without
        ' navigating back.
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        ' Same group logic as tsm_08, with this item as the one kept checked.
        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_GE()

        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click

        ' Same group logic as tsm_08, with this item as the one kept checked.
        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_GE()

        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click

        ' Same group logic as tsm_08, with this item as the one kept checked.
        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_HOLE_GE()

        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        ' Same group logic as tsm_08, with this item as the one kept checked.
        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_GE()

        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        ' Sets the export item's label from the two format options each time the menu is entered.
        ' With neither option checked, the label keeps its previous text.
        If Me.tsm_EXART_PDF.Checked = True And Me.tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"

        ElseIf Me.tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"

        ElseIf Me.tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"

        End If
    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item both lead to the same export routine.
    ''' </summary>
    Private Sub tsb_380_Click(sender As Object, e As EventArgs) Handles tsb_380.Click
        L_EXCEL()
    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        L_EXCEL()
    End Sub

    Private Sub B_EXCEL_Click(sender As Object, e As EventArgs)

        L_EXCEL()

    End Sub

End Class
