' Part 3 of the designer code, absent from the tree:
' places the controls and menu items that no other part places.
Partial Class KAL600

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
    End Sub

End Class
