' Fills two Infragistics grids on the form from the KABPOS table over the shared ODBC connection
' and lets the user number the listed positions. L_HOLE_S1 lists rows flagged KZ_STUFE whose
' lowest level part is non-empty in S1ANZ. L_HOLE_OZ loads the unflagged rows inside an OZ key
' range, built from five level parts, into dtPOS, and OZANZ shows them with the layout set in
' OZANZ_InitializeLayout. Both loaders share daKABPOS, dtKABPOS, the G_ fields passed to
' KAS113_LSHIFT and the progress bar that L_PB_ANZ switches on and off. Rows in OZANZ can be
' reordered by dragging, and F11 then writes zero-padded numbers into the PO column in that order
' or clears them again.
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports BAR.KAS113
Imports GL
Imports System.Data.Odbc

Partial Friend Class KABDD113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The button caption doubles as the toggle state, so the literal compared here must stay
    ''' identical to the one written in the Else branch, or the toggle stops switching back.
    ''' </summary>
    Private Sub F11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.Click

        If F11.Text = "F11: Nummerierung Ein" Then
            ' Numerierung Ausgeschaltet
            F11.Text = "F11: Nummerierung Aus"
            Dim PosNr As String = ""
            Dim PosZ1 As Integer = 0
            Dim IntPos As Integer = 0

            ' Rows are numbered in their current grid order, so a reorder done beforehand through
            ' OZANZ_DragDrop changes which row gets which number. Numbers run step, 2×step, 3×step
            ' and so on: with SCHRITTWEITE 10 and G_OZPOS 4 the rows get "0010", "0020", "0030".
            For Each row As UltraGridRow In OZANZ.Rows
                PosZ1 = PosZ1 + SCHRITTWEITE.Value
                ' The custom "#" format prints no digit for zero, so a step of 0 gives an empty
                ' string that the loop below pads to G_OZPOS zeros; values longer than eight
                ' digits are still printed in full.
                PosNr = PosZ1.ToString("########")
                IntPos = PosNr.Length

                ' Left-pads with zeros up to the width in the shared G_OZPOS field, the same field
                ' L_HOLE_OZ hands to KAS113_LSHIFT for each loaded row; a number already that long
                ' or longer is left unchanged.
                While G_OZPOS > IntPos
                    PosNr = "0" + PosNr
                    IntPos = IntPos + 1
                End While
                ' Positionsnummer einsetzen
                row.Cells("PO").Value = PosNr

            Next

            ' F8 is enabled only while the PO column holds numbers; clearing them disables it
            ' again in the Else branch.
            F8.Enabled = True

        Else
            ' Numerierung Einschalten
            F11.Text = "F11: Nummerierung Ein"
            Dim PosNr As String = ""

            ' Each PO cell gets an empty string, so the cells show blank text rather than a null
            ' value.
            For Each row As UltraGridRow In OZANZ.Rows
                ' Positionsnummer löschen
                row.Cells("PO").Value = PosNr

            Next

            F8.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Builds a lower and an upper OZ key from the five level parts through KAS113_RSHIFT, giving
    ''' the position part "" for the start key and "ZZZZZZZZ" for the end key, then loads the KABPOS
    ''' rows between them into dtPOS for OZANZ.
    ''' </summary>
    Private Sub L_HOLE_OZ(_st5 As String, _st4 As String, _st3 As String, _st2 As String, _st1 As String)

        Cursor.Current = Cursors.WaitCursor

        Dim _StartOZ As String = ""
        Dim _EndOZ As String = ""

        Dim lstr_WO_Kom As String = ""

        KAS113_RSHIFT(_StartOZ, lstr_WO_Kom, _st5, _st4, _st3, _st2, _st1, "", "")

        ' Reset so the second KAS113_RSHIFT call starts from the same empty value as the first.
        lstr_WO_Kom = ""
        KAS113_RSHIFT(_EndOZ, lstr_WO_Kom, _st5, _st4, _st3, _st2, _st1, "ZZZZZZZZ", "")

        ' Ev. vorhandenen ':' bzw. ' ' am Ende der OZ entfernen
        _StartOZ = _StartOZ.TrimEnd(":"c, " "c)

        ' The Finally block disposes cmd, and it also runs on the Exit Sub paths inside the Try.
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' The markers are positional, so the order of Parameters.Add must match them; both
            ' "OZ" entries share a name but bind to the first and second OZ marker in turn. Only
            ' the start key was trimmed, and the strict > leaves out a row whose OZ equals it
            ' while the upper bound is inclusive.
            cmd.CommandText = "SELECT * FROM KABPOS" &
                              " WHERE FIRMA = ?" &
                              " AND PROJEKT = ?" &
                              " AND OZ > ?" &
                              " AND OZ <= ?" &
                              " ORDER BY OZ"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = _StartOZ
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = _EndOZ
            cmd.CommandType = CommandType.Text

            ' daKABPOS and dtKABPOS are shared with L_HOLE_S1; each load replaces dtKABPOS with a
            ' fresh table, so its contents belong to whichever loader ran last.
            daKABPOS.SelectCommand = cmd
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' With no rows dtPOS is emptied and the method returns, so the grid shows no
            ' positions.
            If dtKABPOS.Rows.Count = 0 Then
                dtPOS.Clear()
                Exit Sub
            End If

        Catch ex As Exception
            ' On a database error the error form is shown and the method returns without touching
            ' dtPOS, so OZANZ keeps its previous rows.
            Dim ST As New StackTrace()
            Dim FRM As New Fehlermeldung(ST, ex)
            Exit Sub
        Finally
            If Not (cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try

        ' The existing dtPOS table is cleared and refilled, then assigned again as DataSource
        ' below.
        dtPOS.Clear()

        Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        Dim Z1 As Integer = 0

        ' The progress step interval grows with the row count to limit redraws: below 50 rows
        ' every row after the first steps the bar, from 50 to 99 every tenth row, and 750 rows use
        ' Mod 100, so the bar steps at rows 100, 200 … 700, seven steps in all.
        For Index As Integer = 0 To dtKABPOS.Rows.Count - 1

            If dtKABPOS.Rows.Count < 50 Then
                Z1 = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                Z1 = Index Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                Z1 = Index Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                Z1 = Index Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                Z1 = Index Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                Z1 = Index Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                Z1 = Index Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                Z1 = Index Mod 500
            Else
                Z1 = Index Mod 1000
            End If

            ' Index > 0 is needed because every Mod gives 0 on the first row, which would step the
            ' bar before any row is read.
            If Z1 = 0 And Index > 0 Then
                Call UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & CStr(Index) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                Refresh()
            End If

            ' Rows with KZ_STUFE set are not listed as positions here; L_HOLE_S1 lists exactly
            ' such rows instead.
            If iBSBool(dtKABPOS.Rows(Index)("KZ_STUFE")) Then Continue For

            drPOS = dtPOS.NewRow

            ' KAS113_LSHIFT splits the OZ into its parts through the G_ fields, which are
            ' overwritten on every row.
            Call KAS113_LSHIFT(CStr(dtKABPOS.Rows(Index)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            drPOS("DO") = G_DROZ
            drPOS("OZ") = dtKABPOS.Rows(Index)("OZ")
            drPOS("S5") = G_ST5
            drPOS("S4") = G_ST4
            drPOS("S3") = G_ST3
            drPOS("S2") = G_ST2
            drPOS("S1") = G_ST1

            ' Quantities and prices are stored as formatted text, not numbers, so an LV_MENGE of
            ' 1234.5 becomes "1,234.500" with the current culture's separators, and sorting on LV
            ' or EP compares strings.
            drPOS("LV") = iBSDec(dtKABPOS.Rows(Index)("LV_MENGE")).ToString("###,###,##0.000")
            drPOS("ME") = iBSStr(dtKABPOS.Rows(Index)("DIM")).Trim
            drPOS("KT") = iBSStr(dtKABPOS.Rows(Index)("TEXT")).Trim

            ' A nonzero EP_ZIEL takes precedence over EP_KAL; with EP_ZIEL 0 and EP_KAL 12.5 the
            ' cell shows "12.50".
            If iBSDec(dtKABPOS.Rows(Index)("EP_ZIEL")) = 0 Then
                drPOS("EP") = iBSDec(dtKABPOS.Rows(Index)("EP_KAL")).ToString("###,###,##0.00")
            Else
                drPOS("EP") = iBSDec(dtKABPOS.Rows(Index)("EP_ZIEL")).ToString("###,###,##0.00")
            End If

            ' KZ holds the KZ_STUFE flag as the text "T" or "F".
            If Not iBSBool(dtKABPOS.Rows(Index)("KZ_STUFE")) Then
                drPOS("KZ") = "F"
            Else
                drPOS("KZ") = "T"
            End If

            dtPOS.Rows.Add(drPOS)

        Next

        OZANZ.Show()
        ' Assigning DataSource makes the grid raise InitializeLayout, where OZANZ_InitializeLayout
        ' hides every column except PO, LV, ME, KT and EP.
        OZANZ.DataSource = dtPOS

        iBS_SetStatusText("Fertig")
        Refresh()

        Cursor.Current = Cursors.Arrow

        ' Turns the progress bar off again after the "EIN" call made before the loop.
        Call L_PB_ANZ("AUS", 0)

    End Sub


    ''' <summary>
    ''' The selected rows collection itself is the drag payload; OZANZ_DragDrop reads it back by the
    ''' same type, and MaxSelectedRows = 1 from the layout limits it to one row.
    ''' </summary>
    Private Sub OZANZ_SelectionDrag(sender As Object, e As CancelEventArgs) Handles OZANZ.SelectionDrag

        OZANZ.DoDragDrop(OZANZ.Selected.Rows, DragDropEffects.Move)

    End Sub

    ''' <summary>
    ''' Always allows a move; while the pointer stays within 20 pixels of the top or bottom edge,
    ''' each DragOver event scrolls the grid by one line so rows out of view can be reached.
    ''' </summary>
    Private Sub OZANZ_DragOver(sender As Object, e As DragEventArgs) Handles OZANZ.DragOver

        e.Effect = DragDropEffects.Move

        Dim Sender1 As UltraGrid = TryCast(sender, UltraGrid)
        Dim p As Point = Sender1.PointToClient(New Point(e.X, e.Y))

        If p.Y < 20 Then
            OZANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf p.Y > Sender1.Height - 20 Then
            OZANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If

    End Sub

    ''' <summary>
    ''' Resolves the grid row under the drop point and moves each dragged row to that row's index; a
    ''' drop not over a row leaves the order unchanged. Only OZANZ.Rows is reordered, the collection
    ''' F11_Click walks when numbering.
    ''' </summary>
    Private Sub OZANZ_DragDrop(sender As Object, e As DragEventArgs) Handles OZANZ.DragDrop
        Dim Index As Integer
        Dim UIE As UIElement = OZANZ.DisplayLayout.UIElement.ElementFromPoint(OZANZ.PointToClient(New Point(e.X, e.Y)))
        Dim Row1 As UltraGridRow = TryCast(UIE.GetContext(GetType(UltraGridRow), True), UltraGridRow)

        If Not (Row1 Is Nothing) Then
            Index = Row1.Index

            Dim sel As SelectedRowsCollection = CType(e.Data.GetData(GetType(SelectedRowsCollection)), SelectedRowsCollection)

            For Each Row2 As UltraGridRow In sel

                OZANZ.Rows.Move(Row2, Index)

            Next
        End If
    End Sub


    ''' <summary>
    ''' Builds the OZANZ layout when data is bound: one group "T1" on a single level, all cells
    ''' read-only, five visible columns in a fixed order and every other dtPOS column (DO, OZ, S5 to
    ''' S1, KZ) hidden.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout

        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        Refresh()

        ' With zebra colouring on, iBSuGrid_InitFarben sets the row colours, and the column
        ' colours further down are applied only when it is off so they don't override it.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            OZANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.InsetSoft
            OZANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.InsetSoft
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Dim Band As UltraGridBand
        Dim Index As Integer

        Try
            Band = e.Layout.Bands(0)
            Band.LevelCount = 1
            Band.Groups.Clear()

            Band.GroupHeadersVisible = False

            Band.Groups.Add("T1")
            ' Text in the unit column is shown in lower case.
            Band.Columns("ME").CharacterCasing = CharacterCasing.Lower

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            OZANZ.DisplayLayout.Override.InvalidValueBehavior = InvalidValueBehavior.RevertValueAndRetainFocus

            OZANZ.AllowDrop = True

            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32

            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Limits selection to one row, which also limits a drag in OZANZ_SelectionDrag to a
            ' single row.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            ' ... Farbe des Rahmens
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            ' ... Hervorhebung in Spaltenüberschrift ist blau (nur wenn HeaderClickAction auf SortSelectSingle gesetzt)
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            ' ... Farbe des Rahmens für in Aktivrow selektierten Zellen
            OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            ' ... Dicke des Rahmens für in Aktivrow selektierten Zellen
            OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            ' ... Hintergrundfarbe für in Aktivrow selektierten Zellen
            OZANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            ' ... Hervorhebung der Aktivzelle - HotTrack bezieht sich auch auf Spaltenüberschriften
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            OZANZ.DisplayLayout.Override.DefaultRowHeight = 25

            ' Keys are compared in lower case, so "PO" from dtPOS matches the case "po".
            For Each Col As UltraGridColumn In Band.Columns

                Col.CellActivation = Activation.NoEdit
                Col.Group = Band.Groups("T1")

                Select Case Col.Key.ToLower
                    Case "po"

                        Col.Header.Caption = "Position"
                        Col.Header.ToolTipText = "Positionsnummer"
                        Col.Header.Appearance.TextHAlign = HAlign.Center
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.Width = 50
                        Col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Disabled
                        Col.CellActivation = Activation.NoEdit
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "lv"

                        Col.Header.Caption = "LV Menge"
                        Col.Width = 70
                        Col.Header.Appearance.TextHAlign = HAlign.Center
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = HAlign.Right
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "me"

                        Col.Header.Caption = "ME"
                        Col.Width = 30
                        Col.Header.Appearance.TextHAlign = HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "kt"

                        Col.Header.Caption = "Kurztext"
                        Col.Width = 190
                        Col.Header.Appearance.TextHAlign = HAlign.Left
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "ep"
                        Col.Header.Caption = "EP " & ChrW(&H20AC)
                        Col.Width = 70
                        Col.Header.Appearance.TextHAlign = HAlign.Center
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = HAlign.Right
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Col.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case Else
                        ' Any column not named above, including DO, OZ, the level parts and KZ,
                        ' stays bound but is not shown.
                        Col.Hidden = True
                End Select
            Next

            ' Fixes the display order PO, LV, ME, KT, EP; a missing column throws here, lands in
            ' the Catch and skips translation and Show.
            Index = 0

            e.Layout.Bands(0).Columns("PO").Header.VisiblePosition = Index
            Index = Index + 1
            e.Layout.Bands(0).Columns("LV").Header.VisiblePosition = Index
            Index = Index + 1
            e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = Index
            Index = Index + 1
            e.Layout.Bands(0).Columns("KT").Header.VisiblePosition = Index
            Index = Index + 1
            e.Layout.Bands(0).Columns("EP").Header.VisiblePosition = Index
            Index = Index + 1

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FRM As New Fehlermeldung(ST, ex)
            Exit Sub
        End Try

        ' Active-row colours are set on every band, only in zebra mode.
        If ZEBRA_EIN Then
            Try
                ' ... Hervorhebung der Aktivrow - HotTrack bezieht sich auch auf Spaltenüberschriften
                For Each Band1 As UltraGridBand In OZANZ.DisplayLayout.Bands
                    With Band1.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim ST As New StackTrace()
                Dim FRM As New Fehlermeldung(ST, ex)
                Exit Sub
            End Try
        End If

        ' Translation runs after all captions are set, so it works on the captions assigned above.
        iBSTranslateGrid(OZANZ)

        OZANZ.Show()

    End Sub

    ''' <summary>
    ''' Loads the project's KABPOS rows with OZ above a fixed key literal and lists, in S1ANZ, those
    ''' with KZ_STUFE set whose split S1 part is non-empty, then asks the user in the status bar to
    ''' choose a title.
    ''' </summary>
    Private Sub L_HOLE_S1()

        Cursor.Current = Cursors.WaitCursor

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
            cmd.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmd
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' With no rows the method returns before dtST1 is rebuilt, so S1ANZ keeps what it
            ' showed before.
            If dtKABPOS.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FRM As New Fehlermeldung(ST, ex)
            Exit Sub
        Finally
            If Not (cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try

        ' dtST1 is created new on each call, replacing the previous list with only the columns
        ' below.
        dtST1 = New DataTable("ST1")
        dtST1.Columns.Add("DO", GetType(String))                ' KABPOS
        dtST1.Columns.Add("KT", GetType(String))                ' KABPOS
        dtST1.Columns.Add("S5", GetType(String))                ' KABPOS
        dtST1.Columns.Add("S4", GetType(String))                ' KABPOS
        dtST1.Columns.Add("S3", GetType(String))                ' KABPOS
        dtST1.Columns.Add("S2", GetType(String))                ' KABPOS
        dtST1.Columns.Add("S1", GetType(String))                ' KABPOS

        Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        Dim Z1 As Integer = 0

        ' The progress bar steps on the same row-count scheme as in L_HOLE_OZ.
        For Index As Integer = 0 To dtKABPOS.Rows.Count - 1

            If dtKABPOS.Rows.Count < 50 Then
                Z1 = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                Z1 = Index Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                Z1 = Index Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                Z1 = Index Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                Z1 = Index Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                Z1 = Index Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                Z1 = Index Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                Z1 = Index Mod 500
            Else
                Z1 = Index Mod 1000
            End If

            If Z1 = 0 And Index > 0 Then
                Call UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & CStr(Index) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                Refresh()
            End If

            ' Only rows with KZ_STUFE set are considered, the opposite filter to L_HOLE_OZ.
            If iBSBool(dtKABPOS.Rows(Index)("KZ_STUFE")) Then
                Call KAS113_LSHIFT(CStr(dtKABPOS.Rows(Index)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' Rows whose OZ yields an empty S1 part after splitting are left out of the list.
                If G_ST1 <> "" Then
                    drST1 = dtST1.NewRow
                    Call KAS113_LSHIFT(CStr(dtKABPOS.Rows(Index)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    ' DO, KT and the five level parts come from the shared G_ fields just filled
                    ' for this row.
                    drST1("DO") = G_DROZ
                    drST1("KT") = iBSStr(dtKABPOS.Rows(Index)("TEXT")).Trim
                    drST1("S5") = G_ST5
                    drST1("S4") = G_ST4
                    drST1("S3") = G_ST3
                    drST1("S2") = G_ST2
                    drST1("S1") = G_ST1

                    dtST1.Rows.Add(drST1)

                End If
            End If
        Next

        S1ANZ.Show()
        ' Binding dtST1 shows the list in S1ANZ.
        S1ANZ.DataSource = dtST1

        iBS_SetStatusText("Wählen Sie jetzt bitte den zu bearbeitenden Titel!")
        Refresh()

        Cursor.Current = Cursors.Arrow

        Call L_PB_ANZ("AUS", 0)

    End Sub

End Class
