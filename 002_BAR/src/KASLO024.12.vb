' Event handlers for the "Lohnansätze" window, which lists records in the LOANZ grid and takes a
' record number in H_NUMMER. The function keys, toolbar buttons and menu items all route into
' shared helper routines (L_ANZ, L_SPEICHERN, L_AUSGABE, L_HOLE_LO, L_LO_TREE, L_LOESCHEN,
' L_EXCEL), and several buttons simply trigger another button's click so that both take the same
' path. F7 acts as a layered escape: it first clears the search field, then closes the PANEL_VOR
' output panel, then leaves level 2, and only then closes the form. Shared fields such as ebene,
' StartMerker and LLDesignerAufrufen carry the form's mode between these handlers.
Partial Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen"
    Dim Me_Text As String = "024 Lohnansätze [30.11.2020]"                          'oberste Zeile (Titel) des Fensters
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection                                      'Verbindung zu IBS-Datenbank
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection                                      'Verbindung zu Kalkulations-Datenbank
    Dim daKAVOR As New Odbc.OdbcDataAdapter                                         'Adoptor für Vorspann
    Dim dtKAVOR As New DataTable                                                    'Tabelle für Vorspann
    Dim daKASFIT As New Odbc.OdbcDataAdapter                                        'Adoptor Index
    Dim dtKASFIT As New DataTable                                                   'Tabelle für Index
    Dim daKASKAT As New Odbc.OdbcDataAdapter                                        'Adoptor für Katalog
    Dim dtKASKAT As New DataTable                                                   'Tabelle für Katalog
    Dim daKASKOA As New Odbc.OdbcDataAdapter
    Dim dtKASKOA As New DataTable
    Dim daKASGEW As New Odbc.OdbcDataAdapter
    Dim dtKASGEW As New DataTable
    Dim daKASLON As New Odbc.OdbcDataAdapter
    Dim dtKASLON As New DataTable
    ''' <summary>
    ''' This is the only adapter here that is paired with a command builder.
    ''' </summary>
    Dim cbKASLON As New Odbc.OdbcCommandBuilder
    Dim daKASLON_ALL As New Odbc.OdbcDataAdapter
    Dim dtKASLON_ALL As New DataTable

    Dim logru As Boolean = False                                                    'zeigt, warum gelöscht wird
    Dim lotre As Boolean = True                                                     'user will löschen und ins Archiv schreiben


    Dim lost1 As Integer = 0
    Dim lost2 As Integer = 0
    Dim lost3 As Integer = 0
    Dim lost4 As Integer = 0
    Dim lost5 As Integer = 0
    Dim lozae As Integer = 0
    Dim ozmas As String = ""

    Dim dtLON As New DataTable
    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    Dim ma_1 As String = ""
    ''' <summary>
    ''' Starts as True; while it stays True, tsm_NORM_Click returns without resizing the window.
    ''' </summary>
    Dim StartMerker As Boolean = True
    ''' <summary>
    ''' Holds 1 or 2 in this code: F7 drops level 2 back to 1, and F8 sets 1 after saving.
    ''' </summary>
    Dim ebene As Integer = 1

    Dim nicht_da_pr As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""      'löschen projekt
    Dim nichts_machen As Boolean = False


    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0                                         'Lohnart ADNR
    Dim uk_tl As String = ""
    Dim uk_ma As String = ""
    Dim uk_ge As String = ""
    Dim uk_lo As String = ""
    ''' <summary>
    ''' Start at 100; tsm_NORM_Click resets both to 0 before placing the window.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim rsplitter As Integer = 0

    Dim loanz_zh As Integer = 25

    Dim NummerAlt As String = ""
    Dim LLDRUCK As New DataSet
    ''' <summary>
    ''' Reset to False whenever F7 closes the output panel.
    ''' </summary>
    Dim LLDesignerAufrufen As Boolean = False

    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow

    Dim DruckVorlage As String = ""
    Dim daDRUCK As New Odbc.OdbcDataAdapter
    Dim dtDRUCK As New DataTable
    Dim DruckenAktiv As Boolean = False
    Dim AnzahlHinweise As Integer = 0

    Dim lka_tl As String = ""
    Dim lka_ma As String = ""
    Dim lka_ge As String = ""
    Dim lka_lo As String = ""
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' L_SETZE_VG runs first, then both ODBC connections are closed before the final Close.
    ''' </summary>
    Private Sub L_ENDE()
        L_SETZE_VG()
        Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Close()
    End Sub

    Private Sub KASLO024_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Puts the cursor in the number field once the form is first visible, so typing goes
        ' straight there.
        H_NUMMER.Focus()

    End Sub


    Private Sub KASLO024_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    ''' <summary>
    ''' Starts the program through the shell's path lookup; the toolbar buttons use BAR_Subs
    ''' routines instead.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' The search field has priority: if SUEIN holds text or is shown, F7 only clears and hides
        ' it and does nothing else.
        If SUEIN.Value <> "" Or SUEIN.Visible Then
            SUEIN.Value = ""
            SUEIN.Visible = False
            H_NUMMER.Focus()
        Else
            ' The button briefly shows F7Farbe for 200 ms and then changes to F7_FARBE_H, as
            ' visible feedback for the key press.
            F7.BackColor = BAR_Global.F7Farbe
            Refresh()
            Threading.Thread.Sleep(200)
            F7.BackColor = BAR_Global.F7_FARBE_H
            Refresh()
            If PANEL_VOR.Visible Then
                Dim farbeAlt As Color = B_AB.BackColor
                B_AB.BackColor = Color.LightPink
                Refresh()
                Threading.Thread.Sleep(200)
                B_AB.BackColor = farbeAlt
                Refresh()
                ' Undocking lets the width change. The panel then shrinks in 20-pixel steps. From
                ' a width of 1000 the steps pass 700, hiding the LB/DD_DRU controls, and 300,
                ' hiding the LO/DD_DV/B_OK controls. From 1015 the steps go 715 then 695, so the
                ' 700–710 band is skipped. The 300–320 band is 21 pixels wide and is always hit.
                PANEL_VOR.Dock = DockStyle.None
                Try
                    Dim breite As Integer = PANEL_VOR.Width
                    For w As Integer = breite To 0 Step -20
                        If w >= 700 And w <= 710 Then
                            LB_VON.Visible = False
                            LB_BIS.Visible = False
                            DD_DRU.Visible = False
                        End If
                        If w >= 300 And w <= 320 Then
                            LO_VON.Visible = False
                            LO_BIS.Visible = False
                            DD_DV.Visible = False
                            B_OK.Visible = False
                        End If
                        PANEL_VOR.Width = w
                        Refresh()
                    Next
                Catch ex As Exception
                End Try
                ' The hidden controls are made visible again and the keys are re-enabled, so the
                ' panel is complete the next time it opens.
                PANEL_VOR.Visible = False
                LB_VON.Visible = True
                LB_BIS.Visible = True
                DD_DRU.Visible = True
                LO_VON.Visible = True
                LO_BIS.Visible = True
                DD_DV.Visible = True
                B_OK.Visible = True
                F7.Text = "F7: Ende"
                F1.Enabled = True
                F2.Enabled = True
                F5.Enabled = True
                F6.Enabled = True
                F7.Enabled = True
                F8.Enabled = True
                F11.Enabled = True
                F12.Enabled = True
                LLDesignerAufrufen = False
                H_NUMMER.Focus()
            ElseIf ebene = 2 Then
                ebene = 1
                L_SCHALTEN()
                L_ANZ()
                BAR_Global.DollarStatus = 0
                H_NUMMER.Focus()
            Else
                Close()
            End If
        End If
    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = BAR_Global.F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        ' While the output panel is open, F8 produces the output and then reuses F7's handler to
        ' close the panel. If SUEIN is visible at that point, F7 only clears the search field
        ' instead.
        If PANEL_VOR.Visible Then
            F8.BackColor = BAR_Global.F8_FARBE_H
            Refresh()
            L_AUSGABE()
            F7.PerformClick()
            H_NUMMER.Focus()
        Else
            ' Otherwise F8 saves the record and forces level 1.
            L_SPEICHERN()
            ebene = 1
            L_SCHALTEN()
            F8.BackColor = BAR_Global.F8_FARBE_H
            Refresh()
            H_NUMMER.Focus()
        End If
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        BAR_Subs.RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        BAR_Subs.EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub

    Private Sub tsb_LOESCHEN_Click(sender As Object, e As EventArgs) Handles tsb_LOESCHEN.Click
        ' Deleting goes through F12, so the toolbar and the key take the same path.
        F12.PerformClick()
    End Sub

    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim quickForm As New QUICKY
        quickForm.QUICKY_NAM = Name
        quickForm.QUICKY_BEZ = "024" & vbCrLf & "L o h n"
        quickForm.ShowInTaskbar = False
        Try
            ' The form stays disabled while the modal QUICKY dialog is open. Finally re-enables it
            ' even when the dialog fails and Catch exits early.
            Enabled = False
            quickForm.AutoScroll = True
            quickForm.ShowInTaskbar = False
            quickForm.ShowDialog()
            quickForm.Dispose()
        Catch ex As Exception
            Dim fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try
        ' If QUICKY set a follow-up program, the form tries to leave through F7. That closes it
        ' only when no search field, panel or level 2 is active.
        If BAR_Global.FolgeProgramm <> "" Then
            F7.PerformClick()
        End If
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' Ignored during start-up. Afterwards it places the window at 0,0 with a size of 1000×500
        ' and a splitter distance of 300.
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Width = 1000
        Height = 500
        SPLITTER_VER.SplitterDistance = 300
        WindowState = FormWindowState.Normal
        SetDesktopBounds(X_POS, Y_POS, Width, Height)
        L_SETZE_VG()
    End Sub

    Private Sub KASLO024_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim posX As Integer = Location.X
        Dim posY As Integer = Location.Y
        ' Shows the window position in the status bar on every move.
        iBS_SetStatusText("X=" & CStr(posX) & " Y=" & CStr(posY))
        Refresh()
    End Sub

    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        ' The mode is read from the button caption, so the two caption strings must match exactly.
        If F2.Text = "F2: Struktur Ein" Then
            F2.Text = "F2: Struktur Aus"
            L_LO_TREE()
        Else
            F2.Text = "F2: Struktur Ein"
            L_HOLE_LO()
        End If
    End Sub

    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        ' When there is no active row, the first read of ActiveRow throws. The Catch block then
        ' checks for Nothing and does nothing. If L_ANZ itself throws, the Catch block runs it
        ' once more with the current row.
        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
        Try
            H_NUMMER.Value = GL.GLModule.iBSStr(LOANZ.ActiveRow.Cells("LNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            If LOANZ.ActiveRow IsNot Nothing Then
                H_NUMMER.Value = GL.GLModule.iBSStr(LOANZ.ActiveRow.Cells("LNR").Value).Trim
                L_ANZ()
            End If
        End Try
    End Sub

    Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click
        ' Same pattern as F5, moving to the next row instead.
        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
        Try
            H_NUMMER.Value = GL.GLModule.iBSStr(LOANZ.ActiveRow.Cells("LNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            If LOANZ.ActiveRow IsNot Nothing Then
                H_NUMMER.Value = GL.GLModule.iBSStr(LOANZ.ActiveRow.Cells("LNR").Value).Trim
                L_ANZ()
            End If
        End Try
    End Sub

    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        L_LOESCHEN()
    End Sub

    ''' <summary>
    ''' tsm_08 to tsm_12 form a one-of-five group. An item that reads unchecked here is only
    ''' checked, with no reload. A checked item unchecks the other four and reloads through
    ''' L_HOLE_LO. Both paths reopen the Optionen and Grad menus, so the user stays in the menu.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If Not tsm_08.Checked Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_LO()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same group logic as tsm_08, for item 09.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If Not tsm_09.Checked Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_LO()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same group logic, for item 10.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If Not tsm_10.Checked Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_LO()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same group logic, for item 11.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If Not tsm_11.Checked Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_HOLE_LO()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same group logic, for item 12.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If Not tsm_12.Checked Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_LO()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        ' The export caption is refreshed when the menu is entered; with neither format checked,
        ' the previous caption stays.
        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item both run L_EXCEL.
    ''' </summary>
    Private Sub tsb_380_Click(sender As Object, e As EventArgs) Handles tsb_380.Click
        L_EXCEL()
    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        L_EXCEL()
    End Sub
End Class
