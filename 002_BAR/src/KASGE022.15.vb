' Loads the KASKOA rows for the current KA_FIRMA and binds them as one shared key/text list to
' eight dropdown grids, then shapes each dropdown's layout when it is bound. L_HOLE_KA runs the
' ODBC query through daKASKOA into the form-level dtKASKOA. It builds a two-column table of KEY
' (the NUMMER) and DAT (NUMMER plus KBEZ) and assigns that same table instance to every dropdown,
' showing DAT and returning KEY. Binding raises each dropdown's InitializeLayout handler, and the
' eight handlers apply identical settings that leave only DAT visible. Errors are caught and
' passed to GL.Fehlermeldung instead of propagating.
Imports VB = Microsoft.VisualBasic
Imports GL
Imports System.Data.Odbc


Partial Class KASGE022

    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads cnnPGMKAIBS and KA_FIRMA, so both must be set before this runs. Afterwards all eight
    ''' dropdowns offer the same entries and return the same values.
    ''' </summary>
    Private Sub L_HOLE_KA()

        Dim cmdKASKOA As New Odbc.OdbcCommand
        cmdKASKOA.Parameters.Clear()

        Try
            cmdKASKOA.Connection = cnnPGMKAIBS
            ' ODBC uses positional ? markers, so the name FIRMA given below is not matched against
            ' the SQL. Only the order of the Parameters.Add calls decides which marker receives
            ' which value, so a new marker needs its parameter added in the same position.
            cmdKASKOA.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER ASC"
            cmdKASKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
            cmdKASKOA.CommandType = CommandType.Text
            ' Fill opens the connection itself if it is closed and closes it again afterwards. If
            ' the connection is already open, it is left open.
            daKASKOA.SelectCommand = cmdKASKOA

            ' A new table on each call keeps rows from an earlier load from being appended to.
            ' dtKASKOA stays readable by the rest of the form after this method.
            dtKASKOA = New DataTable
            daKASKOA.Fill(dtKASKOA)

            ' Both columns are strings, so a dropdown's value is the trimmed NUMMER text, not a
            ' number. Code reading the selected value must compare it as text.
            Dim oTAB As New DataTable
            oTAB.Columns.Add("KEY", GetType(String))
            oTAB.Columns.Add("DAT", GetType(String))

            Dim i As Integer
            ' Rows keep the NUMMER ASC order from the query, so the lists follow the database
            ' order even though KEY is text. With zero rows the loop is skipped and every dropdown
            ' is bound to an empty list.
            For i = 0 To dtKASKOA.Rows.Count - 1

                Dim sKEY As String
                Dim sKBEZ As String
                Dim sDAT As String

                sKEY = iBSStr(dtKASKOA.Rows(i).Item("NUMMER")).Trim
                sKBEZ = iBSStr(dtKASKOA.Rows(i).Item("KBEZ")).Trim
                ' Example: a row whose NUMMER reads 12 and whose KBEZ reads ' Fuel ' gives KEY
                ' '12' and DAT '12 Fuel', because both parts are trimmed before joining with one
                ' space.
                sDAT = sKEY & " " & sKBEZ

                oTAB.Rows.Add(sKEY, sDAT)

            Next

            ' Clearing DataSource first drops the old binding, so assigning oTAB rebinds even when
            ' this method runs again. All eight dropdowns share this one DataTable instance, so
            ' any later change to its rows would appear in every one of them.
            DD_KA_LO.DataSource = Nothing
            DD_KA_LO.DataSource = oTAB
            ' The member names must match the column names added to oTAB exactly. DAT is the text
            ' the user sees and KEY is the value the dropdown hands back.
            DD_KA_LO.DisplayMember = "DAT"
            DD_KA_LO.ValueMember = "KEY"

            ' Same binding for the next dropdown. Each block must set both members, otherwise that
            ' dropdown would show or return a different column of the shared table.
            DD_KA_MA.DataSource = Nothing
            DD_KA_MA.DataSource = oTAB
            DD_KA_MA.DisplayMember = "DAT"
            DD_KA_MA.ValueMember = "KEY"

            DD_KA_AFA.DataSource = Nothing
            DD_KA_AFA.DataSource = oTAB
            DD_KA_AFA.DisplayMember = "DAT"
            DD_KA_AFA.ValueMember = "KEY"

            DD_KA_ZINS.DataSource = Nothing
            DD_KA_ZINS.DataSource = oTAB
            DD_KA_ZINS.DisplayMember = "DAT"
            DD_KA_ZINS.ValueMember = "KEY"

            DD_KA_STEUER.DataSource = Nothing
            DD_KA_STEUER.DataSource = oTAB
            DD_KA_STEUER.DisplayMember = "DAT"
            DD_KA_STEUER.ValueMember = "KEY"

            DD_KA_VERSI.DataSource = Nothing
            DD_KA_VERSI.DataSource = oTAB
            DD_KA_VERSI.DisplayMember = "DAT"
            DD_KA_VERSI.ValueMember = "KEY"

            DD_KA_REP.DataSource = Nothing
            DD_KA_REP.DataSource = oTAB
            DD_KA_REP.DisplayMember = "DAT"
            DD_KA_REP.ValueMember = "KEY"

            ' Last binding. If an exception is raised part-way through these blocks, the dropdowns
            ' bound before it have the new list and the later ones keep their previous source.
            DD_KA_REIFEN.DataSource = Nothing
            DD_KA_REIFEN.DataSource = oTAB
            DD_KA_REIFEN.DisplayMember = "DAT"
            DD_KA_REIFEN.ValueMember = "KEY"

        Catch ex As Exception
            ' Catches failures in the query, the row loop or any binding. The exception is handed
            ' to GL.Fehlermeldung and not rethrown, so callers cannot tell whether the lists were
            ' loaded.
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' Runs on both success and failure and releases the command created at the top of the
            ' method.
            If cmdKASKOA IsNot Nothing Then
                cmdKASKOA.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs when DD_KA_LO is bound, for instance from L_HOLE_KA, and formats its single band so
    ''' only the DAT column is shown. The other seven handlers repeat these steps for their own
    ''' dropdown.
    ''' </summary>
    Private Sub DD_KA_LO_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_LO.InitializeLayout
        Try
            Dim ibg As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            ' Hot tracking colours the cell under the mouse, giving feedback while an entry is
            ' being chosen.
            DD_KA_LO.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_LO.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' One level plus one group T1 with its header hidden. Every column is placed in T1
            ' below, so the band is laid out as a single line of cells with no visible group
            ' caption.
            ibg.LevelCount = 1
            ibg.GroupHeadersVisible = False
            ibg.Groups.Add("T1")

            ' AutoFit stretches the visible columns to the dropdown width, so the width set below
            ' only acts as a starting size. Empty rows fill the unused space when the list is
            ' short or empty.
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibg.Columns

                ' Disabled cells cannot be entered or edited, so choosing a row is the only
                ' interaction.
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.Group = ibg.Groups("T1")

                ' Lowercasing the key makes the match case-insensitive, so the column added as DAT
                ' is caught by 'dat'.
                Select Case col.Key.ToLower

                    Case "dat"

                        col.Header.Caption = "Kostenart"
                        col.Header.ToolTipText = "Kostenart."
                        col.Width = 140
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0

                    ' Every other column, including KEY, is hidden. KEY stays in the data and is
                    ' still returned through ValueMember.
                    Case Else
                        col.Hidden = True
                End Select

            Next col

            Dim iCOL As Integer
            iCOL = 0

            ' Puts DAT at the first visible position. Columns("DAT") throws if the bound source
            ' has no such column, and the Catch below absorbs that.
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = iCOL : iCOL += 1

        Catch ex As Exception
            ' Layout errors are reported, not rethrown. Any settings applied before the error stay
            ' in effect.
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Formats DD_KA_MA on binding with exactly the settings used for DD_KA_LO. A change to one of
    ''' these handlers has to be copied into the other seven to keep the dropdowns looking alike.
    ''' </summary>
    Private Sub DD_KA_MA_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_MA.InitializeLayout

        Try
            Dim ibg As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_KA_MA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_MA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ibg.LevelCount = 1
            ibg.GroupHeadersVisible = False
            ' The Groups("T1") lookup inside the loop finds the group by this key, so both strings
            ' must stay equal.
            ibg.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibg.Columns

                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.Group = ibg.Groups("T1")

                Select Case col.Key.ToLower

                    Case "dat"

                        col.Header.Caption = "Kostenart"
                        col.Header.ToolTipText = "Kostenart."
                        col.Width = 140
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0

                    Case Else
                        ' Hiding KEY here does not remove it from the shared table, so the other
                        ' dropdowns still see it as their value column.
                        col.Hidden = True
                End Select

            Next col

            Dim iCOL As Integer
            iCOL = 0

            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = iCOL : iCOL += 1

        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Formats DD_KA_AFA on binding, identical to the DD_KA_LO handler.
    ''' </summary>
    Private Sub DD_KA_AFA_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_AFA.InitializeLayout

        Try
            Dim ibg As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_KA_AFA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_AFA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ibg.LevelCount = 1
            ibg.GroupHeadersVisible = False
            ibg.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibg.Columns

                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.Group = ibg.Groups("T1")

                Select Case col.Key.ToLower

                    Case "dat"

                        ' Caption and tooltip are fixed text, so every dropdown shows the same
                        ' header whatever it is used for on the form.
                        col.Header.Caption = "Kostenart"
                        col.Header.ToolTipText = "Kostenart."
                        col.Width = 140
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0

                    Case Else
                        col.Hidden = True
                End Select

            Next col

            Dim iCOL As Integer
            iCOL = 0

            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = iCOL : iCOL += 1

        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Formats DD_KA_ZINS on binding, identical to the DD_KA_LO handler.
    ''' </summary>
    Private Sub DD_KA_ZINS_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_ZINS.InitializeLayout
        Try
            Dim ibg As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_KA_ZINS.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_ZINS.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ibg.LevelCount = 1
            ibg.GroupHeadersVisible = False
            ibg.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            ' Because columns are resized to fill the width, the DAT column widens with the
            ' dropdown and long KBEZ texts get more room.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibg.Columns

                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.Group = ibg.Groups("T1")

                Select Case col.Key.ToLower

                    Case "dat"

                        col.Header.Caption = "Kostenart"
                        col.Header.ToolTipText = "Kostenart."
                        col.Width = 140
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0

                    Case Else
                        col.Hidden = True
                End Select

            Next col

            Dim iCOL As Integer
            iCOL = 0

            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = iCOL : iCOL += 1

        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Formats DD_KA_STEUER on binding, identical to the DD_KA_LO handler.
    ''' </summary>
    Private Sub DD_KA_STEUER_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_STEUER.InitializeLayout
        Try
            Dim ibg As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_KA_STEUER.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_STEUER.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ibg.LevelCount = 1
            ibg.GroupHeadersVisible = False
            ibg.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibg.Columns

                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.Group = ibg.Groups("T1")

                Select Case col.Key.ToLower

                    Case "dat"

                        col.Header.Caption = "Kostenart"
                        col.Header.ToolTipText = "Kostenart."
                        col.Width = 140
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ' Header colour comes from the form-level HeaderFarbe, so changing that
                        ' value recolours every dropdown header at once.
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0

                    Case Else
                        col.Hidden = True
                End Select

            Next col

            Dim iCOL As Integer
            iCOL = 0

            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = iCOL : iCOL += 1

        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Formats DD_KA_VERSI on binding, identical to the DD_KA_LO handler.
    ''' </summary>
    Private Sub DD_KA_VERSI_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_VERSI.InitializeLayout
        Try
            Dim ibg As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_KA_VERSI.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_VERSI.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ibg.LevelCount = 1
            ibg.GroupHeadersVisible = False
            ibg.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibg.Columns

                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.Group = ibg.Groups("T1")

                Select Case col.Key.ToLower

                    Case "dat"

                        col.Header.Caption = "Kostenart"
                        col.Header.ToolTipText = "Kostenart."
                        col.Width = 140
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ' Level 0 is the only level because LevelCount was set to 1 above. A
                        ' higher level index would not fit that count.
                        col.Level = 0

                    Case Else
                        col.Hidden = True
                End Select

            Next col

            Dim iCOL As Integer
            iCOL = 0

            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = iCOL : iCOL += 1

        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Formats DD_KA_REP on binding, identical to the DD_KA_LO handler.
    ''' </summary>
    Private Sub DD_KA_REP_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_REP.InitializeLayout
        Try
            Dim ibg As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_KA_REP.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_REP.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ibg.LevelCount = 1
            ibg.GroupHeadersVisible = False
            ibg.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibg.Columns

                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.Group = ibg.Groups("T1")

                Select Case col.Key.ToLower

                    Case "dat"

                        col.Header.Caption = "Kostenart"
                        col.Header.ToolTipText = "Kostenart."
                        col.Width = 140
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ' Row filtering is switched off for DAT, so no filter icon appears in its
                        ' header.
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0

                    Case Else
                        col.Hidden = True
                End Select

            Next col

            Dim iCOL As Integer
            iCOL = 0

            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = iCOL : iCOL += 1

        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Formats DD_KA_REIFEN on binding, identical to the DD_KA_LO handler. It is the last of the
    ''' eight dropdowns filled by L_HOLE_KA.
    ''' </summary>
    Private Sub DD_KA_REIFEN_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_REIFEN.InitializeLayout
        Try
            Dim ibg As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_KA_REIFEN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_REIFEN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ibg.LevelCount = 1
            ibg.GroupHeadersVisible = False
            ibg.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibg.Columns

                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                col.Group = ibg.Groups("T1")

                Select Case col.Key.ToLower

                    Case "dat"

                        col.Header.Caption = "Kostenart"
                        col.Header.ToolTipText = "Kostenart."
                        col.Width = 140
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0

                    Case Else
                        col.Hidden = True
                End Select

            Next col

            Dim iCOL As Integer
            iCOL = 0

            ' DAT is the only visible column, so position 0 makes it the sole visible column at
            ' the left edge.
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = iCOL : iCOL += 1

        Catch ex As Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

End Class
