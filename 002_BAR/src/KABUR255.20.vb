' Keeps nine grid columns, KA1 through KA9, of DRANZ at one common width after a column header in
' that grid is moved or resized. The handler reads the caption of the first header in the event
' and finds which of k1_bez to k9_bez it contains. It then copies the width of the matching KA
' column onto the other eight. It acts only while StartMerker is False and tsm_TLANZ is checked.
' The nichts_machen flag is set on entry and cleared before each normal exit, so events raised
' while the widths are being written are ignored.
Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' The guards run in a fixed order. The StartMerker and nichts_machen checks leave without
    ''' touching the flag. The tsm_TLANZ check comes after the flag is set, so it must clear the
    ''' flag itself. Only columns of band 0 are changed.
    ''' </summary>
    Private Sub DRANZ_AfterColPosChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterColPosChangedEventArgs) Handles DRANZ.AfterColPosChanged
        ' While StartMerker is True every event is ignored, so column widths set during that phase
        ' are not made equal.
        If StartMerker Then Exit Sub
        ' Already True means a pass is still running, so this event is dropped instead of starting
        ' a second round of width copies.
        If nichts_machen Then Exit Sub
        nichts_machen = True
        ' With tsm_TLANZ unchecked, the columns may keep different widths. The flag must be reset
        ' before leaving, otherwise it would stay True and the check above would reject every
        ' later event.
        If Not tsm_TLANZ.Checked = True Then nichts_machen = False : Exit Sub
        ' Only the first header in e.ColumnHeaders picks the source column. A caption matches when
        ' IndexOf finds the text anywhere in it, so the order of this ElseIf chain matters. For
        ' example, a caption containing both k1_bez and k3_bez makes KA1 the source, because
        ' k1_bez is tested first.
        If Not e.ColumnHeaders(0).Caption.IndexOf(k1_bez) < 0 Then
            ' KA1 is never written in this branch, so each target reads the same value. For
            ' example, KA1 at 120 leaves KA2 to KA9 at 120.
            DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width
        ElseIf Not e.ColumnHeaders(0).Caption.IndexOf(k2_bez) < 0 Then
            ' KA1 is overwritten first with KA2's width, and the last assignment of this branch
            ' relies on that.
            DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width
            ' KA9 reads KA1 rather than KA2. KA1 already holds KA2's width from the first
            ' assignment of this branch, so KA9 still ends up equal to KA2. Moving that first
            ' assignment below this line would change the result.
            DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width
        ElseIf Not e.ColumnHeaders(0).Caption.IndexOf(k3_bez) < 0 Then
            ' The branches from here on follow the same pattern: the matched KA column is the
            ' source, the other eight are targets, and the source keeps its own width.
            DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width
        ElseIf Not e.ColumnHeaders(0).Caption.IndexOf(k4_bez) < 0 Then
            DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width
        ElseIf Not e.ColumnHeaders(0).Caption.IndexOf(k5_bez) < 0 Then
            DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width
        ElseIf Not e.ColumnHeaders(0).Caption.IndexOf(k6_bez) < 0 Then
            DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width
        ElseIf Not e.ColumnHeaders(0).Caption.IndexOf(k7_bez) < 0 Then
            DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width
        ElseIf Not e.ColumnHeaders(0).Caption.IndexOf(k8_bez) < 0 Then
            DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width
        ElseIf Not e.ColumnHeaders(0).Caption.IndexOf(k9_bez) < 0 Then
            ' This is the last candidate. If no caption text matches any k*_bez, execution falls
            ' through with every width unchanged.
            DRANZ.DisplayLayout.Bands(0).Columns("KA1").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA2").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA3").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA4").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA5").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA6").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA7").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width
            DRANZ.DisplayLayout.Bands(0).Columns("KA8").Width = DRANZ.DisplayLayout.Bands(0).Columns("KA9").Width
        End If



        ' Clearing the flag after all assignments lets the next move or resize be handled. Any
        ' event raised by the width writes above arrived while the flag was still True and was
        ' dropped.
        nichts_machen = False
    End Sub



End Class
