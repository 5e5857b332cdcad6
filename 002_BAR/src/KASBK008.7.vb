' Holds event handlers for the KASBK008 form: key handling for SUEIN, option-menu items, a modal
' QUICKY dialog, a minimize guard, a swap of the two splitter panels, hover styling for the
' F-buttons, and the user lists in the DD_USER dropdowns. L_HOLE_US loads users from ADUSER joined
' to ADFAUSER into one DataTable and binds it to all five dropdowns. Each shown dropdown has
' InitializeLayout, Enter, KeyDown and Leave handlers that style it and route focus. Messages are
' built in ASKText with PutItemID, DollarStatus is reset to 0, and then ASK() shows them.
' StartMerker, ebene and AKT_FELD are form state shared with other handlers.
Imports GL
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS

Partial Class KASBK008

  Inherits iBSForm

#Region "Events"

  ''' <summary>
  ''' Does nothing while StartMerker is True. The listed navigation keys exit the same way an
  ''' unlisted key does. Only Enter acts: it moves focus to BKANZ and hides SUEIN.
  ''' </summary>
  Private Sub SUEIN_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
    If StartMerker Then
      Return
    End If
    Select Case e.KeyValue
      Case Keys.Up : Exit Sub
      Case Keys.Down : Exit Sub
      Case Keys.Right : Exit Sub
      Case Keys.Left : Exit Sub
      Case Keys.PageDown : Exit Sub
      Case Keys.PageUp : Exit Sub
      Case Keys.Home : Exit Sub
      Case Keys.Enter : BKANZ.Focus() : SUEIN.Visible = False
      Case Keys.End : Exit Sub
    End Select
  End Sub

  Private Sub SUEIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Leave
  End Sub

  Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
    ' Reopening tsm_OPTIONEN and then tsm_EXART keeps the option menus visible after this item is
    ' clicked.
    tsm_OPTIONEN.ShowDropDown()
    tsm_EXART.ShowDropDown()
  End Sub

  Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
    tsm_OPTIONEN.ShowDropDown()
    tsm_EXART.ShowDropDown()
  End Sub

  Private Sub tsb_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
    ' The toolbar button reuses the menu item's handler, so both entry points behave the same.
    tsm_QUICKY.PerformClick()
  End Sub

  Private Sub tsm_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click
    Dim myForm As New QUICKY
    myForm.QUICKY_NAM = Name
    myForm.QUICKY_BEZ = "008" & vbCrLf & "B e l e g k r e i s e"
    myForm.ShowInTaskbar = False
    Try
      ' The form is disabled while the modal dialog is open. Finally re-enables it even when an
      ' exception occurs.
      Enabled = False
      myForm.AutoScroll = True
      myForm.ShowInTaskbar = False
      myForm.ShowDialog()
      myForm.Dispose()
    Catch ex As Exception
      Dim objST As New StackTrace(True)
      Dim objFehler As New Fehlermeldung(objST, ex)
      ' Exit Sub still runs Finally. It skips the focus step below, so after a failure neither F8
      ' nor F7 is touched.
      Exit Sub
    Finally
      Enabled = True
    End Try
    ' With an empty FolgeProgramm, focus goes to F8. Otherwise F7 is clicked.
    If FolgeProgramm = "" Then
      F8.Focus()
    Else
      F7.PerformClick()
    End If
  End Sub

  Private Sub tsm_TON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
  Handles tsm_TON.Click
    ' The notice appears only when SoundOnOff is False. SOUND is called in both cases.
    If Not SoundOnOff Then
      ' ASKText is rebuilt from an empty string, so no items from an earlier message remain. T0
      ' carries the text and B0 the single button label.
      ASKText = ""
      PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
      PutItemID(ASKText, "T1", "")
      PutItemID(ASKText, "T2", "")
      PutItemID(ASKText, "T3", "")
      PutItemID(ASKText, "T4", "")
      PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "OK")
      PutItemID(ASKText, "B1/SCHTASTER", "(E)")
      PutItemID(ASKText, "B1", "")
      PutItemID(ASKText, "B2", "")
      PutItemID(ASKText, "B3/ESCTASTER", "")
      PutItemID(ASKText, "B3", "")
      PutItemID(ASKText, "B4", "")
      PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "I")
      DollarStatus = 0
      ASK()
    End If
    SOUND(TonProgrammEnde, 1000)
    tsm_OPTIONEN.ShowDropDown()
  End Sub

  Private Sub ME_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
    ' The guard applies only when the form is shown modally. A non-modal form may be minimized.
    If Not MyBase.Modal Then
      Return
    End If
    If WindowState = FormWindowState.Minimized Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
      PutItemID(ASKText, "T1", "")
      PutItemID(ASKText, "T2", "")
      PutItemID(ASKText, "T3", "")
      PutItemID(ASKText, "T4", "")
      PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "OK")
      PutItemID(ASKText, "B1/SCHTASTER", "(E)")
      PutItemID(ASKText, "B1", "")
      PutItemID(ASKText, "B2", "")
      PutItemID(ASKText, "B3/ESCTASTER", "")
      PutItemID(ASKText, "B3", "")
      PutItemID(ASKText, "B4", "")
      PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "I")
      DollarStatus = 0
      ASK()
      ' Restoring Normal raises SizeChanged again. At that point WindowState is no longer
      ' Minimized, so the message does not repeat.
      WindowState = FormWindowState.Normal
    End If
  End Sub

  Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
    ' While StartMerker is True, changing the check state does not call L_SCHRIST.
    If StartMerker Then
      Return
    End If
    L_SCHRIST()
    tsm_OPTIONEN.ShowDropDown()
  End Sub

  Private Sub tsb_PANRELI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_PANRELI.Click
    ' PanReLi records the layout: 0 means Panel_LI sits in Panel1 and Panel_RE in Panel2, and 1
    ' means they are swapped. Both panels are removed before they are re-added to the other half.
    ' The three 200 ms sleeps block the UI thread for about 600 ms per toggle.
    If PanReLi = 0 Then
      SPLITTER_VER.Panel1.Controls.Remove(Panel_LI)
      Threading.Thread.Sleep(200)
      SPLITTER_VER.Panel2.Controls.Remove(Panel_RE)
      Threading.Thread.Sleep(200)
      SPLITTER_VER.Panel2.Controls.Add(Panel_LI)
      Threading.Thread.Sleep(200)
      SPLITTER_VER.Panel1.Controls.Add(Panel_RE)
      PanReLi = 1
    Else
      SPLITTER_VER.Panel1.Controls.Remove(Panel_RE)
      Threading.Thread.Sleep(200)
      SPLITTER_VER.Panel2.Controls.Remove(Panel_LI)
      Threading.Thread.Sleep(200)
      SPLITTER_VER.Panel1.Controls.Add(Panel_LI)
      Threading.Thread.Sleep(200)
      SPLITTER_VER.Panel2.Controls.Add(Panel_RE)
      PanReLi = 0
    End If
    ' After the panels move, L_HOLE_BK is called again.
    L_HOLE_BK()
  End Sub

  ''' <summary>
  ''' A single bold font is created on first use by HoverFont and shared by every hover handler. It
  ''' is released only when the form is disposed.
  ''' </summary>
  Private mHoverFont As Font

  Private Function HoverFont() As Font
    If mHoverFont Is Nothing Then
      ' The font uses the BAR_Global.FTAfx family at 8 points, bold.
      mHoverFont = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold)
    End If
    Return mHoverFont
  End Function

  ''' <summary>
  ''' Disposes the shared hover font when the form is disposed and sets the field to Nothing, so a
  ''' later HoverFont call would create a new one.
  ''' </summary>
  Private Sub HoverFont_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    If mHoverFont IsNot Nothing Then
      mHoverFont.Dispose()
      mHoverFont = Nothing
    End If
  End Sub

  ''' <summary>
  ''' Hovering also moves focus to the button, which raises Leave on the field that had focus. All
  ''' hovers share one bold Font.
  ''' </summary>
  Private Sub F1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseEnter
    F1.ForeColor = BAR_Global.FTAbs
    F1.Font = HoverFont()
    F1.Focus()
  End Sub

  ''' <summary>
  ''' Restores the normal colour and the FTAf0 font. The shared hover font is only unassigned here,
  ''' not disposed, because the other buttons reuse it.
  ''' </summary>
  Private Sub F1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.MouseLeave
    F1.ForeColor = BAR_Global.FTAbi
    F1.Font = BAR_Global.FTAf0
  End Sub

  ''' <summary>
  ''' F5 through F12 repeat the F1 pattern: hover colour and shared bold font on enter, FTAbi and
  ''' FTAf0 on leave.
  ''' </summary>
  Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
    F5.ForeColor = BAR_Global.FTAbs
    F5.Font = HoverFont()
    F5.Focus()
  End Sub

  Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
    F5.ForeColor = BAR_Global.FTAbi
    F5.Font = BAR_Global.FTAf0
  End Sub

  Private Sub F6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseEnter
    F6.ForeColor = BAR_Global.FTAbs
    F6.Font = HoverFont()
    F6.Focus()
  End Sub

  Private Sub F6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseLeave
    F6.ForeColor = BAR_Global.FTAbi
    F6.Font = BAR_Global.FTAf0
  End Sub

  Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
    F7.ForeColor = BAR_Global.FTAbs
    F7.Font = HoverFont()
    F7.Focus()
  End Sub

  Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
    F7.ForeColor = BAR_Global.FTAbi
    F7.Font = BAR_Global.FTAf0
  End Sub

  Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
    F8.ForeColor = BAR_Global.FTAbs
    F8.Font = HoverFont()
    F8.Focus()
  End Sub

  Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
    F8.ForeColor = BAR_Global.FTAbi
    F8.Font = BAR_Global.FTAf0
  End Sub

  Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
    F11.ForeColor = BAR_Global.FTAbs
    F11.Font = HoverFont()
    F11.Focus()
  End Sub

  Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
    F11.ForeColor = BAR_Global.FTAbi
    F11.Font = BAR_Global.FTAf0
  End Sub

  Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
    F12.ForeColor = BAR_Global.FTAbs
    F12.Font = HoverFont()
    F12.Focus()
  End Sub

  Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
    F12.ForeColor = BAR_Global.FTAbi
    F12.Font = BAR_Global.FTAf0
  End Sub

#End Region

#Region "User"
  ''' <summary>
  ''' Fills the user dropdowns with users from ADUSER who have an ADFAUSER row for VERFAHREN "KA".
  ''' The first entry is blank, and each user's BEZ is "BENUTZER • NAME".
  ''' </summary>
  Private Sub L_HOLE_US()
    ' DD_USER_01 and DD_USER_02 are unbound before loading. If the query fails or returns no rows,
    ' the method exits before any dropdown is bound again.
    DD_USER_01.DataSource = Nothing
    DD_USER_02.DataSource = Nothing

    Dim dtBenutzer As New DataTable

    Dim lcmdADFAUSER As New Odbc.OdbcCommand
    With lcmdADFAUSER
      .Parameters.Clear()
      Try
        .Connection = cnnPGMDBIBS
        ' DISTINCT reduces the join to one row per user when ADFAUSER has several matching rows.
        ' The ODBC placeholder "?" is filled by position from the single parameter.
        .CommandText = "SELECT DISTINCT ADUSER.BENUTZER, ADUSER.KZ_ADMIN, ADUSER.NAME FROM ADUSER,ADFAUSER WHERE ADUSER.BENUTZER = ADFAUSER.BENUTZER AND ADFAUSER.VERFAHREN = ? ORDER BY ADUSER.BENUTZER"
        .Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "KA"
        .CommandType = CommandType.Text
        daADFAUSER.SelectCommand = lcmdADFAUSER
        dtADFAUSER = New DataTable
        dtADFAUSER.Clear()
        daADFAUSER.Fill(dtADFAUSER)

        ' When no rows are found, a message is shown and the method returns, so the dropdowns
        ' receive no data source.
        If dtADFAUSER.Rows.Count = 0 Then
          ASKText = ""
          PutItemID(ASKText, "T0", "Keine Benutzer für Verfahren 'KA' gefunden!")
          PutItemID(ASKText, "T1", "")
          PutItemID(ASKText, "T2", "")
          PutItemID(ASKText, "T3", "")
          PutItemID(ASKText, "T4", "")
          PutItemID(ASKText, "T5", "")
          PutItemID(ASKText, "B0", "OK")
          PutItemID(ASKText, "B1/SCHTASTER", "(E)")
          PutItemID(ASKText, "B1", "")
          PutItemID(ASKText, "B2", "")
          PutItemID(ASKText, "B3/ESCTASTER", "")
          PutItemID(ASKText, "B3", "")
          PutItemID(ASKText, "B4", "")
          PutItemID(ASKText, "B5", "")
          PutItemID(ASKText, "BI", "W")
          DollarStatus = 0
          ASK()
          Exit Sub
        End If

        dtBenutzer.Columns.Add("KEY", GetType(String))
        dtBenutzer.Columns.Add("BEZ", GetType(String))
        ' The one-element array sets only KEY. BEZ in this leading row stays DBNull, which gives
        ' an entry for choosing no user.
        dtBenutzer.Rows.Add(New Object() {iBSStr("")})

        For Each ADFAUSER As DataRow In dtADFAUSER.Rows
          ' KEY holds the trimmed user id, and BEZ joins the id and the trimmed NAME. For example,
          ' a BENUTZER of "ABC " with NAME "Muster" gives KEY "ABC" and BEZ "ABC • Muster".
          dtBenutzer.Rows.Add(New Object() {iBSStr(ADFAUSER("BENUTZER")).Trim, iBSStr(ADFAUSER("BENUTZER")).Trim & " • " & iBSStr(ADFAUSER("NAME")).Trim})
        Next

      Catch ex As Exception
        Dim objST As New StackTrace(True)
        Dim objFehler As New Fehlermeldung(objST, ex)
        Exit Sub
      Finally
        ' The command is disposed on every path, including the early exits above.
        If Not lcmdADFAUSER Is Nothing Then
          lcmdADFAUSER.Dispose()
        End If
      End Try
    End With

    ' All five dropdowns are bound to the same DataTable instance. Each one is preset to the
    ' logged-in user's key through ValueMember "KEY".
    DD_USER_01.DataSource = dtBenutzer
    DD_USER_01.DisplayMember = "BEZ"
    DD_USER_01.ValueMember = "KEY"
    DD_USER_01.Value = AppVar.BENUTZER
    DD_USER_01.ForeColor = FARBE_ANZ_V
    DD_USER_01.BackColor = FARBE_ANZ_H

    DD_USER_02.DataSource = dtBenutzer
    DD_USER_02.DisplayMember = "BEZ"
    DD_USER_02.ValueMember = "KEY"
    DD_USER_02.Value = AppVar.BENUTZER
    DD_USER_02.ForeColor = FARBE_ANZ_V
    DD_USER_02.BackColor = FARBE_ANZ_H

    DD_USER_03.DataSource = dtBenutzer
    DD_USER_03.DisplayMember = "BEZ"
    DD_USER_03.ValueMember = "KEY"
    DD_USER_03.Value = AppVar.BENUTZER
    DD_USER_03.ForeColor = FARBE_ANZ_V
    DD_USER_03.BackColor = FARBE_ANZ_H

    DD_USER_04.DataSource = dtBenutzer
    DD_USER_04.DisplayMember = "BEZ"
    DD_USER_04.ValueMember = "KEY"
    DD_USER_04.Value = AppVar.BENUTZER
    DD_USER_04.ForeColor = FARBE_ANZ_V
    DD_USER_04.BackColor = FARBE_ANZ_H

    DD_USER_05.DataSource = dtBenutzer
    DD_USER_05.DisplayMember = "BEZ"
    DD_USER_05.ValueMember = "KEY"
    DD_USER_05.Value = AppVar.BENUTZER
    DD_USER_05.ForeColor = FARBE_ANZ_V
    DD_USER_05.BackColor = FARBE_ANZ_H

    ' Users who are not administrators can see the preselected value but cannot change it in any
    ' of the five dropdowns.
    If Not AppVar.ADMINISTRATOR Then
      DD_USER_01.Enabled = False
      DD_USER_02.Enabled = False
      DD_USER_03.Enabled = False
      DD_USER_04.Enabled = False
      DD_USER_05.Enabled = False
    End If

  End Sub

#Region "InitializeLayout"
  ''' <summary>
  ''' Shows only the BEZ column, without column headers, and sizes it to the dropdown's width. Every
  ''' other column, including KEY, is hidden.
  ''' </summary>
  Private Sub DD_USER_01_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_USER_01.InitializeLayout
    Try
      With e.Layout.Bands(0)
        DD_USER_01.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
        DD_USER_01.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

        .ColHeadersVisible = False

        For Each col As UltraWinGrid.UltraGridColumn In .Columns
          col.Header.Appearance.TextVAlign = VAlign.Middle
          col.CellAppearance.TextVAlign = VAlign.Middle
          ' The comparison is on the lower-cased key, so "bez" matches the "BEZ" column added in
          ' L_HOLE_US.
          Select Case col.Key.ToLower
            Case "bez"
              col.Header.Caption = "Benutzer"
              col.Width = DD_USER_01.Width
              col.CellAppearance.TextHAlign = HAlign.Left
              col.CellAppearance.ForeColor = FARBE_ANZ_V
              col.CellAppearance.BackColor = FARBE_ANZ_H
            Case Else
              col.Hidden = True
          End Select
        Next

        ' tmpPos ends at 0, which puts BEZ in the first visible position.
        Dim tmpPos As Integer = -1
        tmpPos += 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = tmpPos
      End With

    Catch ex As Exception
      Dim objST As New StackTrace(True)
      Dim objFehler As New Fehlermeldung(objST, ex)
    End Try
  End Sub
#End Region

#Region "Enter/KeyDown/Leave"
  ''' <summary>
  ''' The first time any user field is entered while ebene is 1, it becomes 2 and L_SCHALTEN runs.
  ''' Later entries skip this. AKT_FELD records which field is active.
  ''' </summary>
  Private Sub DD_USER_01_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_USER_01.Enter
    If ebene = 1 Then
      ebene = 2
      L_SCHALTEN()
    End If
    AKT_FELD = "USER_01"
    DD_USER_01.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
    DD_USER_01.Appearance.BackColor = BAR_Global.FARBE_AKT_H
    iBS_SetStatusText("Bei Hinterlegung eines Benutzers in diesem Belegkreis hat dieser in der Allgemeinfaktura nur Zugriff auf die so gekennzeichneten Belegkreise.")
    Refresh()
  End Sub


  ''' <summary>
  ''' Only Tab, Enter and F16 do anything. Tab and Enter move focus to F8, and F16 clicks F7. The
  ''' other listed keys exit the same way unlisted keys do.
  ''' </summary>
  Private Sub DD_USER_01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_USER_01.KeyDown
    Select Case e.KeyValue
      Case Keys.Up : Exit Sub
      Case Keys.Down : Exit Sub
      Case Keys.Right : Exit Sub
      Case Keys.Left : Exit Sub
      Case Keys.PageDown : Exit Sub
      Case Keys.Home : Exit Sub
      Case Keys.Tab : F8.Focus()
      Case Keys.Enter : F8.Focus()
      Case Keys.F16 : F7.PerformClick()
      Case Keys.End : Exit Sub
    End Select
  End Sub

  ''' <summary>
  ''' Restores the display colours set on Enter and clears the status text.
  ''' </summary>
  Private Sub DD_USER_01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_USER_01.Leave
    DD_USER_01.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    DD_USER_01.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
    iBS_SetStatusText("")
    Refresh()
  End Sub
#End Region

#Region "InitializeLayout"
  ''' <summary>
  ''' Same layout as DD_USER_01: only BEZ is visible, headers are hidden, and BEZ is placed at
  ''' position 0. The column width is read from DD_USER_01.Width.
  ''' </summary>
  Private Sub DD_USER_02_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_USER_02.InitializeLayout
    Try
      With e.Layout.Bands(0)
        DD_USER_02.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
        DD_USER_02.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

        .ColHeadersVisible = False

        For Each col As UltraWinGrid.UltraGridColumn In .Columns
          col.Header.Appearance.TextVAlign = VAlign.Middle
          col.CellAppearance.TextVAlign = VAlign.Middle
          Select Case col.Key.ToLower
            Case "bez"
              col.Header.Caption = "Benutzer"
              col.Width = DD_USER_01.Width
              col.CellAppearance.TextHAlign = HAlign.Left
              col.CellAppearance.ForeColor = FARBE_ANZ_V
              col.CellAppearance.BackColor = FARBE_ANZ_H
            Case Else
              col.Hidden = True
          End Select
        Next

        Dim tmpPos As Integer = -1
        tmpPos += 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = tmpPos
      End With

    Catch ex As Exception
      Dim objST As New StackTrace(True)
      Dim objFehler As New Fehlermeldung(objST, ex)
    End Try
  End Sub
#End Region

#Region "Enter/KeyDown/Leave"
  ''' <summary>
  ''' Works like DD_USER_01_Enter but sets AKT_FELD to "USER_02". Both handlers share the one-time
  ''' switch from ebene 1 to 2.
  ''' </summary>
  Private Sub DD_USER_02_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_USER_02.Enter
    If ebene = 1 Then
      ebene = 2
      L_SCHALTEN()
    End If
    AKT_FELD = "USER_02"
    DD_USER_02.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
    DD_USER_02.Appearance.BackColor = BAR_Global.FARBE_AKT_H
    iBS_SetStatusText("Bei Hinterlegung eines Benutzers in diesem Belegkreis hat dieser in der Allgemeinfaktura nur Zugriff auf die so gekennzeichneten Belegkreise.")
    Refresh()
  End Sub


  ''' <summary>
  ''' Same key routing as DD_USER_01: Tab and Enter focus F8, and F16 clicks F7.
  ''' </summary>
  Private Sub DD_USER_02_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_USER_02.KeyDown
    Select Case e.KeyValue
      Case Keys.Up : Exit Sub
      Case Keys.Down : Exit Sub
      Case Keys.Right : Exit Sub
      Case Keys.Left : Exit Sub
      Case Keys.PageDown : Exit Sub
      Case Keys.Home : Exit Sub
      Case Keys.Tab : F8.Focus()
      Case Keys.Enter : F8.Focus()
      Case Keys.F16 : F7.PerformClick()
      Case Keys.End : Exit Sub
    End Select
  End Sub

  ''' <summary>
  ''' Restores the display colours and clears the status text, as for DD_USER_01.
  ''' </summary>
  Private Sub DD_USER_02_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_USER_02.Leave
    DD_USER_02.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    DD_USER_02.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
    iBS_SetStatusText("")
    Refresh()
  End Sub
#End Region

#Region "InitializeLayout"
  ''' <summary>
  ''' Same layout as the other user dropdowns. Here too the BEZ width comes from DD_USER_01.Width,
  ''' and errors go to Fehlermeldung.
  ''' </summary>
  Private Sub DD_USER_03_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_USER_03.InitializeLayout
    Try
      With e.Layout.Bands(0)
        DD_USER_03.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
        DD_USER_03.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

        .ColHeadersVisible = False

        For Each col As UltraWinGrid.UltraGridColumn In .Columns
          col.Header.Appearance.TextVAlign = VAlign.Middle
          col.CellAppearance.TextVAlign = VAlign.Middle
          Select Case col.Key.ToLower
            Case "bez"
              col.Header.Caption = "Benutzer"
              col.Width = DD_USER_01.Width
              col.CellAppearance.TextHAlign = HAlign.Left
              col.CellAppearance.ForeColor = FARBE_ANZ_V
              col.CellAppearance.BackColor = FARBE_ANZ_H
            Case Else
              col.Hidden = True
          End Select
        Next

        Dim tmpPos As Integer = -1
        tmpPos += 1
        ' BEZ is placed at visible position 0, the only visible column.
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = tmpPos
      End With

    Catch ex As Exception
      Dim objST As New StackTrace(True)
      Dim objFehler As New Fehlermeldung(objST, ex)
    End Try
  End Sub
#End Region

#End Region

End Class
