' Sets the font of each control placed directly on this form to 8-point Microsoft Sans Serif, bold
' or regular, depending on SCHRIST.
Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub L_SCHRIST()


        ' If SCHRIST is neither "Bold" nor "Regular", no fonts change.
        If SCHRIST = "Bold" Then
            ' Me.Controls holds only direct children, so controls nested inside containers are not
            ' set here.
            For Each l As Control In Me.Controls
                l.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each l As Control In Me.Controls
                l.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub

End Class
