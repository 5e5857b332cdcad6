' Builds the printed quantity breakdown of one item for the form's report. It reads the item's
' quantity lines from KABMED, joined with their sheet headers in KABMEK, and narrows them by the
' form's controls. It then appends rows to the POSITION table of the LLDRUCK data set, either
' directly or through the class's L_GR200, L_GR205, L_GR210 and L_GR999 methods. The path runs
' from the query, through an optional carried quantity from earlier sheets and an early return for
' per-position pricing, to one pass over the rows that prints sheet headings, detail lines,
' graphics and subtotals. Closing totals, an optional write-back of the quantity to KABPOS, and
' address notes follow. Form fields carry state across calls: GesamtsummeVortrag, GSOptional,
' kabmed_zeilen, AnzahlHinweise, LetzteAdresse and the log table dtPROT accumulate, and every
' printed row copies Verbindung and verteiler_nr.
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports CYLARIA.ENTW.iBS
Imports System.IO.StringReader
Imports System.Math
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports Infragistics.Win.Misc
Imports GL
Partial Public Class KAL370
    Inherits iBSForm

    ''' <summary>
    ''' Prints the quantity lines of item _oz into the POSITION table of LLDRUCK and returns the
    ''' item's quantity in _menge. _art "D" prints detail rows. With _art "P" (price per position)
    ''' the quantity is 1 once a carried quantity or a matching row on the first selected sheet
    ''' exists. _vme receives the quantity carried forward from sheets before H_BLVON when
    ''' CB_VORTRAG is ticked. _ep only prices that carried quantity.
    ''' </summary>
    Public Sub L_KABMED(ByVal _oz As String, ByRef _menge As Decimal, ByVal _art As String, ByVal _me As String, ByRef _ep As Decimal, ByRef _vme As Decimal)

        Dim cmdTMP As Odbc.OdbcCommand

        Dim tmpDataRow As DataRow

        Dim sql As String

        ' The sheet bookkeeping uses several variables. lf_iob_kurztext_vor holds the number of
        ' the sheet now being printed; it both detects a sheet change and becomes the OZ of that
        ' sheet's subtotal row. lf_menge sums the current sheet. sngZeiSum_VOR sums the whole
        ' item, including the carried quantity. lf_menge_vorher holds the carried quantity until
        ' it is printed.
        Dim lf_iob_kurztext_vor As String
        Dim lf_menge As Decimal
        Dim sngZeiSum_VOR As Decimal
        Dim lf_iob_kurztext As String
        Dim lf_menge_vorher As Decimal
        Dim lf_vor_vorhanden As Boolean

        Dim lf_adr1 As String
        Dim lf_adr2 As String
        Dim lf_adr3 As String
        Dim lf_adr4 As String
        Dim lf_adr5 As String

        Dim NREASU As String
        Dim KZ_ALT As String

        ' NeuCAL decides, row by row, whether a row inside the sheet and address ranges is printed
        ' and counted. It starts True for each such row, and the earlier-sheet and cost-carrier
        ' checks can clear it.
        Dim NeuCAL As Boolean
        Dim intI As Integer


        ' Reset first so that every early exit, including a failed query or no rows, returns 0 for
        ' both.
        _menge = 0
        _vme = 0

        sql = ""
        ' There are four query variants. The cost carrier and the text filter each add one
        ' condition, cost carrier first, and the parameters below follow that order.
        If FILTER.Value = "" Then

            If DD_KTR.Value = "" Then
                ' DISTINCT together with KABMED.* collapses only rows that match in every KABMED
                ' column and also in the sheet text and capture date.
                sql = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01, KABMEK.DATUM_ERF FROM KABMED, KABMEK " &
                      "WHERE KABMEK.FIRMA = ? AND " &
                                "KABMEK.PROJEKT = ? AND " &
                                "KABMED.PROJEKT = ? AND " &
                                "KABMEK.BLATT = KABMED.BLATT AND " &
                                "KABMED.OZ = ? AND " &
                                "KABMEK.AKTIV_KZ = ? ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"
            Else
                sql = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01, KABMEK.DATUM_ERF FROM KABMED, KABMEK " &
                      "WHERE KABMEK.FIRMA = ? AND " &
                                "KABMEK.PROJEKT = ? AND " &
                                "KABMED.PROJEKT = ? AND " &
                                "KABMEK.BLATT = KABMED.BLATT AND " &
                                "KABMED.OZ = ? AND " &
                                "KABMEK.AKTIV_KZ = ? AND " &
                                "KABMED.KTR = ? ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"

            End If

        Else

            If DD_KTR.Value = "" Then
                sql = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01, KABMEK.DATUM_ERF FROM KABMED, KABMEK " &
                      "WHERE KABMEK.FIRMA = ? AND " &
                                "KABMEK.PROJEKT = ? AND " &
                                "KABMED.PROJEKT = ? AND " &
                                "KABMEK.BLATT = KABMED.BLATT AND " &
                                "KABMED.OZ = ? AND " &
                                "KABMEK.AKTIV_KZ = ? AND " &
                                "LOWER(KABMEK.TEXT_01) LIKE ? ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"
            Else
                sql = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01, KABMEK.DATUM_ERF FROM KABMED, KABMEK " &
                      "WHERE KABMEK.FIRMA = ? AND " &
                                "KABMEK.PROJEKT = ? AND " &
                                "KABMED.PROJEKT = ? AND " &
                                "KABMEK.BLATT = KABMED.BLATT AND " &
                                "KABMED.OZ = ? AND " &
                                "KABMEK.AKTIV_KZ = ? AND " &
                                "KABMED.KTR = ? AND " &
                                "LOWER(KABMEK.TEXT_01) LIKE ? ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"

            End If
        End If


        cmdTMP = New OdbcCommand
        With cmdTMP
            .Parameters.Clear()
        End With


        Try

            With cmdTMP
                .Connection = cnnPGMKAIBS
                .CommandText = sql

                ' ODBC placeholders are positional, so parameters must be added in the order of
                ' the question marks: company, project twice, item, active flag, then cost
                ' carrier, then text filter. The names given here are not matched against the SQL.
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                ' The active flag is added at this point so that it falls fifth, matching
                ' KABMEK.AKTIV_KZ = ?, between the item and the optional cost carrier.
                DBZugriff.MacheCmdParameterBool(cmdTMP, "AKTIV_KZ", True)
                If DD_KTR.Value <> "" Then
                    .Parameters.Add("KTR", Odbc.OdbcType.Char).Value = DD_KTR.Value
                End If
                If FILTER.Value <> "" Then
                    ' The sheet text filter is case-insensitive: both sides are lowercased, and
                    ' the value is wrapped in % for a contains match.
                    .Parameters.Add("TEXT_01", Odbc.OdbcType.Char).Value = "%" & LCase(CStr(FILTER.Value)) & "%"
                End If

                .CommandType = CommandType.Text

                ' daKABMED and dtKABMED are form fields, so dtKABMED still holds this item's rows
                ' after the call. A fresh DataTable for each call keeps the previous item's rows
                ' out of this fill.
                daKABMED.SelectCommand = cmdTMP

                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)

                ' With no rows the method leaves with zero quantities, and Anzahl_ME keeps its
                ' value from an earlier call.
                If dtKABMED.Rows.Count = 0 Then
                    Exit Sub
                End If
            End With

        Catch ex As Exception
            ' The query error is reported through Fehlermeldung, and the item is skipped with zero
            ' quantities.
            Dim st As New StackTrace()
            Dim e As New Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            If Not cmdTMP Is Nothing Then
                cmdTMP.Dispose()

            End If
        End Try

        'MENGENZEILEN ZÄHLEN
        Anzahl_ME = dtKABMED.Rows.Count

        ''MENGENZEILEN DURCHGEHEN

        tmpDataRow = LLDRUCK.Tables("POSITION").NewRow

        lf_iob_kurztext_vor = ""
        lf_menge = 0
        sngZeiSum_VOR = 0
        lf_iob_kurztext = ""
        lf_menge_vorher = 0
        lf_vor_vorhanden = True

        '----------MENGENVORTRAG------------------------------------------------------
        If CB_VORTRAG.Checked = True Then
            For intI = 0 To dtKABMED.Rows.Count - 1
                ' Sheet numbers are compared as trimmed strings, so "10" sorts before "9". The
                ' loop relies on the query's ORDER BY BLATT giving the same order, and it stops at
                ' the first sheet at or after H_BLVON.
                If CStr(iBSStr(dtKABMED.Rows(intI).Item("BLATT"))).Trim < Me.H_BLVON.Value Then
                    ' Heading rows ("*"), rows marked "H" and rows of another quantity kind (MKZ
                    ' other than MengenKZ) add nothing to the carried quantity.
                    If iBSStr(dtKABMED.Rows(intI).Item("KZ")).Trim = "*" Or iBSStr(dtKABMED.Rows(intI).Item("KZ")).Trim = "H" Or MengenKZ <> iBSInt(dtKABMED.Rows(intI).Item("MKZ")) Then
                    Else
                        ' Example: with H_BLVON "3" and rows on sheet "1" (ERG 4.000), sheet "2"
                        ' (KZ "*") and sheet "2" (ERG 6.500), the carried quantity is 10.500. The
                        ' loop ends at the first row of sheet "3".
                        lf_menge_vorher = lf_menge_vorher + iBSDec(dtKABMED.Rows(intI).Item("ERG"))
                    End If
                Else
                    Exit For
                End If
            Next intI
            'Menge ist Preis pro Position oder Pro Zeile
            If _art = "P" And lf_menge_vorher <> 0 Then
                ' On this exit _vme stays 0 and nothing is printed, not even the Mengenvortrag
                ' row. The caller sees only _menge = 1.
                _menge = 1
                Exit Sub
            End If
        End If

        ' This check is reached only when CB_VORTRAG is off or no quantity was carried. Rows on
        ' later sheets in the range are not looked at here.
        If _art = "P" Then
            For intI = 0 To dtKABMED.Rows.Count - 1
                ' Only rows on exactly the first selected sheet are checked here, not the whole
                ' range up to H_BLBIS. One row of the right quantity kind makes the quantity 1 and
                ' ends the method without printing.
                If iBSStr(dtKABMED.Rows(intI).Item("BLATT")).Trim = Me.H_BLVON.Value Then
                    If MengenKZ <> iBSInt(dtKABMED.Rows(intI).Item("MKZ")) Then
                    Else
                        _menge = 1
                        Exit Sub
                    End If
                End If
            Next
        End If

        '-----------------------------------------------------------------------------

        NREASU = ""
        KZ_ALT = ""
        ' Summe_23 is a form field, reset at the start of each item's printing pass.
        Summe_23 = 0

        For intI = 0 To dtKABMED.Rows.Count - 1
            ' The query filters the company only on KABMEK, so KABMED rows of other companies are
            ' dropped here.
            If PR_FIRMA = iBSInt(dtKABMED.Rows(intI).Item("FIRMA")) Then
                ' Sheet and address bounds are inclusive and compared as trimmed strings, not as
                ' numbers. Example: with H_BLVON "2" and H_BLBIS "5", sheet "10" is skipped,
                ' because "10" sorts before "2".
                If iBSStr(dtKABMED.Rows(intI).Item("BLATT")).Trim >= Me.H_BLVON.Value And iBSStr(dtKABMED.Rows(intI).Item("BLATT")).Trim <= Me.H_BLBIS.Value Then
                    If iBSStr(dtKABMED.Rows(intI).Item("ADRESSE")).Trim >= Me.ADR_VON.Value And iBSStr(dtKABMED.Rows(intI).Item("ADRESSE")).Trim <= Me.ADR_BIS.Value Then
                        NeuCAL = True
                        ' LetzteAdresse is set for every row inside both ranges, including one
                        ' that the cost-carrier check drops later. After the loop it holds the
                        ' last such address.
                        LetzteAdresse = iBSStr(dtKABMED.Rows(intI).Item("ADRESSE")).Trim
                        '. 20 ----------DRUCKBLATT KENNTLICH MACHEN ------------------------------------------
                        If iBSStr(dtKABMED.Rows(intI).Item("ADRNAE")).Trim = "" Then
                            ' NREASU holds the KZ of the latest row with an empty ADRNAE. An "H"
                            ' on such a row therefore also keeps the following rows with a
                            ' non-empty ADRNAE out of the sums, until the next row with an empty
                            ' ADRNAE.
                            NREASU = iBSStr(dtKABMED.Rows(intI).Item("KZ")).Trim
                        End If

                        '. 20 ----------SEITENWECHSEL ------------------------------------------
                        If iBSStr(dtKABMED.Rows(intI).Item("BLATT")).Trim < Me.H_BLVON.Value And CB_VORTRAG.Checked = True Then
                            '  1 ----------MENGENÜBERTRAG VORHER--------------------------------------------
                            If iBSStr(dtKABMED.Rows(intI).Item("KZ")).Trim = "*" Or NREASU = "H" Then
                            Else
                                lf_menge_vorher = lf_menge_vorher + iBSDec(dtKABMED.Rows(intI).Item("ERG"))
                            End If
                            NeuCAL = False
                        End If


                        ' The trimmed KTR is compared against DD_KTR on top of the query's filter.
                        ' A row that fails this check prints nothing, adds to no sum and shows no
                        ' graphic.
                        If Me.DD_KTR.Value <> "" Then
                            If Me.DD_KTR.Value <> iBSStr(dtKABMED.Rows(intI).Item("KTR")).Trim Then
                                NeuCAL = False
                            End If
                        End If
                        If NeuCAL = True Then

                            '. 40 ----------MENGENÜBERTRAG VORHER------------------------------------------------
                            If lf_menge_vorher > 0 Then
                                tmpDataRow = LLDRUCK.Tables("POSITION").NewRow
                                tmpDataRow("GRUPPE") = "190"
                                tmpDataRow("Verbindung") = Verbindung
                                tmpDataRow("Verteiler") = verteiler_nr

                                tmpDataRow("KURZTEXT") = "Mengenvortrag"
                                tmpDataRow("Zwischensumme") = lf_menge_vorher.ToString("###,###,##0.000")
                                If NaKo23 = 2 Then
                                    tmpDataRow("Zwischensumme") = lf_menge_vorher.ToString("###,###,##0.00")
                                End If

                                tmpDataRow("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                                tmpDataRow("OZ_Aktuell_KT") = OZ_Aktuell_KT

                                LLDRUCK.Tables("POSITION").Rows.Add(tmpDataRow)

                                ' Adding the carried quantity to sngZeiSum_VOR makes it part of
                                ' the item total that _menge returns at the end.
                                sngZeiSum_VOR = sngZeiSum_VOR + lf_menge_vorher

                                If _me = "%" Or _me.ToLower = "proz" Then
                                    ' For percent units the price applies per hundred. Example:
                                    ' _ep 2000.00 with 5.000 carried gives 100.00. Otherwise _ep
                                    ' 12.50 with 0.010 gives 0.125, rounded away from zero to
                                    ' 0.13.
                                    GesamtsummeVortrag = GesamtsummeVortrag + Round(_ep * lf_menge_vorher / 100, 2, MidpointRounding.AwayFromZero)
                                Else
                                    GesamtsummeVortrag = GesamtsummeVortrag + Round(_ep * lf_menge_vorher, 2, MidpointRounding.AwayFromZero)
                                End If
                                ' Tells the caller how much of _menge was carried forward; _menge
                                ' below includes this amount.
                                _vme = lf_menge_vorher

                                lf_menge_vorher = 0
                            End If

                            '. 50 ----------DRUCKBLATT KENNTLICH MACHEN ------------------------------------------

                            If iBSStr(dtKABMED.Rows(intI).Item("BLATT")).Trim <> lf_iob_kurztext_vor And _art = "D" Then

                                ' The previous sheet's subtotal row needs a non-zero sheet sum,
                                ' CB_ERG and tsm_DRUBLA. Without them the sum is simply dropped
                                ' when lf_menge is reset below.
                                If lf_menge <> 0 And CB_ERG.Checked = True Then


                                    If tsm_DRUBLA.Checked = True Then
                                        '. 55 ----------BLATTMENGENSUMME ------------------------------------------

                                        tmpDataRow = LLDRUCK.Tables("POSITION").NewRow

                                        tmpDataRow("GRUPPE") = "280"
                                        tmpDataRow("Verbindung") = Verbindung
                                        tmpDataRow("Verteiler") = verteiler_nr

                                        tmpDataRow("OZ") = lf_iob_kurztext_vor
                                        tmpDataRow("KURZTEXT") = RText01

                                        tmpDataRow("MENGE") = lf_menge.ToString("###,###,##0.000")
                                        If NaKo23 = 2 Then
                                            tmpDataRow("MENGE") = lf_menge.ToString("###,###,##0.00")
                                        End If

                                        tmpDataRow("ME") = _me

                                        tmpDataRow("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                                        tmpDataRow("OZ_Aktuell_KT") = OZ_Aktuell_KT

                                        LLDRUCK.Tables("POSITION").Rows.Add(tmpDataRow)

                                        ' In one-sheet-per-page mode each sheet subtotal is
                                        ' followed by L_GR999, and the item total row further down
                                        ' is left out.
                                        If CB_1BL.Checked = True Then
                                            L_GR999()
                                        End If

                                    End If
                                End If


                                If tsm_DRUBLA.Checked = True And _art = "D" Then
                                    ' The sheet heading receives the sheet number, the sheet text
                                    ' from KABMEK, and the capture date in the short date pattern
                                    ' of the current culture.
                                    L_GR200(iBSStr(dtKABMED.Rows(intI).Item("BLATT")).Trim, iBSStr(dtKABMED.Rows(intI).Item("TEXT_01")).Trim, iBSDate(dtKABMED.Rows(intI).Item("DATUM_ERF")).ToString("d"), "")
                                End If

                                ' These are updated only after the subtotal row is written, since
                                ' that row prints the previous sheet's number from
                                ' lf_iob_kurztext_vor.
                                lf_iob_kurztext_vor = iBSStr(dtKABMED.Rows(intI).Item("BLATT")).Trim
                                lf_iob_kurztext = iBSStr(dtKABMED.Rows(intI).Item("TEXT_01")).Trim
                                lf_menge = 0

                            End If
                            '. 50 ----------DRUCKBLATT KENNTLICH MACHEN ------------------------------------------

                            ' ----------INHALTSZEILEN SEITENWECHSEL ----------------------------------------
                            ' |        ü ----------ZÄHLEN DER ANZAHL DER ZEILEN --------------------------------

                            kabmed_zeilen = kabmed_zeilen + 1
                            '| |        ü ----------ÜBERSCHRIFTEN ---------------------------------------------


                            If iBSStr(dtKABMED.Rows(intI).Item("KZ")).Trim = "*" Then
                                ' Heading rows (KZ "*") go to L_GR205 with address, sheet, flag,
                                ' KOM, cost carrier and graphic. They are printed only for _art
                                ' "D" and are never summed.
                                If _art = "D" Then
                                    tmpDataRow("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                                    tmpDataRow("OZ_Aktuell_KT") = OZ_Aktuell_KT
                                    L_GR205(iBSStr(dtKABMED.Rows(intI).Item("ADRESSE")).Trim, iBSStr(dtKABMED.Rows(intI).Item("BLATT")).Trim, iBSStr(dtKABMED.Rows(intI).Item("KZ")).Trim, iBSStr(dtKABMED.Rows(intI).Item("KOM")).Trim, iBSStr(dtKABMED.Rows(intI).Item("KTR")).Trim, iBSStr(dtKABMED.Rows(intI).Item("GRAFIK")).Trim)
                                    tmpDataRow("OZ_Aktuell_OZ") = ""
                                    tmpDataRow("OZ_Aktuell_KT") = ""
                                End If
                            Else

                                If iBSStr(dtKABMED.Rows(intI).Item("ADR1")).Trim = "" Then
                                    ' An empty ADR text falls back to the numeric WERT, always
                                    ' with three decimals regardless of NaKo23.
                                    lf_adr1 = iBSDec(dtKABMED.Rows(intI).Item("WERT1")).ToString("###,###,##0.000")
                                Else
                                    lf_adr1 = iBSStr(dtKABMED.Rows(intI).Item("ADR1")).Trim
                                End If
                                If iBSStr(dtKABMED.Rows(intI).Item("ADR2")).Trim = "" Then
                                    lf_adr2 = iBSDec(dtKABMED.Rows(intI).Item("WERT2")).ToString("###,###,##0.000")
                                Else
                                    lf_adr2 = iBSStr(dtKABMED.Rows(intI).Item("ADR2")).Trim
                                End If
                                If iBSStr(dtKABMED.Rows(intI).Item("ADR3")).Trim = "" Then
                                    lf_adr3 = iBSDec(dtKABMED.Rows(intI).Item("WERT3")).ToString("###,###,##0.000")
                                Else
                                    lf_adr3 = iBSStr(dtKABMED.Rows(intI).Item("ADR3")).Trim
                                End If
                                If iBSStr(dtKABMED.Rows(intI).Item("ADR4")).Trim = "" Then
                                    lf_adr4 = iBSDec(dtKABMED.Rows(intI).Item("WERT4")).ToString("###,###,##0.000")
                                Else
                                    lf_adr4 = iBSStr(dtKABMED.Rows(intI).Item("ADR4")).Trim
                                End If
                                If iBSStr(dtKABMED.Rows(intI).Item("ADR5")).Trim = "" Then
                                    lf_adr5 = iBSDec(dtKABMED.Rows(intI).Item("WERT5")).ToString("###,###,##0.000")
                                Else
                                    lf_adr5 = iBSStr(dtKABMED.Rows(intI).Item("ADR5")).Trim
                                End If

                                ' Zero operands are blanked by matching the formatted text
                                ' "0,000", which only matches under a culture with a comma decimal
                                ' separator. An ADR text reading "0,000" is blanked the same way.
                                ' Formula 23 keeps the first two fields; formulas 4, 5 and 56 keep
                                ' only the first.
                                If iBSStr(dtKABMED.Rows(intI).Item("FORMEL")).Trim = "23" Then
                                    If lf_adr3 = "0,000" Then
                                        lf_adr3 = ""
                                    End If
                                    If lf_adr4 = "0,000" Then
                                        lf_adr4 = ""
                                    End If
                                    If lf_adr5 = "0,000" Then
                                        lf_adr5 = ""
                                    End If

                                ElseIf iBSStr(dtKABMED.Rows(intI).Item("FORMEL")).Trim = "4" Then
                                    If lf_adr2 = "0,000" Then
                                        lf_adr2 = ""
                                    End If
                                    If lf_adr3 = "0,000" Then
                                        lf_adr3 = ""
                                    End If
                                    If lf_adr4 = "0,000" Then
                                        lf_adr4 = ""
                                    End If
                                    If lf_adr5 = "0,000" Then
                                        lf_adr5 = ""
                                    End If

                                ElseIf iBSStr(dtKABMED.Rows(intI).Item("FORMEL")).Trim = "5" Then
                                    If lf_adr2 = "0,000" Then
                                        lf_adr2 = ""
                                    End If
                                    If lf_adr3 = "0,000" Then
                                        lf_adr3 = ""
                                    End If
                                    If lf_adr4 = "0,000" Then
                                        lf_adr4 = ""
                                    End If
                                    If lf_adr5 = "0,000" Then
                                        lf_adr5 = ""
                                    End If

                                ElseIf iBSStr(dtKABMED.Rows(intI).Item("FORMEL")).Trim = "56" Then
                                    If lf_adr2 = "0,000" Then
                                        lf_adr2 = ""
                                    End If
                                    If lf_adr3 = "0,000" Then
                                        lf_adr3 = ""
                                    End If
                                    If lf_adr4 = "0,000" Then
                                        lf_adr4 = ""
                                    End If
                                    If lf_adr5 = "0,000" Then
                                        lf_adr5 = ""
                                    End If

                                ElseIf iBSInt(dtKABMED.Rows(intI).Item("FORMEL")) = 0 Then
                                    ' For formula 0, the first "=" among RZ1 to RZ4 ends the shown
                                    ' expression, and the operands after it are blanked whatever
                                    ' their value. Example: RZ1 "*" and RZ2 "=" keep ADR1 and ADR2
                                    ' and blank ADR3 to ADR5.
                                    If iBSStr(dtKABMED.Rows(intI).Item("RZ1")).Trim = "=" Then
                                        lf_adr2 = ""
                                        lf_adr3 = ""
                                        lf_adr4 = ""
                                        lf_adr5 = ""
                                    Else
                                        If iBSStr(dtKABMED.Rows(intI).Item("RZ2")).Trim = "=" Then
                                            lf_adr3 = ""
                                            lf_adr4 = ""
                                            lf_adr5 = ""
                                        Else
                                            If iBSStr(dtKABMED.Rows(intI).Item("RZ3")).Trim = "=" Then
                                                lf_adr4 = ""
                                                lf_adr5 = ""
                                            Else
                                                If iBSStr(dtKABMED.Rows(intI).Item("RZ4")).Trim = "=" Then
                                                    lf_adr5 = ""
                                                End If
                                            End If
                                        End If
                                    End If
                                End If

                                ' NaKo23 = 2 switches quantities to two decimals: 1234.5 prints as
                                ' 1,234.50 instead of 1,234.500, with separators from the current
                                ' culture.
                                Dim lf_Z_ERG As String = iBSDec(dtKABMED.Rows(intI).Item("ERG")).ToString("###,###,##0.000")
                                If NaKo23 = 2 Then
                                    lf_Z_ERG = iBSDec(dtKABMED.Rows(intI).Item("ERG")).ToString("###,###,##0.00")
                                End If
                                Dim lf_Z_ZSU As String = iBSDec(dtKABMED.Rows(intI).Item("ZSU")).ToString("###,###,##0.000")
                                If NaKo23 = 2 Then
                                    lf_Z_ZSU = iBSDec(dtKABMED.Rows(intI).Item("ZSU")).ToString("###,###,##0.00")
                                End If

                                ' Detail rows go to L_GR210 only for _art "D". FAKTOR always has
                                ' three decimals, while ERG and ZSU follow NaKo23.
                                If _art = "D" Then
                                    tmpDataRow("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                                    tmpDataRow("OZ_Aktuell_KT") = OZ_Aktuell_KT
                                    L_GR210(iBSStr(dtKABMED.Rows(intI).Item("ADRESSE")).Trim, iBSStr(dtKABMED.Rows(intI).Item("BLATT")).Trim, iBSStr(dtKABMED.Rows(intI).Item("KZ")).Trim, iBSStr(dtKABMED.Rows(intI).Item("FORMEL")).Trim, iBSStr(dtKABMED.Rows(intI).Item("KOMMENTAR")).Trim, iBSStr(dtKABMED.Rows(intI).Item("VZ")).Trim, iBSDec(dtKABMED.Rows(intI).Item("FAKTOR")).ToString("###,###,##0.000"), lf_Z_ERG, lf_Z_ZSU, lf_adr1, lf_adr2, lf_adr3, lf_adr4, lf_adr5, iBSStr(dtKABMED.Rows(intI).Item("RZ1")).Trim, iBSStr(dtKABMED.Rows(intI).Item("RZ2")).Trim, iBSStr(dtKABMED.Rows(intI).Item("RZ3")).Trim, iBSStr(dtKABMED.Rows(intI).Item("RZ4")).Trim, iBSStr(dtKABMED.Rows(intI).Item("RZ5")).Trim, iBSStr(dtKABMED.Rows(intI).Item("TERM")).Trim, iBSStr(dtKABMED.Rows(intI).Item("KTR")).Trim, iBSStr(dtKABMED.Rows(intI).Item("GRAFIK")).Trim)
                                End If

                                tmpDataRow("OZ_Aktuell_OZ") = ""
                                tmpDataRow("OZ_Aktuell_KT") = ""

                            End If
                            ' \        ü ----------ÜBERSCHRIFTEN ---------------------------------------------
                            ' |        ü ----------VERBINDUNG - GRAFIK ---------------------------------------------
                            If iBSStr(dtKABMED.Rows(intI).Item("GRAFIK")).Trim <> "" Then
                                ' A graphic row (group 266) follows every printed heading or
                                ' detail row that names a GRAFIK. This happens for every _art, not
                                ' only "D".
                                tmpDataRow = LLDRUCK.Tables("POSITION").NewRow

                                tmpDataRow("GRUPPE") = "266"
                                tmpDataRow("Verbindung") = Verbindung
                                tmpDataRow("Verteiler") = verteiler_nr

                                tmpDataRow("Grafik") = iBSStr(dtKABMED.Rows(intI).Item("GRAFIK")).Trim
                                LLDRUCK.Tables("POSITION").Rows.Add(tmpDataRow)
                            End If

                            ' | |        ü ----------ZEILENDATEN ---------------------------------------

                            If NREASU = "H" Or iBSStr(dtKABMED.Rows(intI).Item("KZ")).Trim = "*" Then
                            Else

                                'Zwischensumme

                                If iBSInt(dtKABMED.Rows(intI).Item("FORMEL")) = 54 Then
                                    ' With formula 54, only the row flagged "Z" counts, and it
                                    ' adds its ZSU instead of ERG; the other rows of that formula
                                    ' add nothing. Example: three formula-54 rows with ZSU 2, 3
                                    ' and 5, where only the last has KZ "Z", add 5.
                                    If iBSStr(dtKABMED.Rows(intI).Item("KZ")).Trim = "Z" Then
                                        lf_menge = lf_menge + iBSDec(dtKABMED.Rows(intI).Item("ZSU"))
                                        sngZeiSum_VOR = sngZeiSum_VOR + iBSDec(dtKABMED.Rows(intI).Item("ZSU"))
                                    End If
                                Else
                                    ' Every other countable row adds its ERG to both the sheet sum
                                    ' and the item sum.
                                    lf_menge = lf_menge + iBSDec(dtKABMED.Rows(intI).Item("ERG"))
                                    sngZeiSum_VOR = sngZeiSum_VOR + iBSDec(dtKABMED.Rows(intI).Item("ERG"))
                                End If

                            End If

                        End If

                    End If
                End If

            End If
        Next intI

        '. 20 ----------SCHLUSSBLATT ------------------------------------------------------
        '. 30 ----------MENGENÜBERTRAG NACHHER--------------------------------------------
        If CB_VORTRAG.Checked = True And lf_menge_vorher <> 0 Then

            ' The carried quantity is still pending here when no row passed the filters, or when
            ' it was negative. It is then printed after all rows, with the same pricing into
            ' GesamtsummeVortrag and the same _vme result as the block inside the loop.
            tmpDataRow = LLDRUCK.Tables("POSITION").NewRow
            tmpDataRow("GRUPPE") = "190"
            tmpDataRow("Verbindung") = Verbindung
            tmpDataRow("Verteiler") = verteiler_nr

            tmpDataRow("KURZTEXT") = "Mengenvortrag"
            tmpDataRow("Zwischensumme") = lf_menge_vorher.ToString("###,###,##0.000")
            If NaKo23 = 2 Then
                tmpDataRow("Zwischensumme") = lf_menge_vorher.ToString("###,###,##0.00")
            End If

            tmpDataRow("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
            tmpDataRow("OZ_Aktuell_KT") = OZ_Aktuell_KT

            LLDRUCK.Tables("POSITION").Rows.Add(tmpDataRow)

            sngZeiSum_VOR = sngZeiSum_VOR + lf_menge_vorher

            If _me = "%" Or _me.ToLower = "proz" Then
                GesamtsummeVortrag = GesamtsummeVortrag + Round(_ep * lf_menge_vorher / 100, 2, MidpointRounding.AwayFromZero)
            Else
                GesamtsummeVortrag = GesamtsummeVortrag + Round(_ep * lf_menge_vorher, 2, MidpointRounding.AwayFromZero)
            End If

            _vme = lf_menge_vorher

            lf_menge_vorher = 0
        End If

        '70 ----------BLATTMENGENSUMME ERSATZ NÖTIG------------------------------------------
        _menge = sngZeiSum_VOR

        ''. 80 ----------BLATTMENGENSUMME  ------------------------------------------
        If _menge = 0 And lf_menge = 0 And Anzahl_ME = 0 Then
            ' Leaving here also skips the write-back to KABPOS, the item total row and the address
            ' notes.
            Exit Sub
        End If

        ' The sheet change above only closes the previous sheet, so the last sheet's subtotal is
        ' written here.
        If Me.CB_ERG.Checked = True Then
            ' Only a non-zero sum for the last sheet is printed. Example: a carried 10.000
            ' followed by rows with ERG 3.000 and 2.500 on sheet "2" gives _menge 15.500, while
            ' lf_menge, the last sheet's sum, is 5.500.
            If lf_menge <> 0 Then
                If Me.tsm_DRUBLA.Checked = True And _art = "D" Then
                    '. 20 ----------BLATTMENGENSUMME ------------------------------------------

                    tmpDataRow = LLDRUCK.Tables("POSITION").NewRow

                    tmpDataRow("GRUPPE") = "280"
                    tmpDataRow("Verbindung") = Verbindung
                    tmpDataRow("Verteiler") = verteiler_nr

                    ' OZ shows the last sheet's number and KURZTEXT takes RText01, just as in the
                    ' subtotal rows written at sheet changes.
                    tmpDataRow("OZ") = lf_iob_kurztext_vor
                    tmpDataRow("KURZTEXT") = RText01

                    tmpDataRow("MENGE") = lf_menge.ToString("###,###,##0.000")
                    If NaKo23 = 2 Then
                        tmpDataRow("MENGE") = lf_menge.ToString("###,###,##0.00")
                    End If


                    tmpDataRow("ME") = _me

                    tmpDataRow("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                    tmpDataRow("OZ_Aktuell_KT") = OZ_Aktuell_KT

                    LLDRUCK.Tables("POSITION").Rows.Add(tmpDataRow)
                End If
            End If
        End If

        ''. 90 ----------MENGEN ÜBERTRAGEN -------------------------------------------------
        If verteiler_nr = 1 Then
            ' If several targets are ticked, only one column is updated, in the order LV, SF, VA.
            ' The value written includes the carried quantity and may be 0.
            If tsm_MÜ_LV.Checked = True Or tsm_MÜ_VA.Checked = True Or tsm_MÜ_SF.Checked = True Then
                ' The quantity is written back to KABPOS only when verteiler_nr is 1; for any
                ' other value this block is skipped. The UPDATE uses its own command on
                ' cnnPGMKAIBS, separate from the disposed select command.
                Dim mycmd As New System.Data.Odbc.OdbcCommand
                Try
                    With mycmd
                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        ' The quantity parameter is added first in each branch because its
                        ' placeholder is the SET value, which comes before FIRMA, PROJEKT and OZ
                        ' in the WHERE clause. All three branches share the parameters added after
                        ' them.
                        If Me.tsm_MÜ_LV.Checked = True Then
                            .CommandText = "UPDATE KABPOS SET LV_MENGE = ? WHERE FIRMA = ? AND " & _
                                                                  "PROJEKT = ? AND " & _
                                                                  "OZ = ?"
                            ' _menge is sent as an unrounded Decimal, so NaKo23 = 2 changes only
                            ' the printed text, not the stored quantity.
                            .Parameters.Add("LV_MENGE", Odbc.OdbcType.Decimal).Value = _menge
                        ElseIf Me.tsm_MÜ_SF.Checked = True Then

                            .CommandText = "UPDATE KABPOS SET SF_MENGE = ? WHERE FIRMA = ? AND " & _
                                                                   "PROJEKT = ? AND " & _
                                                                   "OZ = ?"
                            .Parameters.Add("SF_MENGE", Odbc.OdbcType.Decimal).Value = _menge
                        Else
                            .CommandText = "UPDATE KABPOS SET VA_MENGE = ? WHERE FIRMA = ? AND " & _
                                                                  "PROJEKT = ? AND " & _
                                                                  "OZ = ?"
                            .Parameters.Add("VA_MENGE", Odbc.OdbcType.Decimal).Value = _menge
                        End If

                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz

                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()

                        ' The log row is added only after the UPDATE succeeded. Any exception in
                        ' this block is reported through Fehlermeldung, leaving no log entry, and
                        ' printing continues.
                        drPROT = dtPROT.NewRow
                        ' KAS113.KAS113_LSHIFT gets the item number and the G_ fields. G_DROZ is
                        ' read right after this call as the item label of the log text, so the
                        ' call must come first.
                        Call KAS113.KAS113_LSHIFT(_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                        Dim lf_MÜ_Text As String = ""
                        If Me.tsm_MÜ_LV.Checked = True Then
                            lf_MÜ_Text = ": Mengenübertrag in LV Menge = "
                        ElseIf Me.tsm_MÜ_SF.Checked = True Then
                            lf_MÜ_Text = ": Mengenübertrag in SF Menge = "
                        Else
                            lf_MÜ_Text = ": Mengenübertrag in VA Menge = "
                        End If

                        ' The log always shows three decimals, even when NaKo23 = 2.
                        drPROT("TEXT") = G_DROZ & lf_MÜ_Text & _menge.ToString("###,###,##0.000")
                        dtPROT.Rows.Add(drPROT)
                        ' AnzahlHinweise is a form field that counts log entries, one for each
                        ' successful write-back.
                        AnzahlHinweise = AnzahlHinweise + 1
                    End With

                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim e As New Fehlermeldung(st, ex, False)
                Finally
                    If Not mycmd Is Nothing Then
                        mycmd.Dispose()
                    End If
                End Try
            End If
        End If

        ''. 95 ----------OPTIONALE POSITIONSSUMMEN -------------------------------------------------
        If Me.CB_ERG.Checked = True Then
            ' The item total row (group 290) is written only when CB_ERG is on, CB_1BL is off and
            ' _art is "D".
            If CB_1BL.Checked = True Then
            Else

                If _art = "D" Then
                    tmpDataRow = LLDRUCK.Tables("POSITION").NewRow

                    tmpDataRow("GRUPPE") = "290"
                    tmpDataRow("Verbindung") = Verbindung
                    tmpDataRow("Verteiler") = verteiler_nr

                    tmpDataRow("OZ") = ""
                    tmpDataRow("KURZTEXT") = ""
                    ' MENGE shows _menge, which includes any carried quantity, so with CB_VORTRAG
                    ' it can differ from the sum of the sheet subtotals.
                    tmpDataRow("MENGE") = _menge.ToString("###,###,##0.000")
                    If NaKo23 = 2 Then
                        tmpDataRow("MENGE") = _menge.ToString("###,###,##0.00")
                    End If


                    tmpDataRow("ME") = _me

                    tmpDataRow("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                    tmpDataRow("OZ_Aktuell_KT") = OZ_Aktuell_KT

                    If CB_EP.Checked = True Then
                        ' Priced with EPOptional, not _ep, and rounded to cents away from zero
                        ' before it is added to GSOptional. Example: 15.500 at 3.99 gives 61.845,
                        ' shown as 61.85.
                        tmpDataRow("GP_Optional") = Math.Round(_menge * EPOptional, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
                        ' GSOptional is a form field, so the optional total keeps growing over all
                        ' items printed with CB_EP on.
                        GSOptional = GSOptional + Math.Round(_menge * EPOptional, 2, MidpointRounding.AwayFromZero)

                    Else
                        tmpDataRow("GP_Optional") = ""
                    End If
                    LLDRUCK.Tables("POSITION").Rows.Add(tmpDataRow)
                End If

            End If
        End If

        If _art = "D" Then
            ''. 100 ----------ADRESSINFORMATIONEN -------------------------------------------------
            If Me.tsm_ADRINF.Checked = True Then
                ' One row is printed per note, followed by a closing 296 row. With no notes,
                ' neither is printed.
                If dtADR.Rows.Count > 0 Then
                    For intI = 0 To dtADR.Rows.Count - 1
                        tmpDataRow = LLDRUCK.Tables("POSITION").NewRow

                        tmpDataRow("GRUPPE") = "295"
                        tmpDataRow("Verbindung") = Verbindung
                        tmpDataRow("Verteiler") = verteiler_nr

                        ' Adress_Info takes the raw TEXT value without trimming. This method does
                        ' not filter dtADR by _oz, so the notes printed are whatever dtADR holds
                        ' when the call is made.
                        tmpDataRow("Adress_Info") = dtADR.Rows(intI).Item("TEXT")

                        LLDRUCK.Tables("POSITION").Rows.Add(tmpDataRow)
                    Next

                    ' The closing row of group 296 carries only the group and the link fields
                    ' Verbindung and Verteiler.
                    tmpDataRow = LLDRUCK.Tables("POSITION").NewRow
                    tmpDataRow("GRUPPE") = "296"
                    tmpDataRow("Verbindung") = Verbindung
                    tmpDataRow("Verteiler") = verteiler_nr
                    LLDRUCK.Tables("POSITION").Rows.Add(tmpDataRow)


                End If
            End If
        End If


    End Sub



End Class
