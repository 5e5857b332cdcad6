' Sets up the EKSAM grid each time its layout is initialized, and holds a few small menu handlers.
' The layout handler works in two guarded stages. First it styles the grid, puts every column into
' one hidden group and configures the eleven known columns by key. Columns with any other key are
' hidden, and the known columns get a fixed left-to-right order. Then it shades rows in
' alternating colours per run of equal TNR values, applies any managed layout and translation, and
' swaps the TLEKT view for the EKSAM panel. L_OZANZ builds the current OZ value from the H_
' fields, stores it globally and scans the OZANZ rows through L_HOLE_OZ.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Runs when the grid initializes its layout. If the first Try block fails, the error is
    ''' reported and the method exits, so the row colouring, layout loading and panel switch below
    ''' never happen. The second Try block has an empty Catch, so a failure there still lets the
    ''' panel switch run.
    ''' </summary>
    Private Sub EKSAM_InitializeLayout(sender As System.Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EKSAM.InitializeLayout

        ' Rahmen = durchgezogen
        EKSAM.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
        EKSAM.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid

        ' Text Zentriern
        EKSAM.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        Try
            With e.Layout.Bands(0)

                ' One level per row, so every column (each set to Level 0 below) sits on a single
                ' line.
                .LevelCount = 1
                .GroupHeadersVisible = False

                ' Gruppe
                .Groups.Clear()
                ' Clearing first means a repeated initialization starts from no groups before "T1"
                ' is added again. Every column is assigned to "T1" in the loop, and
                ' GroupHeadersVisible = False keeps its header hidden, so the group only acts as a
                ' container.
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True

                ' With tsm_GRID_FIX checked, columns keep the pixel widths set below and the grid
                ' may scroll sideways. Otherwise all columns are stretched or shrunk to fill the
                ' grid width, so those widths only act as proportions.
                If tsm_GRID_FIX.Checked = True Then
                    e.Layout.AutoFitStyle = AutoFitStyle.None
                Else
                    e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                End If

                ' Eingabe nicht in letzte Zeile
                e.Layout.EmptyRowSettings.ShowEmptyRows = False

                ' Fehler bei falscher Eingabe
                EKSAM.DisplayLayout.Override.InvalidValueBehavior = InvalidValueBehavior.RetainValueAndFocus

                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None

                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard

                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                ' Nur eine zeilegleichzeitig select
                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = ShowInkButton.Never

                ' Rahmen
                e.Layout.Override.ActiveRowAppearance.Reset()
                e.Layout.Override.ActiveCellAppearance.Reset()

                ' The same ActiveCellBorderThickness value drives the active cell border and the
                ' selection overlay border, so both outlines stay the same thickness.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

                EKSAM.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                EKSAM.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                EKSAM.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

                ' HotTrack Zelle
                EKSAM.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                EKSAM.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                Dim I As Integer

                ' Each column is first made Disabled and placed in "T1". Only the keys matched
                ' below raise it back to ActivateOnly or AllowEdit, so any column not listed can
                ' never receive focus.
                For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                    Column.CellActivation = Activation.Disabled

                    Column.Group = .Groups("T1")

                    ' The key is lowercased before matching, so the Case labels must be written in
                    ' lowercase.
                    Select Case Column.Key.ToLower

                        ' TL column is read-only (ActivateOnly lets the cell take focus but not be
                        ' edited), bold and dark green. When BAR_Global.ZEBRA_EIN is False, the
                        ' TLANZ_FARBE_V/H fore and back colours replace that colour, as they do
                        ' for every visible column.
                        Case "tnr"
                            Column.Header.Caption = "TL"
                            Column.Width = 20
                            Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Column.CellActivation = Activation.ActivateOnly
                            Column.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            Column.CellAppearance.ForeColor = Color.DarkGreen
                            If Not BAR_Global.ZEBRA_EIN Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        ' Nr column mirrors the TL column except for its dark blue text.
                        Case "enr"
                            Column.Header.Caption = "Nr"
                            Column.Width = 20
                            Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Column.CellActivation = Activation.ActivateOnly
                            Column.CellAppearance.FontData.Bold = DefaultableBoolean.True
                            Column.CellAppearance.ForeColor = Color.DarkBlue
                            If Not BAR_Global.ZEBRA_EIN Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        ' Description text is editable and limited to 80 characters.
                        Case "bez"
                            Column.Header.Caption = "Bezeichnung"
                            Column.Width = 200
                            Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellActivation = Activation.AllowEdit
                            Column.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            If Not BAR_Global.ZEBRA_EIN Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.MaxLength = 80
                            Column.Level = 0

                        ' ME is editable and limited to 4 characters.
                        Case "me_"
                            Column.Header.Caption = "ME"
                            Column.Width = 30
                            Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellActivation = Activation.AllowEdit
                            Column.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            If Not BAR_Global.ZEBRA_EIN Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.MaxLength = 4
                            Column.Level = 0

                        ' KA is editable, limited to 10 characters and forced to upper case as it
                        ' is typed.
                        Case "ka_"
                            Column.Header.Caption = "KA"
                            Column.Width = 30
                            Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellActivation = Activation.AllowEdit
                            Column.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            If Not BAR_Global.ZEBRA_EIN Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.MaxLength = 10
                            Column.CharacterCasing = CharacterCasing.Upper
                            Column.Level = 0

                        ' This second description column is ActivateOnly, so it can be selected
                        ' but not edited, unlike BEZ.
                        Case "kab"
                            Column.Header.Caption = "Bezeichung"
                            Column.Width = 60
                            Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellActivation = Activation.ActivateOnly
                            Column.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            If Not BAR_Global.ZEBRA_EIN Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        ' Hours, cost (std, kos) and kof are editable and right-aligned. None of
                        ' the three sets a MaxLength, so input length is left to the bound column.
                        Case "std"
                            Column.Header.Caption = "h"
                            Column.Width = 40
                            Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Column.CellActivation = Activation.AllowEdit
                            Column.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            If Not BAR_Global.ZEBRA_EIN Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "kos"
                            Column.Header.Caption = "€"
                            Column.Width = 40
                            Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Column.CellActivation = Activation.AllowEdit
                            Column.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            If Not BAR_Global.ZEBRA_EIN Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "kof"
                            Column.Header.Caption = "KoF"
                            Column.Width = 40
                            Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            Column.CellActivation = Activation.AllowEdit
                            Column.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            If Not BAR_Global.ZEBRA_EIN Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0


                        ' Both Ansatz columns (raf, ral) are left-aligned free text of up to 80
                        ' characters.
                        Case "raf"
                            Column.Header.Caption = "Ansatz Faktor"
                            Column.Width = 100
                            Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellActivation = Activation.AllowEdit
                            Column.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            If Not BAR_Global.ZEBRA_EIN Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.MaxLength = 80
                            Column.Level = 0

                        Case "ral"
                            Column.Header.Caption = "Ansatz Leistung"
                            Column.Width = 100
                            Column.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Column.CellActivation = Activation.AllowEdit
                            Column.CellAppearance.FontData.Bold = DefaultableBoolean.False
                            If Not BAR_Global.ZEBRA_EIN Then
                                Column.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Column.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.MaxLength = 80
                            Column.Level = 0


                        ' Every other column is hidden and also kept out of the column chooser, so
                        ' the user cannot bring it back.
                        Case Else
                            Column.Hidden = True
                            Column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select

                Next


                I = 0

                e.Layout.Bands(0).Columns("TNR").Header.VisiblePosition = I : I += 1
                e.Layout.Bands(0).Columns("ENR").Header.VisiblePosition = I : I += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = I : I += 1
                e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = I : I += 1
                e.Layout.Bands(0).Columns("KA_").Header.VisiblePosition = I : I += 1
                e.Layout.Bands(0).Columns("KAB").Header.VisiblePosition = I : I += 1
                e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = I : I += 1
                e.Layout.Bands(0).Columns("KOS").Header.VisiblePosition = I : I += 1
                e.Layout.Bands(0).Columns("KOF").Header.VisiblePosition = I : I += 1
                e.Layout.Bands(0).Columns("RAF").Header.VisiblePosition = I : I += 1
                e.Layout.Bands(0).Columns("RAL").Header.VisiblePosition = I : I += 1


            End With

        Catch ex As Exception
            ' The current stack trace and the exception go to GL.Fehlermeldung. Exit Sub then
            ' stops before the row colouring and before the EKSAM panel is shown.
            Dim st As New System.Diagnostics.StackTrace()
            Dim err As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try


        ' Colours rows in runs of consecutive equal TNR values, alternating LightGreen and
        ' LightBlue. Example TNR 1,1,2,3,3 gives green, green, blue, green, green. When the grid
        ' has no rows, or once J passes the last row, the indexer throws and the empty Catch ends
        ' the colouring.
        Try
            ' The run starts from the first row's TNR, compared as integers via GL.iBSInt, with
            ' green as the first colour.
            Dim tnr_ALT As Integer = GL.iBSInt(EKSAM.Rows(0).Cells("TNR").Value)
            Dim L_Farbe As Color = Color.LightGreen
            Dim I As Integer = 1
            For J As Integer = 0 To EKSAM.Rows.Count - 1
                ' Consumes the current run. J is the For loop variable itself, so advancing it
                ' here also advances the outer loop.
                While tnr_ALT = GL.iBSInt(EKSAM.Rows(J).Cells("TNR").Value)
                    EKSAM.Rows(J).Appearance.BackColor = L_Farbe
                    J += 1
                End While
                ' Row J is the first row of a new run, so its TNR becomes the value to match next.
                tnr_ALT = GL.iBSInt(EKSAM.Rows(J).Cells("TNR").Value)
                If I = 1 Then
                    L_Farbe = Color.LightBlue
                    I = 2
                Else
                    L_Farbe = Color.LightGreen
                    I = 1
                End If

                ' Colours the first row of the new run here. Next passes the loop on, and the
                ' While on the following pass continues the run if the next row shares this TNR.
                EKSAM.Rows(J).Appearance.BackColor = L_Farbe
            Next
        Catch ex As Exception
        End Try

        e.Layout.Override.ShowInkButton = ShowInkButton.Never

        ' A managed stored layout is applied only after all defaults above, so whatever it sets
        ' takes precedence over them.
        If EKSAM.iBSLayoutVerwalten Then EKSAM.iBSLayoutLaden()
        ' Translation runs after the captions are set, so it works on the final header texts.
        GL.iBSTranslate.iBSTranslateGrid(EKSAM)
        ' The TLEKT view is swapped for the EKSAM panel, with both panel and grid filling their
        ' container. This is reached only when the first Try block succeeded.
        TLEKT.Hide()
        EKSAM_Panel.Visible = True
        EKSAM_Panel.Dock = DockStyle.Fill
        EKSAM.Dock = DockStyle.Fill

    End Sub


    ''' <summary>
    ''' Builds the current OZ value from the hidden fields, refreshes the tree, publishes the value
    ''' and then searches the OZANZ rows.
    ''' </summary>
    Sub L_OZANZ()

        ' oz and txt start empty and are passed to KAS113_RSHIFT. Whatever it leaves in oz is what
        ' gets stored below.
        Dim oz As String = ""
        Dim txt As String = ""
        ' The H_ fields go in from H_ST5 down to H_ST1, followed by H_POS and H_IND. Reordering
        ' them changes the resulting value.
        KAS113.KAS113_RSHIFT(oz, txt, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)

        ' TreeView aktualisieren?
        L_OZ_TREE()

        ' BAR_Global.OZAktuell is updated only after L_OZ_TREE has run.
        BAR_Global.OZAktuell = oz

        ' Calls L_HOLE_OZ on each OZANZ row in grid order. The first row for which it returns True
        ' ends the method, and if none does, every row is visited.
        For Each OZANZRow As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows

            If L_HOLE_OZ(OZANZRow) Then
                Exit Sub
            End If

        Next

    End Sub


    ''' <summary>
    ''' Forwards to tsm_INFO's Click, so both menu entries run the same handler.
    ''' </summary>
    Private Sub tsm_INFO_I_Click(sender As System.Object, e As System.EventArgs) Handles tsm_INFO_I.Click
        tsm_INFO.PerformClick()
    End Sub


    ''' <summary>
    ''' Opens a fixed web address through Process.Start. The three handlers below do the same.
    ''' </summary>
    Private Sub tsm_I_Valnolio_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Valnolio.Click
        System.Diagnostics.Process.Start("http://www.vendor.example/")
    End Sub
    Private Sub tsm_I_Miberen_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Miberen.Click
        System.Diagnostics.Process.Start("http://www.vendor.example/")
    End Sub
    Private Sub tsm_I_Fenrivia_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Fenrivia.Click
        System.Diagnostics.Process.Start("http://www.vendor.example/")
    End Sub
    ''' <summary>
    ''' This one handler serves two menu items through its Handles clause.
    ''' </summary>
    Private Sub tsm_I_Beck_Click(sender As System.Object, e As System.EventArgs) Handles tsm_I_Beck.Click, tsm_I_Galdavel.Click
        System.Diagnostics.Process.Start("http://www.vendor.example/")
    End Sub
End Class
