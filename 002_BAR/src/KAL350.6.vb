' Finishes an invoice run on the KAL350 form. One routine shows how many notes were collected,
' then writes them with a header to a per-user text file and opens it in Notepad. Another finds or
' creates the invoice record in the KABPRA table, fills it from form controls and the project
' tables dtKABPRO and dtKABKTR, and saves it through an OdbcCommandBuilder. It then reads all
' records of the project and cost unit and writes per-rate net, VAT and gross totals into the KOPF
' table of LLDRUCK. State moves through form members such as dtKABPRA, daKABPRA and SB_ARNR, and
' the record update changes SB_ARNR before the totals are summed.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '2023-10-27: Variablen neu
    Private XLUEB, XLAENG, XOBEN, XRECHTS, SO, XSCHRIFT, XNORMAL, XAFAK, XAFAZ, XORI, XRAND, LLRAND, ObenSchreiben, TRENNLINIE, ZE As Integer
    Private SCHRIFT As String = ""

    ''' <summary>
    ''' Reports the collected notes: it shows a dialog with the count and then lists every dtPROTO
    ''' row in a text file that is opened for the user.
    ''' </summary>
    Private Sub L_ANZFE()
        Dim farbig As Boolean = False
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim xa As Integer = 0
        Dim RNDM As String = ""
        Dim S1 As String
        Dim S2 As String
        Dim S3 As String
        Dim S4 As String
        Dim S5 As String
        Dim coor As String = ""
        Dim TEXT As String = ""
        ' The layout fields are reset on every call, so no earlier values carry over. XLUEB ends
        ' as 0 + 7 + 2 = 9, and ZE starts at XOBEN = 6.
        XLUEB = 0 : XLAENG = 4 : XOBEN = 6 : XRECHTS = 4
        SO = 3
        XSCHRIFT = 7 : XNORMAL = 7 : XAFAK = 3 : XAFAZ = 2
        XORI = 1 : XRAND = 7
        SCHRIFT = "Segoe UI" : LLRAND = 2
        ObenSchreiben = 1 : TRENNLINIE = 2
        RNDM = "$dim$solidtop=1"
        XLUEB = XLUEB + XSCHRIFT + LLRAND
        S1 = "<ARIAL><R>" : S2 = "<ARIAL>"
        ZE = XOBEN

        'gp-summe aus NEP hier auch ausgeben
        If Summe_NEP > 0 Then
            ' A line is added only when Summe_NEP is positive. Because it is added last, it
            ' appears at the end of the file written below.
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Gesamtsumme aus NEP, Text- und Fiktivpositionen: " + Summe_NEP.ToString("###,###,##0.00") + " €"
            dtPROTO.Rows.Add(drPROTO)
        End If
        ' ASKText is rebuilt from empty so that no item from an earlier dialog carries over. T0
        ' reports AnzFeh, and only B0 and B1 have button texts.
        ASKText = ""
        PutItemID(ASKText, "T0", "Es sind '" & AnzFeh & "' Hinweise und/oder Warnungen aufgelistet worden!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nicht anzeigen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        ' DollarStatus is cleared before ASK so that the check below sees only this dialog's
        ' result. Any value above 1 skips both the file and Notepad.
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then Return

        '2023-11-17: Alle Hinweise am Ende in eine Text Datei schreiben und dort anzeigen
        'Anzeigen als txt datei
        Dim DateiName As String = TMPDIR + "\KAL350_Hinweise_" + AppVar.BENUTZER + ".txt"

        ' The file name contains the user, so each user has a separate file in TMPDIR. CreateText
        ' overwrites an earlier file of the same name.
        Dim SW As System.IO.StreamWriter = System.IO.File.CreateText(DateiName)
        'Datei erstellen
        Dim linevalue As String = "Protokoll Rechnungsschreibung: " + Date.Now + " von: " + AppVar.BENUTZERNAME + vbNewLine
        linevalue = linevalue + "Projekt: " + PNummer + " - " + PKubez1 + vbNewLine + vbNewLine
        SW.Write(linevalue)

        'alle Rows ausgeben
        For Each Row As DataRow In dtPROTO.Rows
            SW.Write(Row.Item("TEXT") & vbNewLine)
        Next

        ' The writer is closed before Notepad starts so that all of the text is flushed to the
        ' file that Notepad opens.
        SW.Close()      'Datei schließen

        System.Diagnostics.Process.Start("notepad.exe", DateiName)  'und anzeigen


    End Sub
    ''' <summary>
    ''' Stores the invoice in KABPRA and then refreshes the per-rate totals in the print header. The
    ''' record is looked up by installment number for kinds A and S, and by invoice number
    ''' otherwise. A missing record is inserted first, with key fields only, so that row 0 exists
    ''' for the detail update.
    ''' </summary>
    Private Sub L_UP_PRA()
        ' Nothing is written, and the Lux totals stay unchanged, when H_BNR is empty or
        ' verteiler_nr is above 1.
        If H_BNR.Value = "" Or verteiler_nr > 1 Then Return 'Für Nachberechnungen kann abgeändert werden
        Dim AZ_ktr As String = ""
        ' An empty cost unit is stored and queried as "0", so project-level invoices share one KTR
        ' value.
        If DD_KTR.Value = "" Then
            AZ_ktr = "0"
        Else
            AZ_ktr = DD_KTR.Value
        End If
        ' DD_BKR must hold two parts separated by a dot. The part before the dot becomes J1 and
        ' the part after becomes BK1, both through iBSInt. This runs outside any Try, so an error
        ' here leaves the procedure.
        Dim helfe() As String = DD_BKR.Value.split("."c)
        Dim J1 As Integer = iBSInt(helfe(0))
        Dim BK1 As Integer = iBSInt(helfe(1))
        Dim AZ_nr As Integer = 0
        Dim Cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand()
        Try
            Cmd.Parameters.Clear()
            Cmd.Connection = cnnPGMKAIBS
            ' For installment (A) and final (S) invoices, the form's SB_ARNR is the record key.
            ' Every other kind is keyed by the invoice number in H_BNR.
            If DD_ART.Value = "A" Or DD_ART.Value = "S" Then
                Cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND AZNR = ?"
                Cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                Cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                Cmd.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = AZ_ktr
                Cmd.Parameters.Add("AZNR", Odbc.OdbcType.Int).Value = SB_ARNR.Value

                Cmd.CommandType = System.Data.CommandType.Text
                daKABPRA.SelectCommand = Cmd
                dtKABPRA = New DataTable
                daKABPRA.Fill(dtKABPRA)
            Else
                Cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND BNR = ?"
                Cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                Cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                Cmd.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = AZ_ktr
                Cmd.Parameters.Add("BNR", Odbc.OdbcType.Char).Value = H_BNR.Value
                Cmd.CommandType = System.Data.CommandType.Text
                daKABPRA.SelectCommand = Cmd
                dtKABPRA = New DataTable
                daKABPRA.Fill(dtKABPRA)
            End If
            ' The builder derives the insert, update and delete commands from the select just run.
            ' It must be created after the SelectCommand is set, because the later Update calls on
            ' daKABPRA depend on it.
            Dim befehl As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKABPRA)

            daKABPRA.InsertCommand = befehl.GetInsertCommand(True)
            daKABPRA.UpdateCommand = befehl.GetUpdateCommand(True)
            daKABPRA.DeleteCommand = befehl.GetDeleteCommand(True)

            ' Kinds A and S take the number from SB_ARNR. Other kinds get the highest AZNR of this
            ' project and cost unit plus one. For example, existing 1, 2 and 5 give 6.
            If dtKABPRA.Rows.Count = 0 Then
                If DD_ART.Value = "A" Or DD_ART.Value = "S" Then
                    AZ_nr = SB_ARNR.Value
                Else
                    L_UP_NEU(AZ_ktr, AZ_nr)
                End If
                Dim drKABPRA As DataRow
                drKABPRA = dtKABPRA.NewRow
                drKABPRA.Item("FIRMA") = PR_FIRMA
                drKABPRA.Item("PROJEKT") = PROJEKT_NR
                drKABPRA.Item("KTR") = AZ_ktr
                drKABPRA.Item("AZNR") = AZ_nr
                dtKABPRA.Rows.Add(drKABPRA)
                ' This insert is saved at once. A failure here is reported and the procedure ends
                ' before any detail field or total is touched.
                daKABPRA.Update(dtKABPRA)
            Else
                ' An existing record keeps its stored AZNR, so repeated runs update the same row
                ' instead of numbering anew.
                AZ_nr = dtKABPRA.Rows(0).Item("AZNR")
            End If
        Catch ex As Exception
            Dim neu99 As New Fehlermeldung(New StackTrace, ex, False, "")
            Cmd.Dispose()
            Return
        Finally

        End Try
        ' Advance-payment invoices (V) always get AZNR 0, even if a number was just assigned on
        ' insert. The row written below then carries 0.
        If DD_ART.Value = "V" Then AZ_nr = 0

        ' Errors from the lookup and insert above are reported and end the procedure. If no row exists, Rows(0) throws
        ' here and the error goes to Fehlermeldung.
        Try
            dtKABPRA.Rows(0).Item("FIRMA") = PR_FIRMA
            dtKABPRA.Rows(0).Item("PROJEKT") = PROJEKT_NR
            dtKABPRA.Rows(0).Item("KTR") = AZ_ktr
            dtKABPRA.Rows(0).Item("AZNR") = AZ_nr
            dtKABPRA.Rows(0).Item("JAHR") = J1
            dtKABPRA.Rows(0).Item("BKR") = BK1
            dtKABPRA.Rows(0).Item("BNR") = H_BNR.Value
            Dim AGKTO As Integer = 0
            If DD_KTR.Value = "" Then
                ' The customer account comes from the project's KDNR when there is no cost unit,
                ' and from the cost unit's AG otherwise. Both read row 0, so those tables must
                ' already hold a row.
                AGKTO = iBSInt(dtKABPRO.Rows(0).Item("KDNR"))
            Else
                AGKTO = iBSInt(dtKABKTR.Rows(0).Item("AG")) '20.11.2013
            End If
            dtKABPRA.Rows(0).Item("KTO") = AGKTO
            dtKABPRA.Rows(0).Item("KOSTENSTELLE") = iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE"))
            ' For the calvavel firm this value is replaced further down by the gross amount
            ' requested.
            dtKABPRA.Rows(0).Item("RSUM_E") = gpn - iBSDec(BRUNAL_Summe)
            dtKABPRA.Rows(0).Item("LSTAND") = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Leistungsstand_Neu"))  '19.09.2022 Leistungsstand jetzt immer eintragen

            ' Each date is assigned in its own Try. A value the column cannot take is skipped
            ' silently, and the field keeps its earlier content.
            Try
                dtKABPRA.Rows(0).Item("RVOM") = H_DATUM.Value
            Catch ex As Exception
            End Try
            Try
                dtKABPRA.Rows(0).Item("LVOM") = H_LDATUM.Value
            Catch ex As Exception
            End Try
            dtKABPRA.Rows(0).Item("MWST") = mwst_satz_projekt
            ' When tsm_P13 is checked, the stored VAT rate is 0. Such a record then falls outside
            ' all three rate sums below.
            If tsm_P13.Checked Then dtKABPRA.Rows(0).Item("MWST") = 0

            If DD_ART.Value = "S" Then
                ' Final invoices use USTNR_SR when it is nonzero and fall back to USTNR. All other
                ' kinds always use USTNR.
                If iBSInt(dtKABPRO.Rows(0).Item("USTNR_SR")) = 0 Then
                    dtKABPRA.Rows(0).Item("SL_UST") = iBSInt(dtKABPRO.Rows(0).Item("USTNR"))
                Else
                    dtKABPRA.Rows(0).Item("SL_UST") = iBSInt(dtKABPRO.Rows(0).Item("USTNR_SR"))
                End If
            Else
                dtKABPRA.Rows(0).Item("SL_UST") = iBSInt(dtKABPRO.Rows(0).Item("USTNR"))
            End If
            ' Kind B is stored as ART "N"; all other kinds are stored unchanged.
            If DD_ART.Value = "B" Then
                dtKABPRA.Rows(0).Item("ART") = "N"
            Else
                dtKABPRA.Rows(0).Item("ART") = DD_ART.Value
            End If

            ' This branch changes SB_ARNR, which later steps read. S sets it to 999 and any kind
            ' other than A, T, S or V sets it to 0. This sets ABNR and the cut-off for the totals:
            ' 999 takes in every record with ABNR up to 999, and 0 only those with ABNR 0 or less.
            If DD_ART.Value = "A" Then
                dtKABPRA.Rows(0).Item("TEXT") = "Abschlagsrechnung"
            ElseIf DD_ART.Value = "T" Then
                dtKABPRA.Rows(0).Item("TEXT") = "Teilschlussrechnung"
            ElseIf DD_ART.Value = "S" Then
                dtKABPRA.Rows(0).Item("TEXT") = "Schlussrechnung"
                SB_ARNR.Value = 999
            ElseIf DD_ART.Value = "V" Then
                dtKABPRA.Rows(0).Item("TEXT") = "Vorauszahlungsrechnung"
            Else
                dtKABPRA.Rows(0).Item("TEXT") = "Rechnung"
                SB_ARNR.Value = 0
            End If
            dtKABPRA.Rows(0).Item("ABNR") = SB_ARNR.Value
            dtKABPRA.Rows(0).Item("AUSF") = H_KOM1.Value 'Kommentar aus dem Formular eintragen
            dtKABPRA.Rows(0).Item("UZEI") = H_UZEI.Value
            dtKABPRA.Rows(0).Item("BLVON") = H_BLVON.Value
            dtKABPRA.Rows(0).Item("BLBIS") = H_BLBIS.Value
            dtKABPRA.Rows(0).Item("MKZ") = DD_MKZ.Value
            dtKABPRA.Rows(0).Item("GEWERK_NR") = BD_GEW_NR
            dtKABPRA.Rows(0).Item("ABRECH_NR") = "" '24.06.2022 abgerechnet Nummer wurde immer mit 0 eingetragen

            dtKABPRA.Rows(0).Item("KZ_WAEHR") = "E"
            dtKABPRA.Rows(0).Item("KZ_STORNO") = ""
            dtKABPRA.Rows(0).Item("BENUTZER") = AppVar.BENUTZER
            dtKABPRA.Rows(0).Item("DATUM") = Date.Today

            '20231123: Bei dieser Firma für aktuelle Abschläge auch Zahlungsziele füllen
            Try
                ' Only for a firm whose name contains "calvavel" (in any case) are ZSUM_E and
                ' RSUM_E overwritten with the requested gross amount and ZVOM set. Errors here are
                ' ignored, so the row is still saved with the values set so far.
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") >= 0 Then
                    dtKABPRA.Rows(0).Item("ZSUM_E") = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto_1619"))
                    dtKABPRA.Rows(0).Item("RSUM_E") = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto_1619"))
                    dtKABPRA.Rows(0).Item("ZVOM") = H_DATUM.Value
                End If
            Catch ex As Exception

            End Try

            Try
                ' A failed save shows a warning that suggests a duplicate invoice number and does
                ' not stop the procedure. The totals below are still computed from what the
                ' database holds.
                daKABPRA.Update(dtKABPRA)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Rechnung '" & AZ_nr & "'konnte nicht geschrieben werden.")
                PutItemID(ASKText, "T1", "Eventuell ist die Rechnungsnummer doppelt vorhanden?")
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
        Catch ex As Exception
            Dim neu99 As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' Cmd is disposed here on every path through this block.
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try
        Dim TAC As Odbc.OdbcCommand = New Odbc.OdbcCommand()
        Try
            TAC.Connection = cnnPGMKAIBS
            ' All records of the project and cost unit are reloaded in AZNR order. This replaces
            ' dtKABPRA and the adapter's SelectCommand, while the builder's commands stay
            ' attached.
            TAC.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? ORDER BY AZNR ASC"
            TAC.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            TAC.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            TAC.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = AZ_ktr
            TAC.CommandType = System.Data.CommandType.Text
            daKABPRA.SelectCommand = TAC
            dtKABPRA = New DataTable
            daKABPRA.Fill(dtKABPRA)
            ' With no records, the Lux fields in KOPF are left as they were.
            If dtKABPRA.Rows.Count > 0 Then
                Dim summAzeiger11 As Decimal = 0
                Dim summAzeiger16 As Decimal = 0
                Dim summAzeiger17 As Decimal = 0

                Dim DOL1V As Decimal
                Dim DOL2V As Decimal
                Dim DOL2V_alu As Decimal
                Dim DOL1C As Decimal = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO09"))
                Dim DOL2C As Decimal = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO10"))

                ' Each divisor turns a stored gross RSUM_E into a net amount after the two project
                ' percentages. For example, with NL_PRO09 = 2 and NL_PRO10 = 0, DOL1V = 1.03 -
                ' 0.02 = 1.01, and an RSUM_E of 1010 adds 1000.00 to the 3 % sum.
                DOL1V = Math.Round(1.03 - Convert.ToDouble(DOL1C / 100) - Convert.ToDouble(DOL2C / 100), 8, MidpointRounding.AwayFromZero)
                DOL2V_alu = Math.Round(1.16 - Convert.ToDouble(DOL1C / 100) - Convert.ToDouble(DOL2C / 100), 8, MidpointRounding.AwayFromZero) 'MWST 16 %
                DOL2V = Math.Round(1.17 - Convert.ToDouble(DOL1C / 100) - Convert.ToDouble(DOL2C / 100), 8, MidpointRounding.AwayFromZero) 'MWST 17 %

                For k As Integer = 0 To dtKABPRA.Rows.Count - 1
                    ' Only records up to the current ABNR count, so the sums cover this invoice
                    ' and those before it. Rates other than 3, 16 and 17 are skipped.
                    If dtKABPRA.Rows(k).Item("ABNR") <= SB_ARNR.Value Then
                        If iBSDec(dtKABPRA.Rows(k).Item("MWST")) = 3 Then
                            summAzeiger11 += Decimal.Round((iBSDec(dtKABPRA.Rows(k).Item("RSUM_E")) / DOL1V), 2, MidpointRounding.AwayFromZero)
                        ElseIf iBSDec(dtKABPRA.Rows(k).Item("MWST")) = 16 Then
                            summAzeiger16 += Decimal.Round((iBSDec(dtKABPRA.Rows(k).Item("RSUM_E")) / DOL2V_alu), 2, MidpointRounding.AwayFromZero)
                        ElseIf iBSDec(dtKABPRA.Rows(k).Item("MWST")) = 17 Then
                            summAzeiger17 += Decimal.Round((iBSDec(dtKABPRA.Rows(k).Item("RSUM_E")) / DOL2V), 2, MidpointRounding.AwayFromZero)
                        End If
                    End If
                Next
                ' VAT and gross are computed from the summed net, not per record. A net of 1000.00
                ' at 16 % gives VAT 160.00 and gross 1160.00. All values are stored as formatted
                ' strings in the current culture.
                LLDRUCK.Tables("KOPF").Rows(0).Item("Lux_Summe_Netto_3") = summAzeiger11.ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(0).Item("Lux_Mwst_3") = Math.Round(Convert.ToDouble(summAzeiger11) * 0.03, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(0).Item("Lux_Summe_Brutto_3") = Math.Round(Convert.ToDouble(summAzeiger11) + (Convert.ToDouble(summAzeiger11) * 0.03), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(0).Item("Lux_Summe_Netto_16") = summAzeiger16.ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(0).Item("Lux_Mwst_16") = Math.Round(Convert.ToDouble(summAzeiger16) * 0.16, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(0).Item("Lux_Summe_Brutto_16") = Math.Round(Convert.ToDouble(summAzeiger16) + (Convert.ToDouble(summAzeiger16) * 0.16), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(0).Item("Lux_Summe_Netto_17") = summAzeiger17.ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(0).Item("Lux_Mwst_17") = Math.Round(Convert.ToDouble(summAzeiger17) * 0.17, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(0).Item("Lux_Summe_Brutto_17") = Math.Round(Convert.ToDouble(summAzeiger17) + (Convert.ToDouble(summAzeiger17) * 0.17), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

            End If
        Catch ex As Exception
            Dim neu99 As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If TAC IsNot Nothing Then TAC.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the next free AZNR for the given project and cost unit through _aznr. If the query
    ''' fails, the error is reported and _aznr keeps its incoming value, which is 0 from L_UP_PRA.
    ''' </summary>
    Private Sub L_UP_NEU(ByRef _ktr As String, ByRef _aznr As Integer)
        Dim Cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand()
        Cmd.Parameters.Clear()
        Try
            Cmd.Connection = cnnPGMKAIBS
            Cmd.CommandText = "SELECT MAX(AZNR) FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ?"
            Cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            Cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            Cmd.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = _ktr
            Cmd.CommandType = System.Data.CommandType.Text
            ' When no record exists, MAX returns NULL, and the new number is iBSInt of that result
            ' plus 1.
            _aznr = iBSInt(Cmd.ExecuteScalar) + 1
        Catch ex As Exception
            Dim neu99 As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try
    End Sub
End Class
