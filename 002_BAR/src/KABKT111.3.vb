' Displays and creates rows of table KABKTR for the current PR_FIRMA and PROJEKT_AKT, keyed by the
' number typed into H_NUMMER. L_ANZ reads one row through daKABKTR into a fresh dtKABKTR and
' copies its columns into the form controls, including values packed in the DATEN column that it
' reads with GetItemID. L_ANL_NEU builds a new row from the controls, writes it through daKABKTR,
' calls L_HOLE_KT, redisplays it with L_ANZ and activates its row in the KTANZ grid. Both share
' dtKABKTR, daKABKTR, ASKText and DollarStatus, and L_ANL_NEU needs dtKABKTR to already hold
' KABKTR's columns, as an L_ANZ fill provides.
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports System.Data.OleDb
Imports System.Globalization.CultureInfo
Imports GL

Partial Friend Class KABKT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Subs"
    ''' <summary>
    ''' Looks up the record whose number is in H_NUMMER and fills the form from it; DollarStatus
    ''' ends at 0 on success and -1 whenever a message dialog was shown.
    ''' </summary>
    Public Sub L_ANZ()

        ' Reset first so that a successful lookup leaves 0 for the caller.
        DollarStatus = 0

        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'bestehenden Kostenträger anhand von Nummer (50%)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Using cmdAnz As New Odbc.OdbcCommand
            Try
                With cmdAnz
                    ' ODBC binds the ? placeholders by position, so the three Parameters.Add calls
                    ' must stay in the order FIRMA, PROJEKT, NUMMER; their names are not used for
                    ' matching.
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                    ' The typed number is trimmed, so "  17 " is looked up as "17".
                    .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(H_NUMMER.Value).Trim
                    .CommandType = CommandType.Text
                End With
                daKABKTR.SelectCommand = cmdAnz

                ' A new table on every call drops rows from earlier lookups, and L_ANL_NEU later
                ' adds its new row to this same table.
                dtKABKTR = New DataTable
                daKABKTR.Fill(dtKABKTR)

                ' With no match the fields keep their previous contents and DollarStatus is
                ' -1.
                If dtKABKTR.Rows.Count = 0 Then
                    'kein Kostenträger vorhanden
                    ASKText = ""
                    ' Clearing ASKText first means the dialog is built only from the keys put
                    ' below: T0 carries the message, T1–T5 and B1–B5 are emptied, B0 gives a
                    ' single OK and BI is set to W.
                    PutItemID(ASKText, "T0", "In dem Projekt sind keine Kostenträger vorhanden")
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
                    ' Set to 0 before ASK and to -1 only after it returns, so the caller sees -1
                    ' whatever ASK leaves in DollarStatus.
                    DollarStatus = -1
                    Exit Sub
                End If
            Catch ex As Exception
                ' The error is reported but execution continues after End Using; with the query
                ' failed, dtKABKTR is empty and the Rows(0) read below throws into the next Catch.
                Dim st As New Diagnostics.StackTrace
                Dim Fehler As New GL.Fehlermeldung(st, ex)
            End Try
        End Using

        '================================ Tabellenfelder füllen
        Try
            ' The number field uses the FARBE_WIF colours, while every other field that is given
            ' colours uses the FARBE_ANZ pair.
            H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
            H_NUMMER.Appearance.BackColor = FARBE_WIF_H
            ' Rewrites the field with the stored, trimmed number; any error in reading the row
            ' goes to the "does not exist" dialog instead of filling the other fields.
            H_NUMMER.Value = iBSStr(dtKABKTR.Rows(0).Item("NUMMER")).Trim
        Catch ex As Exception
            ASKText = ""
            ' The message quotes the number as typed, since H_NUMMER has not been overwritten at
            ' this point.
            PutItemID(ASKText, "T0", "Der Kostenträger '" & H_NUMMER.Value & "'existiert nicht.")
            PutItemID(ASKText, "T1", "Bitte zur Neuanlage: Neue Nummer eingeben, dann mit 'Enter' auslösen!")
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
            DollarStatus = -1
            Exit Sub
        End Try
        H_BEZ1.Appearance.ForeColor = FARBE_ANZ_V
        H_BEZ1.Appearance.BackColor = FARBE_ANZ_H
        H_BEZ1.Value = iBSStr(dtKABKTR.Rows(0).Item("BEZ")).Trim
        H_BEZ2.Appearance.ForeColor = FARBE_ANZ_V
        H_BEZ2.Appearance.BackColor = FARBE_ANZ_H
        H_BEZ2.Value = iBSStr(dtKABKTR.Rows(0).Item("BEZ2")).Trim
        H_BEZ3.Appearance.ForeColor = FARBE_ANZ_V
        H_BEZ3.Appearance.BackColor = FARBE_ANZ_H
        H_BEZ3.Value = iBSStr(dtKABKTR.Rows(0).Item("BEZ3")).Trim

        KDNR.Appearance.ForeColor = FARBE_ANZ_V
        KDNR.Appearance.BackColor = FARBE_ANZ_H
        ' KDNR is filled from column AG, the same column L_ANL_NEU writes from KDNR.
        KDNR.Value = iBSInt(dtKABKTR.Rows(0).Item("AG"))
        AG_ANREDE.Appearance.ForeColor = FARBE_ANZ_V
        AG_ANREDE.Appearance.BackColor = FARBE_ANZ_H
        AG_ANREDE.Value = iBSStr(dtKABKTR.Rows(0).Item("AG_ANREDE")).Trim
        AG_NAME1.Value = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME1")).Trim
        AG_NAME2.Value = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME2")).Trim
        ' Columns AG_NAME_3 and AG_NAME_4 are spelled with an extra underscore, unlike AG_NAME1
        ' and AG_NAME2; L_ANL_NEU writes to the same names.
        AG_NAME3.Value = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME_3")).Trim
        AG_NAME4.Value = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME_4")).Trim
        AG_STR.Value = iBSStr(dtKABKTR.Rows(0).Item("AG_STR")).Trim
        AG_LKZ.Value = iBSStr(dtKABKTR.Rows(0).Item("AG_LKZ")).Trim
        AG_PLZ.Value = iBSStr(dtKABKTR.Rows(0).Item("AG_PLZ")).Trim
        AG_ORT.Value = iBSStr(dtKABKTR.Rows(0).Item("AG_ORT")).Trim
        ' Always shown with two decimals: a stored 7.5 displays as 7.50 and a null or zero as
        ' 0.00, using the current culture's decimal separator.
        PROZENT.Value = iBSDec(dtKABKTR.Rows(0).Item("PROZENT")).ToString("#0.00")
        ZB.Appearance.ForeColor = FARBE_ANZ_V
        ZB.Appearance.BackColor = FARBE_ANZ_H
        ZB.Value = iBSInt(dtKABKTR.Rows(0).Item("ZB"))
        ZB_SR.Appearance.ForeColor = FARBE_ANZ_V
        ZB_SR.Appearance.BackColor = FARBE_ANZ_H
        ZB_SR.Value = iBSInt(dtKABKTR.Rows(0).Item("ZB_SR"))
        SAKO.Appearance.ForeColor = FARBE_ANZ_V
        SAKO.Appearance.BackColor = FARBE_ANZ_H
        SAKO.Value = iBSInt(dtKABKTR.Rows(0).Item("SAKO"))
        'neue Felder
        Try
            ' Each DATEN value is read in its own Try, so if one GetItemID call fails, only that
            ' field is cleared and the remaining fields are still filled.
            Leitweg_ID.Appearance.ForeColor = FARBE_ANZ_V
            Leitweg_ID.Appearance.BackColor = FARBE_ANZ_H
            ' Leitweg_ID is read from the DATEN key named Leitlinien_ID, not from a key matching
            ' the control's name.
            Leitweg_ID.Value = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Leitlinien_ID")).Trim
        Catch ex As Exception
            Leitweg_ID.Value = ""
        End Try
        Try
            Bestellnummer.Appearance.ForeColor = FARBE_ANZ_V
            Bestellnummer.Appearance.BackColor = FARBE_ANZ_H
            Bestellnummer.Value = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Bestellnummer")).Trim
        Catch ex As Exception
            Bestellnummer.Value = ""
        End Try
        Try
            Vertragsnummer.Appearance.ForeColor = FARBE_ANZ_V
            Vertragsnummer.Appearance.BackColor = FARBE_ANZ_H
            Vertragsnummer.Value = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Vertragsnummer")).Trim
        Catch ex As Exception
            Vertragsnummer.Value = ""
        End Try
        Try
            Ansprechpartner.Appearance.ForeColor = FARBE_ANZ_V
            Ansprechpartner.Appearance.BackColor = FARBE_ANZ_H
            Ansprechpartner.Value = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Ansprechpartner")).Trim
        Catch ex As Exception
            Ansprechpartner.Value = ""
        End Try
        Try
            Telefon.Appearance.ForeColor = FARBE_ANZ_V
            Telefon.Appearance.BackColor = FARBE_ANZ_H
            Telefon.Value = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Telefon")).Trim
        Catch ex As Exception
            Telefon.Value = ""
        End Try
        Try
            eMail.Appearance.ForeColor = FARBE_ANZ_V
            eMail.Appearance.BackColor = FARBE_ANZ_H
            eMail.Value = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "eMail")).Trim
        Catch ex As Exception
            eMail.Value = ""
        End Try
        Try
            Ansprechpartner_AG.Appearance.ForeColor = FARBE_ANZ_V
            Ansprechpartner_AG.Appearance.BackColor = FARBE_ANZ_H
            Ansprechpartner_AG.Value = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Ansprechpartner_AG")).Trim
        Catch ex As Exception
            Ansprechpartner_AG.Value = ""
        End Try
        Try
            Telefon_AG.Appearance.ForeColor = FARBE_ANZ_V
            Telefon_AG.Appearance.BackColor = FARBE_ANZ_H
            Telefon_AG.Value = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Telefon_AG")).Trim
        Catch ex As Exception
            Telefon_AG.Value = ""
        End Try
        Try
            eMail_AG.Appearance.ForeColor = FARBE_ANZ_V
            eMail_AG.Appearance.BackColor = FARBE_ANZ_H
            eMail_AG.Value = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "eMail_AG")).Trim
        Catch ex As Exception
            eMail_AG.Value = ""
        End Try
        Try
            BANR.Appearance.ForeColor = FARBE_ANZ_V
            BANR.Appearance.BackColor = FARBE_ANZ_H
            ' BANR is numeric, so a failed read leaves 0 rather than an empty string.
            BANR.Value = iBSInt(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "BANR"))
        Catch ex As Exception
            BANR.Value = 0
        End Try

        ' Focus returns to the number field, ready for the next lookup.
        H_NUMMER.Focus()

    End Sub


    ''' <summary>
    ''' Stores the form's entries as a new record under the number in H_NUMMER, then reloads and
    ''' shows it.
    ''' </summary>
    Public Sub L_ANL_NEU()

        Dim SaveNummer As String
        Dim tmpDataRow As DataRow

        'neue Row anlegen und Feldinhalte übertragen
        '+++++++++++++++++++++++++++++++++++++++++++
        Try
            ' NewRow takes its columns from dtKABKTR, so the table must already hold KABKTR's
            ' schema from an earlier fill.
            tmpDataRow = dtKABKTR.NewRow
            tmpDataRow.Item("FIRMA") = PR_FIRMA
            tmpDataRow.Item("PROJEKT") = PROJEKT_AKT
            ' Only number, descriptions and client address are written; PROZENT, ZB, ZB_SR, SAKO
            ' and DATEN are not set in the new row.
            tmpDataRow.Item("NUMMER") = iBSStr(H_NUMMER.Value).Trim
            Try
                ' Only BEZ has a fallback: if assigning H_BEZ1's value fails, an empty string is
                ' stored instead.
                tmpDataRow.Item("BEZ") = H_BEZ1.Value
            Catch ex As Exception
                tmpDataRow.Item("BEZ") = ""
            End Try
            tmpDataRow.Item("BEZ2") = H_BEZ2.Value
            tmpDataRow.Item("BEZ3") = H_BEZ3.Value
            tmpDataRow.Item("AG") = iBSInt(KDNR.Value)
            tmpDataRow.Item("AG_ANREDE") = AG_ANREDE.Value
            tmpDataRow.Item("AG_NAME1") = AG_NAME1.Value
            tmpDataRow.Item("AG_NAME2") = AG_NAME2.Value
            tmpDataRow.Item("AG_NAME_3") = AG_NAME3.Value
            tmpDataRow.Item("AG_NAME_4") = AG_NAME4.Value
            tmpDataRow.Item("AG_STR") = AG_STR.Value
            tmpDataRow.Item("AG_LKZ") = AG_LKZ.Value
            tmpDataRow.Item("AG_PLZ") = AG_PLZ.Value
            tmpDataRow.Item("AG_ORT") = AG_ORT.Value

            dtKABKTR.Rows.Add(tmpDataRow)
            Try
                ' Update sends the added row to the database through daKABKTR, whose SelectCommand
                ' was last set by L_ANZ.
                daKABKTR.Update(dtKABKTR)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Schreibfehler beim Anlegen des Kostenträgers!")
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
                ' The write-error dialog uses BI "F", whereas the lookup dialogs in L_ANZ use "W".
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                ' Leaves without reloading and, unlike L_ANZ, keeps DollarStatus at 0; the next
                ' L_ANZ call replaces dtKABKTR with a new table.
                Exit Sub
            End Try
        Catch ex As Exception
            ' Any other failure while building the row is reported and nothing is reloaded.
            Dim st As New Diagnostics.StackTrace
            Dim Fehler As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally

        End Try


        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'Tabelle neu laden (mit Neuanlage)
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        StartMerker = True

        ' StartMerker is True only while L_HOLE_KT runs, and the saved number is put back
        ' afterwards, whatever L_HOLE_KT leaves in H_NUMMER.
        SaveNummer = iBSStr(H_NUMMER.Value).Trim
        L_HOLE_KT()
        H_NUMMER.Value = SaveNummer
        StartMerker = False

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        H_NUMMER.Value = SaveNummer
        ' Redisplays the record just written and replaces dtKABKTR with the freshly read row.
        L_ANZ()

        '==== richtige Zeile aktivieren
        For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In KTANZ.Rows
            ' Rows before the match are deactivated and the loop stops at the match: for rows 10,
            ' 20, 30 and number 20, row 10 is deactivated, 20 activated, 30 untouched; with no
            ' match, every row is deactivated.
            If iBSStr(Row.Cells("NUMMER").Value).Trim = iBSStr(H_NUMMER.Value).Trim Then
                Row.Activated = True
                Exit For
            Else
                Row.Activated = False
            End If
        Next
        H_NUMMER.Focus()

    End Sub
#End Region

End Class
