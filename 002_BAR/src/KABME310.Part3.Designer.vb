' Part 3 of the designer code, absent from the tree: names the controls and places those
' that no other part names or places.
Partial Class KABME310

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
    End Sub

End Class
