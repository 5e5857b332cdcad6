' Shows a grid of bank numbers and descriptions and copies the chosen number into BANR when the
' user presses Enter or clicks the grid. The form's Load handler runs L_START. L_START sets fonts,
' opens two ODBC connections and runs the L_HOLE_ loaders. It then prepares daKABKTR with
' generated insert, update and delete commands, colours the display fields and ends with L_ANZ.
' StartMerker stays True for that whole run. The key overrides turn function keys and Escape into
' clicks on the matching controls. The DB2… and …2DB helpers move values between DataRow fields
' and editors, and they treat empty and zero input alike.
Imports iB = iBSWindowsControls2
Imports System.Diagnostics
Imports System.Text.RegularExpressions
Imports Infragistics.VB
Imports Infragistics.Win
Imports Infragistics.Win.Formatters
Imports GL


Partial Class KABKT111
  Inherits CYLARIA.ENTW.iBS.iBSForm

  '############################################################################################################################################################################
  '##################################################################### NEU IN VS2008 ####################################################################################
  '############################################################################################################################################################################
#Region "Init Program"

#End Region
  '############################################################################################################################################################################
  '########################################################################### Ende ###########################################################################################
  '############################################################################################################################################################################

#Region "Kaschtentresor1"

#Region "GRID"

#Region "KABKT"

  Private Sub BAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BAANZ.KeyDown
    ' Grid navigation is suppressed while L_START is still building the form, so keystrokes cannot
    ' move the active cell over half-loaded data.
    If StartMerker Then Exit Sub
    ' KeyValue is compared against raw virtual-key codes. Each navigation case sets Handled so the
    ' grid's own default handling does not act on the key a second time.
    Select Case e.KeyValue
      Case 38                                               'Pfeil hoch
        BAANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveCell, False, False)
        e.Handled = True
      Case 40                                               'Pfeil runter
        BAANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowCell, False, False)
        e.Handled = True
      Case 39                                               'Pfeil rechts
        BAANZ.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
        e.Handled = True
      Case 37                                               'Pfeil links
        BAANZ.PerformAction(UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
        e.Handled = True
      Case 34                                               'PageDown
        BAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageDownCell, False, False)
        e.Handled = True
      Case 33                                               'PageUp
        BAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageUpCell, False, False)
        e.Handled = True
      Case 36                                               'Pos1
        BAANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
        e.Handled = True
      Case 35                                               'Ende
        BAANZ.PerformAction(UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
        e.Handled = True
      ' Enter is not marked Handled here, so the key can still reach other handling after BANR has
      ' been filled and focused.
      Case 13                                               'Eingabe
        ' With no active row, for example in an empty grid, there is no BANKNR to copy, so Enter
        ' does nothing.
        If BAANZ.ActiveRow Is Nothing Then Exit Sub
        BANR.Value = iBSInt(BAANZ.ActiveRow.Cells("BANKNR").Value)
        BANR.Focus()
    End Select

  End Sub

  Private Sub BAANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles BAANZ.MouseClick
    ' Any mouse click, even one outside a data row, takes the value from whatever row is currently
    ' active. A click before any row is active does nothing.
    If BAANZ.ActiveRow Is Nothing Then Exit Sub
    BANR.Value = iBSInt(BAANZ.ActiveRow.Cells("BANKNR").Value)
  End Sub

  Private Sub BAANZ_InitializeLayout(sender As Object, e As UltraWinGrid.InitializeLayoutEventArgs) Handles BAANZ.InitializeLayout
    ' With zebra colouring on, the shared colour routine styles the rows. Otherwise cells get
    ' solid borders and vertically centred text, and the two visible columns are coloured
    ' individually further down.
    If ZEBRA_EIN Then
      iBSuGrid_InitFarben(BAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
    Else
      e.Layout.Override.BorderStyleCell = UIElementBorderStyle.Solid
      e.Layout.Override.BorderStyleRow = UIElementBorderStyle.Solid
      e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
    End If
    Try
      ' All columns go into one group T1 at level 0, so the band shows as a single flat header row
      ' with the group header hidden.
      With e.Layout.Bands(0)
        .LevelCount = 1
        .Groups.Clear()
        .GroupHeadersVisible = False
        .Groups.Add("T1")
        e.Layout.GroupByBox.Hidden = True
        e.Layout.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.RowSelectorNumberStyle = UltraWinGrid.RowSelectorNumberStyle.RowIndex
        e.Layout.Override.RowSelectorHeaderStyle = UltraWinGrid.RowSelectorHeaderStyle.Default
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
        e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
        e.Layout.Override.MaxSelectedRows = 1
        e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
        BAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
        BAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

        ' Every column is made read-only. Keys are compared in lower case, so BANKNR and banknr
        ' match alike. Any column other than banknr and bez1 is hidden and kept out of the column
        ' chooser.
        For Each Spalte In .Columns
          Spalte.CellActivation = UltraWinGrid.Activation.NoEdit
          Spalte.Group = .Groups("T1")
          Select Case Spalte.Key.ToLower
            Case "banknr"
              Spalte.Header.Caption = "Nr"
              Spalte.Width = 50
              Spalte.Header.Appearance.TextHAlign = HAlign.Left
              Spalte.CellAppearance.TextHAlign = HAlign.Left
              Spalte.Header.Appearance.BackColor = HeaderFarbe
              If Not ZEBRA_EIN Then
                Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                Spalte.CellAppearance.BackColor = OZANZ_FARBE_H
              End If
              Spalte.AllowRowFiltering = DefaultableBoolean.False
              Spalte.Level = 0
            Case "bez1"
              Spalte.Header.Caption = "Bezeichnung"
              Spalte.Width = 200
              Spalte.Header.Appearance.TextHAlign = HAlign.Left
              Spalte.CellAppearance.TextHAlign = HAlign.Left
              Spalte.Header.Appearance.BackColor = HeaderFarbe
              If Not ZEBRA_EIN Then
                Spalte.CellAppearance.ForeColor = OZANZ_FARBE_V
                Spalte.CellAppearance.BackColor = OZANZ_FARBE_H
              End If
              Spalte.AllowRowFiltering = DefaultableBoolean.False
              Spalte.Level = 0
            Case Else
              Spalte.Hidden = True
              Spalte.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
          End Select
        Next Spalte

        ' SPV counts up from 0, placing BANKNR first and BEZ1 second. These lookups use the exact
        ' keys and throw if either column is missing.
        Dim SPV As Int32 = 0
        e.Layout.Bands(0).Columns("BANKNR").Header.VisiblePosition = SPV : SPV += 1
        e.Layout.Bands(0).Columns("BEZ1").Header.VisiblePosition = SPV : SPV += 1

      End With
    Catch ex As Exception
      ' An exception anywhere in the layout block ends the handler. The active-row colours, the
      ' saved layout and the translation below are then all skipped.
      Dim objFehler As New Fehlermeldung(New StackTrace, ex)
      Exit Sub
    End Try

    ' The active-row colours are set on every band of the grid, not only band 0.
    If ZEBRA_EIN Then
      Try
        For Each Band As Infragistics.Win.UltraWinGrid.UltraGridBand In BAANZ.DisplayLayout.Bands
          With Band.Override
            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
          End With
        Next Band
      Catch ex As Exception
        Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        Exit Sub
      End Try
    End If

    ' A saved user layout is loaded after the code defaults above, so it overrides them.
    ' Translation of the captions runs last.
    If BAANZ.iBSLayoutVerwalten Then BAANZ.iBSLayoutLaden()
    iBSTranslate.iBSTranslateGrid(BAANZ)
  End Sub

#End Region

#End Region

  Private Sub L_START()
    ' The font is set before PALAB and before any control is coloured or filled.
    KASOUT.START_INI()
    L_SCHRIST()

    PALAB(Me)

    ' While this is True, BAANZ_KeyDown ignores every key. It is reset at the end of L_START;
    ' an error on the way is reported and the start goes on.
    StartMerker = True

    ' If either connection fails to open, DollarStatus becomes -999 and the start carries on. The
    ' later reads then hit closed connections and report their own errors.
    Try
      cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
      cnnPGMDBIBS.Open()
      cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
      cnnPGMKAIBS.Open()
    Catch ex As Exception
      DollarStatus = -999
    End Try

    KTANZ.Hide()

    Me.Text = Me_Text
    Me.AutoScroll = True
    Me.iBS_SetStatusTextWidth(9999)
    iBS_StatusStrip.ForeColor = STATUS_FARBE_V
    iBS_StatusStrip.BackColor = STATUS_FARBE_H
    Me.AutoScaleMode = AutoScaleMode.Dpi
    ' On short screens, for example SCREEN_VER = 700, the form height becomes 650 and Panel1 is
    ' anchored to top, left and right.
    If SCREEN_VER < 750 Then
      Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
      Me.Height = SCREEN_VER - 50
    End If

    ' The five loaders run after the connections are opened and before the adapter and L_ANZ are
    ' set up.
    L_HOLE_VG()
    L_HOLE_PR()
    L_HOLE_KT()
    L_HOLE_ZB()
    L_HOLE_BA()

    '#########################################################################################################################################################################
    '################################################################ ADAPTER READ UND READ-COMMAND ##########################################################################
    '#########################################################################################################################################################################

    Dim READ_CMD As New Odbc.OdbcCommand

    ' READ_CMD is a fresh command, so clearing its parameters changes nothing; the SELECT below
    ' uses none.
    READ_CMD.Parameters.Clear()

    Try
      'COMMAND DEFINIEREN
      READ_CMD.Connection = cnnPGMKAIBS
      ' The fixed filter FIRMA = -1 is what this fill uses to give dtKABKTR the columns of KABKTR.
      READ_CMD.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = -1"
      READ_CMD.CommandType = CommandType.Text

      ' ADAPTER DEFINIEREN FÜR FIRMA
      daKABKTR.SelectCommand = READ_CMD

      ' DATATABLE DEFINIEREN UND ADAPTER FÜLLEN
      dtKABKTR = New DataTable
      ' A failure here is reported, and the command-builder block still runs next.
      daKABKTR.Fill(dtKABKTR)

    Catch ex As Exception
      Dim objFehler As New Fehlermeldung(New StackTrace, ex)
    Finally

    End Try

    Try
      'COMMAND-BUILDER DEFINIEREN FÜR INSERT, UPDATE UND DELETE
      cbKABKTR = New Odbc.OdbcCommandBuilder(daKABKTR)
      daKABKTR.InsertCommand = cbKABKTR.GetInsertCommand(True)
      daKABKTR.UpdateCommand = cbKABKTR.GetUpdateCommand(True)
      daKABKTR.DeleteCommand = cbKABKTR.GetDeleteCommand(True)
    Catch ex As Exception
      Dim objFehler As New Fehlermeldung(New StackTrace, ex)
    Finally
    End Try

    ' All eight address display fields get the same display colours.
    AG_NAME1.Appearance.ForeColor = FARBE_ANZ_V
    AG_NAME1.Appearance.BackColor = FARBE_ANZ_H

    AG_NAME2.Appearance.ForeColor = FARBE_ANZ_V
    AG_NAME2.Appearance.BackColor = FARBE_ANZ_H

    AG_NAME3.Appearance.ForeColor = FARBE_ANZ_V
    AG_NAME3.Appearance.BackColor = FARBE_ANZ_H

    AG_NAME4.Appearance.ForeColor = FARBE_ANZ_V
    AG_NAME4.Appearance.BackColor = FARBE_ANZ_H

    AG_STR.Appearance.ForeColor = FARBE_ANZ_V
    AG_STR.Appearance.BackColor = FARBE_ANZ_H

    AG_LKZ.Appearance.ForeColor = FARBE_ANZ_V
    AG_LKZ.Appearance.BackColor = FARBE_ANZ_H

    AG_PLZ.Appearance.ForeColor = FARBE_ANZ_V
    AG_PLZ.Appearance.BackColor = FARBE_ANZ_H

    AG_ORT.Appearance.ForeColor = FARBE_ANZ_V
    AG_ORT.Appearance.BackColor = FARBE_ANZ_H

    ' Tooltips end up enabled only when TOOLTIP_EIN is True and the tsm_TT menu item is checked.
    ' When TOOLTIP_EIN is False the menu item is unchecked as well.
    UTOOLTIP.Enabled = TOOLTIP_EIN
    UTOOLTIP.InitialDelay = TT_DELAY

    If TOOLTIP_EIN = False Then
      tsm_TT.Checked = False
      UTOOLTIP.Enabled = False
    Else
      If tsm_TT.Checked = False Then
        UTOOLTIP.Enabled = False
      End If
    End If

    L_ANZ()

    ' Cleared only after L_ANZ, so grid keys stay blocked until the first display is done.
    StartMerker = False

  End Sub

#Region "Schriftart"

  Private Sub L_SCHRIST()                'PROGRAMMSCHRIFTART BESTIMMEN

    ' The checks run in order. SCHRIST = "Bold" wins, then a checked tsm_SCHRIST, then SCHRIST =
    ' "Regular". Any other value with the menu unchecked leaves fonts as they are. Only the form's
    ' direct child controls are changed.
    If SCHRIST = "Bold" Then
      For Each C As Windows.Forms.Control In Me.Controls
        C.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
      Next C
    ElseIf tsm_SCHRIST.Checked Then
      For Each C As Windows.Forms.Control In Me.Controls
        C.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
      Next C
    ElseIf SCHRIST = "Regular" Then
      For Each C As Windows.Forms.Control In Me.Controls
        C.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
      Next C
    End If

  End Sub

#End Region

#Region "Menüzeile"

#Region "Schwarz-Weiß"

  Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
    ' A message is shown only when the item has just become checked. T0 holds the text and B0 is
    ' the single OK button; the other slots are set to empty strings.
    If tsm_SW.Checked Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
      PutItemID(ASKText, "BI", "I")
      ' DollarStatus is reset to 0 before ASK runs.
      DollarStatus = 0
      ASK()
    End If
    ' The options drop-down is reopened either way, so the menu stays open after the click.
    tsm_OPTIONEN.ShowDropDown()
  End Sub

#End Region

#End Region

  Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean

    Select Case keyData
      Case Keys.F Or Keys.Control
      ' Each function key moves focus to its control and then performs that control's click.
      ' Moving focus first lets the field being left run its leave handling before the click.
      ' Returning True stops further processing of the key.
      Case Keys.F5
        F5.Focus()
        F5.PerformClick()
        Return True
      Case Keys.F6
        F6.Focus()
        F6.PerformClick()
        Return True
      ' Escape is routed to the same control as F7.
      Case Keys.F7, Keys.Escape
        F7.Focus()
        F7.PerformClick()
        Return True
      Case Keys.F8
        F8.Focus()
        F8.PerformClick()
        Return True
      Case Keys.F11
        F11.Focus()
        F11.PerformClick()
        Return True
      Case Keys.F12
        F12.Focus()
        F12.PerformClick()
        Return True
      Case Keys.End
    End Select

    Return MyBase.ProcessDialogKey(keyData)
  End Function

  Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

    ' Return is turned into a Tab only when LParam carries this exact value. Every other Return
    ' goes on to the base handling unchanged.
    If keyData = Keys.Return Then
      If CInt(msg.LParam) = 20080415 Then
        SendKeys.Send("{TAB}")
        Return True
      End If

    End If

    Return MyBase.ProcessCmdKey(msg, keyData)

  End Function

  Private Function InitPGM() As Boolean

    Return True

  End Function

#Region "DB2UCB"

  'DB NACH UltraCombo ANZEIGEN
  Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

    ' A DBNull field converts to an empty string, so both DBNull and an empty value clear the
    ' combo.
    If ue_dr.Item(ue_FeldName).ToString <> "" Then
      ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
    Else
      ue_UCBO.Value = Nothing
    End If

  End Sub

#End Region

#Region "DB2UNE"

  'DB NACH UltraNumericEditor ANZEIGEN
  Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

    ' Unlike the Integer and Long variants below, empty and zero both show 0 here rather than
    ' Nothing. For example, DBNull gives 0 and 3.5 gives 3.5.
    If ue_dr.Item(ue_FeldName).ToString <> "" Then
      If CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
        ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
      Else
        ue_UNE.Value = 0
      End If
    Else
      ue_UNE.Value = 0
    End If

  End Sub

  'DB NACH UltraNumericEditor ANZEIGEN
  Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

    ' Zero and empty both clear the editor. For example, a stored 0 shows as blank and 12 shows
    ' 12.
    If ue_dr.Item(ue_FeldName).ToString <> "" Then
      If CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
        ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
      Else
        ue_UNE.Value = Nothing
      End If
    Else
      ue_UNE.Value = Nothing
    End If

  End Sub

  'DB NACH UltraNumericEditor ANZEIGEN
  Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

    ' This is the same rule as the Integer variant, converted through Long so larger values fit.
    If ue_dr.Item(ue_FeldName).ToString <> "" Then
      If CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
        ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
      Else
        ue_UNE.Value = Nothing
      End If
    Else
      ue_UNE.Value = Nothing
    End If

  End Sub

#End Region

#Region "UCB2DB"

  ' UltraCombo nach Upd
  Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

    ' A combo with no value writes DBNull when ue_DBNull is True and ue_Wert otherwise. Any
    ' non-empty value is converted with CInt.
    If ue_UCBO.Value IsNot Nothing Then
      ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
    Else
      If ue_DBNull Then
        ue_dr.Item(ue_FeldName) = DBNull.Value
      Else
        ue_dr.Item(ue_FeldName) = ue_Wert
      End If
    End If

  End Sub

#End Region

#Region "UNE2DB"

  ' UltraNumericEditor nach Upd
  Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

    ' Zero is treated like empty. For example, with 0 entered, ue_DBNull False and ue_Wert 5, the
    ' field receives 5; with ue_DBNull True it receives DBNull.
    If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" Then
      If CDbl(ue_UNE.Value) <> 0 Then
        ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
      Else
        If ue_DBNull Then
          ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
          ue_dr.Item(ue_FeldName) = ue_Wert
        End If
      End If
    Else
      If ue_DBNull Then
        ue_dr.Item(ue_FeldName) = DBNull.Value
      Else
        ue_dr.Item(ue_FeldName) = ue_Wert
      End If
    End If

  End Sub

  ' UltraNumericEditor nach Upd
  Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

    ' The zero test is done on the Double value, and the stored value is the CInt conversion.
    ' Otherwise the rule is the same as the Double variant.
    If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" Then
      If CDbl(ue_UNE.Value) <> 0 Then
        ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
      Else
        If ue_DBNull Then
          ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
          ue_dr.Item(ue_FeldName) = ue_Wert
        End If
      End If
    Else
      If ue_DBNull Then
        ue_dr.Item(ue_FeldName) = DBNull.Value
      Else
        ue_dr.Item(ue_FeldName) = ue_Wert
      End If
    End If

  End Sub

  ' UltraNumericEditor nach Upd
  Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

    ' Here both the zero test and the stored value use CLng.
    If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" Then
      If CLng(ue_UNE.Value) <> 0 Then
        ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
      Else
        If ue_DBNull Then
          ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
          ue_dr.Item(ue_FeldName) = ue_Wert
        End If
      End If
    Else
      If ue_DBNull Then
        ue_dr.Item(ue_FeldName) = DBNull.Value
      Else
        ue_dr.Item(ue_FeldName) = ue_Wert
      End If
    End If

  End Sub

#End Region

#Region "Clear-Leer-Daten"

  Private Sub KABKT111_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    ' L_START runs first so that the translation pass sees the form text and controls it has set
    ' up.
    L_START()
    iBSTranslate.iBSTranslateControl(Me)

  End Sub

#End Region

#End Region

End Class
