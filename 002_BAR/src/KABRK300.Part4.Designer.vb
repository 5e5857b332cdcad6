' Part 4 of the designer code, absent from the tree: names the controls and places those
' that no other part names or places.
Partial Class KABRK300

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
    End Sub

End Class
