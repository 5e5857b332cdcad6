' Asks the user whether a partly saved sub-item should be saved now, and saves it only when the
' answer comes back as status 1.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "TL"
    Sub L_SPEICHERN_PRUEF()
        ' An empty marker means nothing is pending, so no prompt is shown.
        If noch_nicht_gespeichert = "" Then Exit Sub
        Try
            ' G_DROZ, which the message below displays, is among the globals passed here along
            ' with the pending marker.
            KAS113_LSHIFT(noch_nicht_gespeichert, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, _
                          G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _
                          G_DROZ) 'BP07-1056 'Os für TL
            ' ASKText starts empty, so the prompt holds only the IDs set below: one text line and
            ' two labelled buttons.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Teilleistung '" & _
                      TLEIN.Rows(0).Cells("NR_").Value & _
                                    "' der Position '" & G_DROZ & _
                                    "' wurde noch nicht vollständig gespeichert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Jetzt speichern")
            PutItemID(ASKText, "B1", "Nicht speichern")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' DollarStatus is reset before ASK, and any value other than 1 afterwards skips the
            ' save.
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                L_SPEICHERN_TL()
            End If
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            ' Leaving here skips the reset below, so the marker stays set and a later call prompts
            ' again.
            Exit Sub
        End Try
        ' Cleared even after a declined prompt, so the question is asked at most
        ' once per pending sub-item.
        noch_nicht_gespeichert = ""

    End Sub

#End Region
End Class
