' Handles the export menu item: without a project it calls L_EXCEL("") directly, otherwise it
' fills the shared ASKText prompt, calls ASK and picks L_EXCEL's argument and DRANZ_MERKER from
' DollarStatus.
Imports GL

Partial Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Windows Form Designer generated code "


#End Region



    Private Sub tsm_EXPORT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXPORT.Click
        ' Reset on every click, so only status 3 leaves it True.
        DRANZ_MERKER = False
        If BAUAKTE_PROJEKT = "" Then
            L_EXCEL("")
            Exit Sub
        End If

        ' Cleared so entries from an earlier prompt do not carry over.
        BAR_Global.ASKText = ""
        Call PutItemID(ASKText, "T0", "Soll die BGK Ermittlung zusätzlich in der Bauakte gespeichert werden?")
        Call PutItemID(ASKText, "T1", "")
        Call PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)

        Call PutItemID(ASKText, "T3", "")
        Call PutItemID(ASKText, "T4", "")
        Call PutItemID(ASKText, "T5", "")
        Call PutItemID(ASKText, "B0", "OK")
        Call PutItemID(ASKText, "B1", "Nein")
        Call PutItemID(ASKText, "B2", "Ausgabe bearbeiten")
        Call PutItemID(ASKText, "B3", "Abbruch")
        Call PutItemID(ASKText, "B4", "")
        Call PutItemID(ASKText, "B5", "")
        Call PutItemID(ASKText, "BI", "?")
        ' Zeroed so a status left from an earlier ASK cannot pick a branch.
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then
            L_EXCEL(BAUAKTE_PROJEKT)
        ElseIf DollarStatus = 2 Then
            L_EXCEL("")
        ElseIf DollarStatus = 3 Then
            DRANZ_MERKER = True
            L_EXCEL("")
        Else
            ' Any status other than 1 to 3 skips L_EXCEL.
            Exit Sub
        End If

    End Sub

End Class
