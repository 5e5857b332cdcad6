' Sets up the SUANZ grid when its layout is initialised and handles the form's toolbar, menu and
' checkbox events. The grid shows only POV, BEZ and ANS, in that order and in one group at level
' 0. When anz_tl is set, a footer adds a fixed label and the ANS total. Four checkboxes act as one
' exclusive selector: each writes a letter to stamm_anz and shows only its own grid. Menu items
' open dialogs modally, disabling this form until they close, and most reload a tree only when the
' shared DollarStatus is still 0 afterwards. L_NR can first zero the project's cost rows through
' L_KA_UP before opening KABNR220.
Imports CYLARIA.ENTW.iBS, Infragistics.Win.UltraWinGrid, BAR.BAR_GLOBAL, System.Data.SqlClient, Infragistics.Win, Infragistics.Win.UltraWinTree, Infragistics.Win.UltraWinToolbars
Imports System.IO, System.Data.Odbc, Infragistics.Win.UltraWinEditors
Imports Infragistics.Excel, Infragistics.Win.UltraWinListView.CardSettings, System.ComponentModel
Imports GL
Partial Class KABEN220
    Inherits iBSForm

    ''' <summary>
    ''' Only band 0 is configured. Any exception in the first Try reports the error and leaves the
    ''' handler, so active-row colours, saved-layout loading and translation are then skipped.
    ''' </summary>
    Private Sub SUANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles SUANZ.InitializeLayout
        Dim aktband As Infragistics.Win.UltraWinGrid.UltraGridBand
        Try

            aktband = e.Layout.Bands(0)
            ' One level and one group "T1" hold every column, and the loop below puts each column
            ' in that group at level 0, so the visible columns form a single row of headers.
            aktband.LevelCount = 1
            aktband.GroupHeadersVisible = False
            aktband.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True

            ' SpaltenGröße soll ändern
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            ' Eine Leerzeile einfügen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            ' Zeile anklickbar
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            ' Zeilenmarkierung anzeigen
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            ' Zeilen durchnummerieren
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            ' Zeilenmarkierungsspalte definieren
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default


            Dim bild As Image
            'Bild laden
            bild = My.Resources.docs_32
            e.Layout.Override.RowSelectorHeaderAppearance.Image = bild
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver


            ' als Vorbelegung, Einzelselect
            e.Layout.Override.MaxSelectedRows = 1

            ' Inkbutton nicht anzeigen
            e.Layout.Override.ShowInkButton() = ShowInkButton.Never

            ' Hot-track colours are set through the SUANZ control's own DisplayLayout, while the
            ' other settings here go through e.Layout.
            SUANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            SUANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' This overrides the ResizeAllColumns set above. When tsm_GRID_FIX is checked, columns
            ' keep the widths set below (100, 200, 100) and are not stretched to fill the grid.
            If tsm_GRID_FIX.Checked = True Then
                e.Layout.AutoFitStyle = AutoFitStyle.None
            Else
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            End If


            Dim Col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            ' Each column starts Disabled in group T1. The Select matches the lower-cased key, so
            ' any casing of pov, bez or ans is recognised.
            For Each Col In aktband.Columns

                Col.CellActivation = Activation.Disabled
                Col.Group = aktband.Groups("T1")


                ' alle einzeln
                Select Case Col.Key.ToLower
                    Case "pov"
                        Col.Header.Caption = "Kennung"
                        Col.Header.Appearance.TextHAlign = HAlign.Left
                        Col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.Width = 100
                        ' ActivateOnly replaces the Disabled state set above, so these cells can
                        ' be activated and selected but not edited.
                        Col.CellActivation = Activation.ActivateOnly
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                        Col.CellAppearance.BackColor = TLANZ_FARBE_H
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "bez"
                        Col.Header.Caption = "Bezeichnung"
                        Col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        Col.Header.Appearance.TextHAlign = HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.Width = 200
                        Col.CellActivation = Activation.ActivateOnly
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                        Col.CellAppearance.BackColor = TLANZ_FARBE_H
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "ans"
                        Col.Header.Caption = "Ansatz"
                        Col.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                        Col.Header.Appearance.TextHAlign = HAlign.Right
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.Width = 100
                        Col.CellActivation = Activation.ActivateOnly
                        Col.CellAppearance.TextHAlign = HAlign.Right
                        Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                        Col.CellAppearance.BackColor = TLANZ_FARBE_H
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case Else
                        ' Every other column is hidden and also excluded from the column chooser,
                        ' so the user cannot show it again from there.
                        Col.Hidden = True
                        Col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select

            Next

            ' Fixes the display order as POV, BEZ, ANS at positions 0, 1 and 2, whatever order the
            ' source columns arrive in.
            Dim Pos As Integer = 0
            e.Layout.Bands(0).Columns("POV").Header.VisiblePosition = Pos
            Pos = Pos + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Pos
            Pos = Pos + 1
            e.Layout.Bands(0).Columns("ANS").Header.VisiblePosition = Pos
            Pos = Pos + 1

            ' The summary footer is built only when anz_tl is True; otherwise no summaries are
            ' added here.
            If anz_tl = True Then

                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                Dim IBSSUM_Text As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
                Dim IBSSUM_Spalte9 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing

                ' Summaries are added only when the band has none. This keeps a second call of
                ' this handler from stacking duplicate footers.
                If aktband.Summaries.Count = 0 Then

                    ' The format string has no {0} placeholder, so this Count summary shows the
                    ' fixed label text in the BEZ footer instead of a number.
                    IBSSUM_Text = aktband.Summaries.Add(SummaryType.Count, e.Layout.Bands(0).Columns("BEZ"))
                    IBSSUM_Text.DisplayFormat = "Kalkulierter EP €"
                    IBSSUM_Text.Appearance.TextHAlign = HAlign.Left
                    IBSSUM_Text.Appearance.TextVAlign = VAlign.Middle
                    IBSSUM_Text.Tag = ""
                    IBSSUM_Text.Appearance.BackColor = FARBE_WIF_H

                    IBSSUM_Spalte9 = aktband.Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("ANS"))
                    ' Formats the ANS sum with grouping and two decimals, for example 1234567.891
                    ' as 1,234,567.89. The separator characters follow the current culture.
                    IBSSUM_Spalte9.DisplayFormat = "{0:###,###,##0.00}"
                    IBSSUM_Spalte9.Appearance.TextHAlign = HAlign.Right
                    IBSSUM_Spalte9.Appearance.TextVAlign = VAlign.Middle
                    IBSSUM_Spalte9.Tag = ""
                    IBSSUM_Spalte9.Appearance.BackColor = FARBE_WIF_H
                    IBSSUM_Spalte9.Appearance.BorderColor = FARBE_WIF_V


                Else

                    IBSSUM_Spalte9 = aktband.Summaries(0)


                End If
            End If

        Catch ex As Exception
            ' Fehlermeldung receives the current stack trace and the exception; the handler then
            ' stops.
            Dim ust As New StackTrace
            Dim fm1 As Fehlermeldung = New Fehlermeldung(ust, ex, False, "")
            Exit Sub
        End Try

        Try
            Dim gridBand As Infragistics.Win.UltraWinGrid.UltraGridBand
            ' Applies the active-row colours to every band of SUANZ, not just band 0.
            For Each gridBand In SUANZ.DisplayLayout.Bands

                With gridBand.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                End With
            Next
        Catch ex As Exception
            Dim fm1 As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Runs only after all the defaults above, so whatever the saved layout applies sits on top
        ' of them. Translation of the grid comes last.
        If SUANZ.iBSLayoutVerwalten = True Then
            SUANZ.iBSLayoutLaden()

        End If
        iBSTranslate.iBSTranslateGrid(SUANZ)


    End Sub
    ''' <summary>
    ''' The toolbar button just triggers the menu item, so both share one handler.
    ''' </summary>
    Private Sub tsb_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()

    End Sub
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        ' Does nothing while StartMerker is True.
        If StartMerker = True Then Exit Sub

        ' Restores fixed splitter distances. Rsplitter_VRE, RSplitter_HMI and Rsplitter_TLEIN are
        ' given the same values as their splitters so they stay in step.
        SPLITTER_VLI.SplitterDistance = 400
        SPLITTER_VRE.SplitterDistance = 1100
        Rsplitter_VRE = 1100

        SPLITTER_HMI.SplitterDistance = 500
        RSplitter_HMI = 500

        SPLITTER_HL2.SplitterDistance = 400
        SPLITTER_HL3.SplitterDistance = 230
        SPLITTER_HL4.SplitterDistance = 200
        SPLITTER_HR2.SplitterDistance = 140
        SPLITTER_TLEIN.SplitterDistance = 51
        Rsplitter_TLEIN = 51

        X_POS = 0
        Y_POS = 0
        ' The size is set to 1280 x 1024 and the window maximised, then SetDesktopBounds places it
        ' at 0,0 before L_SETZE_VG runs.
        Me.Width = 1280
        Me.Height = 1024
        Me.WindowState = FormWindowState.Maximized
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' If the box is found unchecked after the click, it is checked again, so the selected box
    ''' cannot be cleared by clicking it. Otherwise this view becomes active: stamm_anz = "L", the
    ''' other three boxes are cleared and all other grids hidden.
    ''' </summary>
    Private Sub CB_LO_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles CB_LO.MouseClick
        If CB_LO.Checked = False Then
            CB_LO.Checked = True
        Else

            stamm_anz = "L"
            CB_MA.Checked = False
            CB_GE.Checked = False
            CB_TL.Checked = False
            TLANZ.Hide()
            GEANZ.Hide()
            MAANZ.Hide()
            SUANZ.Hide()
            ' LOANZ is shown only when lozae is above 0. With a zero count, all five grids stay
            ' hidden.
            If lozae > 0 Then
                LOANZ.Show()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same exclusive pattern as CB_LO: re-check if cleared, else set stamm_anz to "M" and show
    ''' MAANZ only when mazae &gt; 0.
    ''' </summary>
    Private Sub CB_MA_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles CB_MA.MouseClick
        If CB_MA.Checked = False Then
            CB_MA.Checked = True
        Else
            stamm_anz = "M"
            CB_LO.Checked = False
            CB_GE.Checked = False
            CB_TL.Checked = False
            TLANZ.Hide()
            GEANZ.Hide()
            LOANZ.Hide()
            SUANZ.Hide()
            If mazae > 0 Then
                MAANZ.Show()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same pattern with stamm_anz "G"; GEANZ is shown only when gezae &gt; 0.
    ''' </summary>
    Private Sub CB_GE_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles CB_GE.MouseClick
        If CB_GE.Checked = False Then
            CB_GE.Checked = True
        Else

            stamm_anz = "G"
            CB_MA.Checked = False
            CB_LO.Checked = False
            CB_TL.Checked = False
            TLANZ.Hide()
            LOANZ.Hide()
            MAANZ.Hide()
            SUANZ.Hide()
            If gezae > 0 Then
                GEANZ.Show()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Same pattern with stamm_anz "T"; TLANZ is shown only when tlzae &gt; 0.
    ''' </summary>
    Private Sub CB_TL_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles CB_TL.MouseClick
        If CB_TL.Checked = False Then
            CB_TL.Checked = True
        Else

            stamm_anz = "T"
            CB_MA.Checked = False
            CB_LO.Checked = False
            CB_GE.Checked = False
            GEANZ.Hide()
            LOANZ.Hide()
            MAANZ.Hide()
            SUANZ.Hide()
            If tlzae > 0 Then
                TLANZ.Show()
            End If

        End If
    End Sub
    ''' <summary>
    ''' The ExpandStamm flag, not the grids' current rows, decides the direction. The first click
    ''' expands every row with descendants in all four grids, and the next click collapses them all.
    ''' </summary>
    Private Sub B_EXPAND_Click(sender As Object, e As EventArgs) Handles B_EXPAND.Click

        If ExpandStamm = False Then
            TLANZ.Rows.ExpandAll(True)
            MAANZ.Rows.ExpandAll(True)
            GEANZ.Rows.ExpandAll(True)
            LOANZ.Rows.ExpandAll(True)
            ExpandStamm = True
        Else
            TLANZ.Rows.CollapseAll(True)
            MAANZ.Rows.CollapseAll(True)
            GEANZ.Rows.CollapseAll(True)
            LOANZ.Rows.CollapseAll(True)
            ExpandStamm = False
        End If

    End Sub
    Private Sub L_NR(ByVal _oz As String)


        ' If the first dtKASPST row has ARCHIV "T" after trimming, nothing happens. Any error
        ' while reading it, such as an empty table, is ignored and the method continues.
        Try
            Dim archiv As String = iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim
            If archiv = "T" Then Exit Sub
        Catch ex As Exception
        End Try

        ' Only an empty _oz makes the cost-type rows get zeroed before the dialog opens.
        If _oz = "" Then L_KA_UP()

        Dim HForm As New KABNR220
        HForm.ShowInTaskbar = False
        ' Modal pattern: this form is disabled while KABNR220 is shown, and Finally re-enables it
        ' even if the dialog throws.
        Try
            Me.Enabled = False
            HForm.ShowDialog()
            HForm.Dispose()

        Catch ex As Exception
            Dim fm1 As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            Me.Enabled = True
        End Try


    End Sub
    ''' <summary>
    ''' Loads the KABKOA rows for PR_Firma and PROJEKT_NR and sets 16 cost and hour columns to 0 in
    ''' every row. It then writes the changes back through the adapter's generated commands and
    ''' clears the status text.
    ''' </summary>
    Sub L_KA_UP()
        iBS_SetStatusText("Nullsetzen der Kostenarten aktiv...")
        Me.Refresh()
        Dim cmdKABKOA As New OdbcCommand
        Try
            cmdKABKOA.Parameters.Clear()
            cmdKABKOA.Connection = cnnPGMKAIBS
            ' ODBC binds the ? markers by position, so parameters must be added in the order
            ' FIRMA, then PROJEKT; their names do not drive the binding.
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"

            cmdKABKOA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_Firma
            cmdKABKOA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABKOA.CommandType = CommandType.Text
            BAR_Global.daKABKOA.SelectCommand = cmdKABKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            ' Generated update and delete commands need the result set to contain a primary key or
            ' unique column. If they cannot be built, the catch reports the error and exits before
            ' any row is changed.
            cbKABKOA = New OdbcCommandBuilder(daKABKOA)
            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
            ' With no rows, a message built from keyed items is shown: text T0 and a single OK
            ' button B0, the other slots empty. DollarStatus is reset before ASK, and the method
            ' exits with the status text still set.
            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
                Exit Sub
            End If


        Catch ex As Exception
            Dim fm1 As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Finally also runs on the Exit Sub paths above, so the command is disposed on every
            ' exit from this block.
            If cmdKABKOA IsNot Nothing Then cmdKABKOA.Dispose()
        End Try

        ' Every loaded row of the project is zeroed the same way, whatever its current values.
        For i As Integer = 0 To dtKABKOA.Rows.Count - 1

            dtKABKOA.Rows(i)("KOS_D") = 0
            dtKABKOA.Rows(i)("KOS_I") = 0
            dtKABKOA.Rows(i)("KOS_U") = 0
            dtKABKOA.Rows(i)("KOS_F") = 0
            dtKABKOA.Rows(i)("KOS_V") = 0
            dtKABKOA.Rows(i)("KOS_NEP") = 0
            dtKABKOA.Rows(i)("KOS_VA") = 0
            dtKABKOA.Rows(i)("KOS_FA") = 0
            dtKABKOA.Rows(i)("KOS_GS") = 0
            dtKABKOA.Rows(i)("KOS_IST") = 0
            dtKABKOA.Rows(i)("STUNDEN") = 0
            dtKABKOA.Rows(i)("STUNDEN_F") = 0
            dtKABKOA.Rows(i)("STD_VA") = 0
            dtKABKOA.Rows(i)("STD_FA") = 0
            dtKABKOA.Rows(i)("STD_GS") = 0
            dtKABKOA.Rows(i)("STD_IST") = 0

        Next
        Try
            ' Update sends the modified rows through the generated UpdateCommand. On failure the
            ' error is reported and the status text stays set.
            daKABKOA.Update(dtKABKOA)

        Catch ex As Exception
            Dim fm1 As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        End Try

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub tsm_KASMA020_Click(sender As Object, e As EventArgs) Handles tsm_KASMA020.Click
        ' DollarStatus is cleared before the dialog; the dialog may change this shared value.
        ' L_MA_TREE reloads only if it is still 0 afterwards, and not at all if showing the dialog
        ' threw.
        BAR_Global.DollarStatus = 0
        Dim HForm As New KASMA020
        HForm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            HForm.ShowDialog()
            HForm.Dispose()

        Catch ex As Exception
            Dim fm1 As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        If DollarStatus = 0 Then
            L_MA_TREE()
        End If

    End Sub

    Private Sub tsm_KASGE022_Click(sender As Object, e As EventArgs) Handles tsm_KASGE022.Click
        ' Same pattern as tsm_KASMA020: L_GE_TREE reloads only when DollarStatus is still 0 after
        ' KASGE022 closes.
        BAR_Global.DollarStatus = 0
        Dim HForm As New KASGE022
        HForm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            HForm.ShowDialog()
            HForm.Dispose()

        Catch ex As Exception
            Dim fm1 As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        If DollarStatus = 0 Then
            L_GE_TREE()
        End If

    End Sub


    Private Sub tsm_KASLO024_Click(sender As Object, e As EventArgs) Handles tsm_KASLO024.Click
        ' Same pattern: L_LO_TREE reloads only when DollarStatus is still 0 after KASLO024 closes.
        BAR_Global.DollarStatus = 0
        Dim HForm As New KASLO024
        HForm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            HForm.ShowDialog()
            HForm.Dispose()

        Catch ex As Exception
            Dim fm1 As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        If DollarStatus = 0 Then
            L_LO_TREE()
        End If

    End Sub

    Private Sub tsm_KASTL030_Click(sender As Object, e As EventArgs) Handles tsm_KASTL030.Click
        ' Same pattern: L_TL_TREE reloads only when DollarStatus is still 0 after KASTL030 closes.
        BAR_Global.DollarStatus = 0
        Dim HForm As New KASTL030
        HForm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            HForm.ShowDialog()
            HForm.Dispose()

        Catch ex As Exception
            Dim fm1 As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        If DollarStatus = 0 Then
            L_TL_TREE()
        End If


    End Sub
    Private Sub tsb_KAL250_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_KAL250.Click
        tsm_KAL250.PerformClick()

    End Sub

    Private Sub tsm_KAL250_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL250.Click
        ' The wait cursor is set before KAL250 is built; the form stays disabled until that dialog
        ' closes.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim HForm As New KAL250
        HForm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            HForm.ShowDialog()
            HForm.Dispose()

        Catch ex As Exception
            Dim FM As Fehlermeldung = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub

        Finally
            Me.Enabled = True
        End Try
    End Sub
    Private Sub tsb_KAL255_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_KAL255.Click
        ' Clears the single-OZ option so the report opens without that limit. The Checked state
        ' stays on the menu item for later clicks.
        tsm_KAL255_1OZ.Checked = False
        tsm_KAL255.PerformClick()


    End Sub
    Private Sub tsb_KAL255_1OZ_Click(sender As Object, e As EventArgs) Handles tsb_KAL255_1OZ.Click
        ' Sets the single-OZ option, so KABUR255 receives OZAktuell in Nur1OZ.
        tsm_KAL255_1OZ.Checked = True
        tsm_KAL255.PerformClick()

    End Sub

    ''' <summary>
    ''' Both toolbar buttons reach tsm_KABUR255_Click through this item, which sets the wait cursor
    ''' first.
    ''' </summary>
    Private Sub tsm_KAL255_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL255.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        tsm_KABUR255.PerformClick()

    End Sub
    Private Sub tsm_KABUR255_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABUR255.Click


        Dim HForm As New KABUR255
        ' Nur1OZ is set only when the option is checked; otherwise it is left untouched on the new
        ' form.
        If tsm_KAL255_1OZ.Checked = True Then
            HForm.Nur1OZ = OZAktuell
        End If

        HForm.ShowInTaskbar = False
        ' Unlike the other dialog handlers, the catch here has no Exit Sub, though nothing follows
        ' the Try anyway.
        Try
            Me.Enabled = False
            HForm.ShowDialog()
            HForm.Dispose()

        Catch ex As Exception
            Dim FM As Fehlermeldung = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            Me.Enabled = True
        End Try

    End Sub

End Class
