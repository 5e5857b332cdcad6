Imports Xunit

' BAR's forms, checked as ResourceFormsTests checks GL's (compiled with the other BAR tests once
' BAR builds).
Partial Public Class ResourceFormsTests

    <Fact>
    Public Sub BAR_forms_load_their_resources()
        Dim liste = Fehler(GetType(BAR.iBSStartSettings).Assembly)
        Assert.True(liste.Count = 0, String.Join(Environment.NewLine, liste))
    End Sub

End Class
