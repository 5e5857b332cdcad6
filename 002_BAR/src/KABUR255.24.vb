' Lets the user pick a range of positions, from a VON to a BIS value across the levels ST5 to ST1
' plus POS and IND, and then prints or exports it. It also switches between the two display
' layouts: DRANZ alone, or a splitter holding KAANZ and ZFANZ. L_DRUCKEN is the path to printing.
' It checks the display mode and prepares the panel, colours, date, level fields, data and printer
' list. Then it either waits for the user or, when Nur1OZ is set, produces output and closes the
' form at once. The Enter, KeyDown and Leave handlers of each level field keep the range input
' consistent.
Option Explicit On
Imports System.Math

Partial Public Class KABUR255
  Inherits CYLARIA.ENTW.iBS.iBSForm

  'Ausgewählte Positionen drucken mit Preisanzeige. Mitlaufendes Protokoll möglich

  Private Sub B_VON_Click(sender As Object, e As EventArgs) Handles B_VON.Click
    ' Copies the current position (the *_akt values) into every range start field, so the range
    ' can begin at the position the user is on.
    ST5_VON.Value = st5_akt
    ST4_VON.Value = st4_akt
    ST3_VON.Value = st3_akt
    ST2_VON.Value = st2_akt
    ST1_VON.Value = st1_akt
    POS_VON.Value = pos_akt
    IND_VON.Value = ind_akt
  End Sub
  ''' <summary>
  ''' Same as B_VON, but fills the range end fields.
  ''' </summary>
  Private Sub B_BIS_Click(sender As Object, e As EventArgs) Handles B_BIS.Click
    ST5_BIS.Value = st5_akt
    ST4_BIS.Value = st4_akt
    ST3_BIS.Value = st3_akt
    ST2_BIS.Value = st2_akt
    ST1_BIS.Value = st1_akt
    POS_BIS.Value = pos_akt
    IND_BIS.Value = ind_akt
  End Sub

  ''' <summary>
  ''' The form stays disabled while the modal QUICKY dialog is open, and Finally enables it again
  ''' even when an error is reported through GL.Fehlermeldung.
  ''' </summary>
  Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
    Dim QUICKY As New BAR.QUICKY
    QUICKY.QUICKY_NAM = Me.Name
    ' CR plus LF puts the number and the spaced title on two lines of the dialog caption.
    QUICKY.QUICKY_BEZ = "255" & Chr(13) & Chr(10) & "U r k a l k u l a t i o n"
    QUICKY.ShowInTaskbar = False
    Try
      Me.Enabled = False
      QUICKY.AutoScroll = True
      QUICKY.ShowInTaskbar = False
      QUICKY.ShowDialog()
      QUICKY.Dispose()
    Catch ex As Exception
      Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
    Finally
      Me.Enabled = True
    End Try
    ' A non-empty FolgeProgramm makes the form continue through F7 as soon as the dialog is
    ' closed.
    If FolgeProgramm = "" Then
    Else
      F7.PerformClick()
    End If
  End Sub
  Private Sub tsb_EKT_Click(sender As Object, e As EventArgs) Handles tsb_EKT.Click
    ' The button is checked while its text offers "einblenden", so Checked tracks the hidden
    ' state. Both states end by rebuilding the display with the same L_ANZ arguments used
    ' elsewhere in this file.
    If tsb_EKT.Text = "EKT ausblenden" Then
      tsb_EKT.Text = "EKT einblenden"
      tsb_EKT.Checked = True
    Else
      tsb_EKT.Text = "EKT ausblenden"
      tsb_EKT.Checked = False
    End If
    L_ANZ("", "ZZZZZZZZZZ")
  End Sub

  Private Sub tsb_KA_LostFocus(sender As Object, e As EventArgs) Handles tsb_KA.LostFocus
    ' Neuaufbau Analyse StrukturKalkulation mit Texten
    L_ANZ("", "ZZZZZZZZZZ")
  End Sub

  Private Sub tsb_ZUF_Click(sender As Object, e As EventArgs) Handles tsb_ZUF.Click
    ' tsb_ZUF and tsb_KAL act as a pair: checking one clears the other. A button found unchecked
    ' here is checked again, so a view can only be left by choosing the other one.
    If tsb_ZUF.Checked = True Then
      tsb_KAL.Checked = False
      DRANZ.Hide()
      SPLITTER_HOR.Show()
      SPLITTER_HOR.Dock = DockStyle.Fill
      KAANZ.Show()
      ZFANZ.Show()
      ZFANZ.Dock = DockStyle.Fill
      KAANZ.Show()
      KAANZ.Show()
      KAANZ.Dock = DockStyle.Fill
    Else
      tsb_ZUF.Checked = True
    End If
  End Sub
  Private Sub tsb_KAL_Click(sender As Object, e As EventArgs) Handles tsb_KAL.Click
    ' The KAL view shows DRANZ on its own and hides the splitter that the ZUF view fills with
    ' KAANZ and ZFANZ.
    If tsb_KAL.Checked = True Then
      tsb_ZUF.Checked = False
      DRANZ.Show()
      SPLITTER_HOR.Hide()
    Else
      tsb_KAL.Checked = True
    End If
  End Sub

  Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
    ' Reopens the Optionen and Exportart menus after a choice, so further options can be set
    ' without navigating again.
    tsm_OPTIONEN.ShowDropDown()
    tsm_EXART.ShowDropDown()
  End Sub
  Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
    tsm_OPTIONEN.ShowDropDown()
    tsm_EXART.ShowDropDown()
  End Sub

  Private Sub tsb_DRUCK_Click(sender As Object, e As EventArgs) Handles tsb_DRUCK.Click
    F11.PerformClick()
  End Sub
  Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
    ' Printing needs the KAL layout. ZUF is cleared and the KAL handler is run so that DRANZ is
    ' shown before L_DRUCKEN.
    If tsb_ZUF.Checked = True Then
      tsb_ZUF.Checked = False
      tsb_KAL.PerformClick()
    End If
    L_DRUCKEN()
  End Sub
  Private Sub tsm_DRUCKEN_Click(sender As Object, e As EventArgs) Handles tsm_DRUCKEN.Click
    L_DRUCKEN()
  End Sub
  Private Sub L_DRUCKEN()
    ' Protokoll drucken

    If tsm_EKTANZ.Checked = False Then
      ' Builds the ASK dialog from texts T0 to T5 and buttons B0 to B5. DollarStatus is reset
      ' first. Afterwards 1 switches to the EKT display and 2 cancels. Any other value goes on to
      ' print without switching.
      ASKText = ""
      PutItemID(ASKText, "T0", "Die Druckausgabe funktioniert nur bei der Anzeigeart: 'EKT'!")
      PutItemID(ASKText, "T1", "")
      PutItemID(ASKText, "T2", "")
      PutItemID(ASKText, "T3", "")
      PutItemID(ASKText, "T4", "")
      PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "Umschalten auf EKT Anzeige")
      PutItemID(ASKText, "B1", "Abbrechen")
      PutItemID(ASKText, "B2", "")
      PutItemID(ASKText, "B3", "")
      PutItemID(ASKText, "B4", "")
      PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "!")
      DollarStatus = 0
      ASK()
      If DollarStatus = 1 Then
        tsm_EKTANZ.Checked = True
        tsm_TLANZ.Checked = False
        L_ANZ("", "ZZZZZZZZZZ")
      ElseIf DollarStatus = 2 Then
        Exit Sub
      End If
    End If

    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

    ' Without Nur1OZ the OZ tree is built for interactive selection; with it the tree view is
    ' hidden because the range comes from that one OZ.
    If Nur1OZ = "" Then
      L_OZ_TREE()
    Else
      OZANZ.Hide()
    End If

    ' Centres a 1000-wide panel horizontally, for example SCREEN_HOR 1920 gives x = 460.
    ' Vertically it sits one panel height above the screen middle, and the "- +" is just a unary
    ' plus.
    PANEL_VOR.Location = New Drawing.Point(SCREEN_HOR / 2 - 500, SCREEN_VER / 2 - +PANEL_VOR.Height)
    PANEL_VOR.Show()
    ' Animation..
    For i% = 0 To 700 Step 100
      PANEL_VOR.Width = i%
      Refresh()
    Next i%
    PANEL_VOR.Width = 1000

    L_F7_MOVE("L")
    F7.Text = "F7: Abbruch"

    ' Disables print, the display and the function menu while the panel is open, so printing
    ' cannot start a second time.
    F11.Enabled = False
    DRANZ.Enabled = False
    tsm_FUNKTIONEN.Enabled = False
    ' Textboxen ok..
    ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
    ST5_VON.Appearance.BackColor = FARBE_ANZ_H
    ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
    ST4_VON.Appearance.BackColor = FARBE_ANZ_H
    ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
    ST3_VON.Appearance.BackColor = FARBE_ANZ_H
    ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
    ST2_VON.Appearance.BackColor = FARBE_ANZ_H
    ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
    ST1_VON.Appearance.BackColor = FARBE_ANZ_H
    POS_VON.Appearance.ForeColor = FARBE_ANZ_V
    POS_VON.Appearance.BackColor = FARBE_ANZ_H
    IND_VON.Appearance.ForeColor = FARBE_ANZ_V
    IND_VON.Appearance.BackColor = FARBE_ANZ_H
    ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
    ST5_BIS.Appearance.BackColor = FARBE_ANZ_H
    ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
    ST4_BIS.Appearance.BackColor = FARBE_ANZ_H
    ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
    ST3_BIS.Appearance.BackColor = FARBE_ANZ_H
    ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
    ST2_BIS.Appearance.BackColor = FARBE_ANZ_H
    ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
    ST1_BIS.Appearance.BackColor = FARBE_ANZ_H
    POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
    POS_BIS.Appearance.BackColor = FARBE_ANZ_H
    IND_BIS.Appearance.ForeColor = FARBE_ANZ_V
    IND_BIS.Appearance.BackColor = FARBE_ANZ_H

    SB_NRVON.ForeColor = FARBE_ANZ_V
    SB_NRVON.BackColor = FARBE_ANZ_H
    SB_NRBIS.ForeColor = FARBE_ANZ_V
    SB_NRBIS.BackColor = FARBE_ANZ_H

    ' Datum belegen
    H_DATUM.ForeColor = FARBE_ANZ_V
    H_DATUM.BackColor = FARBE_ANZ_H
    ' Today is the default. With tsm_DAT checked, the SUBMISSION value of the first dtKABPRO row
    ' is tried, and any failure (no row, bad value) falls back to today.
    H_DATUM.Value = DateTime.Today
    If tsm_DAT.Checked Then
      Try
        H_DATUM.Value = iBSDate(dtKABPRO.Rows(0).Item("SUBMISSION"))
      Catch ex As Exception
        H_DATUM.Value = DateTime.Today
      End Try

    End If

    ' The highest level with a non-zero length gets focus and every level above it is disabled.
    ' For example, G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 = 2 disables ST5 and ST4 and focuses
    ' ST3_VON. With no levels at all, only POS and IND stay usable.
    If G_OZST5 > 0 Then
      ST5_VON.Focus()
    ElseIf G_OZST4 > 0 Then
      ST5_VON.Enabled = False
      ST5_BIS.Enabled = False
      ST4_VON.Focus()
    ElseIf G_OZST3 > 0 Then
      ST5_VON.Enabled = False
      ST5_BIS.Enabled = False
      ST4_VON.Enabled = False
      ST4_BIS.Enabled = False
      ST3_VON.Focus()
    ElseIf G_OZST2 > 0 Then
      ST5_VON.Enabled = False
      ST5_BIS.Enabled = False
      ST4_VON.Enabled = False
      ST4_BIS.Enabled = False
      ST3_VON.Enabled = False
      ST3_BIS.Enabled = False
      ST2_VON.Focus()
    ElseIf G_OZST1 > 0 Then
      ST5_VON.Enabled = False
      ST5_BIS.Enabled = False
      ST4_VON.Enabled = False
      ST4_BIS.Enabled = False
      ST3_VON.Enabled = False
      ST3_BIS.Enabled = False
      ST2_VON.Enabled = False
      ST2_BIS.Enabled = False
      ST1_VON.Focus()
    Else
      ST5_VON.Enabled = False
      ST5_BIS.Enabled = False
      ST4_VON.Enabled = False
      ST4_BIS.Enabled = False
      ST3_VON.Enabled = False
      ST3_BIS.Enabled = False
      ST2_VON.Enabled = False
      ST2_BIS.Enabled = False
      ST1_VON.Enabled = False
      ST1_BIS.Enabled = False


      POS_VON.Focus()
    End If

    ' Datentabelle füllen
    L_HOLE_DV()

    Dim printingName As String
    Dim pd As New System.Drawing.Printing.PrintDocument()

    Dim Standarddrucker As String = ""
    For Each printingName In System.Drawing.Printing.
        PrinterSettings.InstalledPrinters
      DD_DRU.Items.Add(printingName)
      ' The system default printer is kept as fallback, else the first printer in the list. It is used only when DD_DRU has no text
      ' yet, so an earlier choice survives.
      If Standarddrucker = "" OrElse printingName = pd.PrinterSettings.PrinterName Then Standarddrucker = printingName
    Next
    DD_DRU.ForeColor = FARBE_ANZ_V
    DD_DRU.BackColor = FARBE_ANZ_H
    ' An existing printer choice in DD_DRU is kept; only an empty box gets the default printer
    ' found above.
    If DD_DRU.Text = "" Then
      DD_DRU.Text = Standarddrucker
    End If

    ' CB_BA cannot be used when BAUAKTE is empty.
    If BAUAKTE = "" Then
      CB_BA.Enabled = False
    End If

    F7.Visible = True

    CB_PDF.Focus()

    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    ' In interactive mode the method ends here and the panel waits for input.
    If Nur1OZ = "" Then Exit Sub

    ' Single-OZ output prints no sums and no surcharge line.
    CB_PROSUM.Checked = False   ' Summen keine
    CB_PROZUS.Checked = False   ' Zuschlagszeile keine

    ' The same Nur1OZ is passed once with the VON fields and once with the BIS fields before
    ' L_AUSGABE runs. Output and closing therefore follow without any user input.
    Call KAS113_RSHIFT(Nur1OZ, "", ST5_VON.Value, ST4_VON.Value, ST3_VON.Value, ST2_VON.Value, ST1_VON.Value, POS_VON.Value, "")
    Call KAS113_RSHIFT(Nur1OZ, "", ST5_BIS.Value, ST4_BIS.Value, ST3_BIS.Value, ST2_BIS.Value, ST1_BIS.Value, POS_BIS.Value, "")

    L_AUSGABE()

    Me.Close()

  End Sub

  Private Sub ST5_VON_Enter(sender As Object, e As EventArgs) Handles ST5_VON.Enter
    ' A level with length 0 passes focus to the next lower level, so unused levels are skipped
    ' even when reached by Tab or arrow keys. Otherwise MaxLength limits input to the level's
    ' digit count.
    If G_OZST5 = 0 Then
      ST4_VON.Focus()
    Else
      iBS_SetStatusText("Positionsnummer")
      ST5_VON.Appearance.ForeColor = FARBE_AKT_V
      ST5_VON.Appearance.BackColor = FARBE_AKT_H
      ST5_VON.MaxLength = G_OZST5
    End If
  End Sub
  Private Sub ST5_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST5_VON.KeyDown
    ' Up moves to the higher level and Down or Enter to the lower one. ST5 is the top level, so Up
    ' stays on it. The listed navigation keys do nothing, and F16 triggers F7, which is the abort
    ' button while the panel is open.
    Select Case e.KeyValue
      Case Keys.Up
        ST5_VON.Focus()
      Case Keys.Down
        ST4_VON.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.End
      Case Keys.Enter
        ST4_VON.Focus()
      Case Keys.F16 : F7.PerformClick()
    End Select
  End Sub
  Private Sub ST5_VON_Leave(sender As Object, e As EventArgs) Handles ST5_VON.Leave
    iBS_SetStatusText("")
    ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
    ST5_VON.Appearance.BackColor = FARBE_ANZ_H
    ' Left-pads a non-empty value with zeros to the level length, for example "7" with G_OZST5 = 3
    ' becomes "007". An empty value stays empty.
    If ST5_VON.Value <> "" Then
      While ST5_VON.TextLength < G_OZST5
        ST5_VON.Value = "0" & ST5_VON.Value
      End While
    End If
    ' A missing end value takes the start value, so entering only VON selects a single number on
    ' this level.
    If ST5_BIS.Value = "" Then ST5_BIS.Value = ST5_VON.Value
  End Sub

  Private Sub ST4_VON_Enter(sender As Object, e As EventArgs) Handles ST4_VON.Enter
    ' Same skip rule as ST5_VON_Enter: with G_OZST4 = 0 focus moves on to ST3_VON.
    If G_OZST4 = 0 Then
      ST3_VON.Focus()
    Else
      iBS_SetStatusText("Positionsnummer")
      ST4_VON.Appearance.ForeColor = FARBE_AKT_V
      ST4_VON.Appearance.BackColor = FARBE_AKT_H
      ST4_VON.MaxLength = G_OZST4
    End If
  End Sub
  Private Sub ST4_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST4_VON.KeyDown
    ' Same navigation as ST5, one level lower.
    Select Case e.KeyValue
      Case Keys.Up
        ST5_VON.Focus()
      Case Keys.Down
        ST3_VON.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.End
      Case Keys.Enter
        ST3_VON.Focus()
      Case Keys.F16 : F7.PerformClick()
    End Select
  End Sub
  Private Sub ST4_VON_Leave(sender As Object, e As EventArgs) Handles ST4_VON.Leave
    iBS_SetStatusText("")
    ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
    ST4_VON.Appearance.BackColor = FARBE_ANZ_H
    ' Same zero padding and BIS copy as ST5_VON_Leave, using G_OZST4.
    If ST4_VON.Value <> "" Then
      While ST4_VON.TextLength < G_OZST4
        ST4_VON.Value = "0" & ST4_VON.Value
      End While
    End If
    If ST4_BIS.Value = "" Then ST4_BIS.Value = ST4_VON.Value
  End Sub

  Private Sub ST3_VON_Enter(sender As Object, e As EventArgs) Handles ST3_VON.Enter
    ' With G_OZST3 = 0 focus moves on to ST2_VON, whose own Enter handler may skip further.
    If G_OZST3 = 0 Then
      ST2_VON.Focus()
    Else
      iBS_SetStatusText("Positionsnummer")
      ST3_VON.Appearance.ForeColor = FARBE_AKT_V
      ST3_VON.Appearance.BackColor = FARBE_AKT_H
      ST3_VON.MaxLength = G_OZST3
    End If
  End Sub
  Private Sub ST3_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST3_VON.KeyDown
    ' Same navigation as ST5, between ST4 and ST2.
    Select Case e.KeyValue
      Case Keys.Up
        ST4_VON.Focus()
      Case Keys.Down
        ST2_VON.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.End
      Case Keys.Enter
        ST2_VON.Focus()
      Case Keys.F16 : F7.PerformClick()
    End Select
  End Sub
  Private Sub ST3_VON_Leave(sender As Object, e As EventArgs) Handles ST3_VON.Leave
    iBS_SetStatusText("")
    ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
    ST3_VON.Appearance.BackColor = FARBE_ANZ_H
    ' Same padding and BIS copy, using G_OZST3.
    If ST3_VON.Value <> "" Then
      While ST3_VON.TextLength < G_OZST3
        ST3_VON.Value = "0" & ST3_VON.Value
      End While
    End If
    If ST3_BIS.Value = "" Then ST3_BIS.Value = ST3_VON.Value
  End Sub

End Class
