' Loads the caption record for this form from table KAVOR under user MATEX, creating it with
' default captions the first time, then copies each caption into a LB_ or CB_ control and a
' matching tst_ edit box. All captions live in one DRVOR string. PutItemID builds that string and
' GetItemID reads it back key by key, so every key read here must be spelled as it was written.
' daKAVOR and dtKAVOR are form-level state: L_HOLE_MT gives the adapter its select command and
' generated insert, update and delete commands, and leaves the loaded row in dtKAVOR. Leaving any
' tst_ box calls L_SETZE_MT.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class KABRK300
	Inherits iBSForm

    ''' <summary>
    ''' Fetches or creates one KAVOR row, unpacks its DRVOR string into 21 caption pairs, and falls
    ''' back to a fixed text for any caption that comes back empty.
    ''' </summary>
    Private Sub L_HOLE_MT()

		Dim myCommand As New Odbc.OdbcCommand
		myCommand.Parameters.Clear()
		Try
			myCommand.Connection = cnnPGMKAIBS
			' ODBC binds the ? placeholders by position, so the two Parameters.Add calls below
			' must stay in the same order as PROGRAMM and BENUTZER here.
			myCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
			' The record is keyed by the form's Name, so renaming the form finds no row and a
			' fresh default record is created under the new name.
			myCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name 
			myCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "MATEX" 
			myCommand.CommandType = CommandType.Text
			' The adapter keeps this command after the method ends, and the command builder below
			' derives its insert, update and delete statements from it.
			daKAVOR.SelectCommand = myCommand

			' Fill adds rows to whatever the table already holds, so clearing first makes Rows(0)
			' below the row returned by this query.
			dtKAVOR.Clear()
			daKAVOR.Fill(dtKAVOR)
			Dim cb As Odbc.OdbcCommandBuilder
			' Passing True to the Get*Command calls names the generated parameters after the
			' columns instead of numbering them.
			cb = New Odbc.OdbcCommandBuilder(daKAVOR)
			daKAVOR.InsertCommand = cb.GetInsertCommand(True)
			daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
			daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

			' Holds all captions as one string; it is either built here for a new row or read from
			' the existing row.
			Dim DRVOR As String = ""

			' No record yet for this form and user: build the default caption string and save it
			' at once, so the next load takes the Else branch.
			If dtKAVOR.Rows.Count = 0 Then
				Dim row As DataRow
				row = dtKAVOR.NewRow()
				' Each call adds a key and its caption to DRVOR; the keys match those read back by
				' GetItemID below.
				PutItemID(DRVOR, "LB_Typ", "Typ")
				PutItemID(DRVOR, "LB_Belegkreis", "Belegkreis")
				PutItemID(DRVOR, "LB_Rechnungsnummer", "Rechnungsnummer")
				PutItemID(DRVOR, "LB_Angebotnummer", "Angebotnummer")
				PutItemID(DRVOR, "LB_Wartesaalnummer", "Wartesaalnummer")
				PutItemID(DRVOR, "LB_Datum", "Datum")
				PutItemID(DRVOR, "LB_Kundennummer", "Kundennummer")
				PutItemID(DRVOR, "LB_Betrefftext", "Betrefftext")
				PutItemID(DRVOR, "LB_Kundenanschrift", "Kundenanschrift")
				PutItemID(DRVOR, "LB_Bearbeitung", "Bearbeitung")
				PutItemID(DRVOR, "LB_Rechnungsart", "Rechnungsart")
				PutItemID(DRVOR, "LB_Drucktext", "Drucktext")
				PutItemID(DRVOR, "LB_Umsatzsteuer_ZB", "Umsatzsteuer_ZB")
				PutItemID(DRVOR, "LB_Erlöskonto", "Erlöskonto")
				PutItemID(DRVOR, "LB_Paragraph_13", "Paragraph 13")
				' The caption stored for Paragraph 14 is just "14"; the fallback further down uses
				' the same text.
				PutItemID(DRVOR, "LB_Paragraph_14", "14")
				PutItemID(DRVOR, "LB_Kz_Monat", "Kz Monat")
				PutItemID(DRVOR, "LB_Kostenstelle", "Kostenstelle")
				PutItemID(DRVOR, "LB_Projekt", "Projekt")
				PutItemID(DRVOR, "LB_Materialkatalog", "Materialkatalog")

				row("DRVOR") = DRVOR
				row("PROGRAMM") = Me.Name
				row("BENUTZER") = "MATEX"
				dtKAVOR.Rows.Add(row)
				' The Update call stores the new row through the insert command generated above. A
				' database error here goes to the Catch block, and none of the controls are
				' filled.
				daKAVOR.Update(dtKAVOR)
			Else
				' Only the first matching row is used. If DRVOR is DBNull, CStr throws, and the
				' Catch block skips all control setup.
				DRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))
			End If

            ' Each caption block follows the same steps. It reads the key, trims it and shows it
            ' in both the label and the tst_ box, and it writes the fallback to both when the
            ' result is empty. For example, a stored "  Typ " shows as "Typ" in both, while an
            ' empty entry shows "typ".
            LB_Typ.Text = iBSStr(GetItemID(DRVOR, "LB_Typ")).Trim
            tst_Typ.Text = LB_Typ.Text
            If LB_Typ.Text = "" Then
                ' The fallback text is lower case, unlike the seeded "Typ", so an emptied caption
                ' looks different from a freshly created one.
                LB_Typ.Text = "typ"
                tst_Typ.Text ="typ"
            End If
            ' Every tst_ box gets the shared header colour from BAR_Global, whether it shows a
            ' stored caption or a fallback.
            tst_Typ.BackColor = BAR_Global.HeaderFarbe

            LB_Belegkreis.Text = iBSStr(GetItemID(DRVOR, "LB_Belegkreis")).Trim
            tst_Belegkreis.Text = LB_Belegkreis.Text
            If LB_Belegkreis.Text = "" Then
                LB_Belegkreis.Text = "Belegkreis"
                tst_Belegkreis.Text = "Belegkreis"
            End If
            tst_Belegkreis.BackColor = BAR_Global.HeaderFarbe

            LB_Rechnungsnummer.Text = iBSStr(GetItemID(DRVOR, "LB_Rechnungsnummer")).Trim
            tst_Rechnungsnummer.Text = LB_Rechnungsnummer.Text
            If LB_Rechnungsnummer.Text = "" Then
                LB_Rechnungsnummer.Text = "Rechnungsnummer"
                tst_Rechnungsnummer.Text = "Rechnungsnummer"
            End If
            tst_Rechnungsnummer.BackColor = BAR_Global.HeaderFarbe

            LB_Angebotnummer.Text = iBSStr(GetItemID(DRVOR, "LB_Angebotnummer")).Trim
            tst_Angebotnummer.Text = LB_Angebotnummer.Text
            If LB_Angebotnummer.Text = "" Then
                LB_Angebotnummer.Text = "Angebotnummer"
                tst_Angebotnummer.Text = "Angebotnummer"
            End If
            tst_Angebotnummer.BackColor = BAR_Global.HeaderFarbe

            LB_Wartesaalnummer.Text = iBSStr(GetItemID(DRVOR, "LB_Wartesaalnummer")).Trim
            tst_Wartesaalnummer.Text = LB_Wartesaalnummer.Text
            If LB_Wartesaalnummer.Text = "" Then
                LB_Wartesaalnummer.Text = "Wartesaalnummer"
                tst_Wartesaalnummer.Text = "Wartesaalnummer"
            End If
            tst_Wartesaalnummer.BackColor = BAR_Global.HeaderFarbe

            LB_Datum.Text = iBSStr(GetItemID(DRVOR, "LB_Datum")).Trim
            tst_Datum.Text = LB_Datum.Text
            If LB_Datum.Text = "" Then
                LB_Datum.Text = "Datum"
                tst_Datum.Text = "Datum"
            End If
            tst_Datum.BackColor = BAR_Global.HeaderFarbe

            LB_Kundennummer.Text = iBSStr(GetItemID(DRVOR, "LB_Kundennummer")).Trim
            tst_Kundennummer.Text = LB_Kundennummer.Text
            If LB_Kundennummer.Text = "" Then
                LB_Kundennummer.Text = "Kundennummer"
                tst_Kundennummer.Text = "Kundennummer"
            End If
            tst_Kundennummer.BackColor = BAR_Global.HeaderFarbe

            LB_Betrefftext.Text = iBSStr(GetItemID(DRVOR, "LB_Betrefftext")).Trim
            tst_Betrefftext.Text = LB_Betrefftext.Text
            If LB_Betrefftext.Text = "" Then
                LB_Betrefftext.Text = "Betrefftext"
                tst_Betrefftext.Text = "Betrefftext"
            End If
            tst_Betrefftext.BackColor = BAR_Global.HeaderFarbe

            LB_Kundenanschrift.Text = iBSStr(GetItemID(DRVOR, "LB_Kundenanschrift")).Trim
            tst_Kundenanschrift.Text = LB_Kundenanschrift.Text
            If LB_Kundenanschrift.Text = "" Then
                LB_Kundenanschrift.Text = "Kundenanschrift"
                tst_Kundenanschrift.Text = "Kundenanschrift"
            End If
            tst_Kundenanschrift.BackColor = BAR_Global.HeaderFarbe

            LB_Bearbeitung.Text = iBSStr(GetItemID(DRVOR, "LB_Bearbeitung")).Trim
            tst_Bearbeitung.Text = LB_Bearbeitung.Text
            If LB_Bearbeitung.Text = "" Then
                LB_Bearbeitung.Text = "Bearbeitung"
                tst_Bearbeitung.Text = "Bearbeitung"
            End If
            tst_Bearbeitung.BackColor = BAR_Global.HeaderFarbe

            ' LB_TEXT_03 is not among the keys written when the record is created. Its text is
            ' whatever DRVOR holds for that key, or "Zusatztext" when that comes back empty.
            LB_TEXT_03.Text = iBSStr(GetItemID(DRVOR, "LB_TEXT_03")).Trim
            tst_TEXT_03.Text = LB_TEXT_03.Text
            If LB_TEXT_03.Text = "" Then
                LB_TEXT_03.Text = "Zusatztext"
                tst_TEXT_03.Text = "Zusatztext"
            End If
            tst_TEXT_03.BackColor = BAR_Global.HeaderFarbe

            LB_Rechnungsart.Text = iBSStr(GetItemID(DRVOR, "LB_Rechnungsart")).Trim
            tst_Rechnungsart.Text = LB_Rechnungsart.Text
            If LB_Rechnungsart.Text = "" Then
                LB_Rechnungsart.Text = "Rechnungsart"
                tst_Rechnungsart.Text = "Rechnungsart"
            End If
            tst_Rechnungsart.BackColor = BAR_Global.HeaderFarbe

            LB_Drucktext.Text = iBSStr(GetItemID(DRVOR, "LB_Drucktext")).Trim
            tst_Drucktext.Text = LB_Drucktext.Text
            If LB_Drucktext.Text = "" Then
                LB_Drucktext.Text = "Drucktext"
                tst_Drucktext.Text = "Drucktext"
            End If
            tst_Drucktext.BackColor = BAR_Global.HeaderFarbe

            LB_Umsatzsteuer_ZB.Text = iBSStr(GetItemID(DRVOR, "LB_Umsatzsteuer_ZB")).Trim
            tst_Umsatzsteuer_ZB.Text = LB_Umsatzsteuer_ZB.Text
            If LB_Umsatzsteuer_ZB.Text = "" Then
                ' This fallback uses a slash, while the seeded caption uses an underscore
                ' ("Umsatzsteuer_ZB"). The two texts differ depending on whether the stored entry
                ' is present or empty.
                LB_Umsatzsteuer_ZB.Text = "Umsatzsteuer/ZB"
                tst_Umsatzsteuer_ZB.Text = "Umsatzsteuer/ZB"
            End If
            tst_Umsatzsteuer_ZB.BackColor = BAR_Global.HeaderFarbe

            LB_Erlöskonto.Text = iBSStr(GetItemID(DRVOR, "LB_Erlöskonto")).Trim
            tst_Erlöskonto.Text = LB_Erlöskonto.Text
            If LB_Erlöskonto.Text = "" Then
                LB_Erlöskonto.Text = "Erlöskonto"
                tst_Erlöskonto.Text = "Erlöskonto"
            End If
            tst_Erlöskonto.BackColor = BAR_Global.HeaderFarbe

            ' The target is the CB_P13 control, but the key is still LB_Paragraph_13 as written
            ' when the record is created. The key, not the control name, must match the stored
            ' string.
            CB_P13.Text = iBSStr(GetItemID(DRVOR, "LB_Paragraph_13")).Trim
            tst_Paragraph_13.Text = CB_P13.Text
            If CB_P13.Text = "" Then
                CB_P13.Text = "Paragraph 13"
                tst_Paragraph_13.Text = "Paragraph 13"
            End If
            tst_Paragraph_13.BackColor = BAR_Global.HeaderFarbe

            CB_P14.Text = iBSStr(GetItemID(DRVOR, "LB_Paragraph_14")).Trim
            tst_Paragraph_14.Text = CB_P14.Text
            If CB_P14.Text = "" Then
                CB_P14.Text = "14"
                tst_Paragraph_14.Text = "14"
            End If
            tst_Paragraph_14.BackColor = BAR_Global.HeaderFarbe

            ' CB_MONAT reads the key LB_Kz_Monat; renaming either side breaks the match with
            ' records already stored.
            CB_MONAT.Text = iBSStr(GetItemID(DRVOR, "LB_Kz_Monat")).Trim
            tst_Kz_Monat.Text = CB_MONAT.Text
            If CB_MONAT.Text = "" Then
                CB_MONAT.Text = "Kz Monat"
                tst_Kz_Monat.Text = "Kz Monat"
            End If
            tst_Kz_Monat.BackColor = BAR_Global.HeaderFarbe

            LB_Kostenstelle.Text = iBSStr(GetItemID(DRVOR, "LB_Kostenstelle")).Trim
            tst_Kostenstelle.Text = LB_Kostenstelle.Text
            If LB_Kostenstelle.Text = "" Then
                LB_Kostenstelle.Text = "Kostenstelle"
                tst_Kostenstelle.Text = "Kostenstelle"
            End If
            tst_Kostenstelle.BackColor = BAR_Global.HeaderFarbe

            LB_Projekt.Text = iBSStr(GetItemID(DRVOR, "LB_Projekt")).Trim
            tst_Projekt.Text = LB_Projekt.Text
            If LB_Projekt.Text = "" Then
                LB_Projekt.Text = "Projekt"
                tst_Projekt.Text = "Projekt"
            End If
            tst_Projekt.BackColor = BAR_Global.HeaderFarbe

            LB_Materialkatalog.Text = iBSStr(GetItemID(DRVOR, "LB_Materialkatalog")).Trim
            tst_Materialkatalog.Text = LB_Materialkatalog.Text
            If LB_Materialkatalog.Text = "" Then
                LB_Materialkatalog.Text = "Materialkatalog"
                tst_Materialkatalog.Text = "Materialkatalog"
            End If
            tst_Materialkatalog.BackColor = BAR_Global.HeaderFarbe

        Catch ex As Exception

            ' The stack trace, the exception and the empty errStr go to Fehlermeldung; the result
            ' is not kept.
            Dim errStr As String = ""
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, errStr)
            ' Returning here leaves every control after the failing step with its previous text
            ' and colour. Finally still runs, so the command is disposed.
            Return
        Finally
            ' The command is disposed even though daKAVOR.SelectCommand still points to it.
            myCommand.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Each of the 21 tst_ boxes filled in L_HOLE_MT has a LostFocus handler of this form, and each
    ''' calls L_SETZE_MT with no arguments. L_SETZE_MT must therefore work out from the form's
    ''' controls what changed.
    ''' </summary>
    Private Sub tst_Typ_LostFocus(sender As Object, e As EventArgs) Handles tst_Typ.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Belegkreis_LostFocus(sender As Object, e As EventArgs) Handles tst_Belegkreis.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Rechnungsnummer_LostFocus(sender As Object, e As EventArgs) Handles tst_Rechnungsnummer.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Angebotnummer_LostFocus(sender As Object, e As EventArgs) Handles tst_Angebotnummer.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Wartesaalnummer_LostFocus(sender As Object, e As EventArgs) Handles tst_Wartesaalnummer.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Datum_LostFocus(sender As Object, e As EventArgs) Handles tst_Datum.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Kundennummer_LostFocus(sender As Object, e As EventArgs) Handles tst_Kundennummer.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Betrefftext_LostFocus(sender As Object, e As EventArgs) Handles tst_Betrefftext.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Kundenanschrift_LostFocus(sender As Object, e As EventArgs) Handles tst_Kundenanschrift.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Bearbeitung_LostFocus(sender As Object, e As EventArgs) Handles tst_Bearbeitung.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_TEXT_03_LostFocus(sender As Object, e As EventArgs) Handles tst_TEXT_03.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Rechnungsart_LostFocus(sender As Object, e As EventArgs) Handles tst_Rechnungsart.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Drucktext_LostFocus(sender As Object, e As EventArgs) Handles tst_Drucktext.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Umsatzsteuer_ZB_LostFocus(sender As Object, e As EventArgs) Handles tst_Umsatzsteuer_ZB.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Erlöskonto_LostFocus(sender As Object, e As EventArgs) Handles tst_Erlöskonto.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Paragraph_13_LostFocus(sender As Object, e As EventArgs) Handles tst_Paragraph_13.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Paragraph_14_LostFocus(sender As Object, e As EventArgs) Handles tst_Paragraph_14.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Kz_Monat_LostFocus(sender As Object, e As EventArgs) Handles tst_Kz_Monat.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Kostenstelle_LostFocus(sender As Object, e As EventArgs) Handles tst_Kostenstelle.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Projekt_LostFocus(sender As Object, e As EventArgs) Handles tst_Projekt.LostFocus
        L_SETZE_MT()
    End Sub

    ''' <summary>
    ''' This is the last handler of the set. A caption pair added to L_HOLE_MT also needs a handler
    ''' like this one, or leaving its tst_ box will not call L_SETZE_MT.
    ''' </summary>
    Private Sub tst_Materialkatalog_LostFocus(sender As Object, e As EventArgs) Handles tst_Materialkatalog.LostFocus
        L_SETZE_MT()
    End Sub
End Class
