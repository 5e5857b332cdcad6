''' <summary>
''' Texts shown to the user. No language table ships with the control, so each text is shown as
''' written.
''' </summary>
Friend Module translate

    Public Function translateit(ByVal Text As String) As String
        Return Text
    End Function

End Module
