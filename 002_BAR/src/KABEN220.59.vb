' Finds the row in the TLANZ grid whose OZ cell equals the given key and makes it the active,
' expanded row. The key's length is compared with the first positive value among tlst5 down to
' tlst1. At that length only the grid's top-level rows are scanned. Otherwise L_TL_GRID walks the
' child bands under the passed row depth-first, recursing until it finds a match.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Class Atribute"

#End Region

    Private Function L_TL_GRID(ByRef udr As UltraGridRow, ByRef _snr As String) As Boolean

        Dim u_len As Integer = 0
        ' The checks run from tlst5 downward, so the highest-numbered positive value wins; for
        ' example, tlst5 = 0 and tlst4 = 6 give u_len = 6. If all five are zero, u_len stays 0.
        If tlst5 > 0 Then
            u_len = tlst5
        ElseIf tlst4 > 0 Then
            u_len = tlst4
        ElseIf tlst3 > 0 Then
            u_len = tlst3
        ElseIf tlst2 > 0 Then
            u_len = tlst2
        ElseIf tlst1 > 0 Then
            u_len = tlst1
        End If
        If _snr.Length = u_len Then
            Dim aurw As UltraGridRow
            Dim aurwe As Infragistics.Win.UltraWinGrid.RowEnumerator
            aurwe = TLANZ.Rows.GetEnumerator
            While aurwe.MoveNext
                aurw = aurwe.Current
                If iBSStr(aurw.Cells("OZ").Value) = _snr Then
                    aurw.Activated = True                   ' activate row
                    TLANZ.ActiveRow.Expanded = True
                    Exit While
                End If
            End While
        Else
            If udr.HasChild Then
                Dim auband As UltraGridChildBand
                For Each auband In udr.ChildBands
                    Dim aurw As UltraGridRow
                    Dim aurwe As Infragistics.Win.UltraWinGrid.RowEnumerator
                    aurwe = auband.Rows.GetEnumerator
                    While aurwe.MoveNext
                        aurw = aurwe.Current
                        If iBSStr(aurw.Cells("OZ").Value) = _snr Then
                            aurw.Activated = True
                            aurw.Selected = True
                            TLANZ.ActiveRow.Expanded = True
                            Return True
                        Else
                            ' A recursive call keeps the same key, so it always takes this
                            ' child-band branch again, and a True from any depth stops the search
                            ' at every level above.
                            If L_TL_GRID(aurw, _snr) Then
                                TLANZ.ActiveRow.Expanded = True
                                Return True
                            End If
                        End If
                    End While
                Next
            Else
                ' A row with no child bands can only match itself.
                If iBSStr(udr.Cells("OZ").Value) = _snr Then
                    udr.Activated = True
                    udr.Selected = True
                    TLANZ.ActiveRow.Expanded = True
                End If
            End If
            Return False
        End If
    End Function
End Class
