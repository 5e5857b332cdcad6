' Code-behind for a print dialog. L_HOLE_DV lists the KABSP111*.LST print templates from the
' template folder in the DD_DV dropdown and loads the comment stored in the selected template into
' DRUVOR_KOM. The PDF, printer and preview checkboxes behave as one mutually exclusive choice.
' CB_BA can only be enabled while a Bauakte path is set, and L_HOLE_BA builds that Bauakte project
' path from the KABPRZ row. StartMerker suppresses the change handlers while the form is being set
' up. ASK dialogs are driven through ASKText and return their answer in DollarStatus.
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Friend Class KABSP111

  Inherits iBSForm

#Region "Deklarationen"

#End Region
  Private Sub L_HOLE_DV()
    Dim FirstPath As String = ""
    'DataTable für Anzeige Daten

    dtAnzeige = New DataTable
    ' The five string columns: KEY_ is the file name without extension and is used as the value,
    ' KOMM is the displayed text, PFAD is the full path, and VERZ is the folder.
    dtAnzeige.Columns.Add("KEY_", GetType(String))
    dtAnzeige.Columns.Add("TEXT", GetType(String))
    dtAnzeige.Columns.Add("PFAD", GetType(String))
    dtAnzeige.Columns.Add("VERZ", GetType(String))
    dtAnzeige.Columns.Add("KOMM", GetType(String))

    Dim Fil As String = ""
    Dim Kom As String = ""
    Dim T1 As String = ""
    Dim i As Integer = 0

    Dim LL_KOM As New GL.LLKommentar
    ' If the template folder is missing, no rows are added, i stays 0, and the "no template"
    ' message below is shown.
    If My.Computer.FileSystem.DirectoryExists(BAR_Global.DRUCKVORLAGEN) Then
      '*** Verzeichnis mit Listausgabedateien ist vorhanden.
      For Each foundFile As String In My.Computer.FileSystem.GetFiles(BAR_Global.DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "KABSP111*.LST")
        Fil = foundFile
        drAnzeige = dtAnzeige.NewRow
        ' Example: a file named KABSP111A.LST in the template folder gives KEY_ "KABSP111A", and
        ' the same text is used in KOMM while Kom is empty.
        drAnzeige.Item("KEY_") = GL.GLModule.iBSStr(System.IO.Path.GetFileNameWithoutExtension(Fil)).Trim
        drAnzeige.Item("TEXT") = "Drucken der Urkalkulation"
        drAnzeige.Item("PFAD") = GL.GLModule.iBSStr(Fil).Trim
        drAnzeige.Item("VERZ") = System.IO.Path.GetDirectoryName(Fil)
        ' Only when Kom is non-empty is it appended after "-->". That is the same separator the
        ' handlers split on, so S(0) always yields the template name.
        If GL.GLModule.iBSStr(Kom).Trim = "" Then
          drAnzeige.Item("KOMM") = GL.GLModule.iBSStr(System.IO.Path.GetFileNameWithoutExtension(Fil)).Trim
        Else
          drAnzeige.Item("KOMM") = GL.GLModule.iBSStr(System.IO.Path.GetFileNameWithoutExtension(Fil)).Trim & "-->" & GL.GLModule.iBSStr(Kom).Trim
        End If
        dtAnzeige.Rows.Add(drAnzeige)
        i = CInt(i + 1)

        ' Remembers the display text of the first template found, so it can be preselected when
        ' the dropdown has no value yet.
        If FirstPath = "" Then FirstPath = CStr(drAnzeige.Item("KOMM"))

        ' Shows each file in the status bar while scanning. Refresh repaints the form so the
        ' message is visible during the loop.
        iBS_SetStatusText("Lesen der Druckvorlagen...(" & GL.GLModule.iBSStr(Fil).Trim & ")")
        Refresh()
      Next
    End If

    iBS_SetStatusText("")
    Refresh()

    ' No template was found: inform the user with a single OK button and leave before the dropdown
    ' is bound, so DD_DV stays without a data source.
    If i = 0 Then

      ASKText = ""
      PutItemID(ASKText, "T0", "Für das Programm existiert 'noch' keine Druckvorlage!")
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
      PutItemID(ASKText, "BI", "F")
      ' DollarStatus is reset before ASK so that a stale answer from an earlier dialog is not read
      ' back.
      DollarStatus = 0

      ASK()
      Exit Sub

    End If

    DD_DV.Appearance.ForeColor = FARBE_ANZ_V
    DD_DV.Appearance.BackColor = FARBE_ANZ_H

    ' Binding must come before the Value check below, because the preselection relies on the rows
    ' being present.
    DD_DV.DataSource = dtAnzeige
    DD_DV.ValueMember = "KEY_"
    DD_DV.DisplayMember = "KOMM"
    'Wert für Druckvorlagen vorbelegen
    If DD_DV.Value = "" Then
      DD_DV.Value = FirstPath
    End If

    ' Any failure while splitting the value or reading the comment is caught and ignored.
    ' DRUVOR_KOM.Text then keeps whatever it held.
    Try
      ' Splitting on "-->" keeps the template name in S(0). Example: "KABSP111A-->Entwurf" gives
      ' the file DRUCKVORLAGEN\KABSP111A.LST. A value without the separator gives a single element
      ' holding the whole value.
      Dim S As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
      ' S(0) = Pfad, S(1) = Komm.

      LL_KOM.LeseKommentar(DRUCKVORLAGEN & "\" & S(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
    Catch ex As Exception

    End Try

  End Sub

  ''' <summary>
  ''' Whenever the user picks another template, the comment box is cleared and refilled from that
  ''' template's file. The handler does nothing while StartMerker is set during setup.
  ''' </summary>
  Private Sub DD_DV_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_DV.ValueChanged

    If StartMerker Then
      Exit Sub
    End If

    DRUVOR_KOM.Text = ""
    Dim LL_KOM As New GL.LLKommentar

    Try
      Dim S As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
      ' S(0) = Pfad, S(1) = Komm.

      LL_KOM.LeseKommentar(DRUCKVORLAGEN & "\" & S(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
    Catch ex As Exception

    End Try

    ' Toggles the dropdown's open state after each selection.
    DD_DV.ToggleDropdown()

  End Sub

  ''' <summary>
  ''' Hides every dropdown column except KOMM, hides the headers, and gives KOMM a width of 500 and
  ''' the display colours. Layout errors are reported through Fehlermeldung rather than thrown.
  ''' </summary>
  Private Sub DRUVOR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
    Try
      Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

      DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
      DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

      Band.ColHeadersVisible = False

      For Each Col As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band.Columns

        Col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
        Col.Header.Appearance.BackColor = HeaderFarbe
        Col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        Select Case Col.Key.ToLower
          Case "komm"
            Col.Header.Caption = "Kommentar"
            Col.Width = 500
            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            Col.CellAppearance.ForeColor = FARBE_ANZ_V
            Col.CellAppearance.BackColor = FARBE_ANZ_H
          Case Else
            Col.Hidden = True
        End Select

      Next

      ' i goes from -1 to 0, so KOMM is moved to the first visible position.
      Dim i As Int32
      i = -1

      i = CInt(i + 1)
      e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = i
    Catch ex As Exception
      Dim ST As New StackTrace
      Dim MB As New Fehlermeldung(ST, ex, False, "")
    End Try

  End Sub

  ''' <summary>
  ''' Clicking PDF unticks printer and preview. If the click left PDF unticked, it is ticked again,
  ''' so one output option always stays selected. The Bauakte checkbox is enabled only when BAUAKTE
  ''' is set.
  ''' </summary>
  Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click

    If CB_PDF.Checked = False Then
      CB_PDF.Checked = True
    Else
      CB_DRD.Checked = False
      CB_VOR.Checked = False

      If BAUAKTE = "" Then
        Exit Sub
      Else
        If CB_PDF.Checked Then
          CB_BA.Enabled = True
        Else
          CB_BA.Enabled = False
        End If
      End If

    End If

  End Sub

  ''' <summary>
  ''' Preview excludes PDF and printer. It disables CB_BA only when BAUAKTE is set; otherwise it
  ''' returns before touching CB_BA.
  ''' </summary>
  Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click

    If CB_VOR.Checked = False Then
      CB_VOR.Checked = True
    Else
      CB_PDF.Checked = False
      CB_DRD.Checked = False


      If BAUAKTE = "" Then
        Exit Sub
      Else
        CB_BA.Enabled = False
      End If

    End If

  End Sub

  ''' <summary>
  ''' The printer option excludes the others and always disables CB_BA, even when BAUAKTE is empty.
  ''' </summary>
  Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click

    If CB_DRD.Checked = False Then
      CB_DRD.Checked = True
    Else
      CB_PDF.Checked = False
      CB_VOR.Checked = False
      CB_BA.Enabled = False
    End If

  End Sub

#Region "Checkboxen"

  ''' <summary>
  ''' Every checkbox gets the same Enter/Leave pair: Enter shows a status hint and the active
  ''' colour, and Leave clears the hint and restores the grey 240,240,240.
  ''' </summary>
  Private Sub CB_PDF_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PDF.Enter

    iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")

    CB_PDF.BackColor = FARBE_AKT_H

  End Sub

  ''' <summary>
  ''' Up, Down and Enter move focus along the chain PDF, printer, preview, F8. The other listed keys
  ''' are caught but do nothing.
  ''' </summary>
  Private Sub CB_PDF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_PDF.KeyDown

    Select Case e.KeyValue

      Case Keys.Up
        CB_PDF.Focus()
      Case Keys.Down
        CB_DRD.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.End
      Case Keys.Enter
        CB_DRD.Focus()
      Case Keys.F16
    End Select

  End Sub

  Private Sub CB_PDF_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PDF.Leave

    iBS_SetStatusText("")

    CB_PDF.BackColor = Color.FromArgb(240, 240, 240)

  End Sub

  Private Sub CB_DRD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRD.Enter

    iBS_SetStatusText("Aktiviert: Es wird wird auf den gewählten Drucker gedruckt.")

    CB_DRD.BackColor = FARBE_AKT_H

  End Sub

  Private Sub CB_DRD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_DRD.KeyDown

    Select Case e.KeyValue

      Case Keys.Up
        CB_PDF.Focus()
      Case Keys.Down
        CB_VOR.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.End
      Case Keys.Enter
        CB_VOR.Focus()
      Case Keys.F16
    End Select

  End Sub

  Private Sub CB_DRD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRD.Leave

    iBS_SetStatusText("")

    CB_DRD.BackColor = Color.FromArgb(240, 240, 240)

  End Sub

  Private Sub CB_VOR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VOR.Enter

    iBS_SetStatusText("Aktiviert: Vorschau von L+L.")

    CB_VOR.BackColor = FARBE_AKT_H

  End Sub

  Private Sub CB_VOR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_VOR.KeyDown

    Select Case e.KeyValue

      Case Keys.Up
        CB_DRD.Focus()
      Case Keys.Down
        F8.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.End
      Case Keys.Enter
        F8.Focus()
      Case Keys.F16
    End Select

  End Sub

  Private Sub CB_VOR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VOR.Leave

    iBS_SetStatusText("")

    CB_VOR.BackColor = Color.FromArgb(240, 240, 240)

  End Sub

  Private Sub CB_BA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_BA.Enter

    iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAUAKTE & "gespeichert.")

    CB_BA.BackColor = FARBE_AKT_H

  End Sub

  ''' <summary>
  ''' From the Bauakte box, Up returns to PDF, while Down and Enter jump straight to F8.
  ''' </summary>
  Private Sub CB_BA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_BA.KeyDown

    Select Case e.KeyValue

      Case Keys.Up
        CB_PDF.Focus()
      Case Keys.Down
        F8.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.End
      Case Keys.Enter
        F8.Focus()
      Case Keys.F16
    End Select

  End Sub

  Private Sub CB_BA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_BA.Leave

    iBS_SetStatusText("")

    CB_BA.BackColor = Color.FromArgb(240, 240, 240)
  End Sub

  ''' <summary>
  ''' After the option changes, L_SCHRIST runs and the options menu is reopened, so the menu does
  ''' not close on the click. Skipped during setup.
  ''' </summary>
  Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged

    If StartMerker Then
      Exit Sub
    End If

    L_SCHRIST()
    tsm_OPTIONEN.ShowDropDown()

  End Sub

#End Region

  ''' <summary>
  ''' While the comment is being edited, the dropdown is hidden and the comment box moves into its
  ''' place, widened by the dropdown's width. DRUVOR_KOM_Leave reverses this.
  ''' </summary>
  Private Sub DRUVOR_KOM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Enter
    DD_DV.Hide()
    DRUVOR_KOM.Location = New System.Drawing.Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
    DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
    LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
    DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V
    DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
    Refresh()
  End Sub

  ''' <summary>
  ''' Up, Down and Enter all hand focus to F8, which triggers DRUVOR_KOM_Leave and its save
  ''' question.
  ''' </summary>
  Private Sub DRUVOR_KOM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DRUVOR_KOM.KeyDown
    Select Case e.KeyValue
      Case Keys.Up
        F8.Focus()
      Case Keys.Down
        F8.Focus()
      Case Keys.Right
      Case Keys.Left
      Case Keys.PageDown
      Case Keys.Home
      Case Keys.Enter
        F8.Focus()
      Case Keys.End

    End Select
  End Sub

  Private Sub DRUVOR_KOM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Leave
    DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
    DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
    iBS_SetStatusText("")
    Refresh()

    ' The template name is taken from the dropdown value before the layout is restored. iBSStr is
    ' applied to the value before splitting.
    Dim S As String() = GL.GLModule.iBSStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)

    ' Restores the fixed position and width the comment box has while the dropdown is shown next
    ' to it.
    DRUVOR_KOM.Location = New System.Drawing.Point(392, DRUVOR_KOM.Location.Y)
    DRUVOR_KOM.Width = 194
    DD_DV.Show()
    LB_Druckvorlagen.Text = "Druckvorlagen"
    ASKText = ""
    PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
    PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
    PutItemID(ASKText, "T2", "in die Druckvorlage")
    PutItemID(ASKText, "T3", "'" & S(0) & "'")
    PutItemID(ASKText, "T4", "übernommen werden?")
    PutItemID(ASKText, "T5", "")
    PutItemID(ASKText, "B0", "OK")
    PutItemID(ASKText, "B1", "Nein")
    PutItemID(ASKText, "B2", "")
    PutItemID(ASKText, "B3", "")
    PutItemID(ASKText, "B4", "")
    PutItemID(ASKText, "B5", "")
    PutItemID(ASKText, "BI", "?")
    DollarStatus = 0
    ASK()
    ' The comment is written back into the .LST file only when ASK leaves DollarStatus at 1. Any
    ' other answer leaves the file unchanged, although the edited text stays in the box.
    If (DollarStatus = 1) Then
      '*** Schreibe Kommentar zurück...
      Dim LL_KOM As New GL.LLKommentar
      Dim RueckGab As String = ""
      LL_KOM.SchreibeKommentar(DRUCKVORLAGEN & "\" & S(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, RueckGab)
    End If

  End Sub
  ''' <summary>
  ''' Created on the first hover and reused afterwards, so repeated mouse-overs do not allocate a
  ''' new Font each time. F7, F8 and F11 follow the same pattern.
  ''' </summary>
  Private F5_HoverFont As Font

  ''' <summary>
  ''' Hovering highlights the key, switches it to the bold font and also moves keyboard focus to it.
  ''' MouseLeave restores the colour and the shared font FTAf0.
  ''' </summary>
  Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
    F5.ForeColor = FTAbs
    If F5_HoverFont Is Nothing Then F5_HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
    F5.Font = F5_HoverFont
    F5.Focus()
  End Sub

  Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
    F5.ForeColor = FTAbi
    F5.Font = FTAf0
  End Sub

  Private F7_HoverFont As Font

  Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
    F7.ForeColor = FTAbs
    If F7_HoverFont Is Nothing Then F7_HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
    F7.Font = F7_HoverFont
    F7.Focus()
  End Sub

  Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
    F7.ForeColor = FTAbi
    F7.Font = FTAf0
  End Sub

  Private F8_HoverFont As Font

  Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
    F8.ForeColor = FTAbs
    If F8_HoverFont Is Nothing Then F8_HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
    F8.Font = F8_HoverFont
    F8.Focus()
  End Sub

  Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
    F8.ForeColor = FTAbi
    F8.Font = FTAf0
  End Sub

  Private F11_HoverFont As Font

  Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
    F11.ForeColor = FTAbs
    If F11_HoverFont Is Nothing Then F11_HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
    F11.Font = F11_HoverFont
    F11.Focus()
  End Sub

  Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
    F11.ForeColor = FTAbi
    F11.Font = FTAf0
  End Sub

  ''' <summary>
  ''' Writes BAUAKTE_PROJEKT only after a KABPRZ row with a usable BAUAKTE entry is found. On any
  ''' earlier exit the value stays empty, or unchanged if BAUAKTE itself is empty.
  ''' </summary>
  Private Sub L_HOLE_BA()
    'Mit diesem Unterprogramm wird überprüft, ob zu dem Projekt schon eine Bauakte/-projekt angelegt wurde.
    'Wenn schon eine BaA/BaP angelegt wurde, wird der Pfad & das Projekt zurückgegeben.

    If BAUAKTE = "" Then Exit Sub

    BAUAKTE_PROJEKT = ""
    Dim BAUA_STAMM As String = ""

    Dim odbcCOMMAND As New Odbc.OdbcCommand

    With odbcCOMMAND

      .parameters.clear()

      ' Using disposes the command when the block ends, including on the early Exit Sub paths.
      Using odbcCOMMAND
        Try
          .Connection = cnnPGMKAIBS
          .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
          ' The parameters are positional: their order must match the two ? placeholders, FIRMA
          ' first and then PROJEKT.
          .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
          .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
          .CommandType = System.Data.CommandType.Text
          daKABPRZ.SelectCommand = odbcCOMMAND

          dtKABPRZ = New DataTable
          daKABPRZ.Fill(dtKABPRZ)

          If dtKABPRZ.Rows.Count = 0 Then Exit Sub

          ' BAUAKTE is read as an item out of the DATEN column of the first matching row. Any
          ' further rows are ignored.
          BAUA_STAMM = GL.GLModule.iBSStr(UFModule.GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE"))

          ' A stored value shorter than four characters counts as no Bauakte, and the project path
          ' stays empty.
          If BAUA_STAMM.Length < 4 Then
            Exit Sub
          End If
          ' Example: BAUAKTE "BA", stored value "1234" and BAUAKTE_PR "P1" give "BA\1234\P1". An
          ' empty BAUAKTE_PR gives "BA\1234".
          If GL.GLModule.iBSStr(BAUAKTE_PR).Trim = "" Then
            BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUA_STAMM
          Else
            BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUA_STAMM & "\" & BAUAKTE_PR
          End If

        Catch ex As Exception
          Dim ST As New StackTrace
          Dim MB As New Fehlermeldung(ST, ex, False, "")
        End Try
      End Using

    End With

  End Sub

End Class
