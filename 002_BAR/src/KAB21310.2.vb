' Dispatches the form's OK action to one handler per supported KABME310_FNR value.
Imports INFRA.VB.INIT
Partial Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Constructors"
    Private WithEvents rechner1 As rechnen
#End Region 'Constructors

    Private Sub L_ME_OK()
        ' Only the listed values run a handler; for example, 24 matches no Case, so nothing
        ' happens.
        Select Case KABME310_FNR
            Case 0
                L_OK_00()
            Case 21
                L_OK_21()
            Case 22
                L_OK_22()
            Case 23
                L_OK_23()
            Case 25
                L_OK_25()
            Case 52
                L_OK_52()
            Case 54
                L_OK_54()
            Case 56
                L_OK_56()
        End Select
    End Sub
End Class
