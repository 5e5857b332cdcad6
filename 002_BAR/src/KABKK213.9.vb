' Keeps the nine columns KA01 to KA09 of grid OZANZ at one shared width. When the grid reports a
' column position change, the handler works out which of those columns changed. It does this by
' matching the first header's caption against k1_bez to k9_bez, then copies that column's width to
' the other eight. It only acts when tsm_SYNC is checked and neither StartMerker nor nichts_machen
' is set. nichts_machen is raised for the whole copy and cleared at the end, so a nested raise of
' this handler during the copy returns at once.
Imports combit.ListLabel27
Imports System.Data.SqlClient
Imports Infragistics.Win

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "GridEvents"

    '*** Do After Column Moved
    Private Sub OZANZ_AfterColPosChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterColPosChangedEventArgs) Handles OZANZ.AfterColPosChanged
        ' While StartMerker is True the handler returns without touching any width, so layout
        ' changes made while it is set are never mirrored to the other columns.
        If StartMerker = True Then Exit Sub
        ' This is the re-entry guard. The handler sets nichts_machen itself while it writes
        ' widths, so any AfterColPosChanged raised by those writes stops here instead of starting
        ' another round of copying.
        If nichts_machen = True Then Exit Sub
        ' Mirroring only happens while the tsm_SYNC menu item is checked; when it is unchecked
        ' each column keeps whatever width it was given.
        If Not tsm_SYNC.Checked Then Exit Sub

        ' This must be set before the first width is written and must stay True until every copy
        ' below is finished.
        nichts_machen = True

        ' Only the first entry of e.ColumnHeaders is examined, and the test is a substring match,
        ' so any caption that contains k1_bez counts. The branches are tried in order from k1_bez
        ' to k9_bez and the first match wins. If no caption matches, no width changes and the flag
        ' is still cleared at the end.
        If e.ColumnHeaders(0).Caption.IndexOf(k1_bez) >= 0 Then
            ' KA01 is the source here. Its width is read again for each assignment and written to
            ' the other eight columns, so if KA01 is 120 wide, KA02 to KA09 all end up 120.
            OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width
            ' All widths are set on band 0 only; columns of any child band keep their own widths.
            OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k2_bez) >= 0 Then
            ' Same pattern with KA02 as the source; KA02 is only read, never written, so it keeps
            ' the width the user gave it.
            OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k3_bez) >= 0 Then
            ' KA03 is the source. For example, if KA03 was just sized to 95, then KA01, KA02 and
            ' KA04 to KA09 all become 95.
            OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k4_bez) >= 0 Then
            ' KA04 is the source, and the other eight columns take its current width.
            OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k5_bez) >= 0 Then
            ' KA05 is the source, and the other eight columns take its current width.
            OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k6_bez) >= 0 Then
            ' KA06 is the source, and the other eight columns take its current width.
            OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k7_bez) >= 0 Then
            ' KA07 is the source, and the other eight columns take its current width.
            OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k8_bez) >= 0 Then
            ' KA08 is the source, and the other eight columns take its current width.
            OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width

        ElseIf e.ColumnHeaders(0).Caption.IndexOf(k9_bez) >= 0 Then
            ' KA09 is the source. This is the last branch tried, so it is reached only when the
            ' caption contains none of k1_bez to k8_bez.
            OZANZ.DisplayLayout.Bands(0).Columns("KA01").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA02").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA03").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA04").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA05").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA06").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA07").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width
            OZANZ.DisplayLayout.Bands(0).Columns("KA08").Width = OZANZ.DisplayLayout.Bands(0).Columns("KA09").Width
        End If

        ' This is cleared only after all writes of the chosen branch, or straight away when
        ' nothing matched, so the handler reacts again to the next change the user makes.
        nichts_machen = False
    End Sub

#End Region

End Class
