' Saves the form's current text-field values into this form's KAVOR record and mirrors them onto
' the visible labels and check boxes. L_SETZE_MT loads the KAVOR row for this form under the fixed
' user "MATEX" and reads its DRVOR value. It passes that value to PutItemID with one item name per
' field, then copies each text to its matching control. Finally it writes the row back through
' adapter commands built by an OdbcCommandBuilder. Any exception goes to GL.Fehlermeldung and ends
' the method early.
Imports System.Data.Odbc
Imports GL


Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm




    Private Sub L_SETZE_MT()
        '''' <summary>
        '''' setzt die Daten der Maske im ModulTemplate
        '''' </summary>

        Dim drKAVOR As DataRow
        Dim cmTemp As New Odbc.OdbcCommand

        ' Datenbankverbindung für Tabelle KAVOR setzen
        cmTemp.Parameters.Clear()

        Try
            ' Select-Kommand für die Tabelle KAVOR setzen
            cmTemp.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the parameters below must be added in the same
            ' order as the question marks (PROGRAMM first, then BENUTZER).
            cmTemp.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmTemp.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = MyBase.Name
            ' The same fixed user value is written back into the row before the update, so the
            ' record stays under this key.
            cmTemp.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "MATEX"

            cmTemp.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmTemp

            ' Datensätze in Tabelle einlesen
            dtKAVOR.Clear()
            ' The table is cleared first so it holds only the rows from this query, and the later
            ' Rows(0) is this form's record.
            daKAVOR.Fill(dtKAVOR)

            ' Update-Kommando für Tabelle 'KAVOR' setzen
            Dim cmbTemp As New Odbc.OdbcCommandBuilder(daKAVOR)

            ' The builder derives these commands from the SelectCommand set above. Passing True
            ' names their parameters after the columns.
            daKAVOR.InsertCommand = cmbTemp.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmbTemp.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmbTemp.GetDeleteCommand(True)

            ' Daten speichern

            ' aktuelle KAVOR-Versor ermitteln
            Dim strPKH As String = ""
            ' If the query returned no row, Rows(0) throws, and the Catch block exits without
            ' calling PutItemID or saving anything.
            strPKH = dtKAVOR.Rows(0).Item("DRVOR")

            drKAVOR = dtKAVOR.Rows(0)

            ' aktuellen Datensatz bestimmen / ändern
            PutItemID(strPKH, "LB_Typ", tst_Typ.Text)
            LB_Typ.Text = tst_Typ.Text

            PutItemID(strPKH, "LB_Belegkreis", tst_Belegkreis.Text)
            LB_Belegkreis.Text = tst_Belegkreis.Text
            PutItemID(strPKH, "LB_Rechnungsnummer", tst_Rechnungsnummer.Text)
            LB_Rechnungsnummer.Text = tst_Rechnungsnummer.Text
            PutItemID(strPKH, "LB_Angebotnummer", tst_Angebotnummer.Text)
            LB_Angebotnummer.Text = tst_Angebotnummer.Text
            PutItemID(strPKH, "LB_Wartesaalnummer", tst_Wartesaalnummer.Text)
            LB_Wartesaalnummer.Text = tst_Wartesaalnummer.Text
            PutItemID(strPKH, "LB_Datum", tst_Datum.Text)
            LB_Datum.Text = tst_Datum.Text
            PutItemID(strPKH, "LB_Kundennummer", tst_Kundennummer.Text)
            LB_Kundennummer.Text = tst_Kundennummer.Text
            PutItemID(strPKH, "LB_Betrefftext", tst_Betrefftext.Text)
            LB_Betrefftext.Text = tst_Betrefftext.Text
            PutItemID(strPKH, "LB_Kundenanschrift", tst_Kundenanschrift.Text)
            LB_Kundenanschrift.Text = tst_Kundenanschrift.Text
            PutItemID(strPKH, "LB_Bearbeitung", tst_Bearbeitung.Text)
            LB_Bearbeitung.Text = tst_Bearbeitung.Text
            PutItemID(strPKH, "LB_TEXT_03", tst_TEXT_03.Text)
            LB_TEXT_03.Text = tst_TEXT_03.Text
            PutItemID(strPKH, "LB_Rechnungsart", tst_Rechnungsart.Text)
            LB_Rechnungsart.Text = tst_Rechnungsart.Text
            PutItemID(strPKH, "LB_Drucktext", tst_Drucktext.Text)
            LB_Drucktext.Text = tst_Drucktext.Text
            PutItemID(strPKH, "LB_Umsatzsteuer_ZB", tst_Umsatzsteuer_ZB.Text)
            LB_Umsatzsteuer_ZB.Text = tst_Umsatzsteuer_ZB.Text
            PutItemID(strPKH, "LB_Erlöskonto", tst_Erlöskonto.Text)
            LB_Erlöskonto.Text = tst_Erlöskonto.Text
            ' The paragraph and month values go to the check boxes CB_P13, CB_P14 and CB_MONAT
            ' rather than to labels. Setting Text here changes their caption, not their checked
            ' state.
            PutItemID(strPKH, "LB_Paragraph_13", tst_Paragraph_13.Text)
            CB_P13.Text = tst_Paragraph_13.Text
            PutItemID(strPKH, "LB_Paragraph_14", tst_Paragraph_14.Text)
            CB_P14.Text = tst_Paragraph_14.Text
            PutItemID(strPKH, "LB_Kz_Monat", tst_Kz_Monat.Text)
            CB_MONAT.Text = tst_Kz_Monat.Text
            PutItemID(strPKH, "LB_Kostenstelle", tst_Kostenstelle.Text)
            LB_Kostenstelle.Text = tst_Kostenstelle.Text
            PutItemID(strPKH, "LB_Projekt", tst_Projekt.Text)
            LB_Projekt.Text = tst_Projekt.Text
            PutItemID(strPKH, "LB_Materialkatalog", tst_Materialkatalog.Text)
            LB_Materialkatalog.Text = tst_Materialkatalog.Text


            ' neue Abrechnungs-Version speichern
            drKAVOR.Item("DRVOR") = strPKH

            drKAVOR.Item("PROGRAMM") = MyBase.Name
            drKAVOR.Item("BENUTZER") = "MATEX"
            ' This writes dtKAVOR back using the Insert, Update and Delete commands generated
            ' above.
            daKAVOR.Update(dtKAVOR)

        Catch exc As Exception
            Dim st As New StackTrace()
            ' The error object is built from the current stack trace and the caught exception. The
            ' method then leaves, so a failure part-way through the field list skips the save.
            Dim Fehler As New GL.Fehlermeldung(st, exc, False, "")
            Exit Sub
        Finally
            ' This runs on both the success path and the error path.
            If Not cmTemp Is Nothing Then
                cmTemp.Dispose()
            End If
        End Try

    End Sub

End Class
