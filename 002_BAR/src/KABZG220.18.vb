' Runs the print side of the KABZG220 form and its toolbar options. L_HOLE_DV lists the
' KABZG220*.LST templates in DRUCKVORLAGEN into dtAnzeige, binds them to the DD_DV combo and loads
' the chosen template's comment, which DD_DV_ValueChanged reloads on each new choice. L_LLDESIGNER
' opens a template in the List & Label designer, bound to LLDRUCK. The CB_PDF, CB_DRD and CB_VOR
' click handlers keep exactly one output mode checked, and the tsm_MH_* menu items switch the
' quantity source, reload data through L_NR, L_HOLE_PS and L_HOLE_KA, and then filter the KAANZ
' grid. Handlers guarded by StartMerker do nothing while that flag is set.
Imports System.Data

Partial Class KABZG220
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Drucken"
  ''' <summary>
  ''' Opens the designer for the template file _vorlage, with LLDRUCK as data source and table
  ''' "KOPF" as the driving member. The Using block disposes the ListLabel object on every exit
  ''' path, including the early Exit Sub.
  ''' </summary>
  Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, _vorlage As String)
    Using List As New combit.Reporting.ListLabel
      Try
        ' If the licence cannot be applied, the error is reported through GL.Fehlermeldung and the
        ' method returns before the designer is ever opened.
        List.LicensingInfo = GL.iBSVariable.gldllvar.LL_LicensingInfo
      Catch ex As Exception
        Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Exit Sub
      End Try
      Try
        List.CompressStorage = True
        List.DataSource = LLDRUCK
        List.DataMember = "KOPF"
        ' AsFields exposes the master table's columns as List & Label fields rather than as a
        ' separate table.
        List.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsFields
        List.AutoDialogTitle = "Vorlagen-Name: " & _vorlage
        List.AutoProjectType = combit.Reporting.LlProject.List
        List.AutoProjectFile = _vorlage
        ' With the file selection dialog turned off, the designer opens _vorlage directly, so the
        ' caller must pass a full, usable path.
        List.AutoShowSelectFile = False
        List.Design()
      Catch ex As Exception
        ' ASKText is rebuilt from empty as key/value items: T0 to T5 hold text lines, B0 to B5
        ' hold button captions, and BI is passed through to ASK. Clearing it first keeps items
        ' from an earlier message from showing up here.
        ASKText = ""
        PutItemID(ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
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
        ' DollarStatus is reset before ASK, so any code reading it afterwards sees the result of
        ' this dialog only.
        DollarStatus = 0
        ASK()
      End Try
    End Using
  End Sub
  ''' <summary>
  ''' Rebuilds dtAnzeige from scratch on every call, so the combo never keeps rows from an earlier
  ''' scan. It then binds the table to DD_DV, or shows a message when no template exists.
  ''' </summary>
  Private Sub L_HOLE_DV()

    Dim erster As String = ""
    dtAnzeige = New DataTable
    dtAnzeige.Columns.Add("KEY_", GetType(System.String))
    dtAnzeige.Columns.Add("TEXT", GetType(System.String))
    dtAnzeige.Columns.Add("PFAD", GetType(System.String))
    dtAnzeige.Columns.Add("VERZ", GetType(System.String))
    dtAnzeige.Columns.Add("KOMM", GetType(System.String))

    Dim file As String = "", vkomm As String = "", kopieText As String = ""
    Dim z As Integer = 0
    Dim VLZ As New GL.LLKommentar

    If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
      ' Only the top level of DRUCKVORLAGEN is searched, and only files whose name starts with
      ' KABZG220 and ends in .LST are listed.
      For Each file In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "KABZG220*.LST")
        drAnzeige = dtAnzeige.NewRow()
        drAnzeige("KEY_") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(file)).Trim
        drAnzeige("TEXT") = "Drucken der Urkalkulation"
        drAnzeige("PFAD") = iBSStr(file).Trim
        drAnzeige("VERZ") = System.IO.Path.GetDirectoryName(file)
        ' A non-empty vkomm makes KOMM "name-->comment", for example "KABZG220A-->Kurz". The "-->"
        ' separator is what the later Split cuts on to get the bare file name back.
        If Not iBSStr(vkomm).Trim = "" Then
          drAnzeige("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(file)).Trim & "-->" & iBSStr(vkomm).Trim
        Else
          drAnzeige("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(file)).Trim
        End If
        dtAnzeige.Rows.Add(drAnzeige)
        ' z counts the listed templates. A count of zero after the loop leads to the "no template"
        ' message instead of binding the combo.
        z += 1

        ' erster keeps the KOMM text of the first listed file, which becomes the default choice
        ' when the combo has no value yet.
        If erster = "" Then erster = drAnzeige("KOMM")

        iBS_SetStatusText("Lesen der Druckvorlagen...(" & iBSStr(file).Trim & ")")
        ' The refresh repaints the form inside the loop, so the status text changes visibly for
        ' each file read.
        Me.Refresh()
      Next
    End If

    If z = 0 Then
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
      DollarStatus = 0
      ASK()
    Else
      DD_DV.Appearance.ForeColor = FARBE_ANZ_V
      DD_DV.Appearance.BackColor = FARBE_ANZ_H

      DD_DV.DataSource = dtAnzeige
      DD_DV.ValueMember = "KEY_"
      DD_DV.DisplayMember = "KOMM"
      ' An existing selection is kept across reloads; the first entry is filled in only when the
      ' value is empty.
      If DD_DV.Value = "" Then DD_DV.Value = erster
      Try
        ' Taking part 0 of the split strips any "-->comment" suffix, so "KABZG220A-->Kurz" becomes
        ' DRUCKVORLAGEN\KABZG220A.LST. Any exception here is swallowed, so a missing or unreadable
        ' file just leaves no comment shown.
        Dim tmppath As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        VLZ.LeseKommentar(DRUCKVORLAGEN & "\" & tmppath(0) & ".LST", GL.iBSVariable.gldllvar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
      Catch ex As Exception

      End Try
    End If
  End Sub

    ''' <summary>
    ''' The comment box is cleared before the new template's comment is read, so a failed read
    ''' leaves it empty rather than showing the previous template's text. The dropdown is then
    ''' closed once a choice is made.
    ''' </summary>
    Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged
        If StartMerker Then Exit Sub

        DRUVOR_KOM.Text = ""
        Dim VLZ As New GL.LLKommentar
        Try
            Dim tmppath As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            VLZ.LeseKommentar(DRUCKVORLAGEN & "\" & tmppath(0) & ".LST", GL.iBSVariable.gldllvar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
        Catch ex As Exception

        End Try

        If DD_DV.IsDroppedDown Then DD_DV.ToggleDropdown()
    End Sub

    ''' <summary>
    ''' Styles the DD_DV dropdown list. Headers are hidden, every column except KOMM is hidden, and
    ''' KOMM is moved to the first visible position.
    ''' </summary>
    Private Sub DRUVOR_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            '--> Ultracombo
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False
            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each col In band.Columns

                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = HeaderFarbe

                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                Select Case col.Key.ToLower

                    Case "komm"
                        col.Header.Caption = "Kommentar"
                        col.Width = 500
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        col.Hidden = True

                End Select

            Next col

            ' position starts at -1 and is raised once, so KOMM gets visible position 0.
            Dim position As Integer = -1

            position += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = position

        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' CB_PDF, CB_DRD and CB_VOR act as one group. A click that leaves a box unchecked checks it
    ''' again, so some mode always stays selected; otherwise the other two are cleared. Choosing PDF
    ''' enables CB_BA only when BAUAKTE is not empty.
    ''' </summary>
    Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click
        If Me.CB_PDF.Checked = False Then
            Me.CB_PDF.Checked = True
        Else
            Me.CB_DRD.Checked = False
            Me.CB_VOR.Checked = False
            If Not BAUAKTE = "" Then
                If Me.CB_PDF.Checked = True Then
                    Me.CB_BA.Enabled = True
                Else
                    Me.CB_BA.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing preview disables CB_BA, but only when BAUAKTE is set; with an empty BAUAKTE the
    ''' CB_BA state is left as it was.
    ''' </summary>
    Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click
        If Me.CB_VOR.Checked = False Then
            Me.CB_VOR.Checked = True
        Else
            Me.CB_PDF.Checked = False
            Me.CB_DRD.Checked = False
            If Not BAUAKTE = "" Then
                Me.CB_BA.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing the printer disables CB_BA whatever BAUAKTE holds.
    ''' </summary>
    Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click
        If Me.CB_DRD.Checked = False Then
            Me.CB_DRD.Checked = True
        Else
            Me.CB_PDF.Checked = False
            Me.CB_VOR.Checked = False
            Me.CB_BA.Enabled = False
        End If
    End Sub

  Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter
    iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
  End Sub
  ''' <summary>
  ''' Arrow up/down and Return move the focus through PDF, DRD, VOR and then F8; the other listed
  ''' keys just end the handler. e.Handled is never set, so the control's default key handling still
  ''' runs afterwards.
  ''' </summary>
  Private Sub CB_PDF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_PDF.KeyDown
    Select Case e.KeyValue
      Case 38 ' UP
        Me.CB_PDF.Focus()
        Exit Sub
      Case 40 ' DOWN
        Me.CB_DRD.Focus()
        Exit Sub
      Case 39 ' RIGHT
        Exit Sub
      Case 37 ' LEFT
        Exit Sub
      Case 34 ' PGDOWN
        Exit Sub
      Case 36 ' POS1
        Exit Sub
      Case 35 ' ENDE
        Exit Sub
      Case 13 ' RETURN
        Me.CB_DRD.Focus()
        Exit Sub
      Case 127 ' DEL
        Exit Sub
    End Select
  End Sub
  Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave
    iBS_SetStatusText("")
  End Sub
  Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter
    iBS_SetStatusText("Aktiviert: Es wird wird auf den gewählten Drucker gedruckt.")
  End Sub
  Private Sub CB_DRD_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_DRD.KeyDown
    Select Case e.KeyValue
      Case 38 ' UP
        Me.CB_PDF.Focus()
        Exit Sub
      Case 40 ' DOWN
        Me.CB_VOR.Focus()
        Exit Sub
      Case 39 ' RIGHT
        Exit Sub
      Case 37 ' LEFT
        Exit Sub
      Case 34 ' PGDOWN
        Exit Sub
      Case 36 ' POS1
        Exit Sub
      Case 35 ' ENDE
        Exit Sub
      Case 13 ' RETURN
        Me.CB_VOR.Focus()
        Exit Sub
      Case 127 ' DEL
        Exit Sub
    End Select
  End Sub
  Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave
    iBS_SetStatusText("")
  End Sub
  Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter
    iBS_SetStatusText("Aktiviert: Vorschau von L+L.")
  End Sub
  Private Sub CB_VOR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_VOR.KeyDown
    Select Case e.KeyValue
      Case 38 ' UP
        Me.CB_DRD.Focus()
        Exit Sub
      Case 40 ' DOWN
        Me.F8.Focus()
        Exit Sub
      Case 39 ' RIGHT
        Exit Sub
      Case 37 ' LEFT
        Exit Sub
      Case 34 ' PGDOWN
        Exit Sub
      Case 36 ' POS1
        Exit Sub
      Case 35 ' ENDE
        Exit Sub
      Case 13 ' RETURN
        Me.F8.Focus()
        Exit Sub
      Case 127 ' DEL
        Exit Sub
    End Select
  End Sub
  Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave
    iBS_SetStatusText("")
  End Sub
  Private Sub CB_BA_Enter(sender As Object, e As EventArgs) Handles CB_BA.Enter
    iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAR_Global.BAUAKTE & "gespeichert.")
  End Sub
  ''' <summary>
  ''' From CB_BA, Up goes back to CB_PDF and Down or Return jumps to F8, skipping the other output
  ''' boxes.
  ''' </summary>
  Private Sub CB_BA_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CB_BA.KeyDown
    Select Case e.KeyValue
      Case 38 ' UP
        Me.CB_PDF.Focus()
        Exit Sub
      Case 40 ' DOWN
        Me.F8.Focus()
        Exit Sub
      Case 39 ' RIGHT
        Exit Sub
      Case 37 ' LEFT
        Exit Sub
      Case 34 ' PGDOWN
        Exit Sub
      Case 36 ' POS1
        Exit Sub
      Case 35 ' ENDE
        Exit Sub
      Case 13 ' RETURN
        Me.F8.Focus()
        Exit Sub
      Case 127 ' DEL
        Exit Sub
    End Select
  End Sub
  Private Sub CB_BA_Leave(sender As Object, e As EventArgs) Handles CB_BA.Leave
    iBS_SetStatusText("")
  End Sub
  ''' <summary>
  ''' With ART "AUS" the progress bar is hidden and CB_HKA and CB_KA0 are shown again. Any other ART
  ''' resets the bar to 0 at UPB's position, with a step of 1 and a maximum of V_MAX. Its width is
  ''' Panel1's width minus five button widths; for example, 1000 minus five buttons of 100 each
  ''' gives 500.
  ''' </summary>
  Private Sub L_PB_DRU(ART As String, V_MAX As Integer)
    If ART = "AUS" Then
      Me.UPB_DRUCK.Hide()
      Me.CB_HKA.Visible = True
      Me.CB_KA0.Visible = True
    Else
      Me.UPB_DRUCK.Value = 0
      Me.UPB_DRUCK.Location = New Point(Me.UPB.Location.X, Me.UPB.Location.Y)
      Me.UPB_DRUCK.Width = Me.Panel1.Width - Me.F2.Width - Me.F5.Width - Me.F7.Width - Me.F8.Width - Me.F11.Width
      Me.UPB_DRUCK.Show()
      Me.UPB_DRUCK.Show()
      Me.UPB_DRUCK.Maximum = V_MAX
      Me.UPB_DRUCK.Step = 1
    End If
  End Sub
#End Region
#Region "ToolbuttonRahmen"
  ''' <summary>
  ''' The three tsm_MH items form one exclusive choice. If the clicked item reads unchecked, it is
  ''' checked again and the menu is reopened with no reload. Otherwise the other two are cleared,
  ''' the caption and colour are updated, and the data is reloaded in the order L_NR, L_HOLE_PS,
  ''' L_HOLE_KA before KAANZ is filtered.
  ''' </summary>
  Private Sub tsm_MH_LV_Click(sender As Object, e As EventArgs) Handles tsm_MH_LV.Click
    If tsm_MH_LV.Checked = False Then
      tsm_MH_LV.Checked = True
      Me.tssb_MH.ShowDropDown()
    Else
      tsm_MH_LV.Checked = True
      tsm_MH_FA.Checked = False
      tsm_MH_VA.Checked = False
      tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen"
      tssb_MH.Text = "Mengenherkunft: LV-Mengen"
      tssb_MH.ForeColor = Color.Blue
      tssb_MH.BackColor = HeaderFarbe
      L_NR()
      L_HOLE_PS()
      L_HOLE_KA()
      If CB_HKA.Checked = True Then
        ' The loop walks backwards so that deleting a row does not shift the indexes of rows still
        ' to be visited. Delete(False) removes each row without a confirmation prompt.
        For i As Integer = KAANZ.Rows.Count - 1 To 0 Step -1
          Dim row0 As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(i)
          If Not iBSStr(row0.Cells("HKA").Value).Trim = "" Then
            row0.Delete(False)
          End If
        Next
        For i As Integer = KAANZ.Rows.Count - 1 To 0 Step -1
          Dim row1 As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(i)
          If Not iBSStr(row1.Cells("HKA").Value).Trim = "" Then
            row1.Delete(False)
          End If
        Next
      Else
        ' With CB_KA0 checked, rows are removed only when HKA is non-empty and NET is empty or
        ' exactly the text "0,00". A row with NET "0,00" and an empty HKA is kept, and because NET
        ' is compared as text, a value such as "0.00" would not match.
        L_HOLE_KA()
        If CB_KA0.Checked = True Then
          For i As Integer = KAANZ.Rows.Count - 1 To 0 Step -1
            Dim row1 As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(i)
            If (iBSStr(row1.Cells("NET").Value).Trim = "0,00" Or iBSStr(row1.Cells("NET").Value).Trim = "") And Not iBSStr(row1.Cells("HKA").Value).Trim = "" Then
              row1.Delete(False)
            End If
          Next
        End If
      End If
    End If
  End Sub
  ''' <summary>
  ''' Same flow as the LV item, but with red captions and "Fakturmengen". Here the zero-value filter
  ''' is wrapped in a Try, so errors while filtering are ignored.
  ''' </summary>
  Private Sub tsm_MH_FA_Click(sender As Object, e As EventArgs) Handles tsm_MH_FA.Click
    If tsm_MH_FA.Checked = False Then
      tsm_MH_FA.Checked = True
      Me.tssb_MH.ShowDropDown()
    Else
      tsm_MH_FA.Checked = True
      tsm_MH_LV.Checked = False
      tsm_MH_VA.Checked = False
      tssb_MH.ToolTipText = "Mengenherkunft: Fakturmengen"
      tssb_MH.Text = "Mengenherkunft: Fakturmengen"
      tssb_MH.ForeColor = Color.Red
      tssb_MH.BackColor = HeaderFarbe
      L_NR()
      L_HOLE_PS()
      L_HOLE_KA()
      If CB_HKA.Checked = True Then
        For i As Integer = KAANZ.Rows.Count - 1 To 0 Step -1
          Dim row0 As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(i)
          If Not iBSStr(row0.Cells("HKA").Value).Trim = "" Then
            row0.Delete(False)
          End If
        Next
        For i As Integer = KAANZ.Rows.Count - 1 To 0 Step -1
          Dim row1 As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(i)
          If Not iBSStr(row1.Cells("HKA").Value).Trim = "" Then
            row1.Delete(False)
          End If
        Next
      Else
        L_HOLE_KA()
        Try

          If CB_KA0.Checked = True Then
            For i As Integer = KAANZ.Rows.Count - 1 To 0 Step -1
              Dim row1 As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(i)
              If (iBSStr(row1.Cells("NET").Value).Trim = "0,00" Or iBSStr(row1.Cells("NET").Value).Trim = "") And Not iBSStr(row1.Cells("HKA").Value).Trim = "" Then
                row1.Delete(False)
              End If
            Next
          End If
        Catch ex As Exception

        End Try
      End If
    End If
  End Sub
  ''' <summary>
  ''' Same flow as the FA item, with the caption "VA Mengen"; the zero-value filter is not wrapped
  ''' in a Try here.
  ''' </summary>
  Private Sub tsm_MH_VA_Click(sender As Object, e As EventArgs) Handles tsm_MH_VA.Click
    If tsm_MH_VA.Checked = False Then
      tsm_MH_VA.Checked = True
      Me.tssb_MH.ShowDropDown()
    Else
      tsm_MH_VA.Checked = True
      tsm_MH_LV.Checked = False
      tsm_MH_FA.Checked = False
      tssb_MH.ToolTipText = "Mengenherkunft: VA Mengen"
      tssb_MH.Text = "Mengenherkunft: VA Mengen"
      tssb_MH.ForeColor = Color.Red
      tssb_MH.BackColor = HeaderFarbe
      L_NR()
      L_HOLE_PS()
      L_HOLE_KA()
      If CB_HKA.Checked = True Then
        For i As Integer = KAANZ.Rows.Count - 1 To 0 Step -1
          Dim row0 As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(i)
          If Not iBSStr(row0.Cells("HKA").Value).Trim = "" Then
            row0.Delete(False)
          End If
        Next
        For i As Integer = KAANZ.Rows.Count - 1 To 0 Step -1
          Dim row1 As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(i)
          If Not iBSStr(row1.Cells("HKA").Value).Trim = "" Then
            row1.Delete(False)
          End If
        Next
      Else
        L_HOLE_KA()
        If CB_KA0.Checked = True Then
          For i As Integer = KAANZ.Rows.Count - 1 To 0 Step -1
            Dim row1 As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(i)
            If (iBSStr(row1.Cells("NET").Value).Trim = "0,00" Or iBSStr(row1.Cells("NET").Value).Trim = "") And Not iBSStr(row1.Cells("HKA").Value).Trim = "" Then
              row1.Delete(False)
            End If
          Next
        End If
      End If
    End If
  End Sub
  ''' <summary>
  ''' Ignored while StartMerker is set. Otherwise L_SCHRIST runs and the options menu is reopened,
  ''' so the user stays in the menu after toggling.
  ''' </summary>
  Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
    If StartMerker Then Exit Sub

    L_SCHRIST()
    tsm_OPTIONEN.ShowDropDown()
  End Sub
  ''' <summary>
  ''' tsm_GRID_VAR and tsm_GRID_FIX form an exclusive pair. Clicking a box that reads unchecked only
  ''' checks it again; otherwise the other item is cleared, L_HOLE_KA reloads the grid, and both
  ''' menu levels are reopened.
  ''' </summary>
  Private Sub tsm_GRID_VAR_Click(sender As Object, e As EventArgs) Handles tsm_GRID_VAR.Click
    If tsm_GRID_VAR.Checked = False Then
      tsm_GRID_VAR.Checked = True

    Else
      tsm_GRID_VAR.Checked = True
      tsm_GRID_FIX.Checked = False
      L_HOLE_KA()
      tsm_OPTIONEN.ShowDropDown()
      tsm_GRID.ShowDropDown()

    End If
  End Sub
  Private Sub tsm_GRID_FIX_Click(sender As Object, e As EventArgs) Handles tsm_GRID_FIX.Click
    If tsm_GRID_FIX.Checked = False Then
      tsm_GRID_FIX.Checked = True
    Else
      tsm_GRID_FIX.Checked = True
      tsm_GRID_VAR.Checked = False
      L_HOLE_KA()
      tsm_OPTIONEN.ShowDropDown()
      tsm_GRID.ShowDropDown()

    End If

  End Sub
#End Region
  ''' <summary>
  ''' On entry the status text explains the zero-value option. Refresh repaints the status before
  ''' CB_KA0 gets the active back colour FARBE_AKT_H.
  ''' </summary>
  Private Sub CB_KA0_Enter(sender As Object, e As EventArgs) Handles CB_KA0.Enter
    iBS_SetStatusText("Aktiviert: Kostenarten mit dem Wert = 0 werden überlesen.")
    Me.Refresh()
    CB_KA0.BackColor = FARBE_AKT_H
  End Sub
End Class
