Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' BAR chunk B04: the project-data screens KAB*111, opened from KABPR111's Daten menu for the
''' project made current with F4, as the program opens them (B03Tests.Lauf).
''' </summary>
Public Class B04Tests

    Private Shared Sub Klick(ctl As Object)
        ctl.GetType().GetMethod("PerformClick").Invoke(ctl, Nothing)
    End Sub

    ''' <summary>KABPR111: B03T wird aktuelles Projekt, dann öffnet der Menüpunkt die Maske.</summary>
    Private Shared Function ImProjekt(maske As String) As B03Tests.Lauf
        Dim l As New B03Tests.Lauf
        l.Dann(Sub() B03Tests.Teil(l.Haupt, "H_NUMMER").Value = "B03T")
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "F4")))
        l.Dann(Sub() Klick(B03Tests.Teil(l.Haupt, "tsm_" & maske)))
        Return l
    End Function

    ' KABAD111 (Auftragsdaten): the screen shows the project's order data and F8 writes them back
    ' to KABPRO.
    <Fact>
    Public Sub KABAD111_F8_SpeichertDieAuftragsdatenDesProjekts()
        Dim vertrag As String = "V" & (Now.Ticks Mod 100000000).ToString
        Dim l = ImProjekt("KABAD111")
        Dim titel As String = ""
        l.Dann(Sub()
                   Dim f = l.Offen("KABAD111")
                   titel = f.Text
                   B03Tests.Teil(f, "VERTRAG_NR").Value = vertrag
                   Klick(B03Tests.Teil(f, "F8"))
               End Sub)
        l.Dann(Sub() If l.Offen("KABAD111") IsNot Nothing Then l.Offen("KABAD111").Close())
        l.Starte("KABPR111")
        Assert.Contains("B03T", titel)
        Assert.Equal(vertrag, CStr(B03Tests.Abfrage(B03Tests.CnnKAIBS, "SELECT VERTRAG_NR FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?", 1, "B03T").Rows(0)(0)).Trim)
    End Sub

End Class
