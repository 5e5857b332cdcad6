' Handles the toolbar and menu actions of the KABEN220 form, plus the entry fields for a position
' number's levels. A position search opens either as a modal dialog or as a reusable owned window,
' depending on a menu check state. Four handlers let the user pick foreground and background
' colours for the TL and EK displays through the shared L_FARBE routine, and one handler restores
' the default colours. The level fields H_ST5 down to H_POS act as a chain. Entering a field
' clears every lower field, arrow and Enter keys move between the fields, and leaving a field
' left-pads its value with zeros to the configured width.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Windows.Forms
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports VS.UTIL
Imports [iS] = CYLARIA.ENTW.BL.iBSString.clsiBSString
Imports System.Globalization
Imports iTI = CYLARIA.ENTW.iBS.clsiBSTextInfo
Imports sys = System
Imports ras = System.Collections.Specialized
Imports idb = CYLARIA.ENTW.iBS.clsiBSDB
Imports BL = CYLARIA.ENTW.BL
Imports CYLARIA.ENTW.BL
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports KND.KAS104
Imports KND.KAS113
Imports GL


Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Hauptmenue / Toolbar"

#Region "Positionssuche"
  Private Sub tsbSuchen_Click(sender As Object, e As System.EventArgs) Handles tsbSuchen.Click
    L_POSUCH()
  End Sub

  Private Sub tsm_POSUCH_Click(sender As Object, e As System.EventArgs) Handles tsm_POSUCH.Click
    L_POSUCH()
  End Sub
  ''' <summary>
  ''' Opens the position search, handing it dtKABPOA and the sort value from P_SORT through the
  ''' shared POSUCH_Sort. The dialog created here is only used in modal mode. In owned-window mode
  ''' it is disposed straight away and the long-lived X_POSUCH is used instead.
  ''' </summary>
  Private Sub L_POSUCH()
    Dim CurrenCultureInfo As CultureInfo = CultureInfo.CurrentCulture
      Dim TextInfo As TextInfo = CultureInfo.CurrentCulture.TextInfo
      Dim POSUCH As New BAR.POSUCH()
      POSUCH.dtKABPOA = dtKABPOA
      POSUCH.ShowInTaskbar = False
      POSUCH_Sort = P_SORT
      Try
        ' Drops the stored window reference when its Owner converts to an empty string, or when
        ' reading it throws, for example because X_POSUCH is Nothing. The next branch then creates
        ' a fresh window.
        If iBSStr(X_POSUCH.Owner).Trim = Nothing Then
          X_POSUCH = Nothing
        End If
      Catch ex As System.Exception
        X_POSUCH = Nothing
      End Try
      ' With the menu item checked, the search runs as a non-modal owned window, so at most one
      ' instance stays attached to this form.
      If tsm_POSUCH_PA.Checked Then
        POSUCH.Dispose()
        If X_POSUCH Is Nothing Then
          X_POSUCH = New BAR.POSUCH()
          AddOwnedForm(X_POSUCH)
          X_POSUCH.ShowInTaskbar = False
        Else
          ' A search window already exists, so it is only restored from minimized and left as it
          ' is. This early exit skips the reset of POSUCH_Sort below.
          X_POSUCH.WindowState = FormWindowState.Normal
          Exit Sub
        End If
        Try
          X_POSUCH.Show()
          X_POSUCH.Activate()
        Catch ex As System.Exception
          Dim ST As New System.Diagnostics.StackTrace()
          Dim Fehler As New Fehlermeldung(ST, CType(ex, System.Exception), False, "")
          Exit Sub
        Finally
        End Try
        ' The sort value is cleared only after the window has been shown plus a 200 ms pause. The
        ' new window therefore has the value available while it opens.
        Threading.Thread.Sleep(200)
        POSUCH_Sort = ""
      Else
        Try
          ' Disabling the form during ShowDialog blocks input to it. The Finally block re-enables
          ' it and disposes the dialog, even when showing the dialog fails.
          Me.Enabled = False
          POSUCH.ShowDialog()
        Catch ex As System.Exception
          Dim ST As New System.Diagnostics.StackTrace()
          Dim Fehler As New Fehlermeldung(ST, CType(ex, System.Exception), False, "")
          Exit Sub
        Finally
          POSUCH.Dispose()
          Me.Enabled = True
        End Try

        ' POSUCH_OZ is the result left by the search dialog. When it holds nothing, the grid stays
        ' as it was.
        If POSUCH_OZ = Nothing Then
       Else
          OZAktuell = POSUCH_OZ
          Dim _UGRow As Infragistics.Win.UltraWinGrid.UltraGridRow
          ' Walks the OZANZ rows until L_HOLE_OZ reports a match for the new OZAktuell and stops
          ' at the first hit. L_ANZ_OZ then refreshes the display whether or not a row matched.
          For Each _UGRow In Me.OZANZ.Rows
            If L_HOLE_OZ(_UGRow) Then
              Exit For
            End If
          Next
          L_ANZ_OZ()
        End If
        POSUCH_Sort = ""
      End If
    End Sub

#End Region

#Region "Texteingabe Positions-/ Titetextfarben"
    Private Sub tsm_EXPAND_TL_Click(sender As Object, e As EventArgs) Handles tsm_EXPAND_TL.Click
        tsb_EXPAND_TL.PerformClick()
    End Sub
    ''' <summary>
    ''' Toggles between fully expanded and fully collapsed TLEKT rows, with EKTAnzeige holding the
    ''' current state. The menu item calls PerformClick on this button, so the button check state
    ''' and the menu check state always change together.
    ''' </summary>
    Private Sub tsb_EXPAND_TL_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND_TL.Click
        If Not EKTAnzeige Then
            TLEKT.Rows.ExpandAll(True)
            EKTAnzeige = True
            tsb_EXPAND_TL.CheckState = CheckState.Checked
            tsm_EXPAND_TL.Checked = True

            ' Shows back_16 for 100 ms, with a forced repaint, before the final arrow image. up_16
            ' marks the expanded state and down_16 marks the collapsed state.
            tsb_EXPAND_TL.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND_TL.Image = My.Resources.up_16
            Me.Refresh()
        Else
            TLEKT.Rows.CollapseAll(True)
            EKTAnzeige = False
            tsb_EXPAND_TL.CheckState = CheckState.Unchecked
            tsm_EXPAND_TL.Checked = False

            tsb_EXPAND_TL.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND_TL.Image = My.Resources.down_16
            Me.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' The same pattern is used for TL foreground (V), TL background (H), EK foreground and EK
    ''' background. L_FARBE fills r, g and b, and a negative DollarStatus means the dialog was
    ''' cancelled. Otherwise the components and an opaque Color are stored, STA_FAR is set to False,
    ''' and L_SETZE_VF and L_ANZ_TL apply the new colours.
    ''' </summary>
    Private Sub tsm_TLV_Click(sender As Object, e As System.EventArgs) Handles tsm_TLV.Click
        Dim r As Integer = 0
        Dim g As Integer = 0
        Dim b As Integer = 0
        L_FARBE(r, g, b)
        If DollarStatus < 0 Then
            Exit Sub
        Else
            STA_FAR = False
            TLANZ_VR = r
            TLANZ_VG = g
            TLANZ_VB = b
            TLANZ_V = Color.FromArgb(255, r, g, b)
            L_SETZE_VF()
            L_ANZ_TL()
        End If

    End Sub
    Private Sub tsm_TLH_Click(sender As Object, e As System.EventArgs) Handles tsm_TLH.Click
        Dim r As Integer = 0
        Dim g As Integer = 0
        Dim b As Integer = 0
        L_FARBE(r, g, b)
        If DollarStatus < 0 Then
            Exit Sub
        Else
            STA_FAR = False
            TLANZ_HR = r
            TLANZ_HG = g
            TLANZ_HB = b
            TLANZ_H = Color.FromArgb(255, r, g, b)
            L_SETZE_VF()
            L_ANZ_TL()
        End If

    End Sub
    Private Sub tsm_EKV_Click(sender As Object, e As System.EventArgs) Handles tsm_EKV.Click
        Dim r As Integer = 0
        Dim g As Integer = 0
        Dim b As Integer = 0
        L_FARBE(r, g, b)
        If DollarStatus < 0 Then
            Exit Sub
        Else
            STA_FAR = False
            EKANZ_VR = r
            EKANZ_VG = g
            EKANZ_VB = b
            EKANZ_V = Color.FromArgb(255, r, g, b)
            L_SETZE_VF()
            L_ANZ_TL()
        End If

    End Sub
    Private Sub tsm_EKH_Click(sender As Object, e As System.EventArgs) Handles tsm_EKH.Click
        Dim r As Integer = 0
        Dim g As Integer = 0
        Dim b As Integer = 0
        L_FARBE(r, g, b)
        If DollarStatus < 0 Then
            Exit Sub
        Else
            STA_FAR = False
            EKANZ_HR = r
            EKANZ_HG = g
            EKANZ_hB = b
            EKANZ_H = Color.FromArgb(255, r, g, b)
            L_SETZE_VF()
            L_ANZ_TL()
        End If

    End Sub
    ''' <summary>
    ''' Restores the four display colours from their default fields and sets STA_FAR to True. The
    ''' separate R/G/B component fields are not reset here.
    ''' </summary>
    Private Sub tsm_STA_Click(sender As Object, e As System.EventArgs) Handles tsm_STA.Click
        STA_FAR = True
        TLANZ_V = TLANZ_FARBE_V
        TLANZ_H = TLANZ_FARBE_H
        EKANZ_V = EKANZ_FARBE_V1
        EKANZ_H = EKANZ_FARBE_H1
        L_SETZE_VF()
        L_ANZ_TL()
    End Sub
    ''' <summary>
    ''' Reads the colour chosen in ColorDialog into the ByRef components. It sets DollarStatus to 0
    ''' on success and to -1 on Cancel, which the callers test before using the values.
    ''' </summary>
    Public Sub L_FARBE(ByRef _r As Integer, _
                       ByRef _g As Integer, _
                       ByRef _b As Integer)
        DollarStatus = 0
        Dim teilS As String = ""
        Dim CutS As Integer = 255
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            DollarStatus = -1
            Exit Sub
        End If
        ' Color.ToString returns either a known-colour form such as "Color [Red]" or an ARGB form
        ' such as "Color [A=255, R=200, G=150, B=100]". The position of "A=" tells the two forms
        ' apart.
        Dim cCm As String = ColorDialog.Color.ToString
        CutS = cCm.IndexOf("A=")

        ' For a known colour, the components come from this fixed table. Any other named colour
        ' falls through to the Exit Sub below with the components unchanged, so the callers'
        ' initial 0,0,0 (black) is kept.
        If CutS = -1 Then
            CutS = 255
            If cCm = "Color [Red]" Then
                _r = 255
                _g = 0
                _b = 0
                Exit Sub
            ElseIf cCm = "Color [Yellow]" Then
                _r = 255
                _g = 255
                _b = 0
                Exit Sub
            ElseIf cCm = "Color [Aqua]" Then
                _r = 0
                _g = 255
                _b = 255
                Exit Sub
            ElseIf cCm = "Color [Fuchsia]" Then
                _r = 255
                _g = 0
                _b = 255
                Exit Sub
            ElseIf cCm = "Color [Lime]" Then
                _r = 0
                _g = 255
                _b = 0
                Exit Sub
            ElseIf cCm = "Color [Green]" Then
                _r = 0
                _g = 128
                _b = 0
                Exit Sub
            ElseIf cCm = "Color [Teal]" Then
                _r = 0
                _g = 128
                _b = 128
                Exit Sub
            ElseIf cCm = "Color [Maroon]" Then
                _r = 128
                _g = 0
                _b = 0
                Exit Sub
            ElseIf cCm = "Color [Blue]" Then
                _r = 0
                _g = 0
                _b = 255
                Exit Sub
            ElseIf cCm = "Color [Purple]" Then
                _r = 128
                _g = 0
                _b = 128
                Exit Sub
            ElseIf cCm = "Color [Navy]" Then
                _r = 0
                _g = 0
                _b = 128
                Exit Sub
            ElseIf cCm = "Color [Black]" Then
                _r = 0
                _g = 0
                _b = 0
                Exit Sub
            ElseIf cCm = "Color [Olive]" Then
                _r = 128
                _g = 128
                _b = 0
                Exit Sub
            ElseIf cCm = "Color [Gray]" Then
                _r = 128
                _g = 128
                _b = 128
                Exit Sub
            ElseIf cCm = "Color [Silver]" Then
                _r = 192
                _g = 192
                _b = 192
                Exit Sub
            ElseIf cCm = "Color [White]" Then
                _r = 255
                _g = 255
                _b = 255
                Exit Sub
            End If
            Exit Sub
        End If
        ' The alpha value is read into CutS but is not passed back. The callers always build
        ' colours with alpha 255.
        teilS = cCm.Substring(CutS + 2, 3)
        CutS = CInt(teilS)
    
        ' Each component is the three characters after its "X=" marker. For R=200 this yields
        ' "200".
        _r = cCm.IndexOf("R=")
        teilS = cCm.Substring(_r + 2, 3)
        _r = CInt(teilS)

        _g = cCm.IndexOf("G=")
        teilS = cCm.Substring(_g + 2, 3)
        _g = CInt(teilS)

        _b = cCm.IndexOf("B=")
        ' B is the last value, so fewer than three characters can follow it. "B=7]" leaves only
        ' "7]", which makes the 3-character Substring throw, so the catch takes two characters
        ' instead.
        Try
            teilS = cCm.Substring(_b + 2, 3)
        Catch EX As Exception
            teilS = cCm.Substring(_b + 2, 2)
        Finally
        End Try
        ' Trimming "]" handles values shorter than three digits. "12]" becomes "12", "7]" becomes
        ' "7", and "100" is unchanged.
        _b = CInt(teilS.Trim("]"))

    End Sub

#End Region

#Region "Positionshauptdaten"
#Region "Stufe 5 [=Titel?]"
  ''' <summary>
  ''' Entering a level field first turns off the TL and EK input modes and clicks F7 if its caption
  ''' shows the cancel state. It then highlights the field, shows the required digit count from
  ''' G_OZST5 in the status bar, and clears all lower levels along with the position and index
  ''' fields.
  ''' </summary>
  Private Sub H_ST5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST5.Enter
    L_DEAKT_TLEIN()
    L_DEAKT_EKEIN()
    If F7.Text = "F7: Abbruch" Then F7.PerformClick()
    H_ST5.Appearance.ForeColor = FARBE_AKT_V
    H_ST5.Appearance.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Stufe 5: Stellenanzahl=" & G_OZST5 & " Stelle(n)")
    Me.refresh()
    ' The lower fields are cleared so they are re-entered under the newly edited higher level.
    H_ST4.Value = ""
    H_ST3.Value = ""
    H_ST2.Value = ""
    H_ST1.Value = ""
    H_POS.Value = ""
    H_IND.Value = ""
  End Sub
  ''' <summary>
  ''' Down and Enter move to the next lower field. Up stays on H_ST5 because it is the top level,
  ''' and Enter also keeps the focus here. The other listed keys are caught but do nothing.
  ''' </summary>
  Private Sub H_ST5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ST5.KeyDown

    Select Case e.KeyValue
      Case Keys.Up
        H_ST5.Focus()
      Case Keys.Down
        H_ST4.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.Enter
        H_ST5.Focus()
      Case Keys.End
    End Select
  End Sub
  ''' <summary>
  ''' Restores the display colours and clears the status text. An empty value is left empty rather
  ''' than padded.
  ''' </summary>
  Private Sub H_ST5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST5.Leave
    H_ST5.Appearance.ForeColor = FARBE_ANZ_V
    H_ST5.Appearance.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
    Me.refresh()
    If H_ST5.Value = "" Then Exit Sub
    ' Left-pads with zeros up to the configured width. With G_OZST5 = 3, "7" becomes "007". Values
    ' already at or above the width are left unchanged.
    Dim LEN As Integer = H_ST5.Text.Length
    If LEN < G_OZST5 Then
      Do Until LEN >= G_OZST5
        H_ST5.Text = "0" & H_ST5.Text
        LEN = LEN + 1
      Loop
    End If

  End Sub
#End Region
#Region "Stufe 4 [=Titel?]"
  ''' <summary>
  ''' Same as for level 5, but clears only levels 3 to 1, the position and the index, and shows
  ''' G_OZST4 in the status bar.
  ''' </summary>
  Private Sub H_ST4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST4.Enter
    L_DEAKT_TLEIN()
    L_DEAKT_EKEIN()
    If F7.Text = "F7: Abbruch" Then F7.PerformClick()
    H_ST4.Appearance.ForeColor = FARBE_AKT_V
    H_ST4.Appearance.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Stufe 4: Stellenanzahl=" & G_OZST4 & " Stelle(n)")
    Me.refresh()
    H_ST3.Value = ""
    H_ST2.Value = ""
    H_ST1.Value = ""
    H_POS.Value = ""
    H_IND.Value = ""
  End Sub
  ''' <summary>
  ''' Up clears this field and moves to level 5. Down and Enter move to level 3.
  ''' </summary>
  Private Sub H_ST4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ST4.KeyDown

    Select Case e.KeyValue
      Case Keys.Up
        H_ST4.Value = ""
        H_ST5.Focus()
      Case Keys.Down
        H_ST3.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.Enter
        H_ST3.Focus()
      Case Keys.End
    End Select
  End Sub
  ''' <summary>
  ''' Pads to G_OZST4 digits, as level 5 does.
  ''' </summary>
  Private Sub H_ST4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST4.Leave
    H_ST4.Appearance.ForeColor = FARBE_ANZ_V
    H_ST4.Appearance.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
    Me.Refresh()
    If H_ST4.Value = "" Then Exit Sub
    Dim LEN As Integer = H_ST4.Text.Length
    If LEN < G_OZST4 Then
      Do Until LEN >= G_OZST4
        H_ST4.Text = "0" & H_ST4.Text
        LEN = LEN + 1
      Loop
    End If

  End Sub
#End Region
#Region "Stufe 3 [=Titel?]"
  Private Sub H_ST3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST3.Enter
    L_DEAKT_TLEIN()
    L_DEAKT_EKEIN()
    If F7.Text = "F7: Abbruch" Then F7.PerformClick()
    H_ST3.Appearance.ForeColor = FARBE_AKT_V
    H_ST3.Appearance.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Stufe 3: Stellenanzahl=" & G_OZST3 & " Stelle(n)")
    Me.refresh()
    H_ST2.Value = ""
    H_ST1.Value = ""
    H_POS.Value = ""
    H_IND.Value = ""
  End Sub
  ''' <summary>
  ''' Down and Enter move to level 2.
  ''' </summary>
  Private Sub H_ST3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ST3.KeyDown

    Select Case e.KeyValue
      Case Keys.Up
        ' Up clears H_ST2, the field below, rather than H_ST3, then moves to level 4.
        H_ST2.Value = ""
        H_ST4.Focus()
      Case Keys.Down
        H_ST2.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.Enter
        H_ST2.Focus()
      Case Keys.End
    End Select
  End Sub
  Private Sub H_ST3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST3.Leave
    H_ST3.Appearance.ForeColor = FARBE_ANZ_V
    H_ST3.Appearance.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
    Me.refresh()
    If H_ST3.Value = "" Then Exit Sub
    Dim LEN As Integer = H_ST3.Text.Length
    If LEN < G_OZST3 Then
      Do Until LEN >= G_OZST3
        H_ST3.Text = "0" & H_ST3.Text
        LEN = LEN + 1
      Loop
    End If

  End Sub
#End Region
#Region "Stufe 2 [=Titel?]"
  ''' <summary>
  ''' Clears level 1, the position and the index, and shows the G_OZST2 width in the status text.
  ''' </summary>
  Private Sub H_ST2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST2.Enter
    L_DEAKT_TLEIN()
    L_DEAKT_EKEIN()
    If F7.Text = "F7: Abbruch" Then F7.PerformClick()
    H_ST2.Appearance.ForeColor = FARBE_AKT_V
    H_ST2.Appearance.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Stufe 2 [z.B. Los]: Stellenanzahl=" & G_OZST2 & " Stelle(n)")
    Me.refresh()
    H_ST1.Value = ""
    H_POS.Value = ""
    H_IND.Value = ""
  End Sub
  Private Sub H_ST2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ST2.KeyDown

    Select Case e.KeyValue
      Case Keys.Up
        H_ST2.Value = ""
        H_ST3.Focus()
      Case Keys.Down
        H_ST1.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.Enter
        H_ST1.Focus()
      Case Keys.End
    End Select
  End Sub
  Private Sub H_ST2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST2.Leave
    H_ST2.Appearance.ForeColor = FARBE_ANZ_V
    H_ST2.Appearance.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
    Me.refresh()
    If H_ST2.Value = "" Then Exit Sub
    Dim LEN As Integer = H_ST2.Text.Length
    If LEN < G_OZST2 Then
      Do Until LEN >= G_OZST2
        H_ST2.Text = "0" & H_ST2.Text
        LEN = LEN + 1
      Loop
    End If

  End Sub
#End Region
#Region "Stufe 1 [=Titel?]"
  ''' <summary>
  ''' Clears only the position and index fields, and shows the G_OZST1 width in the status text.
  ''' </summary>
  Private Sub H_ST1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST1.Enter
    L_DEAKT_TLEIN()
    L_DEAKT_EKEIN()
    If F7.Text = "F7: Abbruch" Then F7.PerformClick()
    H_ST1.Appearance.ForeColor = FARBE_AKT_V
    H_ST1.Appearance.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Stufe 1 [z.B. Titel]: Stellenanzahl=" & G_OZST1 & " Stelle(n)")
    Me.refresh()
    H_POS.Value = ""
    H_IND.Value = ""
  End Sub
  ''' <summary>
  ''' Up clears this field and returns to level 2. Down and Enter continue to the position field.
  ''' </summary>
  Private Sub H_ST1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_ST1.KeyDown

    Select Case e.KeyValue
      Case Keys.Up
        H_ST1.Value = ""
        H_ST2.Focus()
      Case Keys.Down
        H_POS.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.Enter
        H_POS.Focus()
      Case Keys.End
    End Select
  End Sub
  Private Sub H_ST1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_ST1.Leave
    H_ST1.Appearance.ForeColor = FARBE_ANZ_V
    H_ST1.Appearance.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
    Me.refresh()
    If H_ST1.Value = "" Then Exit Sub
    Dim LEN As Integer = H_ST1.Text.Length
    If LEN < G_OZST1 Then
      Do Until LEN >= G_OZST1
        H_ST1.Text = "0" & H_ST1.Text
        LEN = LEN + 1
      Loop
    End If

  End Sub
#End Region
#Region "Positionsnummer"
  ''' <summary>
  ''' Unlike the level fields, this records H_POS in AKT_FELD and highlights the field before
  ''' turning off the TL and EK input. It does not clear the index field.
  ''' </summary>
  Private Sub H_POS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_POS.Enter
    AKT_FELD = "H_POS"
    H_POS.Appearance.ForeColor = FARBE_AKT_V
    H_POS.Appearance.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Positionsnummer: Stellenanzahl=" & G_OZPOS & " Stelle(n)")
    Me.refresh()
    L_DEAKT_TLEIN()
    L_DEAKT_EKEIN()
    If F7.Text = "F7: Abbruch" Then F7.PerformClick()
    ' Passes OZAlt and the current values of every level, the position and the index to
    ' KAS113_RSHIFT, each field value passed as its own argument.
    KAS113.KAS113_RSHIFT(OZAlt, "", H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)
  End Sub
  ''' <summary>
  ''' Up clears the position and returns to level 1. Down and Enter move to the index field H_IND.
  ''' </summary>
  Private Sub H_POS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_POS.KeyDown

    Select Case e.KeyValue
      Case Keys.Up
        H_POS.Value = ""
        H_ST1.Focus()
        Exit Sub
      Case Keys.Down
        H_IND.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.Enter
        H_IND.Focus()
      Case Keys.End
    End Select
  End Sub
 #End Region
#End Region

#End Region

End Class
