' Calls L_ANZ_OZ, then passes OZANZ grid rows in order to L_HOLE_OZ until one returns True.
Imports telleRio.DB.DBServer
Partial Friend Class KABAL220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub KABAL220_ANZ()
        L_ANZ_OZ()
        For Each OZROW As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            ' A True result ends the scan, so later rows are skipped.
            If L_HOLE_OZ(OZROW) Then
                Exit For
            End If
        Next
    End Sub
End Class
