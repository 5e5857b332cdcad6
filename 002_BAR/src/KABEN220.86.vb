' Sets up the TLEIN grid and manages which cells are activated in the form's TLEIN, EKEIN, EK215
' and TLEKT grids. TLEIN_InitializeLayout starts every column disabled and hidden from editing,
' then turns eight known columns into a single-level, fixed-order editable row; all other columns
' are hidden. L_FREIGABE re-enables the function buttons, clears the unsaved marker and resets
' activation. It calls L_DEAKT_TLEIN and L_DEAKT_EKEIN before L_AUFMIT_TL, so the old activation
' is cleared before the starting cell is set. OZ_UEB lets other code in the assembly set
' OZAktuell, and hovering over tsb_UM clicks F2 on each of the four X_ forms that exists.
Imports iBSGLModule.GL
Imports iBSGLModule.ObjektAdress
Imports iBSGLModule.ObjektPlanung
Imports iBSGLModule.ObjektAuftrag
Imports iBSGLModule.ObjektArbeitsgruppe
Imports iBSGLModule.MitarbeiterDatei
Imports iBSGLModule.MaterialStamm
Imports iBSGLModule.ObjektMaterial
Imports iBSGLModule.ObjektGeraetAggregat
Imports iBSGLModule.ObjektGeraeteMaterial
Imports iBSGLModule.iBSUpdate
Imports iBSGLModule.AGVO
Imports iBSGLModule.Mahnungen
Imports iBSGLModule.MaterialBewegung
Imports iBSGLModule.Zeiterfassung
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports System.Data.DataRow
Imports System.Drawing.Printing
Imports VS.DB.iBSMDB

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "new"
#End Region

#Region "GridLayoutEvents"
    ''' <summary>
    ''' Runs when the grid builds its layout. Every column gets a caption, width, colours and edit
    ''' rights here; columns outside the eight known keys are hidden and excluded from the column
    ''' chooser. Any exception makes the handler build a Fehlermeldung and return early, so the
    ''' saved layout is not loaded, the grid is not translated and Show is not called.
    ''' </summary>
    Private Sub TLEIN_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles TLEIN.InitializeLayout

        Dim i As Integer
        TLEIN.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
        TLEIN.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
        TLEIN.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle

        Try
            ' One level and one group "T1" with its header hidden; every column is put into T1
            ' below with Level 0, so all visible columns sit in one row. Clearing first means a
            ' repeat of this handler starts from an empty group collection.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .GroupHeadersVisible = False
                .Groups.Clear()
                .Groups.Add("T1")
            End With

            e.Layout.GroupByBox.Hidden = True

            ' When tsm_GRID_FIX is checked, columns keep the widths set below and the grid may
            ' scroll. Otherwise ResizeAllColumns scales them to fill the grid, so the widths act
            ' only as proportions.
            If tsm_GRID_FIX.Checked Then
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            Else
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            End If


            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            ' An invalid entry keeps the typed value and keeps focus in the cell instead of
            ' reverting it.
            TLEIN.DisplayLayout.Override.InvalidValueBehavior = InvalidValueBehavior.RetainValueAndFocus

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' At most one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            e.Layout.Override.ActiveRowAppearance.Reset()
            e.Layout.Override.ActiveCellAppearance.Reset()
            ' ActiveCellBorderThickness is also used for the selection overlay below, so the
            ' active cell border and the selection border have the same thickness.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            TLEIN.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            TLEIN.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            TLEIN.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            TLEIN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            TLEIN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
                ' Each column starts disabled. Only the cases below that set AllowEdit make a
                ' column editable, so STD and EP_ stay read-only and any unlisted column stays
                ' disabled as well as hidden.
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.Group = e.Layout.Bands(0).Groups("T1")

                Select Case col.Key.ToLower
                    Case "nr_"
                        col.Header.Caption = tst_MT_TL_NR_.Text
                        col.Header.ToolTipText = "Nummer der Teilleistung [1,2,...,999]"
                        ' Widths use integer division by 20: 300 \ 20 = 15 pixels here, 1000 \ 20
                        ' = 50 for SNR, 2000 \ 20 = 100 for BEZ, 800 \ 20 = 40 for ME_, 1100 \ 20
                        ' = 55 for RAL and 600 \ 20 = 30 for STD and EP_.
                        col.Width = 300 \ 20
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellActivation = Activation.AllowEdit
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_WIF_H
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "snr"
                        col.Header.Caption = tst_MT_TL_SNR.Text
                        col.Header.ToolTipText = "Nummer der Stammteilleistung"
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 1000 \ 20
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        col.CellActivation = Activation.AllowEdit
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        ' SNR input is forced to upper case and capped at 15 characters; BEZ, RAF
                        ' and RAL allow 80 and ME_ allows 4.
                        col.CharacterCasing = CharacterCasing.Upper
                        col.MaxLength = 15
                    Case "bez"
                        col.Header.Caption = tst_MT_TL_BEZ.Text
                        col.Header.ToolTipText = ""
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 2000 \ 20
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        col.CellActivation = Activation.AllowEdit
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.MaxLength = 80
                    Case "me_"
                        col.Header.Caption = tst_MT_TL_ME_.Text
                        col.Header.ToolTipText = "Mengeneinheit"
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 800 \ 20
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        col.CellActivation = Activation.AllowEdit
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.MaxLength = 4
                    Case "raf"
                        col.Header.Caption = tst_MT_TL_RAF.Text
                        col.Header.ToolTipText = "Teilleistung: Rechenansatz für den Faktor"
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 1000 \ 20
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        col.CellActivation = Activation.AllowEdit
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.MaxLength = 80
                    Case "ral"
                        col.Header.Caption = tst_MT_TL_RAL.Text
                        col.Header.ToolTipText = "Teilleistung: Rechenansatz für die Leistung = Divisor"
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 1100 \ 20
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        col.CellActivation = Activation.AllowEdit
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                        col.MaxLength = 80
                    Case "std"
                        col.Header.Caption = tst_MT_TL_STD.Text
                        col.Header.ToolTipText = "Stunden der Teilleistung"
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 600 \ 20
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        col.CellActivation = Activation.Disabled
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.CellAppearance.ForeColor = FARBE_WIF_V
                        col.CellAppearance.BackColor = FARBE_WIF_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case "ep_"
                        col.Header.Caption = tst_MT_TL_EP_.Text
                        col.Header.ToolTipText = "Preis in € der Teilleistung"
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 600 \ 20
                        col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        col.CellActivation = Activation.Disabled
                        col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.CellAppearance.ForeColor = FARBE_WIF_V
                        col.CellAppearance.BackColor = FARBE_WIF_H
                        col.AllowRowFiltering = DefaultableBoolean.False
                        col.Level = 0
                    Case Else
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next

            ' Fixes the left-to-right order NR_, SNR, BEZ, ME_, RAF, RAL, STD, EP_ as positions 0
            ' to 7, whatever order the data source supplies. If a lookup by key fails here, the
            ' catch below ends the handler.
            i = 0
            e.Layout.Bands(0).Columns("NR_").Header.VisiblePosition = i : i = i + 1
            e.Layout.Bands(0).Columns("SNR").Header.VisiblePosition = i : i = i + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i : i = i + 1
            e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = i : i = i + 1
            e.Layout.Bands(0).Columns("RAF").Header.VisiblePosition = i : i = i + 1
            e.Layout.Bands(0).Columns("RAL").Header.VisiblePosition = i : i = i + 1
            e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = i : i = i + 1
            e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = i : i = i + 1

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")

            Exit Sub
        End Try


        e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Always

        ' The saved layout is loaded only when layout management is on. It runs after the defaults
        ' above, so those defaults do not overwrite what it applies.
        If TLEIN.iBSLayoutVerwalten = True Then TLEIN.iBSLayoutLaden()
        iBSTranslateGrid(TLEIN)
        TLEIN.Show()

    End Sub
#End Region

#Region "divPrivateRoutinen"
    ''' <summary>
    ''' Puts the starting cell in the first TLEIN row, chosen by AufsetzenMit_TL: "TNR" selects NR_,
    ''' "SNR" selects SNR, "RAF" selects RAF, "RAL" selects RAL, and any other value selects BEZ.
    ''' Edit mode is then left, so the cell is active but not being edited. If the grid has no rows,
    ''' Rows(0) fails and the empty catch swallows it, so nothing happens.
    ''' </summary>
    Private Sub L_AUFMIT_TL()
        Try
            If AufsetzenMit_TL = "TNR" Then
                TLEIN.Rows(0).Cells("NR_").Activated = True
            ElseIf AufsetzenMit_TL = "SNR" Then
                TLEIN.Rows(0).Cells("SNR").Activated = True
            ElseIf AufsetzenMit_TL = "RAF" Then
                TLEIN.Rows(0).Cells("RAF").Activated = True
            ElseIf AufsetzenMit_TL = "RAL" Then
                TLEIN.Rows(0).Cells("RAL").Activated = True
            Else
                TLEIN.Rows(0).Cells("BEZ").Activated = True
            End If
            TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Resets the colours of the active cell and then deactivates the editable cells of the first
    ''' row and the active row. NR_, STD and EP_ get the FARBE_WIF colours and every other column
    ''' gets FARBE_ANZ. With no active cell, the first try fails silently and no colour changes.
    ''' </summary>
    Private Sub L_DEAKT_TLEIN()
        Try
            If TLEIN.ActiveCell.Column.Key = "NR_" _
            Or TLEIN.ActiveCell.Column.Key = "STD" _
            Or TLEIN.ActiveCell.Column.Key = "EP_" _
            Then
                TLEIN.ActiveCell.Appearance.ForeColor = FARBE_WIF_V
                TLEIN.ActiveCell.Appearance.BackColor = FARBE_WIF_H
            Else
                TLEIN.ActiveCell.Appearance.ForeColor = FARBE_ANZ_V
                TLEIN.ActiveCell.Appearance.BackColor = FARBE_ANZ_H
            End If
        Catch ex As Exception

        End Try

        ' These six calls are outside any try, so TLEIN must have at least one row or the
        ' exception reaches the caller.
        TLEIN.Rows(0).Cells("NR_").Activated = False
        TLEIN.Rows(0).Cells("SNR").Activated = False
        TLEIN.Rows(0).Cells("BEZ").Activated = False
        TLEIN.Rows(0).Cells("ME_").Activated = False
        TLEIN.Rows(0).Cells("RAF").Activated = False
        TLEIN.Rows(0).Cells("RAL").Activated = False

        Try
            ' Reading ActiveRow when no row is active throws, and the empty catch ignores it.
            If TLEIN.ActiveRow.Activated = True Then TLEIN.ActiveRow.Activated = False
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' While EK215 is visible, only its first row's KA1 to KA9 cells are deactivated and EKEIN is
    ''' left alone; EK215 must have a row then.
    ''' </summary>
    Private Sub L_DEAKT_EKEIN()
        Dim i As Integer

        If EK215.Visible = True Then
            EK215.Rows(0).Cells("KA1").Activated = False
            EK215.Rows(0).Cells("KA2").Activated = False
            EK215.Rows(0).Cells("KA3").Activated = False
            EK215.Rows(0).Cells("KA4").Activated = False
            EK215.Rows(0).Cells("KA5").Activated = False
            EK215.Rows(0).Cells("KA6").Activated = False
            EK215.Rows(0).Cells("KA7").Activated = False
            EK215.Rows(0).Cells("KA8").Activated = False
            EK215.Rows(0).Cells("KA9").Activated = False
        Else

            ' Scans EKEIN rows top-down, checking ART, SNR, BEZ, ME_, KA_, STD, KOS, KOF, RAF, RAL
            ' in that order. The first activated cell found is deactivated and the whole scan
            ' stops. Example: if only row 2's KOS is active, rows 0 and 1 are checked in full, row
            ' 2 stops at KOS, and later rows are never read. An empty grid skips the loop.
            For i = 0 To EKEIN.Rows.Count - 1

                If EKEIN.Rows(i).Cells("ART").Activated = True Then
                    EKEIN.Rows(i).Cells("ART").Activated = False
                    Exit For
                End If
                If EKEIN.Rows(i).Cells("SNR").Activated = True Then
                    EKEIN.Rows(i).Cells("SNR").Activated = False
                    Exit For
                End If
                If EKEIN.Rows(i).Cells("BEZ").Activated = True Then
                    EKEIN.Rows(i).Cells("BEZ").Activated = False
                    Exit For
                End If
                If EKEIN.Rows(i).Cells("ME_").Activated = True Then
                    EKEIN.Rows(i).Cells("ME_").Activated = False
                    Exit For
                End If
                If EKEIN.Rows(i).Cells("KA_").Activated = True Then
                    EKEIN.Rows(i).Cells("KA_").Activated = False
                    Exit For
                End If
                If EKEIN.Rows(i).Cells("STD").Activated = True Then
                    EKEIN.Rows(i).Cells("STD").Activated = False
                    Exit For
                End If
                If EKEIN.Rows(i).Cells("KOS").Activated = True Then
                    EKEIN.Rows(i).Cells("KOS").Activated = False
                    Exit For
                End If
                If EKEIN.Rows(i).Cells("KOF").Activated = True Then
                    EKEIN.Rows(i).Cells("KOF").Activated = False
                    Exit For
                End If
                If EKEIN.Rows(i).Cells("RAF").Activated = True Then
                    EKEIN.Rows(i).Cells("RAF").Activated = False
                    Exit For
                End If
                If EKEIN.Rows(i).Cells("RAL").Activated = True Then
                    EKEIN.Rows(i).Cells("RAL").Activated = False
                    Exit For
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to its idle state. The buttons are enabled first, the F7 caption and colour
    ''' are reset, and then activation is cleared in TLEIN and EKEIN before L_AUFMIT_TL sets the
    ''' starting cell again. Calling L_AUFMIT_TL earlier would let the deactivation steps undo it.
    ''' </summary>
    Private Sub L_FREIGABE()

        OZANZ.Enabled = True
        F1.Enabled = True
        F5.Enabled = True
        F6.Enabled = True
        F10.Enabled = True
        F11.Enabled = True
        F12.Enabled = True

        L_EKINI()

        F7.Text = "F7: Ende"
        F7.BackColor = F7_FARBE_H

        L_DEAKT_TLEIN()
        L_DEAKT_EKEIN()
        L_AUFMIT_TL()

        ' The empty string marks that there are no unsaved changes pending.
        noch_nicht_gespeichert = ""

        For i As Integer = 0 To TLEKT.Rows.Count - 1
            ' nur wenn fälschlicherweise eine Zeile aktiviert ist 
            If TLEKT.Rows(i).Activated = True Then
                ' Both activation and selection are cleared, and only the first activated row is
                ' handled.
                TLEKT.Rows(i).Activated = False
                TLEKT.Rows(i).Selected = False
                Exit For
            End If
        Next

        ' F10 was enabled above, before its click is raised here as the last step.
        F10.PerformClick()

    End Sub
    ''' <summary>
    ''' Ignores check changes while StartMerker is True, so L_SCHRIST runs only for changes made
    ''' after that flag is cleared.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        ' Reopens the options drop-down after the change so the menu stays visible for more
        ' choices.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

#End Region

    ''' <summary>
    ''' Entry point for other code in the assembly. OZAktuell is assigned before L_ANZ_OZ runs, so
    ''' that call works with the new value.
    ''' </summary>
    Friend Sub OZ_UEB(ByVal ue_OZ As String)
        OZAktuell = ue_OZ
        L_ANZ_OZ()
    End Sub

    ''' <summary>
    ''' For each of X_KABLT215, X_KABLM215, X_KABLG215 and X_KABLL215 that is not Nothing, raises a
    ''' click on its F2. An exception from one call is swallowed and skips the remaining calls.
    ''' </summary>
    Private Sub tsb_UM_MouseEnter(sender As Object, e As EventArgs) Handles tsb_UM.MouseEnter
        Try
            If Not X_KABLT215 Is Nothing Then X_KABLT215.F2.PerformClick()
            If Not X_KABLM215 Is Nothing Then X_KABLM215.F2.PerformClick()
            If Not X_KABLG215 Is Nothing Then X_KABLG215.F2.PerformClick()
            If Not X_KABLL215 Is Nothing Then X_KABLL215.F2.PerformClick()
        Catch ex As Exception

        End Try
    End Sub


End Class
