' A dialog that lists report layout files matching a requested name and previews the chosen one in
' an embedded preview control. On load, InitPGM builds a table of candidates by scanning the firm,
' FA000 and STANDARD template folders through ErmittleDateien, then binds that table to the combo;
' InitializeLayout sorts and trims the combo's columns. Clicking the combo's "NEU" button creates
' a ListLabel object, feeds it whichever data input the caller supplied, and prints the selected
' file's path in preview mode. Callers must set the Ein* fields before the form loads, because
' InitPGM reads them only once.
Partial Public Class DRPREVIEWCONTROL

#Region "Parameter aus anderen Formularen"

  'Eingangsparameter
  Friend EinProjektArt As combit.Reporting.LlProject = combit.Reporting.LlProject.List       'Art des zu öffnenden Projektes
  ''' <summary>
  ''' Passed unchanged to ListLabel.AutoMasterMode when the preview runs.
  ''' </summary>
  Friend EinAutoMasterMode As combit.Reporting.LlAutoMasterMode = combit.Reporting.LlAutoMasterMode.AsFields
  ''' <summary>
  ''' Used as the file-name prefix in the folder search; when empty, InitPGM may fill it from the
  ''' DataSet and otherwise hides the combo.
  ''' </summary>
  Friend EinVorlagenName As String = ""                                                                        'Layout-Name zum zumAufruf der Datei

  ''' <summary>
  ''' Only one data input is used: the DataSet takes precedence, then the DataTable, then the
  ''' DataView, checked in that order when the preview starts.
  ''' </summary>
  Friend EinLLdsDruck As DataSet = Nothing                                              'Datengrundlage als dataset
  Friend EinLLdtDruck As DataTable = Nothing                                            'Datengrundlage als datatable
  Friend EinLLdvDruck As DataView = Nothing                                             'Datengrundlage als dataview
  ''' <summary>
  ''' Applied only together with EinLLdsDruck, to choose the table inside the DataSet.
  ''' </summary>
  Friend EinDataMember As String = ""                                                   'Key der Datengrundlage

#End Region

  ''' <summary>
  ''' File extension appended to the search pattern, e.g. prefix "RECHNUNG" gives "RECHNUNG*.LST".
  ''' </summary>
  Private VorlagenExtension As String = "LST"
  ''' <summary>
  ''' Rows of found layout files; it is the combo's DataSource, so its column names must match the
  ''' keys used in InitializeLayout and in the preview call.
  ''' </summary>
  Private dtAnzeige As DataTable
  ''' <summary>
  ''' Shared row variable that each ErmittleDateien pass reuses for the row it is building.
  ''' </summary>
  Private drAnzeige As DataRow

  ''' <summary>
  ''' Starts True and is cleared only after InitPGM succeeds in Load.
  ''' </summary>
  Private KeineEvents As Boolean = True


  ''' <summary>
  ''' F1 opens help for this form's name, F7 and Escape act as the close button, and F8 acts as OK;
  ''' any other key goes to the base handling.
  ''' </summary>
  Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
    If keyData = Keys.F1 Then
      Dim HW As New telleRioGlobal
      HW.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Name)
      Return True
    ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
      btnEnde.PerformClick()
      Return True
    ElseIf keyData = Keys.F8 Then
      ' Focus moves to the button before the click so that the control being edited loses focus
      ' first.
      btnOK.Focus()
      btnOK.PerformClick()
      Return True
    End If
    Return MyBase.ProcessDialogKey(keyData)
  End Function

  Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

    If keyData = Keys.Enter Then
      ' Enter is turned into Tab only when the message's LParam equals this exact value; every
      ' other Enter press goes through unchanged.
      If CInt(msg.LParam) = 18612225 Then
        SendKeys.Send("{TAB}")
        Return True
      End If
    End If
    Return MyBase.ProcessCmdKey(msg, keyData)
  End Function

  ''' <summary>
  ''' Adds one dtAnzeige row for each layout file in one template folder; ue_Art chooses the
  ''' subfolder and the UVERZ group text, e.g. "WERK" with firm 5 and plant 12 gives "\FA005\WE012".
  ''' </summary>
  Private Sub ErmittleDateien(ByVal ue_Art As String, ByVal ue_Firma As Integer, ByVal ue_Werk As Integer)

    Dim Verzeichnis As String = iBSVariable.GLDLLVar.PfadLLVorlagen
    Dim SearchPfad As String = ""
    Dim fileFullname As String = ""
    Dim Kommentar As String = ""
    Dim LLParameter As String = ""

    'Unterverzeichnisse ältere Version
    Select Case ue_Art
      Case "FA000", "STANDARD"
        Verzeichnis &= "\" & ue_Art
      Case "FIRMA"
        Verzeichnis &= "\FA" & ue_Firma.ToString("000")
      Case "WERK"
        Verzeichnis &= "\FA" & ue_Firma.ToString("000") & "\WE" & ue_Werk.ToString("000")
    End Select

    ' A missing folder just adds no rows, with no error.
    If My.Computer.FileSystem.DirectoryExists(Verzeichnis) Then
      For Each fileFullname In My.Computer.FileSystem.GetFiles(Verzeichnis, FileIO.SearchOption.SearchTopLevelOnly, EinVorlagenName & "*." & VorlagenExtension)
        ' The path is upper-cased before use, so NAME, PFAD and the sort on PFAD all work on
        ' upper-case text.
        fileFullname = fileFullname.ToUpper
        Dim DateiInfos As New System.IO.FileInfo(fileFullname)
        ' Files of 10 bytes or less are skipped.
        If DateiInfos.Length <= 10 Then
          'Komprimierte Dateien besitzen bereits eine LL-Kopfinformation mit Verzeichinis und Namen
        Else
          drAnzeige = dtAnzeige.NewRow
          drAnzeige.Item("NAME") = System.IO.Path.GetFileNameWithoutExtension(fileFullname)
          drAnzeige.Item("PFAD") = fileFullname
          Select Case ue_Art                                                      'für die Gruppierung des unbound Grid
            Case "FA000", "STANDARD"
              drAnzeige.Item("UVERZ") = ue_Art
            Case "FIRMA"
              drAnzeige.Item("UVERZ") = "FA" & ue_Firma.ToString("000")
            Case "WERK"
              drAnzeige.Item("UVERZ") = "FA" & ue_Firma.ToString("000") & "\WE" & ue_Werk.ToString("000")
          End Select
          ' Text shown in the combo, e.g. "FA005\RECHNUNG01".
          drAnzeige.Item("UVERZ_NAME") = iBSStr(drAnzeige.Item("UVERZ")) & "\" & iBSStr(drAnzeige.Item("NAME"))
          drAnzeige.Item("VERZEICHNIS") = System.IO.Path.GetDirectoryName(fileFullname)
          Dim clsKOMMENTAR As New LLKommentar
          ' LeseKommentar fills Kommentar and LLParameter through its arguments; only Kommentar is
          ' stored.
          clsKOMMENTAR.LeseKommentar(fileFullname, iBSVariable.GLDLLVar.LL_LicensingInfo, Kommentar, LLParameter)
          drAnzeige.Item("KOMMENTAR") = Kommentar
          ' Lower numbers sort first in the combo, so firm templates (2) come before group
          ' templates (8) and standard templates (9).
          Select Case ue_Art                                                      'für die richtige Sortierung
            Case "STANDARD"                                                       'Standard
              drAnzeige.Item("REIHENFOLGE") = 9
            Case "FA000"                                                          'Fa 000 Könzem-Vorlagen
              drAnzeige.Item("REIHENFOLGE") = 8
            Case "FIRMA"                                                          'Firma
              drAnzeige.Item("REIHENFOLGE") = 2
            Case "WERK"                                                           'Werk
              drAnzeige.Item("REIHENFOLGE") = 1
          End Select
          dtAnzeige.Rows.Add(drAnzeige)
        End If
      Next

    End If
  End Sub

  ''' <summary>
  ''' Returns False after reporting any exception, which makes Load close the form.
  ''' </summary>
  Private Function InitPGM() As Boolean
    Dim dtUnvollstaendig As New DataTable
    Try
      dtAnzeige = New DataTable
      dtAnzeige.Columns.Add("XAW", GetType(Boolean))
      ' New rows start unchecked in XAW unless set otherwise.
      dtAnzeige.Columns.Item("XAW").DefaultValue = False
      dtAnzeige.Columns.Add("NAME", GetType(String))
      dtAnzeige.Columns.Add("PFAD", GetType(String))
      dtAnzeige.Columns.Add("UVERZ", GetType(String))
      dtAnzeige.Columns.Add("UVERZ_NAME", GetType(String))
      dtAnzeige.Columns.Add("VERZEICHNIS", GetType(String))
      dtAnzeige.Columns.Add("KOMMENTAR", GetType(String))
      dtAnzeige.Columns.Add("REIHENFOLGE", GetType(Integer))

      ' A layout prefix stored in the DataSet's extended properties is used only when the caller
      ' gave none.
      If EinVorlagenName = "" AndAlso EinLLdsDruck IsNot Nothing AndAlso EinLLdsDruck.ExtendedProperties.Contains("LLAuswahlVorlage") Then   'Vorgabe für Layoutanzeige im Projekt
        EinVorlagenName = iBSStr(EinLLdsDruck.ExtendedProperties.Item("LLAuswahlVorlage"))
      End If

      If EinVorlagenName = "" Then                                            'Anzeige Layoutauswahl (PFAD) für Druck unterbinden
        ucboVorlagenName.Visible = False
      Else
        ' The call order does not decide the display order; REIHENFOLGE does, through the combo's
        ' sort.
        ErmittleDateien("FIRMA", iBSVariable.GLDLLVar.Firma, 0)
        ErmittleDateien("FA000", 0, 0)
        ErmittleDateien("STANDARD", 0, 0)
      End If

      ' The table is bound even when it is empty, so the combo always has the expected columns.
      ucboVorlagenName.DataSource = dtAnzeige
      ucboVorlagenName.DisplayMember = "UVERZ_NAME"                           'Folgende Properties müssen Aufgrund des flat flexiblen Aufbaus des uCombos erst nach der Init des Datasource gesetzt werden
      ucboVorlagenName.ValueMember = "PFAD"

      Return True
    Catch ex As Exception
      Dim stacktrace As New StackTrace
      Dim HW As New Fehlermeldung(stacktrace, ex, False, "")
      Return False
    End Try

  End Function

  Private Sub EINSTGEEIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Only a non-modal form is moved to the stored start position, and only when running inside
    ' the menu program.
    If Me.Modal Then

    Else
      If iBSVariable.GLDLLVar.MitMenueProgramm Then                          'Position beim Laden im Studio
        SetDesktopLocation(StartPosX, StartPosY)
      End If

    End If

    tipFTaste.SetToolTip(btnEnde, "F7")
    tipFTaste.SetToolTip(btnOK, "F8")

    ' If initialisation fails, the form closes immediately and KeineEvents stays True.
    If InitPGM() = False Then
      Me.Close()
    Else
      KeineEvents = False
    End If

  End Sub

  Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

  End Sub

  Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnde.Click

    ' For a modal dialog, setting DialogResult already ends ShowDialog; a non-modal form needs the
    ' explicit Close.
    DialogResult = System.Windows.Forms.DialogResult.Cancel
    If Not Me.Modal Then Me.Close()

  End Sub

  ''' <summary>
  ''' Only the "NEU" button does anything; ListLabel is created per click and disposed in Finally,
  ''' even when printing throws.
  ''' </summary>
  Private Sub ucboVorlagenName_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles ucboVorlagenName.EditorButtonClick
    Dim LL As combit.Reporting.ListLabel = Nothing
    Try
      Select Case e.Button.Key
        Case "NEU"
          LL = New combit.Reporting.ListLabel
          LL.LicensingInfo = iBSVariable.GLDLLVar.LL_LicensingInfo
          If EinLLdsDruck IsNot Nothing Then
            LL.DataSource = EinLLdsDruck
            LL.DataMember = EinDataMember
          ElseIf EinLLdtDruck IsNot Nothing Then
            LL.DataSource = EinLLdtDruck
          ElseIf EinLLdvDruck IsNot Nothing Then
            LL.DataSource = EinLLdvDruck
          End If

          LL.CompressStorage = True
          LL.AutoMasterMode = EinAutoMasterMode
          ' Sends the preview into this form's embedded control rather than a separate window.
          LL.PreviewControl = llpcPGM
          If ucboVorlagenName.ActiveRow IsNot Nothing AndAlso iBSStr(ucboVorlagenName.ValueMember) <> "" Then
            ' Prints the PFAD of the active row in preview mode, using the system temp folder for
            ' temporary files; without an active row, nothing is printed.
            LL.Print(EinProjektArt, iBSStr(ucboVorlagenName.ActiveRow.Cells("PFAD").Value), False, combit.Reporting.LlPrintMode.Preview Or combit.Reporting.LlPrintMode.DisplayModalDialog, combit.Reporting.LlBoxType.EmptyWait, "Druckaufbereitung läuft ...", False, System.IO.Path.GetTempPath)
          End If

        Case Else
      End Select

    Catch ex As Exception
      Dim stacktrace As New StackTrace
      Dim HW As New Fehlermeldung(stacktrace, ex, False, "")
    Finally
      If LL IsNot Nothing Then
        LL.Dispose()
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Sorts rows by REIHENFOLGE, then by PFAD, both ascending, and shows only UVERZ, NAME and
  ''' KOMMENTAR in that order; all other columns are hidden.
  ''' </summary>
  Private Sub ucboVorlagenName_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboVorlagenName.InitializeLayout
    Dim ColumnPos As Integer

    Try

      e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
      e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
      e.Layout.Override.CellAppearance.BorderColor = Color.Silver
      e.Layout.Override.RowAppearance.BorderColor = Color.Silver
      e.Layout.Bands(0).ColHeadersVisible = False
      e.Layout.Bands(0).HeaderVisible = False
      e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
      e.Layout.Bands(0).SortedColumns.Add("REIHENFOLGE", False)
      e.Layout.Bands(0).SortedColumns.Add("PFAD", False)

      For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
        Select Case c.Key.ToUpper
          Case "UVERZ"
            c.Width = 100
            c.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
          Case "NAME"
            c.Width = 100
            c.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
          Case "KOMMENTAR"
            ' KOMMENTAR starts at width 1 and is then auto-sized to the visible rows; as the last
            ' column, ExtendLastColumn can widen it further.
            c.Width = 1
            c.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
          Case Else
            c.Hidden = True
        End Select
      Next

      ' Visible positions are given explicitly because hiding columns does not change the order in
      ' which the remaining ones are shown.
      ColumnPos = 0 : e.Layout.Bands(0).Columns("UVERZ").Header.VisiblePosition = ColumnPos : ColumnPos += 1
      e.Layout.Bands(0).Columns("NAME").Header.VisiblePosition = ColumnPos : ColumnPos += 1
      e.Layout.Bands(0).Columns("KOMMENTAR").Header.VisiblePosition = ColumnPos : ColumnPos += 1

    Catch ex As Exception
      Dim stacktrace As New StackTrace
      Dim HW As New Fehlermeldung(stacktrace, ex, False, "")
    End Try
  End Sub

End Class
