' Edits the address-related settings for one firm and user. In Load a settings object is created
' and loaded, then L_ANZ_PARAM copies its values into the option sets, checkboxes and country
' combo, and L_SPEICH_PARAM copies them back and saves. The string strModus controls the form: it
' starts as ANZEIGEN, the first user edit switches it to ÄNDERN, and a successful save or a
' discard sets it back to ANZEIGEN. L_MODUS sets which toolbar, menu and button items are enabled
' for each mode. bNoEvents is raised while code fills the controls, so those fills do not count as
' edits. Menu items, toolbar buttons and the F7/F8 keys all lead to btnEnde and btnSpeichern.
Partial Public Class EINST_ADRESSEN

#Region "allgemeine Deklarationen im Formular"

  Private AktFIRMA As Int32 = 0
  Private AktBENUTZER As String = iBSVariable.GLDLLVar.Benutzer


  '++. Referenz auf die Klasse
  Private m_EinstAdressen As clsEinstellungenAdressen
  ''' <summary>
  ''' Must be assigned before the form loads, with at least two columns named LKZ and T_LKZ, because
  ''' Load appends a blank row to it and binds it to ucboLKZ.
  ''' </summary>
  Friend dtLKZ As DataTable

  '###Weitere allgemeine Deklarationen für das Formular (per Hand):
  Private bNoEvents As Boolean
  ''' <summary>
  ''' L_MODUS, btnEnde_Click and FormClosing compare this against the exact strings ANZEIGEN, ÄNDERN
  ''' and NEU. Any other value matches none of their mode branches.
  ''' </summary>
  Private strModus As String
  ''' <summary>
  ''' Result of the last save attempt, which btnSpeichern_Click reads right after L_SPEICH_PARAM.
  ''' </summary>
  Private bSpeichernOK As Boolean

#End Region

#Region "Eigene Methoden"

  ''' <summary>
  ''' Copies the settings object into the controls, so m_EinstAdressen must already be loaded.
  ''' bNoEvents guards the assignments and is cleared at the end, whatever it was before.
  ''' </summary>
  Public Sub L_ANZ_PARAM()
    Try
      '###Anzeigen der Parameter:
      bNoEvents = True

      '++. Adressen
      uosSortAdressen.Value = m_EinstAdressen.SortAdressen
      uchkADAPnichtAutomatisch.Checked = m_EinstAdressen.ADAPnichtAutomatisch
      uchkNur1ADAP.Checked = m_EinstAdressen.Nur1ADAP

      '++. Gruppen
      uosSortGruppen.Value = m_EinstAdressen.SortGruppen
      uchkGruppenOeffnen.Checked = m_EinstAdressen.GruppenOeffnen

      '++. Untergruppen
      uosSortUntergruppen.Value = m_EinstAdressen.SortUntergruppen

      '++. Postanschrift
      uosPostanschrift.Value = m_EinstAdressen.Postanschrift
      ' The combo selects by its value member LKZ, not by the displayed T_LKZ text.
      ucboLKZ.Value = m_EinstAdressen.PostanschriftOhneLand


      bNoEvents = False
    Catch ex As Exception
      MessageBox.Show("Fehler in L_ANZ_PARAM:" & vbNewLine & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Sets the baseline toolbar and menu state once in Load. L_MODUS runs afterwards and overrides
  ''' the delete, new, save and end items for each mode, so only the search and hard-copy items keep
  ''' the state set here.
  ''' </summary>
  Public Sub L_INIT_CONTROLS()
    Try
      tsbNeu.Enabled = False
      tsbSpeichern.Enabled = True
      tsbLoeschen.Enabled = True
      tsbEnde.Enabled = True
      tsbSuchen.Enabled = False
      tsbHardCopy.Enabled = True

      tsmiMaskeSuchen.Enabled = False
      tsmiMaskeNeuerSatz.Enabled = False
      tsmiMaskeSpeichern.Enabled = True
      tsmiMaskeLoeschen.Enabled = True
      tsmiMaskeBeenden.Enabled = True

    Catch ex As Exception
      MessageBox.Show("Fehler in L_INIT_CONTROLS:" & vbNewLine & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Try
  End Sub

  ''' <summary>
  ''' ÄNDERN and NEU give the same state: saving is enabled and btnEnde is relabelled Verwerfen,
  ''' which discards instead of closing. ANZEIGEN disables saving and labels the button Ende. Delete
  ''' and new stay disabled in all three modes, and any other mode string leaves every control
  ''' unchanged.
  ''' </summary>
  Public Sub L_MODUS()
    '###Toolbaroptionen je nach Modus steuern (siehe Manual-Funktion):

    'Access-like

    If strModus = "ANZEIGEN" Then

      tsbLoeschen.Enabled = False
      tsmiMaskeLoeschen.Enabled = False

      tsbNeu.Enabled = False
      tsmiMaskeNeuerSatz.Enabled = False

      tsbEnde.Enabled = True
      tsmiMaskeBeenden.Enabled = True
      btnEnde.Enabled = True

      tsbSpeichern.Enabled = False
      tsmiMaskeSpeichern.Enabled = False
      btnSpeichern.Enabled = False

      btnEnde.Text = "Ende"

    ElseIf strModus = "ÄNDERN" Then
      tsbLoeschen.Enabled = False
      tsmiMaskeLoeschen.Enabled = False

      tsbNeu.Enabled = False
      tsmiMaskeNeuerSatz.Enabled = False

      tsbEnde.Enabled = True
      tsmiMaskeBeenden.Enabled = True
      btnEnde.Enabled = True

      tsbSpeichern.Enabled = True
      tsmiMaskeSpeichern.Enabled = True
      btnSpeichern.Enabled = True

      btnEnde.Text = "Verwerfen"

    ElseIf strModus = "NEU" Then

      tsbLoeschen.Enabled = False
      tsmiMaskeLoeschen.Enabled = False

      tsbNeu.Enabled = False
      tsmiMaskeNeuerSatz.Enabled = False

      tsbEnde.Enabled = True
      tsmiMaskeBeenden.Enabled = True
      btnEnde.Enabled = True

      tsbSpeichern.Enabled = True
      tsmiMaskeSpeichern.Enabled = True
      btnSpeichern.Enabled = True

      btnEnde.Text = "Verwerfen"

    End If

  End Sub

  ''' <summary>
  ''' Writes every control back into the settings object before calling Speichern, so after a failed
  ''' save the object holds the unsaved values. bSpeichernOK is reset first so that an exception
  ''' from any assignment or from Speichern leaves it False.
  ''' </summary>
  Public Sub L_SPEICH_PARAM()
    '###Parameter in Objekt übertragen und von dort in Datenbank speichern:
    bSpeichernOK = False
    Try
      '++. Adressen
      m_EinstAdressen.SortAdressen = iBSStr(uosSortAdressen.Value)
      m_EinstAdressen.ADAPnichtAutomatisch = uchkADAPnichtAutomatisch.Checked
      m_EinstAdressen.Nur1ADAP = uchkNur1ADAP.Checked

      '++. Gruppen
      m_EinstAdressen.SortGruppen = iBSStr(uosSortGruppen.Value)
      m_EinstAdressen.GruppenOeffnen = uchkGruppenOeffnen.Checked

      '++. Untergruppen
      m_EinstAdressen.SortUntergruppen = iBSStr(uosSortUntergruppen.Value)


      '++. Postanschrift
      m_EinstAdressen.Postanschrift = iBSStr(uosPostanschrift.Value)
      m_EinstAdressen.PostanschriftOhneLand = iBSStr(ucboLKZ.Value)

      '++.
      bSpeichernOK = m_EinstAdressen.Speichern()

    Catch ex As Exception
      MessageBox.Show("Fehler beim Speichern:" & vbNewLine & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub


#End Region

#Region "Form-Events"

  ''' <summary>
  ''' Menu and toolbar entries delegate to btnEnde and btnSpeichern through PerformClick.
  ''' PerformClick raises Click only while the button is enabled and visible, so the mode set by
  ''' L_MODUS also controls these routes.
  ''' </summary>
  Private Sub tsmiDateiBeenden_Click(sender As Object, e As EventArgs) Handles tsmiMaskeBeenden.Click
    btnEnde.PerformClick()
  End Sub

  Private Sub tsmiFZHilfe_Click(sender As Object, e As EventArgs) Handles tsmiFZHilfe.Click
    ' Simulates the F1 key so the form's KeyDown handler, which KeyPreview makes reachable, opens
    ' the help.
    SendKeys.Send("{F1}")
  End Sub

  Private Sub tsmiDateiNeuerSatz_Click(sender As Object, e As EventArgs) Handles tsmiMaskeNeuerSatz.Click

  End Sub

  Private Sub tsmiMaskeSuchen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeSuchen.Click

  End Sub

  Private Sub tsmiMaskeSpeichern_Click(sender As Object, e As EventArgs) Handles tsmiMaskeSpeichern.Click
    btnSpeichern.PerformClick()
  End Sub

  Private Sub tsmiMaskeLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeLoeschen.Click

  End Sub

  Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
    Call HardCopy(Me)
  End Sub

  Private Sub tsbEnde_Click(sender As Object, e As EventArgs) Handles tsbEnde.Click
    btnEnde.PerformClick()
  End Sub

  Private Sub tsbNeu_Click(sender As Object, e As EventArgs) Handles tsbNeu.Click

  End Sub

  Private Sub tsbEnde_MouseEnter(sender As Object, e As EventArgs) Handles tsbEnde.MouseEnter
    ' Shows the current caption, Ende or Verwerfen, so the tooltip names the action the current
    ' mode gives.
    tsbEnde.ToolTipText = btnEnde.Text
  End Sub

  Private Sub tsbSpeichern_Click(sender As Object, e As EventArgs) Handles tsbSpeichern.Click
    btnSpeichern.PerformClick()
  End Sub
  Private Sub tsbSpeichern_MouseEnter(sender As Object, e As EventArgs) Handles tsbSpeichern.MouseEnter
    tsbSpeichern.ToolTipText = btnSpeichern.Text
  End Sub

  Private Sub tsbSuchen_Click(sender As Object, e As EventArgs) Handles tsbSuchen.Click

  End Sub

  Private Sub tsbLoeschen_Click(sender As Object, e As EventArgs) Handles tsbLoeschen.Click

  End Sub

  Private Sub EINST_ADRESSEN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Try

      ' Lets the form's KeyDown see F1, F7 and F8 before the focused control does.
      Me.KeyPreview = True

      bNoEvents = True

      ' Added before binding so the combo offers an entry for no country. InitializeRow pins this
      ' row at the top.
      dtLKZ.Rows.Add("", "")

      ucboLKZ.DataSource = dtLKZ
      ucboLKZ.DisplayMember = "T_LKZ"
      ucboLKZ.ValueMember = "LKZ"


      ' Must run before L_MODUS, which overrides part of this state.
      L_INIT_CONTROLS()

      '++. Erzeugen des Einstellungs-Objekts
      '++. entsprechend der aktuellen Firma
      m_EinstAdressen = New clsEinstellungenAdressen(AktFIRMA, AktBENUTZER)

      '++. Einstellungen aus der Datenbank laden:
      m_EinstAdressen.Laden()

      'da die Werte aus der Datenbank kommen, ist schon hier der Modus für Anzeigen zu setzen
      'nicht erst am Ende der Initialisierung von Change der Felder
      strModus = "ANZEIGEN"

      ' The mode is set before the values are shown, and bNoEvents keeps the fill from switching
      ' it to ÄNDERN.
      L_MODUS()

      '++. Anzeigen der Parameter
      L_ANZ_PARAM()

      bNoEvents = False

    Catch ex As Exception
      MessageBox.Show("Fehler in EINST_ADRESSEN_Load:" & vbNewLine & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      ' Setting ANZEIGEN before Close keeps FormClosing from asking about unsaved changes after a
      ' failed load.
      strModus = "ANZEIGEN"
      Me.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Any mode other than ANZEIGEN counts as unsaved. Answering No cancels the close; Yes lets the
  ''' form close without saving.
  ''' </summary>
  Private Sub EINST_ADRESSEN_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    '###Kontrolle beim Beenden Formular:
    If strModus = "ANZEIGEN" Then

    Else
      If MessageBox.Show("Die Änderungen wurden noch nicht gespeichert." & vbCrLf & _
         "Wollen Sie trotzdem beenden ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
        e.Cancel = True
      Else

      End If
    End If
  End Sub

  Private Sub EINST_ADRESSEN_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
    If e.KeyCode = Keys.F7 Then
      btnEnde.PerformClick()
    ElseIf e.KeyCode = Keys.F8 Then
      btnSpeichern.PerformClick()
    ElseIf e.KeyCode = Keys.F1 Then
      ' F1 passes this form's name, together with iBSVariable.GLDLLVar.Verfahren_HOME, to
      ' HilfeAufrufen.
      Dim go As New telleRioGlobal '###F1-Taste an das iBS WINDOWS gesteuerte Programm Help Mate übergeben
      Call go.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
    End If

  End Sub


  ''' <summary>
  ''' In ÄNDERN or NEU this discards the edits: L_ANZ_PARAM refills the controls from
  ''' m_EinstAdressen without touching the database, and L_MODUS restores the ANZEIGEN toolbar
  ''' state.
  ''' </summary>
  Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
    '###Je nach Modus Form beenden/Zurückschalten:
    If strModus = "ANZEIGEN" Then
      Me.Close()
    ElseIf strModus = "ÄNDERN" Then

      strModus = "ANZEIGEN"
      L_MODUS()
      L_ANZ_PARAM()

    ElseIf strModus = "NEU" Then
      strModus = "ANZEIGEN"
      L_MODUS()
      L_ANZ_PARAM()
    End If
  End Sub

  Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
    '###gleich speichern:
    L_SPEICH_PARAM()
    ' The mode returns to ANZEIGEN only after a successful save, so FormClosing no longer asks.
    If bSpeichernOK Then
      strModus = "ANZEIGEN"
      L_MODUS()
    Else
      ' Reads the stored values back into the object; Laden reports its own errors.
      m_EinstAdressen.Laden()
    End If
  End Sub

  ''' <summary>
  ''' Handles all option sets and the country combo. Only the first edit in ANZEIGEN changes the
  ''' mode; later edits leave ÄNDERN or NEU as it is.
  ''' </summary>
  Private Sub Alle_ValueChanged(sender As Object, e As EventArgs) Handles uosSortUntergruppen.ValueChanged, uosSortGruppen.ValueChanged, uosSortAdressen.ValueChanged,
         uosPostanschrift.ValueChanged, ucboLKZ.ValueChanged


    If bNoEvents Then Exit Sub

    '###Wenn noch nicht passiert, Modus auf ÄNDERN wechseln:
    If strModus = "ANZEIGEN" Then
      strModus = "ÄNDERN"
      L_MODUS()
    End If
  End Sub

  ''' <summary>
  ''' Applies the same rule to the three checkboxes, so a checkbox edit also enables saving.
  ''' </summary>
  Private Sub uchkFelder_CheckedChanged(sender As Object, e As EventArgs) Handles uchkADAPnichtAutomatisch.CheckedChanged, uchkNur1ADAP.CheckedChanged,
    uchkGruppenOeffnen.CheckedChanged
    If bNoEvents Then Exit Sub

    '###Wenn noch nicht passiert, Modus auf ÄNDERN wechseln:
    If strModus = "ANZEIGEN" Then
      strModus = "ÄNDERN"
      L_MODUS()
    End If
  End Sub

#End Region

   ''' <summary>
   ''' Hides the headers, sorts the entries ascending by the T_LKZ text, shows T_LKZ first and LKZ
   ''' second, and hides every other column of dtLKZ.
   ''' </summary>
   Private Sub ucboLKZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboLKZ.InitializeLayout
    ''' <summary>
    '''Aussehen des Kombos Landeskennzeichen
    ''' </summary>

    '###Disp für alle Spalten:
    e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
    e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    e.Layout.Override.CellAppearance.BorderColor = Color.Silver
    e.Layout.Override.RowAppearance.BorderColor = Color.Silver

    '###Text der Spaltenheader
    e.Layout.Bands(0).ColHeadersVisible = False
    e.Layout.Bands(0).HeaderVisible = False
    e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

    '###Sortieren
    e.Layout.Bands(0).SortedColumns.Add("T_LKZ", False)

    '###Spalten ein- bzw. ausblenden, Disp, Textlänge
    Dim intPos As Integer
    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
      Select Case col.Key.ToUpper
        Case "T_LKZ"
          col.Width = 1
          col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
          col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
        Case "LKZ"
          ' Setting the minimum and maximum equal to the width keeps the code column at 50 when
          ' ResizeAllColumns fits the columns to the dropdown.
          col.Width = 50
          col.MinWidth = col.Width
          col.MaxWidth = col.Width
          col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
          col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
        Case Else
          col.Hidden = True
      End Select
    Next
    ' intPos hands out consecutive visible positions, 0 for T_LKZ and 1 for LKZ.
    intPos = 0
    e.Layout.Bands(0).Columns("T_LKZ").Header.VisiblePosition = intPos
    intPos += 1
    e.Layout.Bands(0).Columns("LKZ").Header.VisiblePosition = intPos
    intPos += 1


  End Sub

  Private Sub ucboLKZ_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ucboLKZ.InitializeRow
    Try
      'JK dürfen nicht wählbar sein. Sieht zusätzlich etwas anders aus
      If iBSStr(e.Row.Cells("LKZ").Value) = "" Then
        e.Row.Fixed = True
        e.Row.RowSpacingAfter = 3
      End If
    Catch ex As Exception
      ' Errors go to Fehlermeldung rather than a message box, and the row keeps its normal layout.
      Dim x As New Fehlermeldung(New StackTrace, ex, False, "")
    End Try
  End Sub

End Class
