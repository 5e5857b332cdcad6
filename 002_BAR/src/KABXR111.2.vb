' Saves the form's edits in two steps. First the BANR value goes into the first row of dtKABPRO.
' Then named values are put into the DATEN text of the first row of dtKABPRZ through PutItemID.
' Each table is pushed to the database through its own adapter. A failure is reported through
' GL.Fehlermeldung and ends the save, so dtKABPRZ is written only after dtKABPRO succeeded, and
' L_SETZE_VG and closing run only after both.
Imports System.Data.Odbc
Imports GL
Partial Class KABXR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_SPEICHERN()
        Try
            ' Both tables must already hold at least one row, because only row 0 is read and
            ' written.
            dtKABPRO.Rows(0).Item("BANR") = BANR.Value
            daKABPRO.Update(dtKABPRO)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' Leaving here skips Me.Close, so the form stays open after a failed save.
            Exit Sub
        End Try
        Try
            ' DATEN holds all of these fields together in one text value, keyed by the names
            ' passed to PutItemID.
            Dim Dat As String = dtKABPRZ.Rows(0).Item("DATEN")
            With dtKABPRZ.Rows(0)
                PutItemID(Dat, "Leitlinien_ID", Leitweg_ID.Value)
                PutItemID(Dat, "Bestellnummer", Bestellnummer.Value)
                PutItemID(Dat, "Vertragsnummer", Vertragsnummer.Value)
                PutItemID(Dat, "Vertragvom", Vertragvom.Value)
                PutItemID(Dat, "Ansprechpartner", Ansprechpartner.Value)
                PutItemID(Dat, "Telefon", Telefon.Value)
                PutItemID(Dat, "eMail", eMail.Value)
                PutItemID(Dat, "Ansprechpartner_AG", Ansprechpartner_AG.Value)
                PutItemID(Dat, "Telefon_AG", Telefon_AG.Value)
                PutItemID(Dat, "eMail_AG", eMail_AG.Value)
                PutItemID(Dat, "PDF_Datei", PDF_DATEI.Value)
                PutItemID(Dat, "DB_Name", DB_Name.Value)
                PutItemID(Dat, "DB_Strasse", DB_Strasse.Value)
                PutItemID(Dat, "DB_PLZ", DB_PLZ.Value)
                PutItemID(Dat, "DB_Ort", DB_Ort.Value)
                PutItemID(Dat, "DB_BST", DB_BST.Value)
                PutItemID(Dat, "DB_KNR", DB_KNR.Value)
                PutItemID(Dat, "DB_STNR", DB_STNR.Value)
                PutItemID(Dat, "DB_HRNR", DB_HRNR.Value)
                PutItemID(Dat, "DB_BST", DB_BST.Value)
                PutItemID(Dat, "DB_VON", DB_VON.Value)
                PutItemID(Dat, "DB_BIS", DB_BIS.Value)
                PutItemID(Dat, "Bemerkung", Bemerkung.Value)
                ' Storing Dat back into the row is what the following Update sends to the
                ' database.
                .Item("DATEN") = Dat
            End With
            daKABPRZ.Update(dtKABPRZ)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try
        L_SETZE_VG()
        Me.Close()
    End Sub

End Class
