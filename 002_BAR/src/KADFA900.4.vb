' Configures the five drop-down lists DD_STA1 to DD_STA5 whenever the grid control raises
' InitializeLayout for one of them. The five handlers are identical. Each takes band 0 and sets
' hot-tracking colors. It hides the column headers, leaves only the column keyed BEZ (in any
' letter case) visible with a fixed width and colors, and moves that column to the first position.
' Any exception is passed with a stack trace to GL.Fehlermeldung and is not rethrown, so a failing
' layout step never propagates out of the event.
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Steuerung"
    ' Init DropDown-Steuerung
    Private Sub DD_STA1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_STA1.InitializeLayout

        ' Only band 0 is shaped here, so any child bands keep their default layout.
        Try
            Dim dd As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            ' Hot-track colors go on the control's own DisplayLayout override, so they apply to
            ' whichever row or cell is under the mouse pointer in the list.
            DD_STA1.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_STA1.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Headers are hidden, so the open list shows only cell values and no caption row.
            dd.ColHeadersVisible = False

            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            With dd
                For Each column In .Columns
                    ' Vertical centering is applied to every column, including the ones hidden
                    ' below, before the key decides visibility.
                    column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                    ' Keys are lowered before matching, so BEZ, Bez and bez all reach the first
                    ' case. For example, a column keyed BEZ becomes 200 wide and left-aligned,
                    ' while one keyed ID is hidden.
                    Select Case column.Key.ToLower
                        Case "bez"
                            column.Header.Caption = "Beschreibung"
                            column.Width = 200

                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            ' Cell text and background colors come from the form members
                            ' FARBE_ANZ_V and FARBE_ANZ_H.
                            column.CellAppearance.ForeColor = FARBE_ANZ_V
                            column.CellAppearance.BackColor = FARBE_ANZ_H

                        Case Else
                            ' Every column other than BEZ is hidden, so a data source with extra
                            ' fields still shows a single visible column.
                            column.Hidden = True
                    End Select
                Next column
            End With

            'Show BEZ
            Dim spaltenNr As Integer = -1
            ' -1 plus 1 gives 0, which places BEZ at the leftmost visible position.
            spaltenNr = spaltenNr + 1
            ' This looks up the literal key BEZ. If the band has no such column, the indexer
            ' throws and control jumps to the catch, with the appearance settings above already
            ' applied.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spaltenNr

        Catch ex As Exception
            ' StackTrace(True) captures file and line information for the current frames. It is
            ' handed to GL.Fehlermeldung together with the exception, and the handler then ends
            ' normally.
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st,
                                           ex,
                                           False,
                                           "")
        End Try
    End Sub


    ' Init DropDown-Steuerung
    Private Sub DD_STA2_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_STA2.InitializeLayout

        ' Same steps as the DD_STA1 handler, applied to DD_STA2. A change to one drop-down's
        ' layout has to be repeated in all five handlers to keep the lists alike.
        Try
            Dim dd As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_STA2.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_STA2.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            dd.ColHeadersVisible = False

            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            With dd
                For Each column In .Columns
                    column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                    ' Case-insensitive match again, so only the BEZ column stays visible in
                    ' DD_STA2.
                    Select Case column.Key.ToLower
                        Case "bez"
                            column.Header.Caption = "Beschreibung"
                            column.Width = 200

                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            column.CellAppearance.ForeColor = FARBE_ANZ_V
                            column.CellAppearance.BackColor = FARBE_ANZ_H

                        Case Else
                            column.Hidden = True
                    End Select
                Next column
            End With

            'Show BEZ
            Dim spaltenNr As Integer = -1
            spaltenNr = spaltenNr + 1
            ' VisiblePosition 0 puts BEZ first. This throws into the catch if the key is absent.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spaltenNr

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st,
                                           ex,
                                           False,
                                           "")
        End Try
    End Sub


    ' Init DropDown-Steuerung
    Private Sub DD_STA3_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_STA3.InitializeLayout

        ' Identical sequence for DD_STA3: band 0, hot-track colors, hidden headers, BEZ only.
        Try
            Dim dd As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_STA3.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_STA3.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            dd.ColHeadersVisible = False

            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            With dd
                For Each column In .Columns
                    column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                    ' Any column key not lowering to bez falls to Case Else and is hidden.
                    Select Case column.Key.ToLower
                        Case "bez"
                            column.Header.Caption = "Beschreibung"
                            column.Width = 200

                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            column.CellAppearance.ForeColor = FARBE_ANZ_V
                            column.CellAppearance.BackColor = FARBE_ANZ_H

                        Case Else
                            column.Hidden = True
                    End Select
                Next column
            End With

            'Show BEZ
            Dim spaltenNr As Integer = -1
            spaltenNr = spaltenNr + 1
            ' With spaltenNr at 0, BEZ is placed in front of the hidden columns.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spaltenNr

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st,
                                           ex,
                                           False,
                                           "")
        End Try
    End Sub


    ' Init DropDown-Steuerung
    Private Sub DD_STA4_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_STA4.InitializeLayout

        ' Identical sequence for DD_STA4. The hot-track colors are set on DD_STA4 itself, not
        ' through e.Layout.
        Try
            Dim dd As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_STA4.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_STA4.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            dd.ColHeadersVisible = False

            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            With dd
                For Each column In .Columns
                    column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                    ' Lowering the key keeps the match independent of how the data source spells
                    ' BEZ.
                    Select Case column.Key.ToLower
                        Case "bez"
                            column.Header.Caption = "Beschreibung"
                            column.Width = 200

                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            column.CellAppearance.ForeColor = FARBE_ANZ_V
                            column.CellAppearance.BackColor = FARBE_ANZ_H

                        Case Else
                            column.Hidden = True
                    End Select
                Next column
            End With

            'Show BEZ
            Dim spaltenNr As Integer = -1
            spaltenNr = spaltenNr + 1
            ' The BEZ lookup here uses the upper-case key, unlike the lowered comparison above.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spaltenNr

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st,
                                           ex,
                                           False,
                                           "")
        End Try
    End Sub


    ' Init DropDown-Steuerung
    Private Sub DD_STA5_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_STA5.InitializeLayout

        ' Identical sequence for DD_STA5, the last of the five drop-downs handled in this region.
        Try
            Dim dd As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_STA5.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_STA5.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            dd.ColHeadersVisible = False

            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            With dd
                For Each column In .Columns
                    column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                    Select Case column.Key.ToLower
                        Case "bez"
                            column.Header.Caption = "Beschreibung"
                            column.Width = 200

                            column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            column.CellAppearance.ForeColor = FARBE_ANZ_V
                            column.CellAppearance.BackColor = FARBE_ANZ_H

                        Case Else
                            ' Hiding every non-BEZ column leaves DD_STA5 with exactly one visible
                            ' column when BEZ exists.
                            column.Hidden = True
                    End Select
                Next column
            End With

            'Show BEZ
            Dim spaltenNr As Integer = -1
            spaltenNr = spaltenNr + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = spaltenNr

        Catch ex As Exception
            ' Errors are reported the same way as in the other four handlers and are not rethrown.
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st,
                                           ex,
                                           False,
                                           "")
        End Try
    End Sub

#End Region

End Class
