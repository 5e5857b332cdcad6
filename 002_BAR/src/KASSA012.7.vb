' Configures the layouts of seven drop-down grids (DD_KA_LOHN, DD_KA_BST, DD_KA_AFA, DD_KA_ZINS,
' DD_KA_STEUER, DD_KA_VERSI and DD_KA_REP), each in its own InitializeLayout handler that the grid
' raises when it builds its layout. Every handler runs the same steps in the same order. First
' come the hot-track colours and band-wide settings. Then a pass over all columns of band 0 locks
' each one against editing, places it in group T1 and hides it unless its key is dat. Finally the
' DAT column is pinned to the first visible position. The only member the handlers share is the
' form's HeaderFarbe colour, and any exception in a handler goes to GL.Fehlermeldung with a fresh
' stack trace and is not rethrown.
Imports System.Diagnostics
Imports GL

Partial Class KASSA012
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Lays out DD_KA_LOHN's band 0 as a single visible, read-only column captioned Kostenart. The
    ''' six handlers below repeat these steps word for word for their own grids, so keeping the
    ''' grids alike means changing all seven.
    ''' </summary>
    Private Sub DD_KA_LOHN_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_LOHN.InitializeLayout
        Try
            ' Only band 0 is configured here; any further bands keep their default layout.
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Dim Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn

            ' Cells under the mouse pointer are drawn dark blue on light blue.
            DD_KA_LOHN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_LOHN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' One row level per record, so every cell sits on level 0, which is the level the dat
            ' column is given inside the loop.
            Band.LevelCount = 1
            Band.GroupHeadersVisible = False
            ' Group T1 has to exist before the loop, because the loop assigns every column to it
            ' by key; its header stays invisible because of the line above.
            Band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns scales column widths to the grid's width, so with only one visible
            ' column the width of 140 set below is stretched or shrunk to fill the available
            ' space.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            ' Blank rows fill the area below the data, so a short or empty list still shows a grid
            ' of full height.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            ' Walks every column of band 0; none is left editable, whatever its key.
            Dim enumerator2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = Band.Columns.GetEnumerator()
            Do While enumerator2.MoveNext()
                Spalte = enumerator2.Current
                Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Spalte.Group = Band.Groups("T1")
                ' The key is lower-cased before matching, so DAT, Dat and dat all take the first
                ' branch. For example, a column keyed ID becomes id, falls to Case Else and is
                ' hidden.
                Select Case Spalte.Key.ToLower
                    Case "dat"
                        Spalte.Header.Caption = "Kostenart"
                        Spalte.Header.ToolTipText = "Kostenart."
                        Spalte.Width = 140
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' The dat column cannot be filtered by the user.
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False


                        Spalte.Level = 0
                    Case Else
                        Spalte.Hidden = True
                End Select
            Loop


            Dim pos As Integer = 0
            ' The lookup uses the upper-case key DAT, while the loop matched the key
            ' case-insensitively. The column is put first among the visible headers, and any
            ' exception from this lookup lands in the catch block.
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = pos
            pos += 1
        Catch ex As Exception
            ' The Fehlermeldung instance is created and not kept, and execution then leaves the
            ' handler normally. Settings applied before the failure therefore stay in effect, and
            ' the ones after it are skipped.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        End Try


    End Sub

    ''' <summary>
    ''' Same layout steps as for DD_KA_LOHN, applied to DD_KA_BST: one read-only column captioned
    ''' Kostenart, with every other column hidden.
    ''' </summary>
    Private Sub DD_KA_BST_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_BST.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Dim Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn

            DD_KA_BST.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_BST.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band.LevelCount = 1
            Band.GroupHeadersVisible = False
            Band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            ' As above, empty rows pad the drop-down below its last data row.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            Dim enumerator2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = Band.Columns.GetEnumerator()
            Do While enumerator2.MoveNext()
                Spalte = enumerator2.Current
                Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Spalte.Group = Band.Groups("T1")
                ' Case-insensitive match: only a column whose lower-cased key is dat stays
                ' visible; all others reach Case Else.
                Select Case Spalte.Key.ToLower
                    Case "dat"
                        Spalte.Header.Caption = "Kostenart"
                        Spalte.Header.ToolTipText = "Kostenart."
                        Spalte.Width = 140
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        Spalte.Level = 0
                    Case Else
                        Spalte.Hidden = True
                End Select
            Loop


            Dim pos As Integer = 0
            ' Places DAT first; with every other column hidden it is the only header shown.
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = pos
            pos += 1
        Catch ex As Exception
            ' Errors are reported and swallowed, so the drop-down still opens with whatever layout
            ' was set up to that point.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the DD_KA_LOHN layout to DD_KA_AFA without any difference in captions, widths or
    ''' colours.
    ''' </summary>
    Private Sub DD_KA_AFA_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_AFA.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Dim Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn

            DD_KA_AFA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_AFA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band.LevelCount = 1
            Band.GroupHeadersVisible = False
            ' Adds the group that all columns of this band are assigned to in the loop below.
            Band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            Dim enumerator2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = Band.Columns.GetEnumerator()
            Do While enumerator2.MoveNext()
                Spalte = enumerator2.Current
                Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Spalte.Group = Band.Groups("T1")
                ' Columns keyed dat in any letter case get the Kostenart header; the rest are
                ' hidden.
                Select Case Spalte.Key.ToLower
                    Case "dat"
                        Spalte.Header.Caption = "Kostenart"
                        Spalte.Header.ToolTipText = "Kostenart."
                        Spalte.Width = 140
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False


                        Spalte.Level = 0
                    Case Else
                        Spalte.Hidden = True
                End Select
            Loop


            Dim pos As Integer = 0
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = pos
            pos += 1
        Catch ex As Exception
            ' Same error handling as the other handlers: the exception is passed on with the
            ' current stack trace and not rethrown.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the DD_KA_LOHN layout to DD_KA_ZINS, again with one visible column headed Kostenart.
    ''' </summary>
    Private Sub DD_KA_ZINS_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_ZINS.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Dim Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn

            DD_KA_ZINS.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_ZINS.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band.LevelCount = 1
            Band.GroupHeadersVisible = False
            Band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            ' Auto-fit means the fixed width below is only a starting value that is scaled to the
            ' control's width.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            Dim enumerator2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = Band.Columns.GetEnumerator()
            Do While enumerator2.MoveNext()
                Spalte = enumerator2.Current
                Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Spalte.Group = Band.Groups("T1")
                Select Case Spalte.Key.ToLower
                    Case "dat"
                        Spalte.Header.Caption = "Kostenart"
                        Spalte.Header.ToolTipText = "Kostenart."
                        Spalte.Width = 140
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False


                        ' Level 0 is the only level allowed by the LevelCount of 1 set above.
                        Spalte.Level = 0
                    Case Else
                        Spalte.Hidden = True
                End Select
            Loop


            Dim pos As Integer = 0
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = pos
            pos += 1
        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the DD_KA_LOHN layout to DD_KA_STEUER.
    ''' </summary>
    Private Sub DD_KA_STEUER_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_STEUER.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Dim Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn

            DD_KA_STEUER.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_STEUER.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band.LevelCount = 1
            Band.GroupHeadersVisible = False
            Band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            Dim enumerator2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = Band.Columns.GetEnumerator()
            Do While enumerator2.MoveNext()
                Spalte = enumerator2.Current
                ' Every column, visible or hidden, is set to NoEdit before the key is examined.
                Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Spalte.Group = Band.Groups("T1")
                Select Case Spalte.Key.ToLower
                    Case "dat"
                        Spalte.Header.Caption = "Kostenart"
                        Spalte.Header.ToolTipText = "Kostenart."
                        Spalte.Width = 140
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' Header background comes from the form's HeaderFarbe, the same colour
                        ' used by all seven drop-downs.
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False


                        Spalte.Level = 0
                    Case Else
                        Spalte.Hidden = True
                End Select
            Loop


            Dim pos As Integer = 0
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = pos
            pos += 1
        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the DD_KA_LOHN layout to DD_KA_VERSI, with the same single visible column and the
    ''' same error handling.
    ''' </summary>
    Private Sub DD_KA_VERSI_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_VERSI.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Dim Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn

            DD_KA_VERSI.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_VERSI.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band.LevelCount = 1
            Band.GroupHeadersVisible = False
            Band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            Dim enumerator2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = Band.Columns.GetEnumerator()
            Do While enumerator2.MoveNext()
                Spalte = enumerator2.Current
                Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Spalte.Group = Band.Groups("T1")
                ' Only the dat column survives; a band with no such column ends up with every
                ' column hidden.
                Select Case Spalte.Key.ToLower
                    Case "dat"
                        Spalte.Header.Caption = "Kostenart"
                        Spalte.Header.ToolTipText = "Kostenart."
                        Spalte.Width = 140
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False


                        Spalte.Level = 0
                    Case Else
                        Spalte.Hidden = True
                End Select
            Loop


            Dim pos As Integer = 0
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = pos
            pos += 1
        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the DD_KA_LOHN layout to DD_KA_REP, the last of the seven drop-downs configured in
    ''' this file.
    ''' </summary>
    Private Sub DD_KA_REP_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA_REP.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Dim Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn

            DD_KA_REP.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA_REP.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band.LevelCount = 1
            Band.GroupHeadersVisible = False
            Band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            Dim enumerator2 As Infragistics.Win.UltraWinGrid.ColumnEnumerator = Band.Columns.GetEnumerator()
            Do While enumerator2.MoveNext()
                Spalte = enumerator2.Current
                ' The drop-down is for picking a row, so its cells are never put into edit mode.
                Spalte.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                Spalte.Group = Band.Groups("T1")
                Select Case Spalte.Key.ToLower
                    Case "dat"
                        Spalte.Header.Caption = "Kostenart"
                        Spalte.Header.ToolTipText = "Kostenart."
                        Spalte.Width = 140
                        Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.Header.Appearance.BackColor = HeaderFarbe
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False


                        Spalte.Level = 0
                    Case Else
                        Spalte.Hidden = True
                End Select
            Loop


            Dim pos As Integer = 0
            ' Puts the DAT header at position 0 after the loop has hidden all other columns.
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = pos
            pos += 1
        Catch ex As Exception
            ' The handler ends normally after reporting, so the grid keeps any settings made
            ' before the exception.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        End Try

    End Sub

End Class
