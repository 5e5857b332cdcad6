' Builds the layout of the PRANZ grid each time the grid raises InitializeLayout, and does nothing
' while StartMerker is set. FehlerProtokoll chooses between two column sets. When it is False, the
' grid shows a project list: an editable MARK checkbox, a NUMMER column whose header carries HITS
' and the active filter, and optional columns, each switched on or off by the Checked state of a
' tsm_ menu item. When it is True, only NUMMER and TEXT__ are shown. After the columns are styled,
' visible positions are numbered in a fixed sequence. The handler then colours the active row in
' zebra mode, highlights rows matching the B_REF boxes, loads the managed layout, translates the
' grid and shows it.
Imports CYLARIA.ENTW.iBS
Imports Infragistics

Partial Public Class PRSUCH
   Inherits iBSForm

   ''' <summary>
   ''' Projektanzeige initialisieren
   ''' </summary>
   Private Sub PRANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PRANZ.InitializeLayout
      Dim cI As Integer
      ' This returns before the status text or any grid setting is touched, so the grid keeps
      ' whatever layout it already has while StartMerker is True.
      If Me.StartMerker Then Exit Sub
      ' Refresh redraws the form at once, so the status text is visible before the long layout
      ' work blocks the UI thread.
      MyBase.iBS_SetStatusText("Aufbereiten Projektanzeige...")
      Me.Refresh()
      ' With ZEBRA_EIN on, colouring is left to BAR_Subs.iBSuGrid_InitFarben and the per-column
      ' colour blocks below are skipped. With it off, every visible column sets its own fore and
      ' back colour, so the two schemes never mix.
      If ZEBRA_EIN = True Then
         BAR_Subs.iBSuGrid_InitFarben(Me.PRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
      Else
         ' Without zebra colours, solid cell and row borders keep adjacent rows apart, and cell
         ' text is centred vertically within the fixed row height set further down.
         Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
         Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
         Me.PRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
      End If
      ' The two branches expect different columns from the data source. The False branch addresses
      ' MARK, NUMMER, STATUS and the other project keys. The True branch addresses only NUMMER and
      ' TEXT__.
      If Not FehlerProtokoll Then
         Try
            ' One group, T1, with LevelCount 1 puts all columns on a single row level. The loop
            ' below assigns every column to T1 at level 0, so the group must exist before the loop
            ' runs. Clearing it first stops a repeated InitializeLayout from adding a second T1.
            With e.Layout.Bands(0)
               .LevelCount = 1
               .Groups.Clear()
               .GroupHeadersVisible = False
               .Groups.Add("T1")
               ' ExternalSortMulti shows sort indicators on header clicks, but the grid itself
               ' does not reorder the rows.
               .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti
            End With
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            ' Row selectors are off in this branch and on in the FehlerProtokoll branch. The
            ' selector style, header image and colour below still apply whenever selectors are
            ' visible.
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Only one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
            ' The same ActiveCellBorderThickness is used for the active cell border and the
            ' selection overlay border, so both frames have the same weight.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            PRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            PRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            PRANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            PRANZ.AllowDrop = False
            'Zeilenhöhe ermitteln
            PRANZ.DisplayLayout.Override.DefaultRowHeight = pranz_zh
            '*****************
            If Me.tsm_09.Checked Then
               Me.PRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf Me.tsm_10.Checked Then
               Me.PRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf Me.tsm_11.Checked Then
               Me.PRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf Me.tsm_12.Checked Then
               Me.PRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
               Me.PRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If
            ' If the data source has no MARK column, the lookup throws and the empty Catch skips
            ' the checkbox setup, so the rest of the layout still runs.
            Try
               With e.Layout.Bands(0)
                  .Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                  .Columns("MARK").Group = .Groups("T1")
                  .Columns("MARK").Level = 0
               End With
            Catch ex As Exception
            End Try
            With e.Layout.Bands(0)
               ' Every column starts read-only and in group T1. The Select on the lower-cased key
               ' then sets caption, width, alignment, colours and filtering. Any key not listed
               ' falls to Case Else and is hidden and left out of the column chooser, so a new
               ' data column stays invisible until it gets its own Case.
               For Each ocol As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                  ocol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                  ocol.Group = .Groups("T1")
                  Select Case ocol.Key.ToLower

                        '*************************************************
                     Case "mark"
                        ' MARK is the only column made editable: AllowEdit overrides the NoEdit
                        ' set at the top of the loop, so users can tick the checkbox. The header
                        ' shows only an image, and its tooltip describes marking and unmarking all
                        ' projects. Unlike the other columns, it takes the TLANZ colours rather
                        ' than the OZANZ ones.
                        ocol.Header.Caption = ""
                        ocol.Header.Appearance.Image = My.Resources.opts_16
                        ocol.Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ocol.Header.ToolTipText = "Markieren | Demarkieren aller Projekte"
                        ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ocol.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        ocol.Width = 20
                        ocol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                           ocol.CellAppearance.ForeColor = TLANZ_FARBE_V
                           ocol.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ocol.Level = 0
                        ocol.TabStop = True
                        '*************************************************
                     Case "nummer"
                        ' The header caption holds the hit count plus a filter hint. Example: HITS
                        ' = 42, pr_gruppe = "A" and tsm_GRUPPE checked gives "42 [A]". If
                        ' pr_gruppe is set but tsm_GRUPPE is unchecked, the pr_von1 test decides,
                        ' giving "42 [Pf]" when pr_von1 is non-empty and "42" otherwise.
                        If pr_gruppe <> "" And tsm_GRUPPE.Checked = True Then
                           ocol.Header.Caption = CStr(HITS) & " [" & pr_gruppe & "]"
                           ocol.Header.ToolTipText = "Liste nach Projektgruppe ist aktiviert. Gruppe: " & pr_gruppe
                        ElseIf pr_von1 <> "" Then
                           ocol.Header.Caption = CStr(HITS) & " [Pf]"
                           ocol.Header.ToolTipText = "Ein Projektfilter aus den Benutzereinstellungen ist gesetzt."
                        Else
                           ocol.Header.Caption = CStr(HITS)
                           ocol.Header.ToolTipText = "Kein Projektfilter und keine Gruppe aktiviert."
                        End If
                        ocol.Width = 50
                        ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ocol.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                           ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                           ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ocol.Level = 0
                        '*************************************************
                     Case "status"
                        ' Each optional column follows the same pattern. If its menu item is
                        ' checked, it gets caption, width, alignment and filter setting. Otherwise
                        ' it is only hidden, and unlike Case Else it is not excluded from the
                        ' column chooser.
                        If tsm_STATUS.Checked = True Then
                           ocol.Header.Caption = "Status"
                           ocol.Width = 50
                           ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                           ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                           ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                           If ZEBRA_EIN = False Then
                              ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                              ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                           End If
                           ' Row filtering is allowed on STATUS, KUBEZ1, BAUHERR, KALKULATOR,
                           ' BAUFUEHRER and PLANER. It is switched off on KUBEZ2, KUBEZ3, KALKA
                           ' and SUBMISSION.
                           ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                           ocol.Level = 0
                        Else
                           ocol.Hidden = True
                        End If
                        '*************************************************
                     Case "kubez1"
                        If tsm_KUBEZ1.Checked = True Then
                           ocol.Header.Caption = "Kurzbezeichnung 1"
                           ocol.Width = 200
                           ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                           ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                           ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                           If ZEBRA_EIN = False Then
                              ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                              ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                           End If
                           ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                           ocol.Level = 0
                        Else
                           ocol.Hidden = True
                        End If
                        '*************************************************
                     Case "kubez2"
                        If tsm_KUBEZ2.Checked = True Then
                           ocol.Header.Caption = "Kurzbezeichnung 2"
                           ocol.Width = 200
                           ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                           ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                           ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                           If ZEBRA_EIN = False Then
                              ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                              ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                           End If
                           ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                           ocol.Level = 0
                        Else
                           ocol.Hidden = True
                        End If

                        '*************************************************
                     Case "kubez3"
                        If tsm_KUBEZ3.Checked = True Then
                           ocol.Header.Caption = "Kurzbezeichnung 3"
                           ocol.Width = 200
                           ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                           ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                           ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                           If ZEBRA_EIN = False Then
                              ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                              ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                           End If
                           ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                           ocol.Level = 0
                        Else
                           ocol.Hidden = True
                        End If
                        '*************************************************
                     Case "bauherr"
                        If tsm_BAUHERR.Checked = True Then
                           ocol.Header.Caption = "Bauherr"
                           ocol.Width = 100
                           ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                           ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                           ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                           If ZEBRA_EIN = False Then
                              ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                              ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                           End If
                           ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                           ocol.Level = 0
                        Else
                           ocol.Hidden = True
                        End If
                        '*************************************************
                     Case "kalkulator"
                        If tsm_KALKULATOR.Checked = True Then
                           ocol.Header.Caption = "Kalkulator"
                           ocol.Width = 50
                           ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                           ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                           ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                           If ZEBRA_EIN = False Then
                              ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                              ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                           End If
                           ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                           ocol.Level = 0
                        Else
                           ocol.Hidden = True
                        End If
                        '*************************************************
                     Case "kalka"
                        'nur Anzeigespalte, keinen Filter - sonst kommt nix raus
                        If tsm_KALKULIERT.Checked = True Then
                           ' Header and cells are both right-aligned, so the amount lines up under
                           ' its caption.
                           ocol.Header.Caption = "Kalkuliert €"
                           ocol.Width = 60
                           ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                           ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                           ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                           If ZEBRA_EIN = False Then
                              ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                              ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                           End If
                           ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                           ocol.Level = 0
                        Else
                           ocol.Hidden = True
                        End If
                        '*************************************************
                     Case "submission"
                        If tsm_SUBMISSION.Checked = True Then
                           ocol.Header.Caption = "Submission"
                           ocol.Width = 50
                           ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                           ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                           ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                           If ZEBRA_EIN = False Then
                              ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                              ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                           End If
                           ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                           ocol.Level = 0
                        Else
                           ocol.Hidden = True
                        End If
                        '*************************************************
                     Case "baufuehrer"
                        ' Three names differ here: the data key is BAUFUEHRER, the menu item is
                        ' tsm_BAULEITER and the caption is "Bauleiter". Search for the key when
                        ' tracing this column through the positioning code below.
                        If tsm_BAULEITER.Checked = True Then
                           ocol.Header.Caption = "Bauleiter"
                           ocol.Width = 50
                           ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                           ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                           ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                           If ZEBRA_EIN = False Then
                              ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                              ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                           End If
                           ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                           ocol.Level = 0
                        Else
                           ocol.Hidden = True
                        End If
                     Case "planer"
                        ' The PLANER key is shown under the caption "Planung" and controlled by
                        ' tsm_PLANER.
                        If tsm_PLANER.Checked = True Then
                           ocol.Header.Caption = "Planung"
                           ocol.Width = 100
                           ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                           ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                           ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                           If ZEBRA_EIN = False Then
                              ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                              ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                           End If
                           ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                           ocol.Level = 0
                        Else
                           ocol.Hidden = True
                        End If
                        '*************************************************
                     Case "ad_text1"
                        ' The three AD_TEXT columns have no menu switch and are always shown when
                        ' present. They get no per-column colours even when ZEBRA_EIN is False,
                        ' and their row filtering is left at the grid default.
                        ocol.Header.Caption = "Zusatztext 1"
                        ocol.Width = 200
                        ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ocol.Level = 0
                        '*************************************************
                     Case "ad_text2"
                        ocol.Header.Caption = "Zusatztext 2"
                        ocol.Width = 200
                        ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ocol.Level = 0
                        '*************************************************
                     Case "ad_text3"
                        ocol.Header.Caption = "Zusatztext 3"
                        ocol.Width = 200
                        ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ocol.Level = 0
                        '*************************************************
                     Case Else
                        ' Hiding the column and excluding it from the column chooser together keep
                        ' unknown keys out of view and out of the user's reach.
                        ocol.Hidden = True
                        ocol.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                  End Select
               Next
            End With
            ' cI hands out visible positions from 0 upward, and only to shown columns, so the
            ' order has no gaps. Example: MARK present, STATUS unchecked, KUBEZ1 checked gives
            ' MARK 0, NUMMER 1, KUBEZ1 2.
            cI = 0
            ' If MARK is missing, the lookup throws before cI is incremented, so NUMMER takes
            ' position 0.
            Try
               With e.Layout.Bands(0).Columns("MARK").Header
                  .VisiblePosition = cI
                  cI = cI + 1
               End With
            Catch ex As Exception
            End Try
            ' NUMMER has no Try of its own. If it is missing, the exception reaches the outer
            ' Catch, which ends the handler before the zebra colours, highlighting, layout load,
            ' translation and Show.
            With e.Layout.Bands(0).Columns("NUMMER").Header
               .VisiblePosition = cI
               cI = cI + 1
            End With
            ' Each test repeats the menu check from the matching Case above. The sequence of these
            ' blocks, not the column order of the data source, sets the left-to-right order of the
            ' optional columns.
            If tsm_STATUS.Checked Then
               e.Layout.Bands(0).Columns("STATUS").Header.VisiblePosition = cI
               cI = cI + 1
            End If
            If tsm_KUBEZ1.Checked Then
               e.Layout.Bands(0).Columns("KUBEZ1").Header.VisiblePosition = cI
               cI = cI + 1
            End If
            If tsm_KUBEZ2.Checked Then
               e.Layout.Bands(0).Columns("KUBEZ2").Header.VisiblePosition = cI
               cI = cI + 1
            End If
            If tsm_KUBEZ3.Checked Then
               e.Layout.Bands(0).Columns("KUBEZ3").Header.VisiblePosition = cI
               cI = cI + 1
            End If
            If tsm_BAUHERR.Checked Then
               e.Layout.Bands(0).Columns("BAUHERR").Header.VisiblePosition = cI
               cI = cI + 1
            End If
            If tsm_KALKULATOR.Checked Then
               e.Layout.Bands(0).Columns("KALKULATOR").Header.VisiblePosition = cI
               cI = cI + 1
            End If
            If tsm_KALKULIERT.Checked Then
               e.Layout.Bands(0).Columns("KALKA").Header.VisiblePosition = cI
               cI = cI + 1
            End If
            If tsm_SUBMISSION.Checked Then
               e.Layout.Bands(0).Columns("SUBMISSION").Header.VisiblePosition = cI
               cI = cI + 1
            End If
            If tsm_BAULEITER.Checked Then
               e.Layout.Bands(0).Columns("BAUFUEHRER").Header.VisiblePosition = cI
               cI = cI + 1
            End If
            ' One Try covers the planner and the three text columns, which the short column list
            ' without the client does not load. If a key is missing, the ones after it are not
            ' placed, and the ones before it keep their positions.
            Try
               If Me.tsm_PLANER.Checked Then
                  e.Layout.Bands(0).Columns("PLANER").Header.VisiblePosition = cI
                  cI = cI + 1
               End If
               e.Layout.Bands(0).Columns("AD_TEXT1").Header.VisiblePosition = cI
               cI = cI + 1
               e.Layout.Bands(0).Columns("AD_TEXT2").Header.VisiblePosition = cI
               cI = cI + 1
               e.Layout.Bands(0).Columns("AD_TEXT3").Header.VisiblePosition = cI
               cI = cI + 1
            Catch ex As Exception

            End Try

         Catch ex As Exception
            ' A GL.Fehlermeldung is created from the current stack trace and the exception. Exit
            ' Sub then skips everything after the If block, including PRANZ.Show.
            Dim FMsg As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
         End Try
      Else
         ' This branch repeats the general settings of the project branch with row selectors
         ' switched on. It sets no font size from the menu, no row height and no MARK column.
         Try
            With e.Layout.Bands(0)
               .LevelCount = 1
               .Groups.Clear()
               .GroupHeadersVisible = False
               .Groups.Add("T1")
               .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti
            End With
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            PRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            PRANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            PRANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            PRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            PRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            PRANZ.AllowDrop = False
            Dim col As Integer
            With e.Layout.Bands(0)
               For Each ocol As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                  ocol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                  ocol.Group = .Groups("T1")
                  ' Only NUMMER, captioned "Kennung", and TEXT__, captioned "Beschreibung", stay
                  ' visible. Every other key is hidden and removed from the column chooser.
                  Select Case ocol.Key.ToLower
                     Case "nummer"
                        ocol.Header.Caption = "Kennung"
                        ocol.Width = 60
                        ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ocol.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                           ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                           ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ocol.Level = 0
                     Case "text__"
                        ocol.Header.Caption = "Beschreibung"
                        ocol.Width = 400
                        ocol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ocol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        ocol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If ZEBRA_EIN = False Then
                           ocol.CellAppearance.ForeColor = OZANZ_FARBE_V
                           ocol.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        ocol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ocol.Level = 0
                     Case Else
                        ocol.Hidden = True
                        ocol.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                  End Select
               Next

               ' NUMMER is placed first and TEXT__ second. A missing key throws into the Catch
               ' below, which ends the handler.
               col = 0
               e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = col
               col = col + 1
               e.Layout.Bands(0).Columns("TEXT__").Header.VisiblePosition = col
               col = col + 1
            End With
         Catch ex As Exception
            ' As in the project branch, the handler exits after creating the GL.Fehlermeldung
            ' instance, so the grid is neither translated nor shown.
            Dim FMsg As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
         End Try
      End If

      ' The active-row colours go on every band's Override, not only on band 0. They run after
      ' both column branches, so they apply in either mode.
      If ZEBRA_EIN Then
         Try
            Dim obj As Infragistics.Win.UltraWinGrid.UltraGridOverride
            Dim b As Infragistics.Win.UltraWinGrid.UltraGridBand
            ' obj is only a local handle to each band's Override. Setting it to Nothing releases
            ' that handle and does not change the band.
            For Each b In Me.PRANZ.DisplayLayout.Bands
               obj = b.Override
               obj.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
               obj.ActiveRowAppearance.BackColor = AKT_ZEILE_H
               obj = Nothing
            Next

         Catch ex As Exception
            Dim FMsg As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
         End Try
      End If

      ' Reference rows are marked only in the project list. The FehlerProtokoll list is left
      ' unmarked.
      If Not FehlerProtokoll Then
         ' Any error while marking reference rows is swallowed, so the layout load, translation
         ' and Show below still run.
         Try
            'Referenzen kennzeichnen
            Dim orow As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
            Dim tmpStr As String
            ' The enumerator walks the rows of DisplayLayout.Rows. Each row's NUMMER value is
            ' turned into a string with GL.GLModule.iBSStr and trimmed before comparison, so
            ' padding around the number does not stop a match.
            enumerator = Me.PRANZ.DisplayLayout.Rows.GetEnumerator
            Do While enumerator.MoveNext
               orow = enumerator.Current
               tmpStr = GL.GLModule.iBSStr(orow.Cells("NUMMER").Value).Trim
               If tmpStr = B_REF0.Text Or tmpStr = B_REF1.Text Or tmpStr = B_REF1.Text Or tmpStr = B_REF2.Text Or _
                  tmpStr = B_REF3.Text Or tmpStr = B_REF4.Text Or tmpStr = B_REF5.Text Or tmpStr = B_REF6.Text Or _
                  tmpStr = B_REF7.Text Or tmpStr = B_REF8.Text Or tmpStr = B_REF9.Text Then

                  ' A matching row gets HeaderFarbe as its back colour, the same colour as the
                  ' column headers.
                  orow.Appearance.BackColor = BAR_Global.HeaderFarbe
               End If
            Loop

         Catch ex As Exception
         End Try
      End If
      'Layout laden
      If Me.PRANZ.iBSLayoutVerwalten Then Me.PRANZ.iBSLayoutLaden()
      'Grid Translate
      Call GL.iBSTranslate.iBSTranslateGrid(PRANZ)
      ' The grid is made visible only at the end, after all styling, and only when no outer Catch
      ' has left the handler first.
      Me.PRANZ.Show()
   End Sub
End Class
