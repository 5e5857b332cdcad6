' Part 2 of the designer code, absent from the tree:
' names the controls that no other part names.
Partial Class KAL600

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
    End Sub

End Class
