' Event handlers for the KAL280 form that manage print output options, a per-template comment and
' keyboard movement between the print fields. The F8 button routes a right-click to F5 with
' LLDesignerAufrufen set and a left-click to its own click with the flag cleared. The comment box
' DRUVOR_KOM temporarily covers the template dropdown DD_DV; leaving it asks for confirmation
' through ASK and the shared ASKText and DollarStatus, then writes the comment into the chosen
' template's .LST file. The output checkboxes and the three Stufe menu items behave like radio
' groups, and each input field highlights itself on Enter, restores its colours on Leave and
' passes focus along a fixed chain on Up, Down or Enter.
Imports System.Data.OleDb
Imports GL

Partial Public Class KAL280
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' A right-click opens the layout designer path: F5 is enabled and clicked with
  ''' LLDesignerAufrufen True. A left-click clicks F8 with the flag False, so a designer request
  ''' from an earlier right-click does not carry over.
  ''' </summary>
  Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown
    Select Case e.Button
      Case Windows.Forms.MouseButtons.Right
        F5.Enabled = True
        ' The flag is set before PerformClick so the click handling triggered on the next line
        ' already sees the designer choice.
        LLDesignerAufrufen = True
        F5.PerformClick()
      Case Windows.Forms.MouseButtons.Left
        LLDesignerAufrufen = False
        F8.PerformClick()
    End Select
  End Sub

  ''' <summary>
  ''' Widens the comment box over the hidden dropdown. It moves to DD_DV's X and grows by DD_DV's
  ''' width, so its right edge stays where it was.
  ''' </summary>
  Private Sub DRUVOR_KOM_Enter(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Enter
    L_SCHALTEN()
    DD_DV.Hide()
    DRUVOR_KOM.Location = New Point(DD_DV.location.X, DRUVOR_KOM.Location.Y)
    DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
    LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
    DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V
    DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
    Me.Refresh()
  End Sub

  ''' <summary>
  ''' Up, Down and Enter all send focus to F8, which fires DRUVOR_KOM_Leave and with it the
  ''' confirmation dialog. The other listed keys are matched only so that they do nothing.
  ''' </summary>
  Private Sub DRUVOR_KOM_KeyDown(sender As Object, e As KeyEventArgs) Handles DRUVOR_KOM.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        F8.Focus()
      Case 40 'Ab
        F8.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 13 'Enter
        F8.Focus()
      Case 35 'Ende
    End Select
  End Sub

  ''' <summary>
  ''' Restores the display colours and layout first, then asks whether to store the typed comment in
  ''' the currently selected template.
  ''' </summary>
  Private Sub DRUVOR_KOM_Leave(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Leave
    DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
    DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
    Me.Refresh()
    Dim DV() As String
    ' The dropdown value is split on "-->" and only the part before the first arrow is used as the
    ' template name. For example, "Angebot-->Standard" yields "Angebot", and a value without an
    ' arrow is used whole.
    DV = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
    ' Resets the box to x 337 and width 160. These fixed values have to agree with the form layout
    ' for the widening done in DRUVOR_KOM_Enter to be undone.
    DRUVOR_KOM.Location = New Point(337, DRUVOR_KOM.Location.Y)
    DRUVOR_KOM.Width = 160
    DD_DV.Show()
    LB_Druckvorlagen.Text = "Druckvorlagen"

    ' Builds the dialog for ASK as keyed items. T0 to T5 carry the question lines with the comment
    ' and template name quoted, and B0 to B5 the button captions, with unused slots cleared.
    ASKText = ""
    UFModule.PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
    UFModule.PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
    UFModule.PutItemID(ASKText, "T2", "in der Druckvorlage")
    UFModule.PutItemID(ASKText, "T3", "'" & DV(0) & "'")
    UFModule.PutItemID(ASKText, "T4", "übernommen werden?")
    UFModule.PutItemID(ASKText, "T5", "")
    UFModule.PutItemID(ASKText, "B0", "OK")
    UFModule.PutItemID(ASKText, "B1", "Nein")
    UFModule.PutItemID(ASKText, "B2", "")
    UFModule.PutItemID(ASKText, "B3", "")
    UFModule.PutItemID(ASKText, "B4", "")
    UFModule.PutItemID(ASKText, "B5", "")
    UFModule.PutItemID(ASKText, "BI", "?")
    ' Reset before ASK so that a 1 left over from an earlier dialog cannot count as confirmation.
    DollarStatus = 0
    ASK()
    ' Only status 1 goes on to write the comment. Any other result leaves the template untouched.
    If DollarStatus = 1 Then
    Else
      Exit Sub
    End If

    Dim Kom As GL.LLKommentar = New GL.LLKommentar
    Dim Fehler As String = ""
    ' The target file is the template name plus ".LST" inside the DRUCKVORLAGEN folder. The
    ' licensing info from the GL variables is passed along with the text.
    Kom.SchreibeKommentar(DRUCKVORLAGEN & "\" & DV(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, Fehler)

  End Sub

  Private Sub tsm_ENDE1_Click(sender As Object, e As EventArgs) Handles tsm_ENDE1.Click
    L_ENDE()
  End Sub

  Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
    RECHNER()
  End Sub

  Private Sub tsb_WORDPAD_Click(sender As Object, e As EventArgs) Handles tsb_WORDPAD.Click
    ' Starts WordPad as a separate process, independent of this form.
    System.Diagnostics.Process.Start("wordpad.exe")
  End Sub

  Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
    ' Hands the whole form to GL.HardCopy.
    GL.HardCopy(Me)
  End Sub

  ''' <summary>
  ''' The output options PDF, preview, DRD, DRW and Excel act as a radio group. If Checked reads
  ''' False here, the click has cleared the box, so it is checked again and a chosen option cannot
  ''' be deselected. Otherwise the other four are cleared.
  ''' </summary>
  Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click
    If CB_PDF.Checked = False Then
      CB_PDF.Checked = True
    Else
      CB_DRD.Checked = False
      CB_DRW.Checked = False
      CB_VOR.Checked = False
      CB_EXL.Checked = False
      ' CB_BA is left as it is when no BAUAKTE is set. With a BAUAKTE, choosing PDF enables it,
      ' since PDF is the only option here that turns CB_BA on.
      If BAUAKTE = "" Then
        Exit Sub
      End If
      If CB_PDF.Checked = True Then
        CB_BA.Enabled = True
      Else
        CB_BA.Enabled = False
      End If
    End If
  End Sub
  ''' <summary>
  ''' Same radio behaviour for the preview option. As with PDF, an empty BAUAKTE exits before CB_BA
  ''' is touched; with a BAUAKTE, CB_BA is disabled.
  ''' </summary>
  Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click
    If CB_VOR.Checked = False Then
      CB_VOR.Checked = True
    Else
      CB_PDF.Checked = False
      CB_DRD.Checked = False
      CB_DRW.Checked = False
      CB_EXL.Checked = False
      If BAUAKTE = "" Then
        Exit Sub
      End If
      CB_BA.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Selecting DRD clears the other options and disables CB_BA regardless of BAUAKTE, unlike PDF
  ''' and preview.
  ''' </summary>
  Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click
    If CB_DRD.Checked = False Then
      CB_DRD.Checked = True
    Else
      CB_DRW.Checked = False
      CB_PDF.Checked = False
      CB_VOR.Checked = False
      CB_EXL.Checked = False
      CB_BA.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Same as DRD for the DRW option: the others are cleared and CB_BA is disabled without checking
  ''' BAUAKTE.
  ''' </summary>
  Private Sub CB_DRW_Click(sender As Object, e As EventArgs) Handles CB_DRW.Click
    If CB_DRW.Checked = False Then
      CB_DRW.Checked = True
    Else
      CB_DRD.Checked = False
      CB_PDF.Checked = False
      CB_VOR.Checked = False
      CB_EXL.Checked = False
      CB_BA.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Same as DRD for the Excel option.
  ''' </summary>
  Private Sub CB_EXL_Click(sender As Object, e As EventArgs) Handles CB_EXL.Click
    If CB_EXL.Checked = False Then
      CB_EXL.Checked = True
    Else
      CB_PDF.Checked = False
      CB_VOR.Checked = False
      CB_DRD.Checked = False
      CB_DRW.Checked = False
      CB_BA.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' The three Stufe menu items form a radio group. Checking one clears the other two, and
  ''' unchecking the checked one re-checks it.
  ''' </summary>
  Private Sub tsm_HSTU_Click(sender As Object, e As EventArgs) Handles tsm_HSTU.Click
    If tsm_HSTU.Checked = True Then
      tsm_JSTU.Checked = False
      tsm_KSTU.Checked = False
    Else
      tsm_HSTU.Checked = True
    End If
    ' Reopens the menu path, parent first and then the submenu, so the new check marks stay
    ' visible after the click closed the menu.
    tsm_OPTIONEN.ShowDropDown()
    tsm_NEUE_SEITE.ShowDropDown()
  End Sub
  Private Sub tsm_JSTU_Click(sender As Object, e As EventArgs) Handles tsm_JSTU.Click
    If tsm_JSTU.Checked = True Then
      tsm_HSTU.Checked = False
      tsm_KSTU.Checked = False
    Else
      tsm_JSTU.Checked = True
    End If
    tsm_OPTIONEN.ShowDropDown()
    tsm_NEUE_SEITE.ShowDropDown()
  End Sub
  Private Sub tsm_KSTU_Click(sender As Object, e As EventArgs) Handles tsm_KSTU.Click
    If tsm_KSTU.Checked = True Then
      tsm_HSTU.Checked = False
      tsm_JSTU.Checked = False
    Else
      tsm_KSTU.Checked = True
    End If
    tsm_OPTIONEN.ShowDropDown()
    tsm_NEUE_SEITE.ShowDropDown()
  End Sub

  ''' <summary>
  ''' Called first by every Enter handler in this file. Its body has no statements, so those calls
  ''' change nothing.
  ''' </summary>
  Private Sub L_SCHALTEN()

  End Sub

  ''' <summary>
  ''' Highlights the checkbox with the active background and explains the option in the status bar;
  ''' Leave undoes both.
  ''' </summary>
  Private Sub CB_EM_Enter(sender As Object, e As EventArgs) Handles CB_EM.Enter
    L_SCHALTEN()
    iBS_SetStatusText("Aktiviert: Die Ausschreibung wird als eMailanhang ausgegeben.")
    CB_EM.BackColor = FARBE_AKT_H
  End Sub

  ''' <summary>
  ''' CB_EM is the top of the keyboard chain. Up stays here, while Down or Enter moves to CB_LT.
  ''' </summary>
  Private Sub CB_EM_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EM.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
      Case 40 'Ab
        CB_LT.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        CB_LT.Focus()
      Case 127    'Entf
    End Select
  End Sub

  ''' <summary>
  ''' Checkboxes are reset to a fixed opaque light grey (240, 240, 240) rather than FARBE_ANZ_H,
  ''' which the text fields use.
  ''' </summary>
  Private Sub CB_EM_Leave(sender As Object, e As EventArgs) Handles CB_EM.Leave
    iBS_SetStatusText("")
    CB_EM.BackColor = Color.FromArgb(255, 240, 240, 240)
  End Sub

  Private Sub CB_LT_Enter(sender As Object, e As EventArgs) Handles CB_LT.Enter
    L_SCHALTEN()
    iBS_SetStatusText("Aktiviert: Die Langtexte der Positionen werden gedruckt.")
    CB_LT.BackColor = FARBE_AKT_H
  End Sub

  ''' <summary>
  ''' Up has no target here either; Down and Enter continue to CB_KT.
  ''' </summary>
  Private Sub CB_LT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_LT.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
      Case 40 'Ab
        CB_KT.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        CB_KT.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub CB_LT_Leave(sender As Object, e As EventArgs) Handles CB_LT.Leave
    iBS_SetStatusText("")
    CB_LT.BackColor = Color.FromArgb(255, 240, 240, 240)
  End Sub

  Private Sub CB_KT_Enter(sender As Object, e As EventArgs) Handles CB_KT.Enter
    L_SCHALTEN()
    iBS_SetStatusText("Aktiviert: Die Kurztexte der Positionen werden gedruckt.")
    CB_KT.BackColor = FARBE_AKT_H
  End Sub

  ''' <summary>
  ''' From CB_KT on, Up steps back one field and Down or Enter steps forward, through CB_VB, CB_ST,
  ''' CB_BLANKO, CB_AUFTRAG and CB_ANSCH to BI_NL.
  ''' </summary>
  Private Sub CB_KT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KT.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        CB_LT.Focus()
      Case 40 'Ab
        CB_VB.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        CB_VB.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub CB_KT_Leave(sender As Object, e As EventArgs) Handles CB_KT.Leave
    iBS_SetStatusText("")
    CB_KT.BackColor = Color.FromArgb(255, 240, 240, 240)
  End Sub

  Private Sub CB_VB_Enter(sender As Object, e As EventArgs) Handles CB_VB.Enter
    L_SCHALTEN()
    iBS_SetStatusText("Aktiviert: Die Vorbemerkungen aus den Positionen [-->Index: 1, 2...] werden gedruckt.")
    CB_VB.BackColor = FARBE_AKT_H
  End Sub

  Private Sub CB_VB_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VB.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        CB_KT.Focus()
      Case 40 'Ab
        CB_ST.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        CB_ST.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub CB_VB_Leave(sender As Object, e As EventArgs) Handles CB_VB.Leave
    iBS_SetStatusText("")
    CB_VB.BackColor = Color.FromArgb(255, 240, 240, 240)
  End Sub

  Private Sub CB_ST_Enter(sender As Object, e As EventArgs) Handles CB_ST.Enter
    L_SCHALTEN()
    iBS_SetStatusText("Aktiviert: Die Texte der Stufen (Lose, Titel...) werden gedruckt.")
    CB_ST.BackColor = FARBE_AKT_H
  End Sub

  Private Sub CB_ST_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ST.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        CB_VB.Focus()
      Case 40 'Ab
        CB_BLANKO.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        CB_BLANKO.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub CB_ST_Leave(sender As Object, e As EventArgs) Handles CB_ST.Leave
    iBS_SetStatusText("")
    CB_ST.BackColor = Color.FromArgb(255, 240, 240, 240)
  End Sub

  Private Sub CB_BLANKO_Enter(sender As Object, e As EventArgs) Handles CB_BLANKO.Enter
    L_SCHALTEN()
    ' The status text states the effect of a blank tender: the chosen bidders are stored in the
    ' bidder list and printed on their own page.
    iBS_SetStatusText("Aktiviert: Es wird eine Blankoausschreibung gedruckt, die gewählten Bieter werden in der Bieterliste gespeichert und auf einer eigenen Seite ausgegeben.")
    CB_BLANKO.BackColor = FARBE_AKT_H
  End Sub

  Private Sub CB_BLANKO_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BLANKO.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        CB_ST.Focus()
      Case 40 'Ab
        CB_AUFTRAG.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        CB_AUFTRAG.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub CB_BLANKO_Leave(sender As Object, e As EventArgs) Handles CB_BLANKO.Leave
    iBS_SetStatusText("")
    CB_BLANKO.BackColor = Color.FromArgb(255, 240, 240, 240)
  End Sub

  Private Sub CB_AUFTRAG_Enter(sender As Object, e As EventArgs) Handles CB_AUFTRAG.Enter
    L_SCHALTEN()
    iBS_SetStatusText("Drucken Auftrags-LV für den eingestellten Bieter")
    CB_AUFTRAG.BackColor = FARBE_AKT_H
  End Sub

  Private Sub CB_AUFTRAG_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_AUFTRAG.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        CB_BLANKO.Focus()
      Case 40 'Ab
        CB_ANSCH.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        CB_ANSCH.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub CB_AUFTRAG_Leave(sender As Object, e As EventArgs) Handles CB_AUFTRAG.Leave
    iBS_SetStatusText("")
    CB_AUFTRAG.BackColor = Color.FromArgb(255, 240, 240, 240)
  End Sub

  Private Sub CB_ANSCH_Enter(sender As Object, e As EventArgs) Handles CB_ANSCH.Enter
    L_SCHALTEN()
    iBS_SetStatusText("Aktiviert: Das Anschreiben wird gedruckt (gilt nur für das Auftrags-LV!).")
    CB_ANSCH.BackColor = FARBE_AKT_H
  End Sub

  ''' <summary>
  ''' Down and Enter leave the checkbox block and move into the text fields, starting with BI_NL.
  ''' </summary>
  Private Sub CB_ANSCH_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ANSCH.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        CB_AUFTRAG.Focus()
      Case 40 'Ab
        BI_NL.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        BI_NL.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub CB_ANSCH_Leave(sender As Object, e As EventArgs) Handles CB_ANSCH.Leave
    iBS_SetStatusText("")
    CB_ANSCH.BackColor = Color.FromArgb(255, 240, 240, 240)
  End Sub

  ''' <summary>
  ''' Text fields set both foreground and background to the active colours; their Leave handlers
  ''' return them to FARBE_ANZ_V and FARBE_ANZ_H.
  ''' </summary>
  Private Sub BI_NL_Enter(sender As Object, e As EventArgs) Handles BI_NL.Enter
    L_SCHALTEN()
    BI_NL.ForeColor = FARBE_AKT_V
    BI_NL.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Nur für Auftrags LV: Nachlaß des Bieters in % z.B.: -3,00")
  End Sub

  Private Sub BI_NL_KeyDown(sender As Object, e As KeyEventArgs) Handles BI_NL.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        CB_ANSCH.Focus()
      Case 40 'Ab
        H_DATUM.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        H_DATUM.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub BI_NL_Leave(sender As Object, e As EventArgs) Handles BI_NL.Leave
    ' Normalises the discount on leaving. The value is converted with iBSDec and written back with
    ' two decimals and at least one integer digit; for example, -3 becomes "-3,00" and 0.5 becomes
    ' "0,50" under a German culture, and large values get no group separators.
    BI_NL.Value = iBSDec(BI_NL.Value).ToString("##0.00")
    BI_NL.ForeColor = FARBE_ANZ_V
    BI_NL.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
  End Sub

  Private Sub H_DATUM_Enter(sender As Object, e As EventArgs) Handles H_DATUM.Enter
    L_SCHALTEN()
    H_DATUM.ForeColor = FARBE_AKT_V
    H_DATUM.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Druckdatum.")
  End Sub

  ''' <summary>
  ''' Up goes to CB_KT, not to BI_NL, which Down from BI_NL reached. Down goes to AB_DATUM, while
  ''' Enter skips AB_DATUM and jumps straight to H_UZEI.
  ''' </summary>
  Private Sub H_DATUM_KeyDown(sender As Object, e As KeyEventArgs) Handles H_DATUM.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        CB_KT.Focus()
      Case 40 'Ab
        AB_DATUM.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        H_UZEI.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub H_DATUM_Leave(sender As Object, e As EventArgs) Handles H_DATUM.Leave
    H_DATUM.ForeColor = FARBE_ANZ_V
    H_DATUM.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
  End Sub

  Private Sub AB_DATUM_Enter(sender As Object, e As EventArgs) Handles AB_DATUM.Enter
    L_SCHALTEN()
    AB_DATUM.ForeColor = FARBE_AKT_V
    AB_DATUM.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Druckdatum.")
  End Sub

  ''' <summary>
  ''' AB_DATUM steps back to H_DATUM with Up and on to H_UZEI with Down or Enter.
  ''' </summary>
  Private Sub AB_DATUM_KeyDown(sender As Object, e As KeyEventArgs) Handles AB_DATUM.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        H_DATUM.Focus()
      Case 40 'Ab
        H_UZEI.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        H_UZEI.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub AB_DATUM_Leave(sender As Object, e As EventArgs) Handles AB_DATUM.Leave
    AB_DATUM.ForeColor = FARBE_ANZ_V
    AB_DATUM.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
  End Sub

  Private Sub H_UZEI_Enter(sender As Object, e As EventArgs) Handles H_UZEI.Enter
    L_SCHALTEN()
    H_UZEI.ForeColor = FARBE_AKT_V
    H_UZEI.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Unser Zeichen.")
  End Sub

  Private Sub H_UZEI_KeyDown(sender As Object, e As KeyEventArgs) Handles H_UZEI.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        AB_DATUM.Focus()
      Case 40 'Ab
        H_AUSF.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        H_AUSF.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub H_UZEI_Leave(sender As Object, e As EventArgs) Handles H_UZEI.Leave
    H_UZEI.ForeColor = FARBE_ANZ_V
    H_UZEI.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
  End Sub

  Private Sub H_AUSF_Enter(sender As Object, e As EventArgs) Handles H_AUSF.Enter
    L_SCHALTEN()
    H_AUSF.ForeColor = FARBE_AKT_V
    H_AUSF.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Ausführungszeitraum.")
  End Sub

  Private Sub H_AUSF_KeyDown(sender As Object, e As KeyEventArgs) Handles H_AUSF.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        H_UZEI.Focus()
      Case 40 'Ab
        H_ART.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        H_ART.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub H_AUSF_Leave(sender As Object, e As EventArgs) Handles H_AUSF.Leave
    H_AUSF.ForeColor = FARBE_ANZ_V
    H_AUSF.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
  End Sub

  Private Sub H_ART_Enter(sender As Object, e As EventArgs) Handles H_ART.Enter
    L_SCHALTEN()
    H_ART.ForeColor = FARBE_AKT_V
    H_ART.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Dieser Text wird als Überschrift gedruckt.")
  End Sub

  ''' <summary>
  ''' H_ART closes the loop: Down or Enter returns focus to CB_PDF among the output options.
  ''' </summary>
  Private Sub H_ART_KeyDown(sender As Object, e As KeyEventArgs) Handles H_ART.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        H_AUSF.Focus()
      Case 40 'Ab
        CB_PDF.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        CB_PDF.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub H_ART_Leave(sender As Object, e As EventArgs) Handles H_ART.Leave
    H_ART.ForeColor = FARBE_ANZ_V
    H_ART.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
  End Sub

  ''' <summary>
  ''' VERGABEART shows the same highlight and status pattern as the other text fields.
  ''' </summary>
  Private Sub VERGABEART_Enter(sender As Object, e As EventArgs) Handles VERGABEART.Enter
    L_SCHALTEN()
    VERGABEART.ForeColor = FARBE_AKT_V
    VERGABEART.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Art der Vergabe z.B. Öffentlich...")
  End Sub

  ''' <summary>
  ''' Up leads to H_ART and Down or Enter to ANLAGEN. Nothing in the chain above moves focus into
  ''' VERGABEART.
  ''' </summary>
  Private Sub VERGABEART_KeyDown(sender As Object, e As KeyEventArgs) Handles VERGABEART.KeyDown
    Select Case e.KeyValue
      Case 38 'Auf
        H_ART.Focus()
      Case 40 'Ab
        ANLAGEN.Focus()
      Case 39 'Rechts
      Case 37 'Links
      Case 34 'Bild
      Case 36 'Pos1
      Case 35 'Ende
      Case 13 'Enter
        ANLAGEN.Focus()
      Case 127    'Entf
    End Select
  End Sub

  Private Sub VERGABEART_Leave(sender As Object, e As EventArgs) Handles VERGABEART.Leave
    VERGABEART.ForeColor = FARBE_ANZ_V
    VERGABEART.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
  End Sub

End Class
