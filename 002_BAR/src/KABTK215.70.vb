' Event handlers for one form: four check boxes pick which master-data grid is shown, a button
' switches the shown grid between grouped tree and flat layout, and menu items open modal dialogs
' for cost entry, project search and quick navigation. Dialogs pass results back through shared
' fields: PROZUF_NR, read after PRSUCH closes, and FolgeProgramm, read after QUICKY closes.
' stamm_anz records the active view, and StartMerker marks a project reload in progress. The
' search box triggers B_SUCH while typing, but only when SUEIN_AKTIV is set.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid

Imports System.Data.Odbc

Imports GL

Partial Public Class KABTK215
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "TL PROJEKT - Eingabegrid"

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub tsm_TLEIN_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    ' The grid takes focus first, so the row and cell activated below and the edit mode entered
    ' act on the focused grid.
    TLEIN.Focus()

    Try
      '.... Zeile suchen wo EP noch nicht vorhanden ist
      For Each CZeile As UltraGridRow In TLEIN.Rows
        ' A row whose cells throw is skipped by this inner Try, and the loop goes on; the outer
        ' Try swallows errors from enumerating the rows.
        Try
          ' The first row whose trimmed EP_ value is empty gets its ART cell activated for
          ' editing, and the method ends there. Rows passed on the way are deselected. If every
          ' row has a value, nothing is activated.
          If iBSStr(CZeile.Cells("EP_").Value).Trim = "" Then
            CZeile.Activated = True
            CZeile.Selected = True
            CZeile.Cells("ART").Activated = True
            CZeile.Cells("ART").Selected = True
            TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Exit Sub
          Else
            CZeile.Activated = False
            CZeile.Selected = False
          End If
        Catch ex As Exception
        End Try
      Next
    Catch ex As Exception
    End Try

  End Sub

#End Region

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub tsm_REF_Click(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub CB_MA_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_MA.MouseClick
    ' If the click left this box unchecked, it is checked again, so clicking the selected box
    ' never leaves the four boxes all cleared. Otherwise this box becomes the only checked one.
    If CB_MA.Checked = False Then
      CB_MA.Checked = True
    Else
      ' stamm_anz holds the active view letter: M, L, G and T from the four boxes, and R from
      ' project search.
      stamm_anz = "M"
      CB_LO.Checked = False
      CB_GE.Checked = False
      CB_TL.Checked = False
      TLANZ.Hide()
      GEANZ.Hide()
      LOANZ.Hide()
      RLANZ.Hide()
      POANZ.Hide()
      REANZ.Hide()
      ' MAANZ is shown only when mazae is above zero; with zero, every grid stays hidden.
      If mazae > 0 Then MAANZ.Show()
    End If
  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub CB_LO_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_LO.MouseClick
    ' Same pattern as CB_MA with view letter L; LOANZ is shown only when lozae is positive.
    If CB_LO.Checked = False Then
      CB_LO.Checked = True
    Else
      stamm_anz = "L"
      CB_MA.Checked = False
      CB_GE.Checked = False
      CB_TL.Checked = False
      TLANZ.Hide()
      GEANZ.Hide()
      MAANZ.Hide()
      RLANZ.Hide()
      POANZ.Hide()
      REANZ.Hide()
      If lozae > 0 Then LOANZ.Show()
    End If
  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub CB_GE_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_GE.MouseClick
    ' Same pattern with view letter G; GEANZ is shown only when gezae is positive.
    If CB_GE.Checked = False Then
      CB_GE.Checked = True
    Else
      stamm_anz = "G"
      CB_MA.Checked = False
      CB_LO.Checked = False
      CB_TL.Checked = False
      TLANZ.Hide()
      LOANZ.Hide()
      MAANZ.Hide()
      RLANZ.Hide()
      POANZ.Hide()
      REANZ.Hide()

      If gezae > 0 Then GEANZ.Show()
    End If
  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub CB_TL_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_TL.MouseClick
    ' Same pattern with view letter T; TLANZ is shown only when tlzae is positive.
    If CB_TL.Checked = False Then
      CB_TL.Checked = True
    Else
      stamm_anz = "T"
      CB_MA.Checked = False
      CB_LO.Checked = False
      CB_GE.Checked = False
      GEANZ.Hide()
      LOANZ.Hide()
      MAANZ.Hide()
      RLANZ.Hide()
      POANZ.Hide()
      REANZ.Hide()
      If tlzae > 0 Then TLANZ.Show()
    End If
  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub B_UM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_UM.Click

    ' Auswahl     = Methode umstellen
    ' Buchungssätze und zugesendete Laufzettel = FIFO-Methode umstellen

    If CB_MA.Checked = True Then
      ' If either the grouped flag or the tree flag is set, both are cleared and the tree is
      ' rebuilt flat. Otherwise L_HOLE_SM runs first, then the tree is rebuilt. The grid is
      ' unbound before each rebuild.
      If magru = True Or matre = True Then
        ' Baum runterfahren
        magru = False
        matre = False
        MAANZ.DataSource = Nothing
        L_MA_TREE()
      Else
        ' Baum aufmachen gruppiert = vorher Buchungen holen
        L_HOLE_SM()
        MAANZ.DataSource = Nothing
        L_MA_TREE()
      End If
    End If

    ' The four blocks use the same toggle for each grid. After project search has cleared all four
    ' boxes, none of them runs.
    If CB_GE.Checked = True Then
      If gegru = True Or getre = True Then
        ' Baum runterfahren
        gegru = False
        getre = False
        GEANZ.DataSource = Nothing
        L_GE_TREE()
      Else
        ' Baum aufmachen gruppiert vorher Buchungen holen = FIFO umstellen
        L_HOLE_SM()
        GEANZ.DataSource = Nothing
        L_GE_TREE()
      End If
    End If

    If CB_LO.Checked = True Then
      If logru = True Or lotre = True Then
        ' Baum runterfahren
        logru = False
        lotre = False
        LOANZ.DataSource = Nothing
        L_LO_TREE()
      Else
        ' Baum aufmachen gruppiert
        ' Buchungssätze und zugesendete Laufzettel = FIFO-Methode umstellen
        L_HOLE_SM()
        LOANZ.DataSource = Nothing
        L_LO_TREE()
      End If
    End If

    If CB_TL.Checked = True Then
      If tlgru = True Or tltre = True Then
        ' Baum runterfahren
        tlgru = False
        tltre = False
        TLANZ.DataSource = Nothing
        L_TL_TREE()
      Else
        ' Baum aufmachen gruppiert
        ' Buchungssätze und zugesendete Laufzettel = FIFO-Methode umstellen
        L_HOLE_SM()
        TLANZ.DataSource = Nothing
        L_TL_TREE()
      End If
    End If

    ' Runs after every click, even when no box is checked.
    L_AUF_MIT()

  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub tsm_KASSM025_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASSM025.Click

    Dim fo As New KASSM025
    Try
      ' The form stays disabled while the dialog is modal; Finally re-enables it even when an
      ' exception is reported.
      Me.Enabled = False
      fo.ShowDialog()
      fo.Dispose()
    Catch ex As Exception
      Dim FF = New Fehlermeldung(New StackTrace(), ex, False)
    Finally
      Me.Enabled = True
    End Try

  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub tsm_PRSUCH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PRSUCH.Click

    Dim fo As New PRSUCH

    fo.ShowInTaskbar = False

    ' Sentinel value: if PROZUF_NR is still this value or empty after the dialog, no project was
    ' picked and it is reset to empty.
    PROZUF_NR = "PROZUF_NR"

    Try
      Me.Enabled = False
      fo.ShowDialog()
      fo.Dispose()
    Catch ex As Exception
      Dim FF = New Fehlermeldung(New StackTrace(), ex, False)
      ' Exit Sub inside Catch still runs the Finally block, so the form is re-enabled.
      Exit Sub
    Finally
      Me.Enabled = True
    End Try

    Dim I As Integer
    If PROZUF_NR = "" Or PROZUF_NR = "PROZUF_NR" Then
      PROZUF_NR = ""
      Exit Sub
    End If

    ' The number goes into the first empty slot of PROZUF(0) to PROZUF(100). If all 101 slots are
    ' filled, it is not stored, but the view still switches.
    For I = 0 To 100
      If PROZUF(I) = "" Then
        PROZUF(I) = PROZUF_NR
        Exit For
      End If
    Next I

    ' View R clears all four boxes and hides their grids, then shows RLANZ and REANZ after
    ' L_ZEIGE_RLV has run.
    stamm_anz = "R"

    CB_MA.Checked = False
    CB_LO.Checked = False
    CB_GE.Checked = False
    CB_TL.Checked = False
    GEANZ.Hide()
    LOANZ.Hide()
    MAANZ.Hide()
    TLANZ.Hide()

    L_ZEIGE_RLV()
    RLANZ.Show()
    REANZ.Show()
    POANZ.Hide()

  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub tsm_PRNEU_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PRNEU.Click

    Dim fo As New PRSUCH

    fo.ShowInTaskbar = False

    ' Preset before the dialog; if the dialog returns the project already loaded, or is closed
    ' without a choice, nothing is reloaded.
    PROZUF_NR = "????"

    Try
      Me.Enabled = False
      fo.ShowDialog()
      fo.Dispose()
    Catch ex As Exception
      Dim FF = New Fehlermeldung(New StackTrace(), ex, False)
      Exit Sub
    Finally
      Me.Enabled = True
    End Try

    If PROZUF_NR = PROJEKT_NR Or PROZUF_NR = "????" Then Exit Sub

    ' StartMerker stays True for the whole reload chain; SUEIN_KeyDown ignores keys while it is
    ' set.
    StartMerker = True

    ' PROJEKT_NR takes the new number before the L_HOLE_ loaders run, which then execute in this
    ' fixed order.
    PROJEKT_NR = PROZUF_NR


    L_HOLE_PR()
    L_HOLE_BA()
    L_HOLE_KA()
    L_HOLE_PS()
    L_TLINI()
    L_OZ_TREE()
    L_ANZ_OZ(LEPO)
    StartMerker = False

  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub tsb_QUICKY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
    ' The toolbar button forwards to the menu item, so both use one handler.
    tsm_QUICKY.PerformClick()
  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub tsm_QUICKY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click

    Dim fo As New QUICKY

    ' QUICKY gets this form's name and a two-line caption built with vbCrLf.
    fo.QUICKY_NAM = Me.Name
    fo.QUICKY_BEZ = "215" & vbCrLf & "TL - K a l k u l a t i o n"

    fo.ShowInTaskbar = False

    Try
      Me.Enabled = False
      fo.AutoScroll = True
      fo.ShowInTaskbar = False
      fo.ShowDialog()
      fo.Dispose()
    Catch ex As Exception
      Dim FF = New Fehlermeldung(New StackTrace(), ex, False)
      Exit Sub
    Finally
      Me.Enabled = True
    End Try

    ' A non-empty FolgeProgramm after the dialog closes triggers F7.
    If FolgeProgramm = "" Then
      Exit Sub
    Else
      F7.PerformClick()
    End If

  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub SUEIN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SUEIN.TextChanged
    ' Auto-search runs only when SUEIN_AKTIV is set and the text has at least SUEIN_AB characters.
    ' With SUEIN_AB = 3, typing "ab" does nothing and "abc" runs B_SUCH.
    If SUEIN_AKTIV = False Then Exit Sub
    Dim gr As Integer = SUEIN.TextLength
    'Prüfung, ob Begrenzung oder weniger Zahlen als Begrenzung
    If SUEIN_AB > gr Then Exit Sub
    B_SUCH.PerformClick()                                   ' Suchen
    SUEIN.Focus()                                           ' nochmals aufrufen
    SUEIN.SelectionStart = SUEIN.TextLength                 ' Cursor ans Ende
  End Sub

  '-------------------------------------------------------------------------------------
  Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter     ' to change the color
    ' Both branches set the same fore colour and lowercase input; only the back colour tells
    ' whether auto-search is active: Wheat when active, WhiteSmoke when not.
    If SUEIN_AKTIV = True Then
      SUEIN.Appearance.ForeColor = Color.Green
      SUEIN.Appearance.BackColor = Color.Wheat
      SUEIN.CharacterCasing = CharacterCasing.Lower
    Else
      SUEIN.Appearance.ForeColor = Color.Green
      SUEIN.Appearance.BackColor = Color.WhiteSmoke
      SUEIN.CharacterCasing = CharacterCasing.Lower
    End If
  End Sub

  '---------------------------------------------------------------------------------------------------------------------
  Private Sub SUEIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown

    If StartMerker = True Then Exit Sub

    ' Only Enter acts here; the navigation-key cases are listed but do nothing.
    Select Case e.KeyValue

      Case Is = 38 ' Hoch
      Case Is = 40 ' Runter
      Case Is = 39 ' rechts
      Case Is = 37  ' links
      Case Is = 34 ' Bild runter
      Case Is = 33 ' bild hoch
      Case Is = 36  ' pos 1
      Case Is = 13  ' return = Suchen
        B_SUCH.PerformClick()
      Case Is = 35  ' Ende
    End Select

  End Sub


  '-------------------------------------------------------------------------------------
  Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
    ' Leaving the search box moves focus to the search button.
    B_SUCH.Focus()
  End Sub


End Class
