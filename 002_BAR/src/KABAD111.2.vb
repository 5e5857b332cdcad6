' Saves the project edit form back to two tables. If the FiBu transfer box is ticked, a zero cost
' centre or customer number only brings up a message through ASK; nothing checks the answer, so
' the save goes on. Form values go into the first row of dtKABPRO, which daKABPRO writes. Further
' values are packed as keyed items into the DATEN string of the first dtKABPRZ row, which daKABPRZ
' writes. If either write fails, Fehlermeldung reports it and the method returns with the form
' still open; L_SETZE_VG and Close run only after both writes succeed.
Imports GL

Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_SPEICHERN()
        If CB_UE_FIBU.Checked = True Then
            If iBSInt(KOSTENSTELLE.Value) = 0 Then
                ' ASKText is emptied first so that only the items set here reach the dialog. T0
                ' holds the message and B0 the single button. The empty T1–T5 and B1–B5 items
                ' leave the other text and button slots blank.
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben die Übernahme aus der FiBu aktiviert, aber keine Kostenstelle eingegeben!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                ' DollarStatus is reset before ASK and is not read again in this method.
                DollarStatus = 0
                ASK()
            End If
            ' This check is separate from the cost-centre check, so a form with both values at
            ' zero shows two messages in a row.
            If iBSInt(KDNR.Value) = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben die Übernahme aus der FiBu aktiviert, aber keine Kundennummer eingegeben!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
            End If
        End If

        Try

            ' Every column is written to Rows(0), so dtKABPRO must already hold a row. With an
            ' empty table this throws, the outer Catch reports it and nothing is saved.
            dtKABPRO.Rows(0)("USTNR") = USTNR.Value
            dtKABPRO.Rows(0)("USTNR_SR") = USTNR_SR.Value

            dtKABPRO.Rows(0)("ZB") = ZB.Value
            dtKABPRO.Rows(0)("ZB_SR") = ZB_SR.Value

            dtKABPRO.Rows(0)("BANR") = BANR.Value
            dtKABPRO.Rows(0)("BANR2") = BANR2.Value
            dtKABPRO.Rows(0)("BANR3") = BANR3.Value

            dtKABPRO.Rows(0)("AD_TEXT1") = AD_TEXT1.Value
            dtKABPRO.Rows(0)("AD_TEXT2") = AD_TEXT2.Value
            dtKABPRO.Rows(0)("AD_TEXT3") = AD_TEXT3.Value

            ' The BAULEITER field is stored in the BAUFUEHRER column.
            dtKABPRO.Rows(0)("BAUFUEHRER") = BAULEITER.Value

            dtKABPRO.Rows(0)("KOSTENSTELLE") = KOSTENSTELLE.Value
            dtKABPRO.Rows(0)("KDNR") = KDNR.Value
            dtKABPRO.Rows(0)("SACHKONTO") = SACHKONTO.Value
            Try

                ' A date equal to CDate of the midnight-only time counts as "no date" and is
                ' stored as DBNull. If the conversion throws, the empty Catch leaves the column as
                ' it was and the save continues.
                If iBSDate(AUFTRAGVOM.Value) = CDate("#12:00:00 AM#") Then
                    dtKABPRO.Rows(0)("AUFTRAGVOM") = DBNull.Value
                Else
                    dtKABPRO.Rows(0)("AUFTRAGVOM") = iBSDate(AUFTRAGVOM.Value)
                End If
            Catch ex As Exception

            End Try
            Try
                If iBSDate(BAUBEGINN.Value) = CDate("#12:00:00 AM#") Then
                    dtKABPRO.Rows(0)("BAUBEGINN") = DBNull.Value
                Else
                    dtKABPRO.Rows(0)("BAUBEGINN") = iBSDate(BAUBEGINN.Value)
                End If
            Catch ex As Exception

            End Try

            Try
                If iBSDate(BAUENDE.Value) = CDate("#12:00:00 AM#") Then
                    dtKABPRO.Rows(0)("BAUENDE") = DBNull.Value
                Else
                    dtKABPRO.Rows(0)("BAUENDE") = iBSDate(BAUENDE.Value)
                End If
            Catch ex As Exception

            End Try
            dtKABPRO.Rows(0)("VERTRAG_NR") = VERTRAG_NR.Value

            dtKABPRO.Rows(0)("LKZ") = LKZ.Value
            dtKABPRO.Rows(0)("KZI") = KZI.Value

            ' UE_FIBU is stored as the strings "1"/"0", whereas KZ_SOLL_BEBU goes through
            ' iBSDBBool.
            If CB_UE_FIBU.Checked = True Then
                dtKABPRO.Rows(0)("UE_FIBU") = "1"
            Else
                dtKABPRO.Rows(0)("UE_FIBU") = "0"
            End If
            If CB_KZ_SOLL_BEBU.Checked = True Then
                dtKABPRO.Rows(0)("KZ_SOLL_BEBU") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("KZ_SOLL_BEBU") = iBSDBBool(False)
            End If
            dtKABPRO.Rows(0)("BRIEFBOGEN") = BRIEFBOGEN.Value

            ' If this write fails, the Catch returns before the DATEN part runs. dtKABPRZ is then
            ' not touched.
            daKABPRO.Update(dtKABPRO)
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim Err As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            ' DATEN is copied into a local string and edited with PutItemID. Only the assignment
            ' back to R.Item("DATEN") puts the edits into the row.
            Dim Daten As String = dtKABPRZ.Rows(0)("DATEN")
            Dim R As DataRow = dtKABPRZ.Rows(0)
            PutItemID(Daten, "SK_AB", SK_AB.Value)
            PutItemID(Daten, "AD_TEXT4", AD_TEXT4.Value)
            PutItemID(Daten, "AD_TEXT5", AD_TEXT5.Value)
            PutItemID(Daten, "GEW_NR", GEW_NR.Value)

            ' Checkboxes are stored as "T"/"F". The CB_BRUNAL key keeps its "CB_" prefix, unlike
            ' KAT, P13, P14 and AULO.
            If CB_KAT.Checked = True Then
                PutItemID(Daten, "KAT", "T")
            Else
                PutItemID(Daten, "KAT", "F")
            End If
            If CB_P13.Checked = True Then
                PutItemID(Daten, "P13", "T")
            Else
                PutItemID(Daten, "P13", "F")
            End If
            If CB_P14.Checked = True Then
                PutItemID(Daten, "P14", "T")
            Else
                PutItemID(Daten, "P14", "F")
            End If
            If CB_AULO.Checked = True Then
                PutItemID(Daten, "AULO", "T")
            Else
                PutItemID(Daten, "AULO", "F")
            End If
            If CB_BRUNAL.Checked = True Then
                PutItemID(Daten, "CB_BRUNAL", "T")
            Else
                PutItemID(Daten, "CB_BRUNAL", "F")
            End If
            PutItemID(Daten, "Leitlinien_ID", Leitlinien_ID.Value)
            PutItemID(Daten, "Bestellnummer", Bestellnummer.Value)
            PutItemID(Daten, "Vertragsnummer", Vertragsnummer.Value)
            PutItemID(Daten, "Vertragvom", Vertragvom.Value)
            PutItemID(Daten, "Ansprechpartner", Ansprechpartner.Value)
            PutItemID(Daten, "Telefon", Telefon.Value)
            PutItemID(Daten, "eMail", eMail.Value)
            PutItemID(Daten, "Ansprechpartner_AG", Ansprechpartner_AG.Value)
            PutItemID(Daten, "Telefon_AG", Telefon_AG.Value)
            PutItemID(Daten, "eMail_AG", eMail_AG.Value)
            ' Latitude and longitude are scaled by 1,000,000 before storing, e.g. 52.5 is stored
            ' as 52500000.
            PutItemID(Daten, "Breitengrad", 1000000 * BREITENGRAD.Value)
            PutItemID(Daten, "Längengrad", 1000000 * LAENGENGRAD.Value)
            R.Item("DATEN") = Daten

            ' This write uses a separate Try, so a failure here comes after dtKABPRO has already
            ' been saved.
            daKABPRZ.Update(dtKABPRZ)
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim Err As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
        End Try
        ' Reached only when both updates have succeeded.
        L_SETZE_VG()
        Me.Close()
    End Sub

End Class
