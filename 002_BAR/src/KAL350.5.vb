' Builds the data behind an invoice printout in L_AUSGABE and hands it either to the reporting
' engine or to a spreadsheet export. The method first rewrites LLDRUCK's POSITION table according
' to the form state: compilation rows per sheet, a text-only replacement, or flat-rate invoices.
' It then copies the rows of groups 400 to 998 into a new FUSS table and links KOPF to POSITION
' and FUSS through DataRelations. Next it picks an output format and a target file. It then either
' exports mapped rows to a sheet and stops, or calls LLAufruf.Starten with KOPF as master table.
' Afterwards it can pass the result to L_ZUGFeRD_Ende and L_XRechnung_UBL, copy the PDF into
' ELO_DokumentenVerzeichnis, and call L_BUCHEN when tsm_BUCHEN is checked; all dialogs go through
' ASKText, PutItemID, ASK and the shared DollarStatus field.
Imports System.Data.Odbc
Imports System.IO
Imports iBSVar = GL.iBSVariable


Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " L_AUSGABE "

    ''' <summary>
    ''' Expects LLDRUCK to hold KOPF and POSITION tables, and dtKOPF and dtPOSI to own the columns
    ''' used for the relations. The form's checkboxes and dropdowns are both input and switches for
    ''' the output route. Several dialogs and error paths end the method early, and every early Exit
    ''' Sub also skips L_BUCHEN at the end.
    ''' </summary>
    Private Sub L_AUSGABE()

        ' ii is shared by the backward delete loop of the flat-rate branch and by the forward copy
        ' into FUSS.
        Dim ii As Integer

        'analog KAL351

        If DD_ART.Value = "B" And tsm_BR_ZUS.Checked = False Then

            ' The compilation block runs only for kind "B" with tsm_BR_ZUS unchecked. It adds one
            ' header, one group 450 line per sheet row of dtBLPR, a 455 total and, with an
            ' abatement, the 456 and 457 lines.
            L_DEF_KOP()     'Schreibe einen Kopfsatz in die Wordtable

            Try
                ' Every assignment targets Rows.Count - 1, the last KOPF row, which is the one
                ' L_DEF_KOP is expected to append. The fixed Verbindung written here is repeated
                ' on every 450 to 457 row, and in "B" mode the relations join on Verbindung, so
                ' all of those rows hang under this header.
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Verbindung") = "999999999999.1"
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Verteiler") = verteiler_nr
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Rechnungsart") = "Zusammenstellung"

                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Projektnummer_Kurzbezeichnung_1") = PNummer & " - " & PKubez1

                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Kurzbezeichnung_1") = PKubez1
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Kurzbezeichnung_2") = PKubez2
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Kurzbezeichnung_3") = PKubez3

                ' On the header, the sheet number and the eight sheet texts are blanked. The texts
                ' for each sheet are put onto its own 450 position row instead.
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Blattnummer") = ""

                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Blatt_Text_1") = ""
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Blatt_Text_2") = ""
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Blatt_Text_3") = ""
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Blatt_Text_4") = ""
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Blatt_Text_5") = ""
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Blatt_Text_6") = ""
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Blatt_Text_7") = ""
                LLDRUCK.Tables("KOPF").Rows(LLDRUCK.Tables("KOPF").Rows.Count - 1).Item("Blatt_Text_8") = ""

            Catch ex As Exception
                ' A failure while filling the header is reported but does not stop the method; the
                ' position rows are still built.
                Dim o As New Fehlermeldung(New StackTrace, ex)
            End Try

            ' gp_ges sums the converted SUM of every sheet row and later supplies the 455 total
            ' and, after an abatement, the 457 total.
            Dim gp_ges As Decimal = 0

            ' If dtBLPR is empty, no 450 rows appear, and the 455 row shows a zero total.
            For Each dr As DataRow In dtBLPR.Rows

                '************************************************************************************'

                Try
                    Dim drLLD As DataRow

                    ' Each 450 row carries the same fixed Verbindung as the header, so it attaches
                    ' to it; OZ and KURZTEXT come from the sheet's BNR and BEZ.
                    drLLD = LLDRUCK.Tables("POSITION").NewRow
                    drLLD.Item("Verbindung") = "999999999999.1"
                    drLLD.Item("Verteiler") = verteiler_nr
                    drLLD.Item("GRUPPE") = "450"

                    drLLD.Item("OZ") = dr.Item("BNR")
                    drLLD.Item("KURZTEXT") = dr.Item("BEZ")
                    ' GP keeps the raw SUM value, while the running total adds its iBSDec
                    ' conversion. For SUM values 1200.50 and 799.50 the total becomes 2000.00.
                    drLLD.Item("GP") = dr.Item("SUM")

                    'Neu 08.02.2019
                    gp_ges = gp_ges + iBSDec(dr.Item("SUM"))

                    ' A new command is created and disposed for every sheet row. ODBC binds the ?
                    ' placeholders by position, so the parameters must be added in FIRMA, PROJEKT,
                    ' BLATT order.
                    Using daABRECHoleAnzeigeKABMEK As New OdbcCommand

                        Try

                            daABRECHoleAnzeigeKABMEK.Connection = cnnPGMKAIBS
                            daABRECHoleAnzeigeKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                            daABRECHoleAnzeigeKABMEK.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            daABRECHoleAnzeigeKABMEK.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            daABRECHoleAnzeigeKABMEK.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(dr.Item("BLA")).Trim
                            daABRECHoleAnzeigeKABMEK.CommandType = CommandType.Text
                            ' The shared adapter daKABMEK gets this command and fills a fresh
                            ' dtKABMEK each time. After the loop, dtKABMEK therefore holds only
                            ' the lookup for the last sheet.
                            daKABMEK.SelectCommand = daABRECHoleAnzeigeKABMEK
                            dtKABMEK = New DataTable
                            daKABMEK.Fill(dtKABMEK)

                            ' Only the first matching KABMEK row is used. Without a match the
                            ' position row gets no BlattNummer and no sheet texts, and any lookup
                            ' error is swallowed so the row is still added.
                            If dtKABMEK.Rows.Count > 0 Then

                                drLLD.Item("BlattNummer") = iBSStr(dr("BLA")).Trim
                                drLLD.Item("Blatt_Text_1") = iBSStr(dtKABMEK.Rows(0).Item("TEXT_01")).Trim
                                drLLD.Item("Blatt_Text_2") = iBSStr(dtKABMEK.Rows(0).Item("TEXT_02")).Trim
                                drLLD.Item("Blatt_Text_3") = iBSStr(dtKABMEK.Rows(0).Item("TEXT_03")).Trim
                                drLLD.Item("Blatt_Text_4") = iBSStr(dtKABMEK.Rows(0).Item("TEXT_04")).Trim
                                drLLD.Item("Blatt_Text_5") = iBSStr(dtKABMEK.Rows(0).Item("TEXT_05")).Trim
                                drLLD.Item("Blatt_Text_6") = iBSStr(dtKABMEK.Rows(0).Item("TEXT_06")).Trim
                                drLLD.Item("Blatt_Text_7") = iBSStr(dtKABMEK.Rows(0).Item("TEXT_07")).Trim
                                drLLD.Item("Blatt_Text_8") = iBSStr(dtKABMEK.Rows(0).Item("TEXT_08")).Trim
                            End If

                        Catch ex As Exception
                        End Try

                    End Using

                    ' Reached whether or not the KABMEK lookup succeeded.
                    LLDRUCK.Tables("POSITION").Rows.Add(drLLD)
                Catch ex As Exception
                    Dim o As New Fehlermeldung(New StackTrace, ex)
                    ' An error while building or adding a 450 row is reported and leaves the whole
                    ' method. No totals, FUSS table, print or booking follow.
                    Exit Sub
                End Try

            Next


            '************************************************************************************'
            'Einfügen des Abzugs als Summenzeile
            Try
                Dim drLLD As DataRow

                ' Group 455 carries the grand total as preformatted text rather than as a number.
                drLLD = LLDRUCK.Tables("POSITION").NewRow
                drLLD.Item("Verbindung") = "999999999999.1"
                drLLD.Item("Verteiler") = verteiler_nr
                drLLD.Item("GRUPPE") = "455"

                drLLD.Item("KURZTEXT") = "Gesamtsumme"
                ' The format groups thousands and forces two decimals using the current culture's
                ' separators: 3500 becomes 3,500.00 with English separators or 3.500,00 with
                ' German ones.
                drLLD.Item("GP") = gp_ges.ToString("###,###,##0.00")
                LLDRUCK.Tables("POSITION").Rows.Add(drLLD)
            Catch ex As Exception
                Dim o As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try

            ' The abatement rows are added only when BABZUG converts to a value other than zero.
            ' The 456 row shows the deducted amount and the 457 row the reduced total.
            If iBSDec(BABZUG.Value) <> 0 Then
                '-------------------------------------------------------'
                Dim drLLD As DataRow

                drLLD = LLDRUCK.Tables("POSITION").NewRow
                drLLD.Item("Verbindung") = "999999999999.1"
                drLLD.Item("Verteiler") = verteiler_nr
                drLLD.Item("GRUPPE") = "456"

                drLLD.Item("KURZTEXT") = "Abzüglich"
                drLLD.Item("GP") = iBSDec(BABZUG.Value).ToString("###,###,##0.00")
                LLDRUCK.Tables("POSITION").Rows.Add(drLLD)

                ' Example: a total of 3500.00 and a BABZUG of 500 give a 456 row showing 500.00
                ' and a 457 row showing 3,000.00.
                gp_ges = gp_ges - iBSDec(BABZUG.Value)


                drLLD = LLDRUCK.Tables("POSITION").NewRow
                drLLD.Item("Verbindung") = "999999999999.1"
                drLLD.Item("Verteiler") = verteiler_nr
                drLLD.Item("GRUPPE") = "457"

                drLLD.Item("KURZTEXT") = "Neue Gesamtsumme"
                drLLD.Item("GP") = gp_ges.ToString("###,###,##0.00")
                LLDRUCK.Tables("POSITION").Rows.Add(drLLD)
                '-------------------------------------------------------'
            End If

        End If


        '8.2.2019
        'Steuerung, ob eine Ndb-text übernommen werden soll
        If VT_NDB = "T" Then
            ' When VT_NDB is "T", every position built so far, including any compilation rows, is
            ' discarded. It is replaced by a single group 120 row whose OZ is "." and which uses
            ' the Verbindung field rather than the fixed compilation key.
            LLDRUCK.Tables("POSITION").Clear()

            Dim drLLD As DataRow

            drLLD = LLDRUCK.Tables("POSITION").NewRow

            drLLD = LLDRUCK.Tables("POSITION").NewRow
            drLLD.Item("Verbindung") = Verbindung
            drLLD.Item("Verteiler") = verteiler_nr
            drLLD.Item("GRUPPE") = "120"

            drLLD.Item("OZ") = "."

            LLDRUCK.Tables("POSITION").Rows.Add(drLLD)

        End If


        If PauschalRechnung = True Then
            If CB_ANL.Checked = True Then
                ' Iterating from the last index down keeps the indices of rows not yet visited
                ' stable while rows are deleted.
                For ii = LLDRUCK.Tables("POSITION").Rows.Count - 1 To 0 Step -1
                    Try
                        ' And binds tighter than Or, so this reads as (GRUPPE from "500" up to but
                        ' excluding "600") or GRUPPE = "999". The values are compared as text,
                        ' which gives the same order as numbers for three-digit codes; a row that
                        ' cannot be compared is skipped by the empty catch.
                        If LLDRUCK.Tables("POSITION").Rows(ii).Item("GRUPPE") >= "500" And LLDRUCK.Tables("POSITION").Rows(ii).Item("GRUPPE") < "600" Or LLDRUCK.Tables("POSITION").Rows(ii).Item("GRUPPE") = "999" Then
                            Try
                                LLDRUCK.Tables("POSITION").Rows(ii).Delete()
                            Catch ex As Exception

                            End Try
                        End If
                    Catch ex As Exception

                    End Try
                Next ii
                Dim drLLD As DataRow
                '-------------------------------------------------------'
                drLLD = LLDRUCK.Tables("POSITION").NewRow

                ' With CB_ANL checked, the remaining positions stay and a group 120
                ' "Pauschalrechnung" line is appended after them.
                drLLD = LLDRUCK.Tables("POSITION").NewRow
                drLLD.Item("Verbindung") = Verbindung
                drLLD.Item("Verteiler") = verteiler_nr
                drLLD.Item("GRUPPE") = "120"

                drLLD.Item("KURZTEXT") = "Pauschalrechnung"
                LLDRUCK.Tables("POSITION").Rows.Add(drLLD)
                '-------------------------------------------------------'
            Else
                ' Without CB_ANL, the flat-rate invoice keeps no positions apart from the single
                ' "Pauschalrechnung" line added below.
                LLDRUCK.Tables("POSITION").Clear()

                '-------------------------------------------------------'
                Dim drLLD As DataRow

                drLLD = LLDRUCK.Tables("POSITION").NewRow

                drLLD = LLDRUCK.Tables("POSITION").NewRow
                drLLD.Item("Verbindung") = Verbindung
                drLLD.Item("Verteiler") = verteiler_nr
                drLLD.Item("GRUPPE") = "120"

                drLLD.Item("KURZTEXT") = "Pauschalrechnung"
                LLDRUCK.Tables("POSITION").Rows.Add(drLLD)

                '-------------------------------------------------------'

            End If
        End If

        'Erzeuge BR-Tabellen
        dtFUSS = New DataTable("FUSS")

        ' FUSS is created fresh on every call. Its column names matter because rows are copied
        ' into it by POSITION column name. Verteiler is Integer, and GP_NUM, XGruppe624_Brutto and
        ' the Netto, MWST and Skonto columns of groups 624 and 629 are Decimal; every other column
        ' is String.
        dtFUSS.Columns.Add("Verbindung", GetType(String))
        dtFUSS.Columns.Add("Verteiler", GetType(Integer))
        dtFUSS.Columns.Add("GRUPPE", GetType(String))
        dtFUSS.Columns.Add("OZ", GetType(String))
        dtFUSS.Columns.Add("KURZTEXT", GetType(String))
        dtFUSS.Columns.Add("LANGTEXT", GetType(String))
        dtFUSS.Columns.Add("LANGTEXT_CPI", GetType(String))
        dtFUSS.Columns.Add("TERM", GetType(String))
        dtFUSS.Columns.Add("FA_MENGE", GetType(String))
        dtFUSS.Columns.Add("ME", GetType(String))
        dtFUSS.Columns.Add("EP", GetType(String))
        dtFUSS.Columns.Add("EP_Org", GetType(String))
        dtFUSS.Columns.Add("GP", GetType(String))
        dtFUSS.Columns.Add("GP_NUM", GetType(Decimal))
        dtFUSS.Columns.Add("S1", GetType(String))
        dtFUSS.Columns.Add("S2", GetType(String))
        dtFUSS.Columns.Add("SK", GetType(String))
        dtFUSS.Columns.Add("NL", GetType(String))
        dtFUSS.Columns.Add("NR", GetType(String))
        dtFUSS.Columns.Add("POSART", GetType(String))
        dtFUSS.Columns.Add("Prozent", GetType(String))

        dtFUSS.Columns.Add("XFIBUCH_Anf_Nr", GetType(String))
        dtFUSS.Columns.Add("XFIBUCH_Anz_Nr", GetType(String))
        dtFUSS.Columns.Add("XFIBUCH_Belegnummer", GetType(String))
        dtFUSS.Columns.Add("XFIBUCH_Belegdatum", GetType(String))
        dtFUSS.Columns.Add("XFIBUCH_Netto", GetType(String))
        dtFUSS.Columns.Add("XFIBUCH_MWST_EU", GetType(String))
        dtFUSS.Columns.Add("XFIBUCH_MWST_PR", GetType(String))
        dtFUSS.Columns.Add("XFIBUCH_Brutto", GetType(String))

        dtFUSS.Columns.Add("XAnlage_Brutto", GetType(String))
        dtFUSS.Columns.Add("XAnlage_Brutto_ohne_Skonto", GetType(String))
        dtFUSS.Columns.Add("XAnlage_Mwst", GetType(String))
        dtFUSS.Columns.Add("XAnlage_Mwst_ohne_Skonto", GetType(String))
        dtFUSS.Columns.Add("XAnlage_Netto", GetType(String))
        dtFUSS.Columns.Add("XAnlage_Netto_ohne_Skonto", GetType(String))
        dtFUSS.Columns.Add("XAnlage_Skonto_Brutto", GetType(String))
        dtFUSS.Columns.Add("XAnlage_Skonto_Mwst", GetType(String))
        dtFUSS.Columns.Add("XAnlage_Skonto_Netto", GetType(String))

        dtFUSS.Columns.Add("XGruppe622_Belegnummer", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Abschlagnummer", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_AZ_Datum", GetType(String))

        dtFUSS.Columns.Add("XGruppe624_Mwst_Prozent", GetType(String))
        dtFUSS.Columns.Add("XGruppe624_Mwst_Betrag", GetType(String))
        dtFUSS.Columns.Add("XGruppe624_Belegnummer", GetType(String))
        dtFUSS.Columns.Add("XGruppe624_Abschlagnummer", GetType(String))
        dtFUSS.Columns.Add("XGruppe624_AZ_Datum", GetType(String))
        dtFUSS.Columns.Add("XGruppe624_Netto", GetType(Decimal))
        dtFUSS.Columns.Add("XGruppe624_MWST", GetType(Decimal))
        dtFUSS.Columns.Add("XGruppe624_Brutto", GetType(Decimal))
        dtFUSS.Columns.Add("XGruppe624_Skonto", GetType(Decimal))

        dtFUSS.Columns.Add("XGruppe629_Netto", GetType(Decimal))
        dtFUSS.Columns.Add("XGruppe629_MWST", GetType(Decimal))
        dtFUSS.Columns.Add("XGruppe629_Skonto", GetType(Decimal))

        dtFUSS.Columns.Add("MENGE_LV", GetType(String))
        dtFUSS.Columns.Add("MENGE_VOR", GetType(String))
        dtFUSS.Columns.Add("MENGE_NEU", GetType(String))
        dtFUSS.Columns.Add("STD", GetType(String))
        dtFUSS.Columns.Add("Stufenebene", GetType(String))


        '-----------------------------hier Einbau der Gruppe630'
        dtFUSS.Columns.Add("XGruppe622_Projektnummer", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Leistungsstand", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Nachlass_1", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Nachlass_2", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Nachlass_9", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Nachlass_G", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Leistungsstand_Neu", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_MW_Proz", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_MW_Euro", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Brutto1", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Brutto2", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Skonto", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Zahlung", GetType(String))
        dtFUSS.Columns.Add("XGruppe622_Differenz", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Summe_Leistungsstand", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Summe_Nachlass_1", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Summe_Nachlass_2", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Summe_Leistungsstand_Neu", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Summe_MW_Euro", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Summe_Brutto1", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Summe_Nachlass_9", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Summe_Brutto2", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Summe_Skonto", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Summe_Zahlung", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Summe_Differenz", GetType(String))
        dtFUSS.Columns.Add("MENGE_LV_FA_%", GetType(String))


        '-----------------------------hier Einbau der Anmerkungstexte'
        dtFUSS.Columns.Add("BlattNummer", GetType(String))
        dtFUSS.Columns.Add("Blatt_Text_1", GetType(String))
        dtFUSS.Columns.Add("Blatt_Text_2", GetType(String))
        dtFUSS.Columns.Add("Blatt_Text_3", GetType(String))
        dtFUSS.Columns.Add("Blatt_Text_4", GetType(String))
        dtFUSS.Columns.Add("Blatt_Text_5", GetType(String))
        dtFUSS.Columns.Add("Blatt_Text_6", GetType(String))
        dtFUSS.Columns.Add("Blatt_Text_7", GetType(String))
        dtFUSS.Columns.Add("Blatt_Text_8", GetType(String))

        dtFUSS.Columns.Add("XGruppe629_Netto_A", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Mwst_A", GetType(String))
        dtFUSS.Columns.Add("XGruppe629_Brutto_A", GetType(String))

        dtFUSS.Columns.Add("GP_VOR", GetType(String))
        dtFUSS.Columns.Add("GP_NEU", GetType(String))
        dtFUSS.Columns.Add("GP_GES", GetType(String))

        ' LLDRUCK must not already hold a table named FUSS, because adding a duplicate table name
        ' throws and this line is outside any Try.
        LLDRUCK.Tables.Add(dtFUSS)

        'Filtere die reinen Zusammenstellungspositionen aus der LLDRUCK.Tables("POSITION")
        Try
            ' Rows are copied, not moved: FUSS receives duplicates of these positions while
            ' POSITION keeps them. Any error in the loop is swallowed and ends the copying at that
            ' row.
            For ii = 0 To LLDRUCK.Tables("POSITION").Rows.Count - 1
                ' iBSInt turns GRUPPE into an integer. So "450", "455" and "620" are copied, while
                ' "120", "300" and "999" are not.
                If iBSInt(LLDRUCK.Tables("POSITION").Rows(ii).Item("GRUPPE")) > 399 And iBSInt(LLDRUCK.Tables("POSITION").Rows(ii).Item("GRUPPE")) < 999 Then

                    Dim drPOSI As DataRow
                    drPOSI = LLDRUCK.Tables("POSITION").Rows(ii)

                    Dim drFUSS As DataRow
                    drFUSS = LLDRUCK.Tables("FUSS").NewRow

                    Try
                        ' Every POSITION column is copied by name. A column missing in FUSS, or a
                        ' value that does not fit its type, stops the copying for this row and
                        ' leaves its remaining columns empty, but the row is still added.
                        For Each iBSColumn As DataColumn In LLDRUCK.Tables("POSITION").Columns
                            drFUSS(iBSColumn.ColumnName) = drPOSI(iBSColumn.ColumnName)
                        Next
                    Catch ex As Exception

                    End Try

                    LLDRUCK.Tables("FUSS").Rows.Add(drFUSS)


                End If

            Next ii
        Catch ex As Exception

        End Try


        ' The relations tie the child tables to KOPF for the report. By default, a DataRelation
        ' also adds a unique constraint on the parent column and a foreign key on the child.
        ' Duplicate parent keys, or child keys without a parent, therefore end in the catch below.
        Try
            'Unterscheide zwischen "normaler Druck oder Zusammen mit Kopf usw an einem Block bei IndRech"
            If DD_ART.Value = "B" Then

                '02.12.2021 nachgefragt, welche Verbindung korrekt ist
                '-------------------------
                'Der zweite Eintrag, hinter dem Punkt ist egal
                'Zusammenstellungsrechnung
                LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtPOSI.Columns("Verbindung")))

                ' In "B" mode, both POSITION and FUSS join on Verbindung, which the compilation
                ' rows set to the same fixed key as their header.
                LLDRUCK.Relations.Add(New DataRelation("V1", dtKOPF.Columns("Verbindung"), dtFUSS.Columns("Verbindung")))

            Else
                'Es muß genau die gleiche Zahl als Verteiler sein
                LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verteiler"), dtPOSI.Columns("Verteiler")))
                ' In all other modes, both children join on Verteiler, so each position and FUSS
                ' row must carry exactly its header's Verteiler number.
                LLDRUCK.Relations.Add(New DataRelation("V1", dtKOPF.Columns("Verteiler"), dtFUSS.Columns("Verteiler")))
            End If

        Catch ex As Exception
            ' A relation failure is reported and leaves before any output is produced.
            Dim o As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        ' ausgAbeFormat tells LLAufruf.Starten where the result goes, and DMPfad names the
        ' template file.
        Dim ausgAbeFormat As LLAufruf.CLSAusgabeFormat
        Dim DMPfad As String = ""

        Try
            'Ausgabeformat festlegen
            ausgAbeFormat = LLAufruf.CLSAusgabeFormat.ausgeschaltet
            ' CB_PDF takes precedence over every other choice. Otherwise CB_VOR, CB_EXL and CB_DRW
            ' are checked in that order, the first checked one decides, and plain printing is used
            ' when none is checked. CB_EXL leaves the format at ausgeschaltet because that path
            ' never reaches Starten.
            If CB_PDF.Checked = True Then
                ausgAbeFormat = LLAufruf.CLSAusgabeFormat.PDF_Datei
            Else

                '-----------------------------------------------------------'
                '04.10.2023
                '08.01.2024
                '20.02.2024

                'Möglichkeit bei denen die Druckausgabe zu aktivieren
                If CB_VOR.Checked = True Then
                    ausgAbeFormat = LLAufruf.CLSAusgabeFormat.Outlook_mit_Anhang
                ElseIf CB_EXL.Checked = True Then
                    'nix einschalten, das ist EXCEL   
                ElseIf CB_DRW.Checked = True Then
                    ausgAbeFormat = LLAufruf.CLSAusgabeFormat.Druckvorschau_PDF
                Else
                    ausgAbeFormat = LLAufruf.CLSAusgabeFormat.Druckausgabe
                End If

                '-----------------------------------------------------------'

            End If

            'Festlegen der Druckvorlage 'für LL

            iBSVar.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN

            Dim ss() As String

            ' The dropdown value may carry a description after "-->", and only the part before it
            ' names the template. A value "RECH01-->Rechnung" gives DRUCKVORLAGEN\RECH01.LST, and
            ' a value without "-->" is used whole.
            ss = DD_DV.Value.split(New String() {"-->"}, StringSplitOptions.None)
            DMPfad = DRUCKVORLAGEN & "\" & ss(0) & ".LST"

            Dim ExcelOutput As String = ""


            ' ExcelOutput holds the target path for the report output whatever the format. The
            ' naming below runs only when CB_EXL is off.
            If CB_EXL.Checked = False Then


                ' The temp directory is used unless a BAUAKTE_PROJEKT folder is set and CB_BA is
                ' checked.
                If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then

                    Try
                        ' The distributor name goes into the file name only when CB_VT_AKTIV is
                        ' checked and Verteiler_Name is not empty, giving KAL350_<name>_<user>.PDF
                        ' instead of KAL350_<user>.PDF. TMPDIR is joined without a separator, so
                        ' it has to end with one.
                        If CB_VT_AKTIV.Checked = True Then

                            If Verteiler_Name = "" Then
                                ExcelOutput = TMPDIR & "KAL350_" & BENUTZER & ".PDF"
                            Else
                                ExcelOutput = TMPDIR & "KAL350_" & Verteiler_Name & "_" & BENUTZER & ".PDF"
                            End If

                        Else
                            ExcelOutput = TMPDIR & "KAL350_" & BENUTZER & ".PDF"
                        End If

                    Catch ex As Exception
                        ' If evaluating the distributor choice fails, the name that includes
                        ' Verteiler_Name is used.
                        ExcelOutput = TMPDIR & "KAL350_" & Verteiler_Name & "_" & BENUTZER & ".PDF"
                    End Try

                    ' An existing file with the chosen name is either avoided by switching names
                    ' or removed before it is printed over.
                    If File.Exists(ExcelOutput) Then
                        If DD_ART.Value = "B" Then
                            ' In "B" mode, the existing file is left alone and a second name is
                            ' used instead, with H_BLVON.Value placed before the user name. That
                            ' second name is not checked for existence.
                            ExcelOutput = TMPDIR & "KAL350_" & H_BLVON.Value & BENUTZER & ".PDF"
                        Else


                            Try
                                ' If this deletion fails, the catch looks for a running viewer
                                ' that may be holding the file.
                                File.Delete(ExcelOutput)
                            Catch exc As Exception


                                ' Optional: Alle laufenden Prozesse auflisten
                                Dim processList As Process() = Process.GetProcesses

                                ' Only processes with a main window are examined. A process
                                ' matches when its lowercased name contains the fixed reader name
                                ' in the first test, or when it appears anywhere inside PDFVIEWER
                                ' or PDFVIEWER_USER. Only the first match is offered, because both
                                ' answers leave the loop.
                                For Each runningProcess As Process In processList
                                    ' Durchmustern aller laufenden Prozesse
                                    ' Ist mit dem Process-Objekt zugleich ein Fenster assoziiert, wird dessen Handle in die Variable hwnd geschrieben --> eigentlich könnte man sich diese Abfrage auch schenken!
                                    If (runningProcess.MainWindowHandle <> IntPtr.Zero) Then
                                        ' Vergleiche den übergebenen Namen der Anwendung, den Namen des Prozesses und den Namen des Fensters
                                        If ((runningProcess.ProcessName.ToLower.IndexOf("acrord32") >= 0) Or
                                            (PDFVIEWER.ToLower.IndexOf(runningProcess.ProcessName.ToLower) >= 0) Or
                                            (PDFVIEWER_USER.ToLower.IndexOf(runningProcess.ProcessName.ToLower) >= 0)) Then
                                            'Adobe läuft, ich versuche ihn jetzt abzuschießen..

                                            ASKText = ""
                                            ' ASK shows the dialog assembled in ASKText. T0 to T5
                                            ' are text lines, B0 to B5 are button captions, and BI
                                            ' gets a one-character value.
                                            PutItemID(ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                                            PutItemID(ASKText, "T1", "")
                                            PutItemID(ASKText, "T2", "")
                                            PutItemID(ASKText, "T3", "")
                                            PutItemID(ASKText, "T4", "")
                                            PutItemID(ASKText, "T5", "")
                                            PutItemID(ASKText, "B0", "OK, Anzeige beenden")
                                            PutItemID(ASKText, "B1", "Abbruch")
                                            PutItemID(ASKText, "B2", "")
                                            PutItemID(ASKText, "B3", "")
                                            PutItemID(ASKText, "B4", "")
                                            PutItemID(ASKText, "B5", "")
                                            PutItemID(ASKText, "BI", "?")
                                            DollarStatus = 0
                                            ASK()

                                            ' Throughout this method, DollarStatus 1 is read as
                                            ' the first button (B0) and 2 as the second (B1). It
                                            ' is reset to 0 before each ASK.
                                            If DollarStatus = 1 Then
                                                ' The half-second pause gives the killed process
                                                ' time to release the file before the second delete
                                                ' attempt below.
                                                runningProcess.Kill()   'Das hat im 1. Testlauf auch funktioniert!
                                                System.Threading.Thread.Sleep(500)
                                                Exit For
                                            Else
                                                ' Abbruch leaves the method with nothing printed or
                                                ' booked.
                                                Exit Sub
                                            End If

                                        End If

                                    End If
                                Next runningProcess
                            End Try

                            Try
                                ' Reached after the scan whether or not a viewer was found and
                                ' killed. If the file is still locked, the user is told and the
                                ' method ends.
                                File.Delete(ExcelOutput)
                            Catch exce As Exception


                                ASKText = ""
                                PutItemID(ASKText, "T0", "Die Anzeige der Liste ist immer noch aktiv, Abbruch!")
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
                                PutItemID(ASKText, "BI", "I")
                                DollarStatus = 0
                                ASK()


                                Exit Sub
                            End Try

                        End If

                    End If

                Else

                    ''Da der Abschlag zunächst im Projekt aufgeführt wird
                    ''Lege eine Kopie in BA\ang\..
                    Dim jj As Integer = 0
                    ' The project-folder branch builds a file name from a timestamp, the invoice
                    ' number, H_TEXT, bh_name1, the user and optionally the distributor name.
                    Dim monat As String
                    monat = DateTime.Now.Month
                    jj = monat.Length
                    ' Month, day, hour, minute and second are turned into strings and padded to
                    ' two digits by prefixing 0: 3 becomes "03" and 45 stays "45".
                    If jj = 1 Then monat = 0 & monat

                    Dim tag As String
                    tag = DateTime.Now.Day
                    jj = tag.Length
                    If jj = 1 Then tag = 0 & tag

                    Dim stunde As String
                    stunde = DateTime.Now.Hour
                    jj = stunde.Length
                    If jj = 1 Then stunde = 0 & stunde

                    Dim min As String
                    min = DateTime.Now.Minute
                    jj = min.Length
                    If jj = 1 Then min = 0 & min

                    Dim sec As String
                    sec = DateTime.Now.Second
                    jj = sec.Length
                    If jj = 1 Then sec = 0 & sec

                    ' zAkt has the shape year_MM_dd__HH_mm_ss, with a double underscore between
                    ' date and time.
                    Dim zAkt = DateTime.Now.Year & "_" & monat & "_" & tag & "__" & stunde & "_" & min & "_" & sec

                    ' Spaces, slashes, colons and dots in bh_name1 become underscores, so a name
                    ' "A.B Bau" turns into "A_B_Bau".
                    Dim Bezeichnung1 = bh_name1.Replace(" ", "_")
                    Bezeichnung1 = Bezeichnung1.Replace("/", "_")
                    Bezeichnung1 = Bezeichnung1.Replace(":", "_")
                    Bezeichnung1 = Bezeichnung1.Replace(".", "_")
                    Dim leer As String = ""

                    If Verteiler_Name = "" Then
                        ' Example: H_BNR " 4711 ", H_TEXT "ABS", name "A_B_Bau", user XY and no
                        ' distributor give 4711_<zAkt>_ABS_A_B_Bau_XY, with the invoice number
                        ' trimmed.
                        leer = iBSStr(H_BNR.Value).Trim & "_" & zAkt & "_" & H_TEXT.Value & "_" & Bezeichnung1 & "_" & BENUTZER
                    Else
                        leer = iBSStr(H_BNR.Value).Trim & "_" & zAkt & "_" & H_TEXT.Value & "_" & Bezeichnung1 & "_" & BENUTZER & "_" & Verteiler_Name
                    End If


                    ' Backslash, slash and pipe anywhere in the assembled name become hyphens, so
                    ' the name stays a single segment below BAUAKTE_PROJEKT. No extension is added
                    ' here.
                    leer = leer.Replace("\", "-")
                    leer = leer.Replace("/", "-")
                    leer = leer.Replace("|", "-")


                    '************************Hier schauen, ob das Zielverzeichnis existiert, wenn sicherstellen, daß es da ist!'

                    ExcelOutput = BAUAKTE_PROJEKT & "\" & leer


                    ' PFAD_F1MAL is not local and keeps this extension-less path after the method
                    ' returns.
                    PFAD_F1MAL = ExcelOutput

                    ' The project folder is created on demand; CreateDirectory also creates any
                    ' missing parent folders.
                    If Directory.Exists(BAUAKTE_PROJEKT) = False Then
                        Directory.CreateDirectory(BAUAKTE_PROJEKT)
                    End If
                    '***********************************************************************************************'
                End If

            End If

            '--------------------------------------------'
            '29.11.23 Neue Idee..
            '--------------------------------------------'
            If CB_EXL.Checked = True Then

                ' The spreadsheet branch builds a seven-column table from the POSITION rows,
                ' exports it, and then leaves the method whether the export worked or not.
                iBS_SetStatusText("Tabellenaufbereitung für Excel aktiv...")
                Refresh()

                'Excel-Tabellen bilden
                dtPOS = New DataTable("POS")


                ' LVM, EP_ and GP_ are Decimal and receive iBSDec conversions of the text values
                ' in POSITION; the other columns stay text.
                dtPOS.Columns.Add("GRU", GetType(String))
                dtPOS.Columns.Add("DOZ", GetType(String))
                dtPOS.Columns.Add("LVM", GetType(Decimal))
                dtPOS.Columns.Add("ME_", GetType(String))
                dtPOS.Columns.Add("BEZ", GetType(String))
                dtPOS.Columns.Add("EP_", GetType(Decimal))
                dtPOS.Columns.Add("GP_", GetType(Decimal))

                ' The sheet is written to TMPDIR plus the user name with .xls, so each run
                ' replaces that user's previous export.
                Dim pFK As String = TMPDIR & BENUTZER
                Dim pExcel As String = pFK & ".xls"
                Dim bcTX622 As String = ""      '28.02.24 'Beziehung 622 oder 624 zum Text 629!

                ' The grid is detached from any earlier table before the new one is built.
                ExAus.DataSource = Nothing

                ' The first row, group 110, is an info line. For kinds A and T it starts with
                ' SB_ARNR and a dot before H_TEXT, otherwise with H_TEXT. The project number, the
                ' first KUBEZ1 of dtKABPRO and today's date as dd.MM.yyyy follow, so dtKABPRO must
                ' hold at least one row.
                drPOS = dtPOS.NewRow
                'Kopfdaten in eigentümliche Felder übertragen: gruppe = 110, oz ganz oben!
                drPOS.Item("GRU") = "110"
                'Infozeile einfügen..
                If DD_ART.Value = "A" Or DD_ART.Value = "T" Then
                    drPOS.Item("BEZ") = SB_ARNR.Value & "." & H_TEXT.Value & " • " & iBSStr(PROJEKT_NR).Trim &
                                                                          " / " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & " / " & Date.Today.ToString("dd.MM.yyyy")
                Else
                    drPOS.Item("BEZ") = H_TEXT.Value & " • " & iBSStr(PROJEKT_NR).Trim &
                                                                          " / " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & " / " & Date.Today.ToString("dd.MM.yyyy")
                End If


                dtPOS.Rows.Add(drPOS)

                ' Each POSITION row is mapped by its trimmed GRUPPE. Groups not listed, such as
                ' the 450 to 457 compilation rows, produce no line.
                For iX As Integer = 0 To LLDRUCK.Tables("POSITION").Rows.Count - 1

                    ' Groups 110 to 150 are heading lines, with ordinal and text but no amount.
                    If iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "110" Or
                                        iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "120" Or
                                        iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "130" Or
                                        iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "140" Or
                                        iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "150" Then

                        drPOS = dtPOS.NewRow

                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("OZ")
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT")

                        dtPOS.Rows.Add(drPOS)

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "210" Or
                                        iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "220" Or
                                        iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "230" Or
                                        iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "240" Or
                                        iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "250" Then

                        drPOS = dtPOS.NewRow

                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("OZ")
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT")
                        ' Groups 210 to 250 add the subtotal from GP to the heading fields.
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("GP"))
                        dtPOS.Rows.Add(drPOS)

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "300" Then

                        drPOS = dtPOS.NewRow

                        drPOS.Item("GRU") = "300"
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("OZ")
                        ' Group 300 is the only mapping that fills quantity (from FA_MENGE), unit
                        ' and unit price.
                        drPOS.Item("LVM") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("FA_MENGE"))

                        drPOS.Item("ME_") = LLDRUCK.Tables("POSITION").Rows(iX).Item("ME")
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT")
                        drPOS.Item("EP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("EP"))

                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("GP"))

                        dtPOS.Rows.Add(drPOS)


                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "400" Then

                        drPOS = dtPOS.NewRow

                        ' Group 400 carries text only, while 410 and 430 also carry GP.
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("OZ")
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT")
                        dtPOS.Rows.Add(drPOS)

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "410" Then

                        drPOS = dtPOS.NewRow

                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("OZ")
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT")
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("GP"))
                        dtPOS.Rows.Add(drPOS)

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "430" Then

                        drPOS = dtPOS.NewRow

                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("OZ")
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT")
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("GP"))
                        dtPOS.Rows.Add(drPOS)

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "512" Then

                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        ' For 512, the amount is taken from EP rather than GP, and NL is appended
                        ' to the text. For 570, NL is appended too, but the amount comes from GP.
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT") & " " & LLDRUCK.Tables("POSITION").Rows(iX).Item("NL")
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("EP"))
                        dtPOS.Rows.Add(drPOS)

                        'hier Gruppe515 
                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "515" Then

                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT")
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("GP"))
                        dtPOS.Rows.Add(drPOS)

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "570" Then

                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT") & " " & LLDRUCK.Tables("POSITION").Rows(iX).Item("NL")
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("GP"))
                        dtPOS.Rows.Add(drPOS)

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "580" Then

                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        drPOS.Item("DOZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("OZ")
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT")
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("GP"))
                        dtPOS.Rows.Add(drPOS)

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "620" Then

                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT")
                        dtPOS.Rows.Add(drPOS)

                        '19.03.24

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "622" Then

                        ' A 622 row writes no line; its text is held in bcTX622 for the next 624
                        ' row.
                        bcTX622 = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT")

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "624" Then

                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        ' A 624 row is labelled with the most recent 622 text and takes its amount
                        ' from EP. If no 622 came before it, the label is empty, so the order of
                        ' rows in POSITION matters.
                        drPOS.Item("BEZ") = bcTX622
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("EP"))
                        dtPOS.Rows.Add(drPOS)

                    ElseIf iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim = "629" Then

                        drPOS = dtPOS.NewRow
                        drPOS.Item("GRU") = iBSStr(LLDRUCK.Tables("POSITION").Rows(iX).Item("GRUPPE")).Trim
                        drPOS.Item("BEZ") = LLDRUCK.Tables("POSITION").Rows(iX).Item("KURZTEXT")
                        drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("POSITION").Rows(iX).Item("GP"))
                        dtPOS.Rows.Add(drPOS)

                    End If

                Next

                ' The short form drops headings and subtotals, and the long form keeps them. A
                ' failure here is ignored and the table is exported as it stands.
                Try
                    Dim jaKurz As Boolean = False

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die erzeugte Exceldatei in Lang- oder in Kurzform angezeigt werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "(Langform = Mit Stufenüberschriften und Stufensummen)")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Langform")
                    PutItemID(ASKText, "B1", "Kurzform")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0

                    ASK()

                    ' Kurzform is the second button, so only DollarStatus 2 selects it; any other
                    ' answer keeps the long form.
                    If DollarStatus = 2 Then jaKurz = True

                    If jaKurz = True Then

                        'Rowdelete
                        For lj As Integer = dtPOS.Rows.Count - 1 To 1 Step -1

                            ' The delete loop runs down to index 1, so the info line at index 0
                            ' survives even though its group is 110. All other 110 to 150 headings
                            ' and 210 to 250 subtotals are removed.
                            If iBSInt(dtPOS.Rows(lj).Item("GRU")) = 110 Then
                                dtPOS.Rows(lj).Delete()
                            ElseIf iBSInt(dtPOS.Rows(lj).Item("GRU")) = 120 Then
                                dtPOS.Rows(lj).Delete()
                            ElseIf iBSInt(dtPOS.Rows(lj).Item("GRU")) = 130 Then
                                dtPOS.Rows(lj).Delete()
                            ElseIf iBSInt(dtPOS.Rows(lj).Item("GRU")) = 140 Then
                                dtPOS.Rows(lj).Delete()
                            ElseIf iBSInt(dtPOS.Rows(lj).Item("GRU")) = 150 Then
                                dtPOS.Rows(lj).Delete()
                            ElseIf iBSInt(dtPOS.Rows(lj).Item("GRU")) = 210 Then
                                dtPOS.Rows(lj).Delete()
                            ElseIf iBSInt(dtPOS.Rows(lj).Item("GRU")) = 220 Then
                                dtPOS.Rows(lj).Delete()
                            ElseIf iBSInt(dtPOS.Rows(lj).Item("GRU")) = 230 Then
                                dtPOS.Rows(lj).Delete()
                            ElseIf iBSInt(dtPOS.Rows(lj).Item("GRU")) = 240 Then
                                dtPOS.Rows(lj).Delete()
                            ElseIf iBSInt(dtPOS.Rows(lj).Item("GRU")) = 250 Then
                                dtPOS.Rows(lj).Delete()
                            End If

                        Next
                    End If
                Catch ex As Exception

                End Try

                ' The table is bound to the ExAus grid because UltraGridExcelExporter exports from
                ' that grid.
                ExAus.DataSource = dtPOS

                Try
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & pExcel & "]")
                    Refresh()
                    ' If pExcel is held open elsewhere, or the spreadsheet program cannot be
                    ' started, the dialog below appears and the method ends.
                    UltraGridExcelExporter.Export(ExAus, pExcel)
                    System.Diagnostics.Process.Start("excel.exe", Chr(34) & pExcel & Chr(34))
                Catch ex As Exception

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & pExcel & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                    Exit Sub
                End Try

                ' After a successful export the method ends here. Print output, e-invoice
                ' handling, the document-directory copy and L_BUCHEN are all skipped.
                Exit Sub

            End If
            '--------------------------------------------'

            'Pfad
            If CB_PFAD.Checked = True And BA_ANZ.Value <> "" Then
                'Prüfen, ob das Zielverzeichnis und die Zieldatei existiert
                '30.11.2021 dort alles schon oben!
                If System.IO.File.Exists(BA_ANZ.Value & ".pdf") Then
                    ' With CB_PFAD checked and BA_ANZ set, an existing BA_ANZ.pdf must be
                    ' deletable, or the user is told and the method ends.
                    Try
                        System.IO.File.Delete(BA_ANZ.Value & ".pdf")
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Ausgabendatei existiert bereits und konnte nicht gelöscht werden (Anzeige aktiv?).")
                        PutItemID(ASKText, "T1", "Löschen Sie die Datei bitte manuell oder beenden Sie die Anzeige.")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "Dateiname: " & BA_ANZ.Value & ".PDF")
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
                        Exit Sub
                    End Try
                End If

                ' This replaces any target name chosen above, and the path now ends in .PDF, which
                ' the later ".pdf" checks find.
                ExcelOutput = BA_ANZ.Value & ".PDF"

            End If


            ' CB_QUER outside "B" mode adds a second header, plus a copy of all positions in
            ' Position_Q, linked to that header by Verteiler.
            If CB_QUER.Checked = True And DD_ART.Value <> "B" Then

                'Zusatzzeile
                Dim drK As DataRow
                ' The new header copies row 0 of KOPF with Verteiler raised by 10. With Verteiler
                ' 1 the copy gets 11, so it does not clash with the unique constraint from V0, and
                ' the copied positions attach only to it.
                drK = LLDRUCK.Tables("KOPF").NewRow

                For Each iColumn As DataColumn In LLDRUCK.Tables("KOPF").Columns
                    Dim iColu As String = iColumn.ColumnName.ToUpper

                    Select Case iColu
                        Case "VERTEILER"
                            'Das hat doch gar keinen Sinn, aber egal. Werden
                            'später identifiziert.
                            drK(iColumn.ColumnName) = iBSInt(LLDRUCK.Tables("KOPF").Rows(0).Item(iColumn.ColumnName)) + 10
                        Case Else
                            drK(iColumn.ColumnName) = LLDRUCK.Tables("KOPF").Rows(0).Item(iColumn.ColumnName)
                    End Select
                Next

                LLDRUCK.Tables("KOPF").Rows.Add(drK)
                ' dtPOSI_Q must be named Position_Q and contain every column of Position, because
                ' the relation and the copy below address it by that name and by Position's column
                ' names.
                LLDRUCK.Tables.Add(dtPOSI_Q)
                LLDRUCK.Relations.Add(New DataRelation("V0_Q", dtKOPF.Columns("Verteiler"), LLDRUCK.Tables("Position_Q").Columns("Verteiler")))

                'Nun die Positionszeilen kopieren
                For Each drB As DataRow In LLDRUCK.Tables("Position").Rows

                    Dim drLLD As DataRow
                    ' Each Position row is copied column by column, with Verteiler replaced by the
                    ' new header's value. Table lookup by name is case-insensitive, so "Position"
                    ' finds the POSITION table.
                    drLLD = LLDRUCK.Tables("Position_Q").NewRow

                    For Each iColumn As DataColumn In LLDRUCK.Tables("Position").Columns

                        Dim iColu As String = iColumn.ColumnName.ToUpper

                        Select Case iColu
                            Case "VERTEILER"
                                drLLD(iColumn.ColumnName) = drK.Item("Verteiler")
                            Case Else
                                drLLD(iColumn.ColumnName) = drB(iColumn.ColumnName)
                        End Select

                    Next

                    LLDRUCK.Tables("Position_Q").Rows.Add(drLLD)
                Next

            End If

            '*********************************************************************
            'Aufruf erst hier möglicher 29.06.2022
            Cursor.Current = Cursors.WaitCursor

            ' The status text and Refresh make the message visible before the long-running call.
            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Refresh()

            If LLDesignerAufrufen = True Then

                ' With LLDesignerAufrufen set, the template is opened in the designer instead of
                ' producing output, and the data tables are disposed afterwards. The e-invoice and
                ' document-directory steps further down still run.
                L_LLDESIGNER("", DMPfad)
                ' Zu freigebene DataTable 
                dtKOPF.Dispose()
                dtPOSI.Dispose()

                LLDRUCK.Dispose()

                iBS_SetStatusText("")
                Refresh()
            Else

                '********************************************************************************************'
                'hier der entscheidende Aufruf..ganz am Schluß
                '13.01.2022
                '22.02.2022


                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                Refresh()

                Dim Wechsel As New LLAufruf

                ' Starten gets the licensing info and user from GLDLLVar, the template, LLDRUCK
                ' with KOPF as master table, a list project in AsFields master mode, the output
                ' format and the target path. A False result only shows the dialog below.
                If Wechsel.Starten(iBSVar.GLDLLVar.LL_LicensingInfo, iBSVar.GLDLLVar.Benutzer, DMPfad, LLDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsFields, ausgAbeFormat, ExcelOutput) = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                    PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                    PutItemID(ASKText, "T2", ExcelOutput)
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
                Else

                    ' The offer to open the PDF in the word processor comes only for plain PDF
                    ' output, without ZUGFeRD or XRechnung, and only when WORD_Aufruf is set. "Ja"
                    ' is the second button, hence DollarStatus 2.
                    If CB_PDF.Checked = True And CB_ZUG.Checked = False And CB_XRECHNUNG.Checked = False Then

                        If WORD_Aufruf = True Then

                            ' 20.02.2024

                            ASKText = ""
                            PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "Nein")
                            PutItemID(ASKText, "B1", "Ja")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "?")
                            DollarStatus = 0

                            ASK()

                            If DollarStatus = 2 Then

                                Try
                                    ' A project-folder target has no extension, so ".pdf" is
                                    ' appended unless the lowercased path already contains ".pdf"
                                    ' somewhere.
                                    If ExcelOutput.ToLower.IndexOf(".pdf") >= 0 Then

                                        '01.11.2021 Die Enderweiterung PDF bereits übergeben..
                                        System.Diagnostics.Process.Start("WINWORD.EXE", "" & Chr(34) & ExcelOutput & Chr(34))
                                    Else
                                        System.Diagnostics.Process.Start("WINWORD.EXE", "" & Chr(34) & ExcelOutput & ".pdf" & Chr(34))
                                    End If
                                Catch ex As Exception
                                    Dim o As New Fehlermeldung(New StackTrace, ex, False, "")
                                End Try

                            End If

                        End If

                    End If

                End If
            End If

            ' Both ZUGFeRD and XRechnung pass the finished output path to L_ZUGFeRD_Ende.
            If CB_ZUG.Checked = True Or CB_XRECHNUNG.Checked = True Then
                '8.2.2019
                'Nach der PDF-Erzeugung den XML-Teil übergeben
                L_ZUGFeRD_Ende(ExcelOutput)
            End If

            'Nun ggf. den XRECHNUNG-Teil übergeben'
            '04.01.2023

            If (tsm_P13.Checked = True And CB_XRECHNUNG.Checked = True) Or (CB_UBL.Checked = True And CB_XRECHNUNG.Checked = True) Then

                '19.01.2023

                Dim oxl As Object = TMPDIR & "\" & "KAL350_UBL" & "_" & BENUTZER & ".XML"

                ' For UBL, an old per-user XML in TMPDIR is removed first. If that fails, the user
                ' may open the path, and L_XRechnung_UBL still runs afterwards.
                If System.IO.File.Exists(oxl) Then
                    Try
                        System.IO.File.Delete(oxl)
                    Catch ex As Exception

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Datei '" & oxl & "' existiert, konnte aber nicht gelöscht werden!")
                        PutItemID(ASKText, "T1", "Eventuell ist diese Datei in einer anderen Anwendung geöffnet?")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Verzeichnis öffnen")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()

                        If DollarStatus = 2 Then
                            Dim objProcess As System.Diagnostics.Process
                            objProcess = New System.Diagnostics.Process()
                            Try
                                ' Errors while starting the process for the path are ignored.
                                objProcess.StartInfo.FileName = oxl
                                objProcess.Start()
                            Catch
                            End Try
                        End If

                    End Try
                End If

                ' L_XRechnung_UBL receives the same output path as the print step.
                L_XRechnung_UBL(ExcelOutput)

            End If

            ' orgDatei ends up holding the XML target, and zielDatei the PDF target.
            Dim orgDatei As String
            Dim zielDatei As String

            'Kopie der Rechnung in ELO-Verzeichnis
            'Nur zumindest für den hauptverteiler
            If iBSVar.GLDLLVar.KundenKuerzel = "SOLDEVEL" And CB_PDF.Checked = True And verteiler_nr = 1 Then
                ' The copy into ELO_DokumentenVerzeichnis runs for one specific KundenKuerzel,
                ' only with PDF output and only for distributor 1. A blank directory setting just
                ' shows a notice.
                If iBSStr(iBSVar.GLDLLVar.ELO_DokumentenVerzeichnis).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das 'ELO' DokumentenVerzeichnis ist nicht definiert!")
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                Else
                    Try
                        'ELO_DokumentenVerzeichnis
                        'prüfen, daß es wirklich ein Verzeichnis ist'
                        If Directory.Exists(iBSStr(iBSVar.GLDLLVar.ELO_DokumentenVerzeichnis).Trim) = True Then
                            'OK, es IST ein Verzeichnis
                            'Soll an der Anlage 'angehängt'werden

                            '14.03.2023 'ELO rechte Maustaste Anlage, wird dann nicht in der
                            'Aktion angezeigt.

                            '19.04.2023
                            If H_BNR.Value <> "" Then
                                ' The copy needs an invoice number in H_BNR and confirmation with
                                ' OK, that is DollarStatus 1.
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Soll der Rechnungsdruck in das ELO-Dokumentenverzeichnis übernommen werden?")
                                PutItemID(ASKText, "T1", "")
                                PutItemID(ASKText, "T2", "")
                                PutItemID(ASKText, "T3", "")
                                PutItemID(ASKText, "T4", "")
                                PutItemID(ASKText, "T5", "")
                                PutItemID(ASKText, "B0", "OK")
                                PutItemID(ASKText, "B1", "Nein")
                                PutItemID(ASKText, "B2", "")
                                PutItemID(ASKText, "B3", "")
                                PutItemID(ASKText, "B4", "")
                                PutItemID(ASKText, "B5", "")
                                PutItemID(ASKText, "BI", "?")
                                DollarStatus = 0
                                ASK()

                                If DollarStatus = 1 Then

                                    ' Adds a PDF extension when the lowercased path does not
                                    ' already contain ".pdf", so the existence check below looks
                                    ' for the real file.
                                    If ExcelOutput.ToLower.IndexOf(".pdf") >= 0 Then

                                        '01.11.2021 Die Enderweiterung PDF bereits übergeben..
                                    Else
                                        ExcelOutput = ExcelOutput & ".PDF"
                                    End If

                                    ' The print file may not exist yet, so the user can check
                                    ' again until it appears. Abbruch, DollarStatus 2, leaves the
                                    ' loop.
                                    Do While Not File.Exists(ExcelOutput)

                                        ASKText = ""
                                        PutItemID(ASKText, "T0", "Die Druckdatei ist 'noch' nicht vorhanden!")
                                        PutItemID(ASKText, "T1", "")
                                        PutItemID(ASKText, "T2", "Ausgabe: " & ExcelOutput)
                                        PutItemID(ASKText, "T3", "")
                                        PutItemID(ASKText, "T4", "")
                                        PutItemID(ASKText, "T5", "")
                                        PutItemID(ASKText, "B0", "Nochmal prüfen")
                                        PutItemID(ASKText, "B1", "Abbruch")
                                        PutItemID(ASKText, "B2", "")
                                        PutItemID(ASKText, "B3", "")
                                        PutItemID(ASKText, "B4", "")
                                        PutItemID(ASKText, "B5", "")
                                        PutItemID(ASKText, "BI", "W")
                                        DollarStatus = 0

                                        ASK()

                                        If DollarStatus > 1 Then
                                            Exit Do
                                        End If

                                    Loop


                                    Try

                                        zielDatei = ""
                                        orgDatei = ""

                                        'hier kaufm.rechnung übergeben
                                        'Rest von der Anlagendatei abhängig..

                                        If DD_ART.Value = "A" Or DD_ART.Value = "T" Then

                                            '22.03.2023
                                            zielDatei = iBSStr(iBSVar.GLDLLVar.ELO_DokumentenVerzeichnis).Trim & "\" & H_BNR.Value & "_" & DD_ART.Text.Substring(0, 2) & "_" & SB_ARNR.Value & ".PDF"
                                            ' The target name is H_BNR, the first two characters
                                            ' of DD_ART.Text and, for kinds A and T, SB_ARNR.
                                            ' H_BNR 4711, text "Teilrechnung" and SB_ARNR 3 give
                                            ' 4711_Te_3.PDF and 4711_Te_3.XML. A DD_ART.Text
                                            ' shorter than two characters throws and ends in the
                                            ' PDF copy error.
                                            orgDatei = iBSStr(iBSVar.GLDLLVar.ELO_DokumentenVerzeichnis).Trim & "\" & H_BNR.Value & "_" & DD_ART.Text.Substring(0, 2) & "_" & SB_ARNR.Value & ".XML"

                                        Else
                                            zielDatei = iBSStr(iBSVar.GLDLLVar.ELO_DokumentenVerzeichnis).Trim & "\" & H_BNR.Value & "_" & DD_ART.Text.Substring(0, 2) & ".PDF"
                                            orgDatei = iBSStr(iBSVar.GLDLLVar.ELO_DokumentenVerzeichnis).Trim & "\" & H_BNR.Value & "_" & DD_ART.Text.Substring(0, 2) & ".XML"
                                        End If


                                        ' An existing target is deleted first, because File.Copy
                                        ' without the overwrite flag fails when the target exists.
                                        If File.Exists(zielDatei) Then
                                            File.Delete(zielDatei)
                                        End If

                                        File.Copy(ExcelOutput, zielDatei)

                                        Dim beschlagwortung = "PROJEKT_BEZ" & "=" & iBSStr(PROJEKT_NR).Trim
                                        ' The keyword file sits next to the PDF, so 4711_Te_3.PDF
                                        ' becomes 4711_Te_3.txt. Replace is case-sensitive and
                                        ' matches because the target was built with upper-case
                                        ' .PDF; the file receives PROJEKT_BEZ=<trimmed project
                                        ' number>.
                                        Dim Akrobatinfodatei = zielDatei.Replace(".PDF", ".txt") '(file:filename.pdf.txt)

                                        '**********************************************************************************************'
                                        'Beim Übertragen der Beschlagwortung wird eine txt-Datei erzeugt

                                        Dim blnErfolgELOInfoTxt As Boolean = False
                                        ' A False result only shows a message box, and the XML
                                        ' step still follows.
                                        blnErfolgELOInfoTxt = Schreibe_ELO_INFO_TXT(Akrobatinfodatei, beschlagwortung)

                                        If blnErfolgELOInfoTxt = False Then
                                            MessageBox.Show("Fehler beim Schreiben der Beschlagwortung!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If

                                        '---------------------------------------------------------------------------------------------------

                                        Dim erg1 As String = ""
                                        Dim erg22 As String = ""

                                        Try
                                            ' Any earlier XML target is removed even when no
                                            ' XRechnung XML is copied afterwards.
                                            If File.Exists(orgDatei) Then
                                                File.Delete(orgDatei)
                                            End If

                                            'Bei XRechnung ist die Quellenlage anders...
                                            '13.09.2023'

                                            If CB_XRECHNUNG.Checked = True Then

                                                ' The XML is taken from beside the output PDF under
                                                ' the same name. Both paths are lowercased as a
                                                ' whole before .pdf is swapped for .xml, so
                                                ' ...\4711_Te_3.PDF becomes ...\4711_te_3.xml.
                                                erg1 = ExcelOutput.ToLower.Replace(".pdf", ".xml")
                                                erg22 = zielDatei.ToLower.Replace(".pdf", ".xml")

                                                File.Copy(erg1, erg22)

                                            End If

                                        Catch ex As Exception

                                            ASKText = ""
                                            PutItemID(ASKText, "T0", "Fehler beim Kopieren der XRechnungsdatei (XML) in das ELO Verzeichnis!")
                                            PutItemID(ASKText, "T1", "")
                                            PutItemID(ASKText, "T2", "Kopiere von: " & erg1)
                                            PutItemID(ASKText, "T3", "Kopiere nach: " & erg22)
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

                                        ' Errors in copying the PDF, writing the keywords or
                                        ' building the names end here. The dialog rebuilds the
                                        ' intended target path for display.
                                        ASKText = ""
                                        PutItemID(ASKText, "T0", "Fehler beim Kopieren der Druckdatei (PDF) in das ELO Verzeichnis!")
                                        PutItemID(ASKText, "T1", "")
                                        PutItemID(ASKText, "T2", "Kopiere von: " & ExcelOutput)

                                        If DD_ART.Value = "A" Or DD_ART.Value = "T" Then
                                            PutItemID(ASKText, "T3", "Kopiere nach: " & iBSStr(iBSVar.GLDLLVar.ELO_DokumentenVerzeichnis).Trim & "\" & H_BNR.Value & "_" & DD_ART.Text.Substring(0, 2) & "_" & SB_ARNR.Value & ".PDF")
                                        Else
                                            PutItemID(ASKText, "T3", "Kopiere nach: " & iBSStr(iBSVar.GLDLLVar.ELO_DokumentenVerzeichnis).Trim & "\" & H_BNR.Value & "_" & DD_ART.Text.Substring(0, 2) & ".PDF")

                                        End If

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

                            End If

                        Else
                            ' Shown when the configured path is not an existing directory.
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Das 'ELO' DokumentenVerzeichnis ist kein Verzeichnis!!")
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
                            PutItemID(ASKText, "BI", "I")
                            DollarStatus = 0
                            ASK()
                        End If

                    Catch ex As Exception

                    End Try


                End If


            End If

        Catch ex As Exception
            ' An unexpected error anywhere in the output section is reported and ends the method,
            ' so booking is skipped.
            Dim o As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        ' Booking runs only when the method got this far: the spreadsheet path, cancelled dialogs
        ' and failed deletions all skip it, while a False result from Starten does not.
        If tsm_BUCHEN.Checked = True Then
            L_BUCHEN()
        End If

    End Sub

#End Region
End Class
