' Fills and drives the project list grid PRANZ. L_START opens the two ODBC connections, runs the
' setup routines and then calls L_ZEIGE_RLV, which queries KABPRO once for each project number and
' appends NUMMER and KUBEZ1 to a DataTable bound to the grid. The list holds PROJEKT_NR, its
' REFERENZ project, the numbers in PROREF and PROZUF, and possibly PROZUF_NR. Picking a row with
' Enter or a mouse click writes its POV into PROJEKT_REF and rebuilds the trees with L_RO_TREE,
' but a scroll sets nichts_machen so the next click is ignored. PRANZ_InitializeLayout styles the
' grid, and ProcessDialogKey routes function keys to the F buttons.
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Class KABEX215
  Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds the rows in a fixed order: PROJEKT_NR, its REFERENZ project, the PROREF entries, the
    ''' PROZUF entries, then PROZUF_NR. Each lookup reuses one command and adapter on cnnPGMKAIBS,
    ''' which L_START opens beforehand, and takes only row 0 of the result. A number that is not
    ''' found in KABPRO adds no row. Example: PROJEKT_NR 4711 with REFERENZ 4000 and PROREF {"4100",
    ''' ""} gives the rows 4711, 4000 and 4100.
    ''' </summary>
    Private Sub L_ZEIGE_RLV()
      Dim cmmPGMKAIBS As New Odbc.OdbcCommand
      Dim dap As Odbc.OdbcDataAdapter
      Dim dst As DataTable
      Dim PRFUELLEN As DataTable

      Dim I As Int32

      PRANZ.DataSource = Nothing
      PRANZ.DisplayLayout.ValueLists.Clear()
      dst = New DataTable
      dap = New Odbc.OdbcDataAdapter

      ' These column names must match the keys used in PRANZ_InitializeLayout and in the
      ' Cells("POV") lookups. ANS and OZ_ are hidden there, and ANS is never filled here.
      PRFUELLEN = New DataTable
      With PRFUELLEN
        .Columns.Add("POV", GetType(String))
        .Columns.Add("BEZ", GetType(String))
        .Columns.Add("ANS", GetType(String))
        .Columns.Add("OZ_", GetType(String))
        .AcceptChanges()
      End With
      ' Binding the empty table first means the grid already shows its columns if the method
      ' leaves early at the empty result below.
      PRANZ.DataSource = PRFUELLEN

      Try
        With cmmPGMKAIBS
          .Parameters.Clear()
          .Connection = cnnPGMKAIBS
          .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
          .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
          .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
          .CommandType = CommandType.Text
        End With
        dap.SelectCommand = cmmPGMKAIBS
        dst.Clear()
        dst = New DataTable
        dap.Fill(dst)
        ' If the project is not found, the grid stays bound to the empty table and the row
        ' selection at the end is skipped.
        If dst.Rows.Count = 0 Then
          cmmPGMKAIBS.Dispose()
          dap.Dispose()
          Exit Sub
        End If

      Catch ex As Exception
        Dim st As New StackTrace(True)
        Dim FLM As New GL.Fehlermeldung(st, ex, False, "")
        cmmPGMKAIBS.Dispose()
        dap.Dispose()
        Exit Sub
      Finally

      End Try

      ' The grid stays unbound while rows are added and is bound again at 211. Any Exit Sub
      ' from here on binds the grid again in the Finally below.
      PRANZ.DataSource = Nothing
      PRANZ.DisplayLayout.ValueLists.Clear()

      Try

        ' Pass 0 handles the main project. Passes 1 to 10 read PROREF(0) to PROREF(9) and stop at
        ' the first empty entry, so at most ten PROREF numbers are listed. Example: PROREF = {"A",
        ' "B", ""} queries A and B, then leaves at I = 3.
        For I = 0 To 10
          If I = 0 Then
            Dim NEWROW As DataRow = PRFUELLEN.NewRow
            ' At I = 0, dst still holds the result of the first query, so row 0 is the main
            ' project.
            NEWROW("POV") = iBSStr(dst.Rows(I).Item("NUMMER")).Trim
            NEWROW("BEZ") = iBSStr(dst.Rows(I).Item("KUBEZ1")).Trim
            NEWROW("OZ_") = ""
            PRFUELLEN.Rows.Add(NEWROW)

            ' REFERENZ is read before dst is replaced below; after the new Fill, dst holds the
            ' referenced project instead.
            If iBSStr(dst.Rows(I).Item("REFERENZ")).Trim <> "" Then
              ' Referenzprojekt holen, wenn vorhanden
              Try
                With cmmPGMKAIBS
                  .Parameters.Clear()
                  .Connection = cnnPGMKAIBS
                  .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                  .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                  .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(dst.Rows(I).Item("REFERENZ")).Trim
                  .CommandType = CommandType.Text
                End With
                dap.SelectCommand = cmmPGMKAIBS
                dst.Clear()
                dst = New DataTable
                dap.Fill(dst)
                If dst.Rows.Count > 0 Then
                  'Referenzprojekt aufnehmen
                  NEWROW = PRFUELLEN.NewRow
                  NEWROW("POV") = iBSStr(dst.Rows(0).Item("NUMMER")).Trim
                  NEWROW("BEZ") = iBSStr(dst.Rows(0).Item("KUBEZ1")).Trim
                  NEWROW("OZ_") = ""
                  PRFUELLEN.Rows.Add(NEWROW)
                End If

              Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim FLM As New GL.Fehlermeldung(st, ex, False, "")
                ' Leaving here also skips the row selection that follows the Try; the same holds
                ' for the other Exit Sub statements in this block.
                Exit Sub
              Finally

              End Try
            End If
          Else
            If PROREF(I - 1) = "" Then
              Exit For
            End If
            Try
              With cmmPGMKAIBS
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ? ORDER BY NUMMER"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROREF(I - 1)
                .CommandType = CommandType.Text
              End With
              dap.SelectCommand = cmmPGMKAIBS
              dst = New DataTable
              dap.Fill(dst)
              If dst.Rows.Count > 0 Then
                Dim NEWROW As DataRow = PRFUELLEN.NewRow
                NEWROW("POV") = iBSStr(dst.Rows(0).Item("NUMMER")).Trim
                NEWROW("BEZ") = iBSStr(dst.Rows(0).Item("KUBEZ1")).Trim
                NEWROW("OZ_") = ""
                PRFUELLEN.Rows.Add(NEWROW)
              End If
            Catch ex As Exception
              Dim st As New StackTrace(True)
              Dim FLM As New GL.Fehlermeldung(st, ex, False, "")
              Exit Sub
            Finally

            End Try
          End If
        Next

        'zufügende Projekt-Nr. an Liste anhängen. 
        For I = 0 To 100
          ' Slots 0 to 100 are read in order until the first empty one, so entries after a gap are
          ' not listed.
          If PROZUF(I) = "" Then
            Exit For
          Else
            Try
              With cmmPGMKAIBS
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROZUF(I)
                .CommandType = CommandType.Text
              End With
              dap.SelectCommand = cmmPGMKAIBS
              dst = New DataTable
              dap.Fill(dst)
              If dst.Rows.Count > 0 Then
                Dim NEWROW As DataRow = PRFUELLEN.NewRow
                NEWROW("POV") = iBSStr(dst.Rows(0).Item("NUMMER")).Trim
                NEWROW("BEZ") = iBSStr(dst.Rows(0).Item("KUBEZ1")).Trim
                NEWROW("OZ_") = ""
                PRFUELLEN.Rows.Add(NEWROW)
              End If
            Catch ex As Exception
              Dim st As New StackTrace(True)
              Dim FLM As New GL.Fehlermeldung(st, ex, False, "")
              Exit Sub
            Finally

            End Try
          End If
        Next
        'Wenn in Mehrfach-Bearbeitung ist die Projektnummer, die bestehen bleibt, in der Liste nicht vorhanden, deshalb nochmal anfügen, wenn noch nicht in der Liste
        If PROZUF_NR <> "" And PROZUF_NR <> "PROZUF_NR" Then
          ' Reached only when PROZUF_NR is neither empty nor the literal text PROZUF_NR. The body
          ' runs at most once: at the first empty PROZUF slot it looks up PROZUF_NR, appends the
          ' row and leaves the loop. If all 101 slots are filled, nothing is appended and
          ' PROZUF_NR keeps its value.
          For I = 0 To 100
            If PROZUF(I) = "" Then
              'nur anfügen wenn noch nicht in der Liste
              Try
                With cmmPGMKAIBS
                  .Parameters.Clear()
                  .Connection = cnnPGMKAIBS
                  .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                  .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                  .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROZUF_NR
                  .CommandType = CommandType.Text
                End With
                dap.SelectCommand = cmmPGMKAIBS
                dst = New DataTable
                dap.Fill(dst)
                If dst.Rows.Count > 0 Then
                  Dim NEWROW As DataRow = PRFUELLEN.NewRow
                  NEWROW("POV") = iBSStr(dst.Rows(0).Item("NUMMER")).Trim
                  NEWROW("BEZ") = iBSStr(dst.Rows(0).Item("KUBEZ1")).Trim
                  NEWROW("OZ_") = ""
                  PRFUELLEN.Rows.Add(NEWROW)
                End If
                ' PROZUF_NR is cleared even when KABPRO returned no row, so a later call skips
                ' this block.
                PROZUF_NR = ""
              Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim FLM As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
              Finally

              End Try
              Exit For
            End If
          Next
        End If


        PRANZ.Show()

        PRANZ.DataSource = PRFUELLEN

      Catch ex As Exception
        Dim st As New StackTrace(True)
        Dim FLM As New GL.Fehlermeldung(st, ex, False, "")

      Finally
        ' Ressorces feigeben, doppelt hält besser
        If cmmPGMKAIBS IsNot Nothing Then
          cmmPGMKAIBS.Dispose()
        End If
        ' DataSource is Nothing here only when an exception or an Exit Sub came before the binding
        ' above. Binding here then shows whatever rows had been added up to that point.
        If PRANZ.DataSource Is Nothing Then
          PRANZ.DataSource = PRFUELLEN
        End If
      End Try

      ' Selects, but does not activate, the row whose POV equals PROJEKT_REF. POV values are
      ' stored trimmed, so a PROJEKT_REF with trailing spaces matches no row.
      For Each ROW As UltraGridRow In PRANZ.Rows
        If iBSStr(ROW.Cells("POV").Value) = PROJEKT_REF Then
          ROW.Selected = True
          Exit Sub
        End If
      Next
    End Sub

    Private Sub PRANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles PRANZ.KeyDown
      ' Up and Left move to the row above, passing False for both Boolean arguments; Down and
      ' Right move to the row below, passing True. Setting e.Handled stops the grid from handling
      ' the key as well. End and Home are matched but leave e.Handled False, as any unlisted key
      ' does.
      Select Case e.KeyValue
        Case Keys.Up
          PRANZ.PerformAction(UltraGridAction.AboveRow, False, False)
          e.Handled = True
        Case Keys.Down
          PRANZ.PerformAction(UltraGridAction.BelowRow, True, True)
          e.Handled = True
        Case Keys.Right
          PRANZ.PerformAction(UltraGridAction.BelowRow, True, True)
          e.Handled = True
        Case Keys.Left
          PRANZ.PerformAction(UltraGridAction.AboveRow, False, False)
          e.Handled = True
        Case Keys.PageDown
          PRANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
          e.Handled = True
        Case Keys.PageUp
          PRANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
          e.Handled = True
        Case Keys.Enter
          ' Enter makes the active row's project the new PROJEKT_REF, rebuilds the trees and moves
          ' focus to ROANZ. An active row must exist at this point.
          PROJEKT_REF = iBSStr(PRANZ.ActiveRow.Cells("POV").Value).Trim
          L_RO_TREE()
          ROANZ.Focus()
        Case Keys.End
        Case Keys.Home
      End Select

    End Sub

    Private Sub PRANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles PRANZ.MouseClick

      ' PRANZ_AfterRowRegionScroll sets nichts_machen, so the first click after a scroll only
      ' clears the flag and does not change the project.
      If nichts_machen = True Then
        nichts_machen = False
        Exit Sub
      End If

      PROJEKT_REF = iBSStr(PRANZ.ActiveRow.Cells("POV").Value).Trim
      ' Unlike Enter, a click also clears SUEIN and, when tsm_POLI is unchecked, sets P_TRE to
      ' True before the tree is rebuilt.
      SUEIN.Value = ""

      ' anderes Postion, wenn nicht strukturiert 
      If Not tsm_POLI.Checked Then P_TRE = True
      L_RO_TREE()


    End Sub

    Private Sub PRANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles PRANZ.AfterRowRegionScroll
      nichts_machen = True
    End Sub

    ''' <summary>
    ''' Runs whenever PRANZ receives a data source, which includes both bindings in L_ZEIGE_RLV.
    ''' Only POV and BEZ are shown; every other column is hidden and left out of the column chooser.
    ''' Layout errors and colour errors are caught separately, so a failure in the first Try still
    ''' lets the active-row colours and the translation run.
    ''' </summary>
    Private Sub PRANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles PRANZ.InitializeLayout
      ' Beim Laden des Grids

      Try
        Dim OBAND As UltraGridBand = e.Layout.Bands(0)

        'Anzahl Kopfebenen
        OBAND.LevelCount = 1

        'Group Header anzeigen oder nicht
        OBAND.GroupHeadersVisible = False
        'Group anlegen
        OBAND.Groups.Add("T1")

        'POI- Spalten Gruppieren anbieten oder nicht
        e.Layout.GroupByBox.Hidden = True

        'Spaltenbreite anpassen
        e.Layout.AutoFitStyle = AutoFitStyle.None

        'Leerzeilen anzeigen
        e.Layout.EmptyRowSettings.ShowEmptyRows = True

        'Wir wollen auch beim ersten Mouseklick die Zeile aktivieren
        e.Layout.Override.CellClickAction = 2

        'Rowselectoren einblenden können erst am Schluss beim Anzeigen gesetzt werden
        e.Layout.Override.RowSelectors = DefaultableBoolean.False

        'Zeilennummern als Zahlen
        e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex

        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32

        ' Rowselectoren Hintergrundfarbe
        e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

        ' wie viele Zeilen dürfen ausgewählt werden 
        e.Layout.Override.MaxSelectedRows = 1

        'Zeile wenn mit der Maus überfahren
        PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
        PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


        ' Every column first gets AllowEdit. Only POV and BEZ are then switched to NoEdit, so the
        ' hidden columns keep AllowEdit.
        For Each SPALTE As UltraGridColumn In OBAND.Columns

          'Alle Spalten sind aktiv, aber Felder nicht änderbar
          SPALTE.CellActivation = Activation.AllowEdit

          'alle Spalten der Group zuweisen 
          SPALTE.Group = OBAND.Groups("T1")

          ' The key is lowered before matching, so both "POV" and "pov" reach the first case.
          Select Case SPALTE.Key.ToLower
            Case "pov"
              SPALTE.Header.Caption = "Kennung"
              SPALTE.Header.Appearance.TextHAlign = HAlign.Left
              SPALTE.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
              SPALTE.Header.Appearance.FontData.Bold = DefaultableBoolean.True
              SPALTE.Header.Appearance.BackColor = HeaderFarbe

              SPALTE.Width = 100
              SPALTE.CellActivation = Win.UltraWinGrid.Activation.NoEdit
              SPALTE.CellAppearance.TextHAlign = Win.HAlign.Left
              SPALTE.CellAppearance.ForeColor = TLANZ_FARBE_V
              SPALTE.CellAppearance.BackColor = TLANZ_FARBE_H

              SPALTE.AllowRowFiltering = Win.DefaultableBoolean.False

              SPALTE.Level = 0

            Case "bez"
              SPALTE.Header.Caption = "Referenzprojekt"
              SPALTE.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"

              SPALTE.Header.Appearance.TextHAlign = HAlign.Left
              SPALTE.Header.Appearance.FontData.Bold = DefaultableBoolean.True
              SPALTE.Header.Appearance.BackColor = HeaderFarbe

              SPALTE.Width = 300
              SPALTE.CellActivation = Win.UltraWinGrid.Activation.NoEdit
              SPALTE.CellAppearance.TextHAlign = Win.HAlign.Left
              SPALTE.CellAppearance.ForeColor = TLANZ_FARBE_V
              SPALTE.CellAppearance.BackColor = TLANZ_FARBE_H

              SPALTE.AllowRowFiltering = Win.DefaultableBoolean.False

              SPALTE.Level = 0

            Case Else
              SPALTE.Hidden = True
              SPALTE.ExcludeFromColumnChooser = Win.UltraWinGrid.ExcludeFromColumnChooser.True

          End Select

        Next

        Dim COLC As Int32 = 0

        ' POV is placed first and BEZ second. Columns("POV") throws if the band has no such
        ' column, and the Catch below reports it.
        e.Layout.Bands(0).Columns("POV").Header.VisiblePosition = COLC : COLC += 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = COLC : COLC += 1

      Catch ex As Exception
        Dim st As New StackTrace(True)
        Dim FLM As New GL.Fehlermeldung(st, ex, False, "")
      End Try

      Try
        'Datengetrieben Banden-Colorierung
        For Each FBAND As UltraGridBand In PRANZ.DisplayLayout.Bands
          'zu formatierende Eigenschaften Gruppieren 
          With FBAND.Override
            .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
            .ActiveRowAppearance.BackColor = AKT_ZEILE_H
          End With
        Next
      Catch ex As Exception
        Dim st As New StackTrace(True)
        Dim FLM As New GL.Fehlermeldung(st, ex, False, "")

      End Try
      ' translation

      iBSTranslateGrid(PRANZ)

    End Sub

  ''' <summary>
  ''' Startup order matters. The connection opened here serves the queries in L_ZEIGE_RLV, which
  ''' runs after L_HOLE_VG and L_HOLE_REF and before L_OZ_LIST. P_TRE is set before L_RO_TREE is
  ''' called. StartMerker stays True for the whole run.
  ''' </summary>
  Public Sub L_START()
    START_INI()
    L_SCHRIST()

    PALAB(Me)

    tsb_PRSUCH.BackColor = HeaderFarbe
    tsb_XMAL.BackColor = HeaderFarbe

    StartMerker = True

    Try
      ' Connection zur ibsbar.dbin der Sicherheitsdatenbank
      cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
      cnnPGMDBIBS.Open()
      cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
      cnnPGMKAIBS.Open()
    Catch ex As Exception
      ' A failed open does not stop startup; it only sets DollarStatus to -999.
      DollarStatus = -999
    End Try

    Me.Text = Me_Text

    iBS_SetStatusTextWidth(9999)

    iBS_StatusStrip.ForeColor = STATUS_FARBE_V
    iBS_StatusStrip.BackColor = STATUS_FARBE_H

    Me.AutoScaleMode = AutoScaleMode.Dpi

    If SCREEN_VER < 991 Then
    End If

    ' sichern der Einstellungen
    L_PB_ANZ("AUS", 0)

    L_HOLE_VG()

    ' With tsm_PROREF checked, the main project becomes PROJEKT_REF, so its row is the one marked
    ' in L_ZEIGE_RLV and in the loop below.
    If tsm_PROREF.Checked Then
      PROJEKT_REF = PROJEKT_NR
    End If


    ' Hole alle Projekte, die Referenzprojekt sind (Tabelle KABPRO usw.)
    L_HOLE_REF()

    L_ZEIGE_RLV()

    ' OZ-Liste zur starten
    L_OZ_LIST()

    ' P_TRE is set to False only here. When tsm_POLI is unchecked, P_TRE keeps its current value
    ' for L_RO_TREE.
    If tsm_POLI.Checked Then
      'wenn schoen strukturiert wurde oberer Tree malen
      P_TRE = False
    End If
    'Trees aufbauen
    L_RO_TREE()

    ANZ_EP.Appearance.ForeColor = FARBE_WIF_V
    ANZ_EP.Appearance.BackColor = FARBE_WIF_H
    ANZ_LV.Appearance.ForeColor = FARBE_WIF_V
    ANZ_LV.Appearance.BackColor = FARBE_WIF_H
    TL_FAK.Appearance.ForeColor = FARBE_HIR_V
    TL_FAK.Appearance.BackColor = FARBE_AKT_H


    F7.ForeColor = F7_FARBE_V
    F7.BackColor = F7_FARBE_H
    F8.ForeColor = F8_FARBE_V
    F8.BackColor = F8_FARBE_H

    F8.Text = "F8:Alle TL kopieren"

    ' Activates the row whose POV equals PROJEKT_REF. Value is an Object, so the = comparison is
    ' late bound, and any row whose comparison throws is skipped by the empty Catch.
    For Each ROW As UltraGridRow In PRANZ.Rows
      Try
        If ROW.Cells("POV").Value = PROJEKT_REF Then
          ROW.Activated = True
          Exit For
        End If
      Catch ex As Exception

      End Try
    Next

    UTOOLTIP.Enabled = TOOLTIP_EIN
    UTOOLTIP.InitialDelay = TT_DELAY

    ' Tooltips end up enabled only when TOOLTIP_EIN is True and tsm_TT is checked. If TOOLTIP_EIN
    ' is False, the menu item is unchecked as well.
    If TOOLTIP_EIN = False Then
      tsm_TT.Checked = False
      UTOOLTIP.Enabled = False
    Else
      If tsm_TT.Checked = False Then
        UTOOLTIP.Enabled = False
      End If
    End If
    ' This runs after the loop above and makes the first row active only when no row is
    ' active yet.
    If PRANZ.Rows.Count > 0 AndAlso PRANZ.ActiveRow Is Nothing Then
      Dim MYROW As UltraGridRow = PRANZ.Rows(0)
      PRANZ.ActiveRow = MYROW
    End If

    StartMerker = False
  End Sub

  ''' <summary>
  ''' Only the direct children in Me.Controls get the new font. SCHRIST "Bold" or a checked
  ''' tsm_SCHRIST gives bold. "Regular" applies only while tsm_SCHRIST is unchecked, and any other
  ''' value leaves the fonts unchanged.
  ''' </summary>
  Private Sub L_SCHRIST()

    ' Das Zeug muss nicht einzeln geschrieben werden!!!

    If SCHRIST = "Bold" Then
      For Each CTL As Control In Me.Controls
        CTL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      Next
    ElseIf tsm_SCHRIST.Checked Then
      For Each CTL As Control In Me.Controls
        CTL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      Next
    ElseIf SCHRIST = "Regular" Then
      For Each CTL As Control In Me.Controls
        CTL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
      Next
    End If


  End Sub

  ''' <summary>
  ''' keyData includes the modifier keys, so only unmodified keys match: Shift+F2 does not equal
  ''' Keys.F2 and goes on to the base class. Each matched key focuses its button, runs its Click and
  ''' returns True, which ends processing of that key. Escape triggers the same button as F7, and
  ''' Control and End fall through to the base class.
  ''' </summary>
  Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
    If keyData = Keys.Control Then
    ElseIf keyData = Keys.F2 Then
      F2.Focus()
      F2.PerformClick()
      Return True
    ElseIf keyData = Keys.F3 Then
      F3.Focus()
      F3.PerformClick()
      Return True
    ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
      F7.Focus()
      F7.PerformClick()
      Return True
    ElseIf keyData = Keys.F8 Then
      F8.Focus()
      F8.PerformClick()

      Return True
    ElseIf keyData = Keys.End Then
    End If
    ' Call the base to continue processing
    Return MyBase.ProcessDialogKey(keyData)
  End Function

End Class
