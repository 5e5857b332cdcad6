' Builds the form's reference-project grid, drives its keyboard and mouse handling, enables the
' outline-level input controls according to the reference levels, and restores the per-user window
' settings at start-up. L_HOLE_VG reads the settings row from KAVOR, places and sizes the window,
' sets the menu checks, and finally calls L_HOLE_REF. L_ZEIGE_RLV fills REANZ with the current
' project followed by its PROREF references, each looked up in KABPRO. Clicking a row stores its
' key in ref_anz and runs L_OZ_TREE; the next reload uses ref_anz to reactivate that row. The
' scroll handler sets nichts_machen so that the following click is ignored.
Imports GL
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports System.Math
Partial Public Class KABKR215
  Inherits CYLARIA.ENTW.iBS.iBSForm

  'Multiprojektsprache


  '****************************************************************************************************
  ' Referenzen anzeigen
  '****************************************************************************************************

  Private Sub L_ZEIGE_RLV()


    ' Refresh paints the status text before the blocking database queries start.
    iBS_SetStatusText("Anzeigen der Referenzprojekte aktiv...")
    Refresh()

    REANZ.DataSource = Nothing
    REANZ.DisplayLayout.ValueLists.Clear()

    Dim cmdDB As New OdbcCommand
    Dim dtProVormen As New DataTable

    Dim daKBPRO As New OdbcDataAdapter
    Dim dtKBPRO As New DataTable

    ' All four columns are strings; InitializeLayout shows only POV and BEZ and hides the others.
    dtKBPRO.Columns.Add("POV", GetType(String))
    dtKBPRO.Columns.Add("BEZ", GetType(String))
    dtKBPRO.Columns.Add("ANS", GetType(String))
    dtKBPRO.Columns.Add("OZ_", GetType(String))

    ' Binding the empty table first means that an early exit below leaves the grid showing an
    ' empty list.
    REANZ.DataSource = dtKBPRO

    Try
      cmdDB.Parameters.Clear()
      cmdDB.Connection = cnnPGMKAIBS
      ' Looks up the current project for the company. If it has no KABPRO row, the method ends and
      ' the grid stays bound to the empty table.
      cmdDB.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ? " +
                          "ORDER BY NUMMER"
      cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
      cmdDB.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
      cmdDB.CommandType = CommandType.Text
      daKBPRO.SelectCommand = cmdDB
      dtProVormen = New DataTable
      daKBPRO.Fill(dtProVormen)
      If dtProVormen.Rows.Count = 0 Then Exit Sub
    Catch ex As Exception
      Dim stack As New Diagnostics.StackTrace
      Dim objFehler As New GL.Fehlermeldung(stack, ex, False, "")
      Exit Sub
    End Try

    ' From here until the rebind after the loop the grid is unbound, so any exit in between leaves
    ' it without a data source.
    REANZ.DataSource = Nothing
    REANZ.DisplayLayout.ValueLists.Clear()

    Dim i As Integer = 0

    Try

      ' Index 0 is the project itself, and indices 1 to 10 read PROREF(0) to PROREF(9). For
      ' example, i = 3 looks up PROREF(2). That gives at most eleven rows.
      For i = 0 To 10

        If i = 0 Then

          Dim dRow As DataRow
          dRow = dtKBPRO.NewRow

          ' With i = 0 this is the first row of the lookup for PROJEKT_NR.
          dRow.Item("POV") = GL.iBSStr(dtProVormen.Rows(i).Item("NUMMER")).Trim
          dRow.Item("BEZ") = GL.iBSStr(dtProVormen.Rows(i).Item("KUBEZ1")).Trim
          dRow.Item("OZ_") = ""

          dtKBPRO.Rows.Add(dRow)

        Else

          ' Empty reference slots are skipped. A reference with no KABPRO row is also left out, at
          ' the Rows.Count check below.
          If PROREF(i - 1) = "" Then
          Else
            Try
              ' The same command is reused, so clearing the parameters keeps exactly the two bound
              ' placeholders.
              cmdDB.Parameters.Clear()
              cmdDB.Connection = cnnPGMKAIBS
              cmdDB.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ? " +
                                  "ORDER BY NUMMER"
              cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
              cmdDB.Parameters.Add("NUMMER", OdbcType.Char).Value = PROREF(i - 1)
              cmdDB.CommandType = CommandType.Text
              daKBPRO.SelectCommand = cmdDB
              dtProVormen = New DataTable
              daKBPRO.Fill(dtProVormen)
              If dtProVormen.Rows.Count > 0 Then

                Dim dRow As DataRow
                dRow = dtKBPRO.NewRow

                dRow.Item("POV") = GL.iBSStr(dtProVormen.Rows(0).Item("NUMMER")).Trim
                dRow.Item("BEZ") = GL.iBSStr(dtProVormen.Rows(0).Item("KUBEZ1")).Trim
                dRow.Item("OZ_") = ""

                dtKBPRO.Rows.Add(dRow)

              End If

              'Referenzprojekt
            Catch ex As Exception
              Dim stack As New Diagnostics.StackTrace
              Dim objFehler As New GL.Fehlermeldung(stack, ex, False, "")
              ' A failed lookup ends the whole method before the rebind, so the grid remains
              ' unbound.
              Exit Sub
            End Try
          End If

        End If

      Next i

      REANZ.Show()
      REANZ.DataSource = dtKBPRO

      ' Reactivates the row whose trimmed POV equals ref_anz, the key stored by the last click, so
      ' the selection survives a reload. If nothing matches, no row is activated.
      For Each row As UltraGridRow In REANZ.Rows

        If GL.iBSStr(row.Cells("POV").Value) = ref_anz Then
          row.Activated = True
          Exit For
        End If
      Next

    Catch ex As Exception
      Dim stack As New Diagnostics.StackTrace
      Dim objFehler As New GL.Fehlermeldung(stack, ex, False, "")
      Exit Sub
    Finally
      If cmdDB IsNot Nothing Then cmdDB.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Standard key codes are used: 38 Up, 40 Down, 39 Right, 37 Left, 34 Page Down, 13 Enter, 35
  ''' End, 36 Home. Right behaves like Down and Left like Up. The Enter, End and Home cases leave
  ''' e.Handled unchanged.
  ''' </summary>
  Private Sub REANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles REANZ.KeyDown

    ' In Abhängigkeit vom gedrückten Key
    Select Case e.KeyValue

      Case 38 ' Cursor Up
        REANZ.PerformAction(UltraGridAction.AboveCell, False, False)
        e.Handled = True
      Case 40 ' Cursor Down
        REANZ.PerformAction(UltraGridAction.BelowCell, True, True)
        e.Handled = True
      Case 39
        REANZ.PerformAction(UltraGridAction.BelowCell, True, True)
        e.Handled = True
      Case 37
        REANZ.PerformAction(UltraGridAction.AboveCell, False, False)
        e.Handled = True
      Case 34
        ' Cursor Page Down
        REANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
        e.Handled = True

      Case 13
        ' Enter-Taste-Selektieren unterdrücken

      Case 35
        ' Ende-Taste-Selektieren unterdrücken

      Case 36
        ' Home-Taste-Selektieren unterdrücken


    End Select

  End Sub

  Private Sub REANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles REANZ.MouseClick

    ' Set by the scroll handler: the first click after a scroll only resets the flag and does
    ' nothing else.
    If nichts_machen Then
      nichts_machen = False
      Exit Sub

    End If

    If REANZ.ActiveRow Is Nothing Then Exit Sub

    ' Stored trimmed so that it compares equal to the trimmed POV values in L_ZEIGE_RLV.
    ref_anz = GL.iBSStr(REANZ.ActiveRow.Cells("POV").Value).Trim

    ' OZANZ is hidden before L_OZ_TREE runs for the newly chosen reference.
    OZANZ.Hide()

    L_OZ_TREE()


  End Sub

  Private Sub REANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles REANZ.AfterRowRegionScroll

    nichts_machen = True

  End Sub

  Private Sub REANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles REANZ.InitializeLayout

    Try

      ' Every column goes into the single group T1 on one level. All columns start disabled, POV
      ' and BEZ become activate-only, and the rest are hidden and excluded from the column
      ' chooser.
      Dim band As UltraGridBand = e.Layout.Bands(0)

      band.LevelCount = 1

      band.GroupHeadersVisible = False

      band.Groups.Add("T1")

      e.Layout.GroupByBox.Hidden = True
      e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
      e.Layout.EmptyRowSettings.ShowEmptyRows = True

      e.Layout.Override.CellClickAction = CellClickAction.RowSelect
      e.Layout.Override.RowSelectors = DefaultableBoolean.True
      e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
      e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
      e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
      e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
      e.Layout.Override.MaxSelectedRows = 1
      e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

      REANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
      REANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

      'Festschreiben der Tablayouts
      Dim col As UltraGridColumn
      For Each col In band.Columns

        col.CellActivation = Activation.Disabled

        col.Group = band.Groups("T1")

        Select Case col.Key.ToLower
          Case "pov"
            col.Header.Caption = "Kennung"
            col.Header.Appearance.TextHAlign = HAlign.Left
            col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
            col.Width = 100
            col.CellActivation = Activation.ActivateOnly
            col.CellAppearance.TextHAlign = HAlign.Left

            col.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
            col.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H

            col.AllowRowFiltering = DefaultableBoolean.False
            col.Level = 0

          Case "bez"
            col.Header.Caption = "Referenzprojekt"
            col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
            col.Header.Appearance.TextHAlign = HAlign.Left
            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
            col.Header.Appearance.FontData.Bold = DefaultableBoolean.True
            col.Width = 200
            col.CellActivation = Activation.ActivateOnly
            col.CellAppearance.TextHAlign = HAlign.Left

            col.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
            col.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H

            col.AllowRowFiltering = DefaultableBoolean.False
            col.Level = 0

          Case Else
            col.Hidden = True
            col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
        End Select
      Next col

      ' POV gets visible position 0 and BEZ position 1.
      Dim head As Integer = 0

      'Festschreiben der Tablayouts (Reihenfolge)
      e.Layout.Bands(0).Columns("POV").Header.VisiblePosition = head
      head = head + 1

      e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = head
      head = head + 1

    Catch ex As Exception
      Dim stack As New Diagnostics.StackTrace
      Dim objFehler As New GL.Fehlermeldung(stack, ex, False, "")
      Exit Sub

    End Try

    ' If the first block fails, the method exits before the active-row colours and translation are
    ' applied.
    Try

      For Each band As UltraGridBand In REANZ.DisplayLayout.Bands

        With band.Override

          .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
          .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H

        End With

      Next

    Catch ex As Exception
      Dim stack As New Diagnostics.StackTrace
      Dim objFehler As New GL.Fehlermeldung(stack, ex, False, "")
      Exit Sub
    End Try

    ' Translation runs after the captions and tooltips are set.
    iBSTranslateGrid(REANZ)

  End Sub


  ''' <summary>
  ''' The highest level whose REF_OZST value is above zero decides how many levels stay enabled. For
  ''' example, REF_OZST3 &gt; 0 with REF_OZST4 and REF_OZST5 at 0 keeps levels 1 to 3 and disables 4
  ''' and 5. If all values are 0, all five levels are disabled. NEU_POS and NEU_IND stay enabled in
  ''' every case.
  ''' </summary>
  Private Sub L_SCHALTEN()

    ST5_NR.Enabled = True
    ST4_NR.Enabled = True
    ST3_NR.Enabled = True
    ST2_NR.Enabled = True
    ST1_NR.Enabled = True

    ST5_TX.Enabled = True
    ST4_TX.Enabled = True
    ST3_TX.Enabled = True
    ST2_TX.Enabled = True
    ST1_TX.Enabled = True

    NEU_ST5.Enabled = True
    NEU_ST4.Enabled = True
    NEU_ST3.Enabled = True
    NEU_ST2.Enabled = True
    NEU_ST1.Enabled = True
    NEU_POS.Enabled = True
    NEU_IND.Enabled = True

    ' The levels are tested from 5 down and the first positive one wins. REF_OZST5 > 0 leaves
    ' everything enabled.
    If REF_OZST5 > 0 Then

    ElseIf REF_OZST4 > 0 Then
      ST5_NR.Enabled = False
      ST5_TX.Enabled = False
      NEU_ST5.Enabled = False
    ElseIf REF_OZST3 > 0 Then
      ST5_NR.Enabled = False
      ST5_TX.Enabled = False
      ST4_NR.Enabled = False
      ST4_TX.Enabled = False
      NEU_ST5.Enabled = False
      NEU_ST4.Enabled = False

    ElseIf REF_OZST2 > 0 Then

      ST5_NR.Enabled = False
      ST5_TX.Enabled = False
      ST4_NR.Enabled = False
      ST4_TX.Enabled = False
      ST3_NR.Enabled = False
      ST3_TX.Enabled = False

      NEU_ST5.Enabled = False
      NEU_ST4.Enabled = False
      NEU_ST3.Enabled = False

    ElseIf REF_OZST1 > 0 Then

      ST5_NR.Enabled = False
      ST5_TX.Enabled = False
      ST4_NR.Enabled = False
      ST4_TX.Enabled = False
      ST3_NR.Enabled = False
      ST3_TX.Enabled = False
      ST2_NR.Enabled = False
      ST2_TX.Enabled = False

      NEU_ST5.Enabled = False
      NEU_ST4.Enabled = False
      NEU_ST3.Enabled = False
      NEU_ST2.Enabled = False

    Else

      ST5_NR.Enabled = False
      ST5_TX.Enabled = False
      ST4_NR.Enabled = False
      ST4_TX.Enabled = False
      ST3_NR.Enabled = False
      ST3_TX.Enabled = False
      ST2_NR.Enabled = False
      ST2_TX.Enabled = False
      ST1_NR.Enabled = False
      ST1_TX.Enabled = False

      NEU_ST5.Enabled = False
      NEU_ST4.Enabled = False
      NEU_ST3.Enabled = False
      NEU_ST2.Enabled = False
      NEU_ST1.Enabled = False

    End If

  End Sub


  'Programm starten *****************************************************************************
  Private Sub L_HOLE_VG()

    Text = Me_Text

    iBS_SetStatusTextWidth(9999)
    iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
    iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H
    AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

    ' Below 740, the form height is set to 50 less than BAR_Global.SCREEN_VER, and Panel1 is
    ' anchored to stretch horizontally.
    If BAR_Global.SCREEN_VER < 740 Then
      Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
      Height = BAR_Global.SCREEN_VER - 50
    End If

    OZANZ.iBSFirma = AppVar.FIRMA
    OZANZ.iBSProgramm = Name
    OZANZ.iBSBenutzer = AppVar.BENUTZER
    OZANZ.iBSLayoutName = "STANDARD"
    OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
    OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


    ' One KAVOR row per program name and user holds the DRVOR settings string. Its keys are read
    ' with GetItemID and written with PutItemID.
    Dim cmdDB As New OdbcCommand
    cmdDB.Parameters.Clear()
    Try
      cmdDB.Connection = cnnPGMKAIBS
      cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
      cmdDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
      cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
      cmdDB.CommandType = CommandType.Text

      daKAVOR.SelectCommand = cmdDB

      dtKAVOR.Clear()

      daKAVOR.Fill(dtKAVOR)

      ' The builder derives insert, update and delete commands from the select, which the Update
      ' call below needs to store a new row.
      Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
      daKAVOR.InsertCommand = cb.GetInsertCommand(True)
      daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
      daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

      Dim w As String = ""
      ' On a first start for this user, the defaults are saved at once: tooltips on, position 0/0,
      ' size 774 by 596.
      If dtKAVOR.Rows.Count = 0 Then
        Dim dRow As DataRow
        dRow = dtKAVOR.NewRow
        PutItemID(w, "tsm_TT", "T")
        PutItemID(w, "X_POS", "0")
        PutItemID(w, "Y_POS", "0")
        PutItemID(w, "ME_X", "774")
        PutItemID(w, "ME_Y", "596")
        dRow.Item("DRVOR") = w
        dRow.Item("PROGRAMM") = Name
        dRow.Item("BENUTZER") = AppVar.BENUTZER
        dtKAVOR.Rows.Add(dRow)
        daKAVOR.Update(dtKAVOR)
      Else
        w = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
      End If

      Dim me_x, me_y As Integer

      me_x = 774
      me_y = 596

      Try
        me_x = iBSInt(GetItemID(w, "ME_X"))
        me_y = iBSInt(GetItemID(w, "ME_Y"))

        ' Sizes under 200, or values that throw while being read, fall back to 774 by 596.
        If me_x < 200 Then me_x = 774
        If me_y < 200 Then me_y = 596

      Catch ex As Exception
        me_x = 774
        me_y = 596
      End Try

      x_pos = iBSInt(GetItemID(w, "X_POS"))
      y_pos = iBSInt(GetItemID(w, "Y_POS"))

      ' An x position of 0 means centring on screen, whatever the y value. Otherwise the stored
      ' position and size are applied.
      If x_pos = 0 Then
        StartPosition = FormStartPosition.CenterScreen
      Else
        SetDesktopBounds(x_pos, y_pos, me_x, me_y)
      End If

      Dim screens() As System.Windows.Forms.Screen = System.Windows.Forms.Screen.AllScreens
      Dim mon_ok As Boolean = False
      Dim sc As String = ""
      ' The position counts as off-screen unless it lies within the right and bottom edge of at
      ' least one screen.
      For Each myScreen As System.Windows.Forms.Screen In screens
        sc = sc & myScreen.DeviceName
        Dim breite As Integer = myScreen.Bounds.Right
        Dim hoehe As Integer = myScreen.Bounds.Bottom
        ' For example, x_pos 2000 on a single screen whose right edge is 1920 fails this test and
        ' triggers the reset below.
        If x_pos <= breite And y_pos <= hoehe Then
          mon_ok = True
          Exit For
        End If
      Next

      ' StartMerker is False only while tsm_NORM is clicked programmatically and is set True
      ' afterwards.
      If mon_ok = False Then
        StartMerker = False
        tsm_NORM.PerformClick()
        StartMerker = True

      End If

      ' For each flag, "T" checks the item and any other value unchecks it. A missing tsm_SCHRIST
      ' or tsm_POLI means unchecked, while a missing tsm_TT means checked. tsm_SCHRIST also runs
      ' L_SCHRIST when set.
      If iBSStr(GetItemID(w, "tsm_SCHRIST")) = "" Then
        tsm_SCHRIST.Checked = False
      Else
        If iBSStr(GetItemID(w, "tsm_SCHRIST")) = "T" Then
          tsm_SCHRIST.Checked = True
          L_SCHRIST()
        Else
          tsm_SCHRIST.Checked = False
        End If
      End If

      If iBSStr(GetItemID(w, "tsm_POLI")) = "" Then
        tsm_POLI.Checked = False
      Else
        If iBSStr(GetItemID(w, "tsm_POLI")) = "T" Then
          tsm_POLI.Checked = True
        Else
          tsm_POLI.Checked = False
        End If
      End If

      If iBSStr(GetItemID(w, "tsm_TT")) = "" Then
        tsm_TT.Checked = True
      Else
        If iBSStr(GetItemID(w, "tsm_TT")) = "T" Then
          tsm_TT.Checked = True
        Else
          tsm_TT.Checked = False
        End If
      End If

      ' The form is shown with a status message before the data is read.
      Show()
      iBS_SetStatusText("Einlesen der Daten aktiv...")
      Refresh()

    Catch ex As Exception
      Dim stack As New Diagnostics.StackTrace
      Dim objFehler As New GL.Fehlermeldung(stack, ex, False, "")
      Exit Sub
    Finally
      If cmdDB IsNot Nothing Then cmdDB.Dispose()
    End Try
    'Farbe festhalten
    F7.ForeColor = BAR_Global.F7_FARBE_V
    F7.BackColor = BAR_Global.F7_FARBE_H
    F8.ForeColor = BAR_Global.F8_FARBE_V
    F8.BackColor = BAR_Global.F8_FARBE_H

    ' P_TRE is only ever cleared here; when tsm_POLI is unchecked it keeps its current value.
    If tsm_POLI.Checked = True Then
      P_TRE = False
    End If
    L_HOLE_REF()

  End Sub

End Class
