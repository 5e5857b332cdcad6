' Posts one invoice or credit-note header as a personal-account booking row in the FIEINMAL
' transfer table and then marks the header as booked. L_BUCHEN_RK reads the header from KABRKO,
' computes net, tax and gross sums, and picks the document type and document circle from the form.
' It writes the row and, only if that write succeeds, hands over to L_BUCHEN_RD. It shares state
' with the rest of the form through fields such as lfd_nr, alles_ok, sum_n/sum_b/sum_m,
' misch_steuer and the form's document circle fields, so call order across documents matters.
Imports System.Data.Odbc
Imports GL
Imports GL.iBSVariable

Partial Public Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_BUCHEN_RK(_renr As String, _jahr As Integer, _bkr_ As Integer)

        ' alles_ok starts as True and stays True when no header is found, so callers cannot tell
        ' "nothing to book" from "booked" by this flag alone.
        alles_ok = True
        Dim cmd As New OdbcCommand

        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
            cmd.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "R"
            cmd.Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = _jahr
            cmd.Parameters.Add("BKR", Odbc.OdbcType.Int).Value = _bkr_
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _renr
            cmd.CommandType = CommandType.Text
            daKABRKO.SelectCommand = cmd
            dtKABRKO = New DataTable
            daKABRKO.Fill(dtKABRKO)

            ' No matching header means nothing is written and no counter moves; Exit Sub still
            ' runs the Finally block, which disposes cmd.
            If dtKABRKO.Rows.Count = 0 Then Exit Sub

            Aktuelle_RNR = iBSStr(dtKABRKO.Rows(0)("NUMMER")).Trim

            ' A header numbered "0" skips L_LESE_MW, so mwst_satz and dtGLSL_UST keep whatever
            ' earlier code left in them; this method never loads either itself.
            If iBSStr(dtKABRKO.Rows(0)("NUMMER")).Trim = "0" Then
            Else
                L_LESE_MW(iBSInt(dtKABRKO.Rows(0)("USTNR")))
            End If

            Dim tbetrag As Decimal = 0
            Dim tsteuer As Decimal = 0

            ' tbetrag is forced positive whatever sign it comes back with, while tsteuer is used
            ' as returned.
            L_HOLE_EB(_renr, _jahr, _bkr_, tbetrag, tsteuer)
            If tbetrag <> 0 Then
                If tbetrag < 0 Then tbetrag = tbetrag * -1
            End If

            ' Worked example: with RSUMME 100, tbetrag 0, tsteuer 0 and mwst_satz 19, sum_m
            ' becomes 19.00 and sum_b becomes 119.00. Tax is charged only on the part of sum_n
            ' above tsteuer, and both results are rounded to cents away from zero.
            sum_n = iBSDec(dtKABRKO.Rows(0)("RSUMME")) + tbetrag
            sum_b = Math.Round(sum_n + (((sum_n - tsteuer) * mwst_satz) / 100), 2, MidpointRounding.AwayFromZero)
            sum_m = Math.Round(((sum_n - tsteuer) * mwst_satz) / 100, 2, MidpointRounding.AwayFromZero)
            ' Only a credit note ("G") with a negative gross is turned positive; sum_m keeps its
            ' sign.
            If sum_b < 0 And iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "G" Then
                sum_b = sum_b * -1
            End If
            Dim r_row As DataRow

            r_row = dtFIEINMAL.NewRow

            ' lfd_nr is a running number shared by all rows of this transfer. akt_lfd_nr remembers
            ' the number given to this personal-account row.
            lfd_nr = lfd_nr + 1

            r_row("FIRMA") = FIRMA.Value
            r_row("LFD_NR_UEB") = Uebergabe_Nr
            r_row("LFD_NR") = lfd_nr
            akt_lfd_nr = lfd_nr

            ' BUMO is stored as "MM.YYYY", for example "04.YYYY" for April, plus separate month
            ' and year columns.
            r_row("BUMO") = iBSDate(BUMO.Value).Month.ToString("00") & "." & iBSDate(BUMO.Value).Year.ToString("0000")
            r_row("BUMO_MM") = iBSInt(iBSDate(BUMO.Value).Month)
            r_row("BUMO_JJJJ") = iBSInt(iBSDate(BUMO.Value).Year)

            Uebergabe_Monat = r_row("BUMO")


            ' ART picks the document type and default circle from the form: "N" invoice, "G"
            ' credit note, "A" and "S" their own fields, and any other value falls to the TS
            ' fields.
            If iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "N" Then
                r_row("BELA") = BA_RECHNUNG.Value
                r_row("BELKR") = BELEGKREIS.Value
            ElseIf iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "G" Then
                r_row("BELA") = BA_GUTSCHRIFT.Value
                r_row("BELKR") = BELEGKREIS.Value
            ElseIf iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "A" Then
                r_row("BELA") = BA_ARP.Value
                r_row("BELKR") = BELEGKREIS_AR.Value
            ElseIf iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "S" Then
                r_row("BELA") = BA_SRP.Value
                r_row("BELKR") = BELEGKREIS_SR.Value
            Else
                r_row("BELA") = BA_TSP.Value
                r_row("BELKR") = BELEGKREIS_TS.Value
            End If
            BKR_Buchen = iBSInt(r_row("BELKR"))
            'Belegkreise prüfen
            Dim cmd_sbk As New OdbcCommand
            ' A KASBKR entry for the header's year and circle overrides the form default with the
            ' circle configured for that ART when it is above zero. The override is also written
            ' back into the form field, so later documents in the same run start from it. Lookup
            ' errors are only logged, and booking continues with the form default.
            Try
                cmd_sbk.Connection = cnnPGMKAIBS
                cmd_sbk.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
                cmd_sbk.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                cmd_sbk.Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = iBSInt(dtKABRKO.Rows(0)("JAHR"))
                cmd_sbk.Parameters.Add("BKR", Odbc.OdbcType.Int).Value = iBSInt(dtKABRKO.Rows(0)("BKR"))
                cmd_sbk.CommandType = CommandType.Text
                daKASBKR.SelectCommand = cmd_sbk
                dtKASBKR = New DataTable
                daKASBKR.Fill(dtKASBKR)

                If dtKASBKR.Rows.Count > 0 Then
                    If iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "N" Then
                        If iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_R")) > 0 Then
                            r_row("BELKR") = iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_R"))
                            BELEGKREIS.Value = iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_R"))
                        End If
                    ElseIf iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "G" Then
                        If iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_G")) > 0 Then
                            r_row("BELKR") = iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_G"))
                            BELEGKREIS.Value = iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_G"))
                        End If
                    ElseIf iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "A" Then
                        If iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_A")) > 0 Then
                            r_row("BELKR") = iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_A"))
                            BELEGKREIS_AR.Value = iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_A"))
                        End If
                    ElseIf iBSStr(dtKABRKO.Rows(0)("ART")).Trim = "S" Then
                        If iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_S")) > 0 Then
                            r_row("BELKR") = iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_S"))
                            BELEGKREIS_SR.Value = iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_S"))
                        End If
                    Else
                        If iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_T")) > 0 Then
                            r_row("BELKR") = iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_T"))
                            BELEGKREIS_TS.Value = iBSInt(dtKASBKR.Rows(0)("BKR_FIBU_T"))
                        End If
                    End If
                    BKR_Buchen = iBSInt(r_row("BELKR"))
                    Me.Refresh()
                End If
            Catch ex As Exception
                Dim FehlerObjekt As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If cmd_sbk IsNot Nothing Then cmd_sbk.Dispose()
            End Try

            r_row("BELEG") = _renr
            r_row("DAT_BELEG") = iBSStr(dtKABRKO.Rows(0)("RDATUM"))
            r_row("KTO") = iBSInt(dtKABRKO.Rows(0)("KD"))
            r_row("GKTO") = System.DBNull.Value
            r_row("BETRAG") = System.DBNull.Value
            r_row("BETRAG_EU") = sum_b
            r_row("BETRAG_FW") = System.DBNull.Value
            r_row("SL_UST") = iBSInt(dtKABRKO.Rows(0)("USTNR"))
            r_row("UST_BETRAG") = System.DBNull.Value
            ' Rank 3 in the first dtGLSL_UST row writes tax 0 here and flags mixed tax with this
            ' row's number, presumably for handling elsewhere; otherwise sum_m is written.
            If iBSInt(dtGLSL_UST.Rows(0)("RNG")) = 3 Then
                r_row("UST_BETRAG_EU") = 0
                misch_lfd_nr = lfd_nr
                misch_steuer = True
            Else
                misch_steuer = False
                r_row("UST_BETRAG_EU") = sum_m
            End If
            r_row("UST_BETRAG_FW") = System.DBNull.Value

            ' CB_BUTE selects TEXT_08 instead of TEXT_01, CB_KTX blanks the text, and the result
            ' is cut to 35 characters to fit the column.
            If CB_BUTE.Checked = True Then
                bu_text = iBSStr(dtKABRKO.Rows(0)("TEXT_08")).Trim
            Else
                bu_text = iBSStr(dtKABRKO.Rows(0)("TEXT_01")).Trim
            End If

            If CB_KTX.Checked = True Then bu_text = ""

            If bu_text.Length > 35 Then
                bu_text = bu_text.Substring(0, 35)
            End If
            r_row("TEXT") = bu_text
            ' The REF text is always rebuilt from TEXT_01 regardless of CB_BUTE, cut to 35
            ' characters and again blanked by CB_KTX further down.
            bu_text = iBSStr(dtKABRKO.Rows(0)("TEXT_01")).Trim

            If bu_text.Length > 35 Then
                bu_text = bu_text.Substring(0, 35)
            End If

            r_row("KOSTENSTELLE") = iBSInt(dtKABRKO.Rows(0)("KOST"))
            r_row("ABRECHNUNG") = 1
            r_row("ANF_NR") = 1
            ' AZNR is clamped: values above 99 become 99 and 0 becomes 1. Negative values pass
            ' through unchanged.
            If iBSInt(dtKABRKO.Rows(0)("AZNR")) > 99 Then
                r_row("ANF_NR") = 99
            ElseIf iBSInt(dtKABRKO.Rows(0)("AZNR")) = 0 Then
                r_row("ANF_NR") = 1
            Else
                r_row("ANF_NR") = iBSInt(dtKABRKO.Rows(0)("AZNR"))
            End If
            r_row("GEWERK") = 1
            ' GEWERK defaults to 1 and KSTR to NULL; each takes the header value only when it is
            ' greater than 1.
            If iBSInt(dtKABRKO.Rows(0)("GEWERK_NR")) > 1 Then r_row("GEWERK") = iBSInt(dtKABRKO.Rows(0)("GEWERK_NR"))
            r_row("KSTR") = System.DBNull.Value
            If iBSInt(dtKABRKO.Rows(0)("KSTR")) > 1 Then r_row("KSTR") = iBSInt(dtKABRKO.Rows(0)("KSTR"))
            r_row("ANZ_NR") = 0
            r_row("ME") = System.DBNull.Value
            r_row("MENGE") = System.DBNull.Value
            ' LEMO is the last day of the booking month as "DD.MM.YYYY", e.g. April gives
            ' "30.04.YYYY" via DaysInMonth, so leap-year February yields 29.
            r_row("LEMO") = DateTime.DaysInMonth(iBSDate(BUMO.Value).Year, iBSDate(BUMO.Value).Month) & "." & iBSDate(BUMO.Value).Month.ToString("00") & "." & iBSDate(BUMO.Value).Year.ToString("0000")
            r_row("NR_GER") = System.DBNull.Value

            If CB_KTX.Checked = True Then bu_text = ""
            r_row("REF") = bu_text

            ' For two specific customer codes, REF carries the document number instead of the
            ' text.
            If GLDLLVar.KundenKuerzel.ToLower.IndexOf("welberen") >= 0 Or GLDLLVar.KundenKuerzel.ToLower.IndexOf("brabeno") >= 0 Then
                r_row("REF") = _renr
            End If

            r_row("ZB") = iBSInt(dtKABRKO.Rows(0)("ZB"))
            r_row("ZB_TAGE") = System.DBNull.Value
            r_row("ZB_PROZ") = System.DBNull.Value
            r_row("ZB_BETRAG") = System.DBNull.Value
            r_row("ZB_BETRAG_EU") = System.DBNull.Value
            r_row("ZB_BETRAG_FW") = System.DBNull.Value
            r_row("DAT_VALUTA") = System.DBNull.Value
            r_row("DAT_FAELL") = System.DBNull.Value
            r_row("SKONTOF") = System.DBNull.Value
            r_row("SKONTOF_EU") = System.DBNull.Value
            r_row("SKONTOF_FW") = System.DBNull.Value
            r_row("NR_MAHN") = System.DBNull.Value
            r_row("KZ_UST") = 1
            r_row("KZ_GBU") = "O"
            r_row("KZ_SPERRE") = "N"
            ' Only for a firm whose name contains a specific fragment, the booking is partially
            ' blocked ("L") unless the payment term is 9, 56, 57 or 63.
            If AppVar.BEZ_FIRMA.IndexOf("Valnolio") < 0 Then
            Else
                If iBSInt(dtKABRKO.Rows(0)("ZB")) = 9 Or iBSInt(dtKABRKO.Rows(0)("ZB")) = 56 Or iBSInt(dtKABRKO.Rows(0)("ZB")) = 57 Or iBSInt(dtKABRKO.Rows(0)("ZB")) = 63 Then
                Else
                    'teilweise sperren
                    r_row("KZ_SPERRE") = "L"
                End If
            End If

            r_row("KZ_WAEHR") = "E"
            r_row("KZ_STAT") = iBSDBBool(False)
            r_row("KZ_URSPRUNG") = "F"
            r_row("KZ_STORNO") = iBSDBBool(False)
            r_row("EX_DATEI_NR") = System.DBNull.Value
            r_row("FEHLER_NR") = System.DBNull.Value
            r_row("DAT_ANL") = ZeitMarke()
            r_row("USER_ANL") = AppVar.BENUTZER
            r_row("DAT_AEND") = System.DBNull.Value
            r_row("USER_AEND") = System.DBNull.Value
            r_row("BELEGREF") = System.DBNull.Value

            'bei Dollarkunden die Beratungsoffiziersnummer als Originalbelegreferenz auffüllen
            If GLDLLVar.KundenKuerzel = "SOLDEVEL" And VerbindungsOffizier <> "" Then
                ' Failure to set DOK_PFAD only shows a warning; the row is still written without
                ' it.
                Try
                    Dim TestDummy1 As String = GetItemID(VerbindungsOffizier, "PF")
                    r_row("DOK_PFAD") = GetItemID(VerbindungsOffizier, "PF")
                Catch ex As Exception

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Kann keinen Buchungssatz erzeugen, da die F1EINMAL nicht aktuell ist!")
                    PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwarebetreuer!")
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
                End Try
            End If

            ' Update sends every pending change in dtFIEINMAL, not just this row; anzahl_buch
            ' counts only successful writes.
            Try
                dtFIEINMAL.Rows.Add(r_row)
                daFIEINMAL.Update(dtFIEINMAL)
                anzahl_buch = anzahl_buch + 1
                alles_ok = True
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Schreiben [Personenkonto] der FIEINMAL! Siehe auch folgende Systemmeldung!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()

                Dim FehlerObjekt As New Fehlermeldung(New StackTrace, ex, False, "")

                ' The row not written leaves the table, so the next document's Update does not send
                ' it again.
                dtFIEINMAL.RejectChanges()
                ' A False alles_ok stops both the detail booking and the marking of the header
                ' below.
                alles_ok = False
            End Try

            ' L_BUCHEN_RD runs only after the personal-account row is stored. alles_ok is tested
            ' again afterwards, so whatever L_BUCHEN_RD leaves in it decides whether the header
            ' gets marked.
            If alles_ok = True Then L_BUCHEN_RD(_renr, _jahr, _bkr_)

            If alles_ok = True Then
                ' KZ becomes "B" or "S" depending on the checkboxes; with neither checked KZ is
                ' unchanged, but the header table is still updated.
                If CB_KZ_D.Checked = True Then
                    dtKABRKO.Rows(0)("KZ") = "B"
                ElseIf CB_KZ_S.Checked = True Then
                    dtKABRKO.Rows(0)("KZ") = "S"
                Else
                End If
                Try
                    daKABRKO.Update(dtKABRKO)
                Catch ex As Exception
                    Dim FehlerObjekt As New Fehlermeldung(New StackTrace, ex, False, "")

                    Exit Sub
                End Try
            End If

        Catch ex As Exception
            ' The outer handler only logs, and alles_ok keeps whatever value it held when the
            ' exception occurred.
            Dim FehlerObjekt As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

End Class
