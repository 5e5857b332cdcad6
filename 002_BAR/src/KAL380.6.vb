' Builds the print data for one document number and, when archiving is selected, renders it to a
' file, mails it and writes a DMS text file. L_DRUCKEN reads the lines of KABRDA in ZEILE order
' and walks them once. It keeps running totals (gp_netto, zws and the shared gpn) and appends rows
' to LLDRUCK's POSITION table, each tagged with a GRUPPE code that the layout uses to place it.
' Price-free text entries are parked in dtSTEXT, report-block subtotals in dtBESU and per-rate
' sums in dtUSSUM, so that the later summary blocks can reuse them. After the loop it adds rows
' for the net sum, surcharge or discount, VAT, deductions, earlier payments and payment terms, in
' that order, because each step reads the gpn and gpb values left by the one before.
Imports System.IO
Imports System.Text
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.iBSVariable

Partial Public Class KAL380
    Inherits iBSForm


    ''' <summary>
    ''' Takes the document number as a string and reads the header from row 0 of dtKABRKO
    ''' throughout, so that table must already hold this document's header. H_TYP, verteiler_nr and
    ''' the LLDRUCK tables are shared form state; the method reads them and adds rows to them but
    ''' does not clear them.
    ''' </summary>
    Private Sub L_DRUCKEN(_renr As String)

        Try

            ' The certificate check runs only when the installation's customer abbreviation
            ' contains this tag, in any letter case. It also requires a header booked as 'X' in
            ' GEBUCHT with a positive customer number.
            If GLDLLVar.KundenKuerzel.ToUpper.IndexOf("TELVOMEX") >= 0 Then

                If iBSInt(dtKABRKO.Rows(0).Item("KD")) > 0 And iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim = "X" Then

                    ' The first call decides whether the customer needs a certificate at all. Only
                    ' then does the second call check it for the document date, and the prompt
                    ' appears when that second check returns False.
                    If iBSMod_Besch_ist_Aut_pruefen("D", iBSInt(dtKABRKO.Rows(0).Item("KD")), cnnPGMDBIBS) = True Then

                        If iBSMod_Besch_Pruefen("D", iBSInt(dtKABRKO.Rows(0).Item("KD")), H_DATUM.DateTime, False, Nothing) Then
                        Else

                            ' ASKText is rebuilt from empty. T0 to T5 are the text lines and B0 to
                            ' B5 the button captions, with unused slots set to empty strings; BI
                            ' is set before ASK shows the dialog.
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Rechnung '" & _renr & "' konnte nicht gedruckt werden!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Grund: Eine erforderliche Bescheinigung ist nicht vorhanden!")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "Abbruch")
                            PutItemID(ASKText, "B1", "Trotzdem drucken")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "F")
                            ASK()

                            ' Printing stops when ASK leaves DollarStatus at 1, and DollarStatus
                            ' is set to -1 on the way out. Any other value lets printing go on
                            ' despite the missing certificate.
                            If DollarStatus = 1 Then
                                DollarStatus = -1
                                Exit Sub
                            End If

                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            ' An error in the certificate check is only reported through GL.Fehlermeldung, and
            ' printing still continues.
            Dim st As New StackTrace
            Dim Fehler As New GL.Fehlermeldung(st, ex)
        End Try

        ' L_DEF_KOP runs with the same number before any POSITION row is built. It also runs when
        ' the check above failed with an exception.
        L_DEF_KOP(_renr)

        Dim aa, be As Integer


        aa = 0 : be = 0

        ' For type 'R', the DD_BKR value holds two dot-separated numbers, taken as JAHR and BKR;
        ' for example '5.12' gives 5 and 12. A value without a dot makes Elemente(1) throw outside
        ' any Try, so the caller gets the exception. Every other type queries with 0 and 0.
        If H_TYP.Value = "R" Then
            Dim Elemente() As String = DD_BKR.Value.split("."c)
            aa = iBSInt(Elemente(0)) : be = iBSInt(Elemente(1))
        End If

        Dim myOdbcCommand As New OdbcCommand

        Try
            myOdbcCommand.Parameters.Clear()
            myOdbcCommand.Connection = cnnPGMKAIBS
            ' ODBC binds '?' placeholders by position, so the Add calls must keep the order of the
            ' placeholders. ORDER BY ZEILE matters because the loop below carries subtotals and
            ' report blocks from one line to the next.
            myOdbcCommand.CommandText = "SELECT * FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ? ORDER BY ZEILE ASC"
            myOdbcCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
            myOdbcCommand.Parameters.Add("TYP", OdbcType.Char).Value = H_TYP.Value
            myOdbcCommand.Parameters.Add("JAHR", OdbcType.Char).Value = aa
            myOdbcCommand.Parameters.Add("BKR", OdbcType.Char).Value = be
            myOdbcCommand.Parameters.Add("NUMMER", OdbcType.Char).Value = _renr
            myOdbcCommand.CommandType = CommandType.Text
            daKABRDA.SelectCommand = myOdbcCommand
            dtKABRDA = New DataTable
            daKABRDA.Fill(dtKABRDA)
            ' A document without lines, or a failed query, ends the method here before any
            ' POSITION row is added for it.
            If dtKABRDA.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            ' The command is disposed in every case, including the early Exit Sub inside the Try.
            If Not myOdbcCommand Is Nothing Then myOdbcCommand.Dispose()
        End Try


        Dim kz, tx As String : kz = "" : tx = ""
        ' zl comes from MENGE, ep from FAKTOR and pro from PROZENT; re_ep is the line amount.
        ' gp_netto is the running net since the last 'Z' line and feeds that line's subtotal.
        Dim ep, re_ep, zl, gp_netto, pro As Decimal : ep = 0 : re_ep = 0 : zl = 0 : gp_netto = 0 : pro = 0
        ' gpn is the form-level net total. It is reset here, built up line by line, and later read
        ' by the surcharge, VAT, ZUGFeRD, payment-term and DMS steps.
        gpn = 0

        ' bs counts the 'B' lines seen so far. bb and bt hold the report number and text of the
        ' block whose subtotal is still open.
        Dim bs As Integer : bs = 0
        Dim bb, bt As String : bb = "" : bt = ""

        ' zws sums the line amounts of the open report block and is printed as its group-110
        ' subtotal. neu_zws carries the value a 'Z' line shows as its new subtotal.
        Dim gp_zws, zws, neu_zws As Decimal : gp_zws = 0.0 : zws = 0.0 : neu_zws = 0.0
        ' ust_0, ust_7 and ust_19 collect line amounts at 0, 7 and 19 percent VAT; amounts at any
        ' other rate go into none of them. ust_0 later switches how the group-350M VAT is
        ' computed.
        Dim ust_0, ust_7, ust_19 As Decimal : ust_0 = 0.0 : ust_7 = 0.0 : ust_19 = 0.0

        Dim row As DataRow

        Try

            ' One pass over the lines; kz from column KZ selects how a line is priced and where
            ' its row ends up.
            For i As Integer = 0 To dtKABRDA.Rows.Count - 1

                kz = iBSStr(dtKABRDA.Rows(i).Item("KZ"))

                If kz = "B" Then

                    ' The first 'B' line only opens a block by remembering its number and text;
                    ' nothing is printed for the block yet.
                    If bs = 0 Then

                        bb = iBSStr(dtKABRDA.Rows(i).Item("BNR")).Trim
                        bt = iBSStr(dtKABRDA.Rows(i).Item("TEXT")).Trim

                    End If

                    bs += 1

                    ' With tsm_BAUS checked, bs is reset on each 'B' line, so no block subtotal
                    ' and no dtBESU entry is produced inside the loop.
                    If tsm_BAUS.Checked = True Then
                        bs = 0
                    End If

                    ' From the second 'B' line on, the open block is closed. Its sum goes to
                    ' dtBESU and to a group-110 'Summe:' row, zws restarts at zero, and the new
                    ' line's number and text open the next block. Example: B1, lines worth 100 and
                    ' 50, then B2 give a subtotal of 150 for B1, assuming the B lines carry no
                    ' amount.
                    If bs > 1 Then

                        Dim rowBESU As DataRow = dtBESU.NewRow
                        rowBESU.Item("BN") = bb
                        rowBESU.Item("BT") = bt
                        ' BS is stored as formatted text, so the group-622 listing later reads it
                        ' back through iBSDec.
                        rowBESU.Item("BS") = zws.ToString("###,###,##0.00")
                        dtBESU.Rows.Add(rowBESU)

                        row = LLDRUCK.Tables("POSITION").NewRow()
                        row.Item("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                        row.Item("Rechnungsnummer") = _renr
                        row.Item("Verteiler") = verteiler_nr
                        row.Item("GRUPPE") = "110"
                        row.Item("Leistungsbeschreibung") = "Summe:" & bt
                        row.Item("Berichtsnummer") = bb
                        row.Item("GP") = zws
                        row.Item("KZ") = "Z"
                        LLDRUCK.Tables("POSITION").Rows.Add(row)

                        zws = 0.0

                        bb = iBSStr(dtKABRDA.Rows(i).Item("BNR")).Trim
                        bt = iBSStr(dtKABRDA.Rows(i).Item("TEXT")).Trim

                    End If

                End If

                ' A fresh POSITION row is prepared for each line. It is added only in the non-'N'
                ' branch further down, and not for '#' or 'S' lines.
                row = LLDRUCK.Tables("POSITION").NewRow()

                tx = iBSStr(dtKABRDA.Rows(i).Item("TEXT")).Trim
                ' TEZEI is removed from the line text before the text is printed or compared.
                tx = tx.Replace(TEZEI, "")

                zl = iBSDec(dtKABRDA.Rows(i).Item("MENGE"))
                ep = iBSDec(dtKABRDA.Rows(i).Item("FAKTOR"))
                pro = iBSDec(dtKABRDA.Rows(i).Item("PROZENT"))

                neu_zws = 0.0

                ' A 'Z' line closes the run that gp_netto has summed since the last 'Z'. With
                ' PROZENT 0 it just shows that run; with a percentage it adds a surcharge on it.
                If kz = "Z" Then

                    gp_zws = iBSDec(dtKABRDA.Rows(i).Item("PROZENT"))

                    ' With no percentage, the rounded term is 0, so gpn is unchanged. The line
                    ' shows gp_netto as its amount and as the new subtotal without counting it
                    ' twice. Example: lines of 300 and 200 give re_ep 500 and neu_zws 500.
                    If gp_zws = 0 Then
                        re_ep = Math.Round(gp_netto * gp_zws / 100, 2, MidpointRounding.AwayFromZero)   ' 2014-11-14
                        gpn += re_ep
                        re_ep = gp_netto
                        neu_zws = gp_netto
                        gp_netto = 0.0
                        zl = 0.0
                    Else
                        ' ep shows the base, and the percentage of it becomes the line amount
                        ' added to gpn and zws. Example: gp_netto 1000 and PROZENT 5 give re_ep
                        ' 50.00 and neu_zws 1050.00.
                        ep = gp_netto
                        re_ep = Math.Round(gp_netto * gp_zws / 100, 2, MidpointRounding.AwayFromZero)   ' 2014-11-14
                        gpn += re_ep
                        neu_zws = gp_netto + re_ep
                        zws = zws + re_ep
                    End If

                    ' Each 'Z' line starts a new run, so the next percentage subtotal applies only
                    ' to the lines after it.
                    gp_netto = 0.0

                ElseIf kz = "P" Then

                    ' A 'P' line deducts pro percent of its own FAKTOR. Example: ep 200 and pro 10
                    ' give re_ep -20.00, which is counted in both gpn and gp_netto.
                    re_ep = Math.Round(ep * pro / -100, 2, MidpointRounding.AwayFromZero)   ' 2014-11-14
                    gpn += re_ep
                    gp_netto = gp_netto + re_ep

                ElseIf kz = "R" And tx = "" Then
                    ' An 'R' line without text prints its ANSATZ value as the description instead.
                    tx = iBSStr(dtKABRDA.Rows(i).Item("ANSATZ")).Trim

                ElseIf kz = "A" Then

                    ' 'A' lines carry no amount; '#' and 'S' lines are not priced here at all.
                    re_ep = 0

                ElseIf kz = "#" Then

                ElseIf kz = "S" Then

                Else

                    ' With tsm_DRUNA checked, a percentage is folded into the unit price and noted
                    ' in the text. pro is then cleared so the amount below does not apply it
                    ' twice. Example: ep 100 and pro 5 become ep 105.00 and pro 0.
                    If tsm_DRUNA.Checked = True Then
                        If pro <> 0 Then
                            tx = tx & vbCrLf & pro.ToString("##0.00") & " % auf 100 % EP = " & ep.ToString("###,###,##0.00") & " €"
                            ep = Math.Round(ep + ep * pro / 100, 2, MidpointRounding.AwayFromZero)
                            pro = 0
                        End If
                    End If

                    ' With no quantity and no price, the amount is 0. With no quantity, it is the
                    ' flat price ep plus pro percent. Otherwise it is quantity times price plus
                    ' pro percent. Example: zl 3, ep 12.50 and pro 10 give 37.50 + 3.75 = 41.25.
                    ' Each result is rounded to cents, with halves rounded away from zero.
                    If zl = 0 And ep = 0 Then

                        re_ep = 0

                    ElseIf zl = 0 Then

                        re_ep = Math.Round(ep + ep * pro / 100, 2, MidpointRounding.AwayFromZero)       ' 2014-11-14

                    Else

                        re_ep = Math.Round((zl * ep) + (zl * ep * pro / 100), 2, MidpointRounding.AwayFromZero) ' 2014-11-14

                    End If


                    ' Lines priced in this branch count in both the document net gpn and the 'Z'
                    ' run gp_netto.
                    gpn += re_ep
                    gp_netto = gp_netto + re_ep


                    ' A line with its own VAT key calls L_LESE_MW, and the following test reads
                    ' the rate from mwst_satz. mwst_satz is then set back to the header rate
                    ' mwst_satz_rko for the next line.
                    If iBSInt(dtKABRDA.Rows(i).Item("UST")) > 0 Then


                        L_LESE_MW(iBSInt(dtKABRDA.Rows(i).Item("UST")))

                        If mwst_satz = 0 Then
                            ust_0 += re_ep
                        ElseIf mwst_satz = 7 Then
                            ust_7 += re_ep
                        ElseIf mwst_satz = 19 Then
                            ust_19 += re_ep
                        End If

                        mwst_satz = mwst_satz_rko

                    Else

                        ' Without a VAT key, the line falls under the current mwst_satz. A 0 rate
                        ' is not added to ust_0 in this branch.
                        If mwst_satz = 7 Then
                            ust_7 += re_ep
                        ElseIf mwst_satz = 19 Then
                            ust_19 += re_ep
                        End If


                    End If

                End If

                ' POSITION rows carry the number, the copy number and both joined by a dot. The
                ' DataRelation built later uses that joined value as its key; for example, number
                ' 4711 and copy 1 give '4711.1'.
                row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                row("Rechnungsnummer") = _renr
                row("Verteiler") = verteiler_nr

                ' An 'N' line prints no row of its own. It closes an open report block with a
                ' group-110 subtotal and then calls L_GR999.
                If kz = "N" Then

                    ' A block is open here only from the second 'B' line on. Its subtotal row is
                    ' added, zws restarts, and the 'N' line's number and text become the current
                    ' block. Unlike the 'B' case, no dtBESU entry is written.
                    If bs > 1 Then

                        row = LLDRUCK.Tables("POSITION").NewRow()

                        row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                        row("Rechnungsnummer") = _renr
                        row("Verteiler") = verteiler_nr
                        row("GRUPPE") = "110"
                        row("Leistungsbeschreibung") = "Summe:" & bt
                        row("Berichtsnummer") = bb
                        row("GP") = zws
                        row.Item("KZ") = "Z"

                        LLDRUCK.Tables("POSITION").Rows.Add(row)

                        zws = 0.0

                        bb = iBSStr(dtKABRDA.Rows(i).Item("BNR")).Trim
                        bt = iBSStr(dtKABRDA.Rows(i).Item("TEXT")).Trim


                    End If

                    L_GR999(_renr)

                Else

                    row("GRUPPE") = "100"

                    ' Report number and article number come straight from the line.
                    row("Berichtsnummer") = iBSStr(dtKABRDA.Rows(i).Item("BNR")).Trim

                    row("Artikelnummer") = iBSStr(dtKABRDA.Rows(i).Item("ARTIKEL")).Trim

                    Try


                        ' Without an article number, a position number is built from the filled
                        ' outline levels, highest first. Example: ST2 '02', ST1 '1' and POS '10'
                        ' give '02.1.10'. Any error here leaves the article number as read.
                        If row("Artikelnummer") = "" And iBSStr(dtKABRDA.Rows(i).Item("POS")).Trim <> "" Then

                            If iBSStr(dtKABRDA.Rows(i).Item("ST3")).Trim <> "" Then
                                row("Artikelnummer") = iBSStr(dtKABRDA.Rows(i).Item("ST3")).Trim & "." _
                                                            & iBSStr(dtKABRDA.Rows(i).Item("ST2")).Trim & "." _
                                                            & iBSStr(dtKABRDA.Rows(i).Item("ST1")).Trim & "." _
                                                            & iBSStr(dtKABRDA.Rows(i).Item("POS")).Trim
                            ElseIf iBSStr(dtKABRDA.Rows(i).Item("ST2")).Trim <> "" Then
                                row("Artikelnummer") = iBSStr(dtKABRDA.Rows(i).Item("ST2")).Trim & "." _
                                                            & iBSStr(dtKABRDA.Rows(i).Item("ST1")).Trim & "." _
                                                            & iBSStr(dtKABRDA.Rows(i).Item("POS")).Trim
                            ElseIf iBSStr(dtKABRDA.Rows(i).Item("ST1")).Trim <> "" Then
                                row("Artikelnummer") = iBSStr(dtKABRDA.Rows(i).Item("ST1")).Trim & "." _
                                                            & iBSStr(dtKABRDA.Rows(i).Item("POS")).Trim
                            Else
                                row("Artikelnummer") = iBSStr(dtKABRDA.Rows(i).Item("POS")).Trim
                            End If

                        End If

                    Catch ex As Exception

                    End Try
                    row("Leistungsbeschreibung") = tx
                    row("KZ") = iBSStr(dtKABRDA.Rows(i).Item("KZ")).Trim
                    row("Mengeneinheit") = iBSStr(dtKABRDA.Rows(i).Item("ME")).Trim
                    row("Lieferdatum") = dtKABRDA.Rows(i).Item("DATUM")
                    ' The 'dd/MM/yyyy' pattern uses the culture's date separator. With a dot
                    ' separator, Date.MinValue gives '01.01.0001', which prints as an empty
                    ' alternative date.
                    Dim str_datum As String = iBSDate(dtKABRDA.Rows(i).Item("DATUM")).ToString("dd/MM/yyyy")
                    Try
                        If str_datum = "01.01.0001" Then
                            str_datum = ""
                        ElseIf str_datum.Length = 8 Then
                            str_datum = "0" & str_datum.Substring(0, 1) & ".0" & str_datum.Substring(2, 1) & "." & str_datum.Substring(4, 4)
                        ElseIf str_datum.Length = 9 Then
                            str_datum = "0" & str_datum
                        End If
                        row("Lieferdatum_Alternativ") = str_datum
                    Catch ex As Exception
                        str_datum = ""
                    End Try

                    ' A 'Z' line already added its surcharge to zws above and shows neu_zws. Every
                    ' other line adds its amount to the open block sum here.
                    If kz = "Z" Then
                        row("Neue_Zwischensumme") = neu_zws
                    Else
                        zws = zws + re_ep
                    End If

                    row("Menge") = zl
                    row("EP") = ep
                    row("GP") = re_ep
                    row("Prozent") = pro
                    row("Erlöskonto") = iBSInt(dtKABRDA.Rows(i).Item("ELKO"))
                    row("Kostenstelle") = iBSInt(dtKABRDA.Rows(i).Item("KOST"))
                    ' Kostenträger holds BMENGE times 100, rounded to a whole number; for example,
                    ' 1.25 becomes 125.
                    row("Kostenträger") = iBSInt(Math.Round(iBSDec(dtKABRDA.Rows(i).Item("BMENGE")) * 100, 0))

                    ' The printed MWST column shows the header rate unless the line has its own
                    ' VAT key.
                    mwst_satz = mwst_satz_rko

                    If iBSInt(dtKABRDA.Rows(i).Item("UST")) > 0 Then
                        L_LESE_MW(iBSInt(dtKABRDA.Rows(i).Item("UST")))
                    End If

                    row("MWST") = mwst_satz


                    ' For installations with that customer tag, the rate is reset to the header
                    ' rate before the per-rate sums below. The line's own rate is printed, but its
                    ' amount is summed under the header rate.
                    If GLDLLVar.KundenKuerzel.ToUpper.IndexOf("TELVOMEX") >= 0 Then

                        mwst_satz = mwst_satz_rko

                    End If


                    Dim bool_Drin As Boolean = False

                    ' dtUSSUM keeps one row per VAT rate. The amount is added to the first row
                    ' whose PRO equals the rate and rounded to cents. A new row is added only for
                    ' a non-zero amount, so zero lines never create a rate of their own.
                    For Each dr As DataRow In dtUSSUM.Rows
                        If iBSDec(dr.Item("PRO")) = mwst_satz Then
                            dr.Item("SUM") = Math.Round(dr.Item("SUM") + re_ep, 2, MidpointRounding.AwayFromZero)
                            bool_Drin = True
                            Exit For
                        End If
                    Next

                    If bool_Drin = False Then

                        If re_ep <> 0 Then
                            Dim rowUSSUM As DataRow = dtUSSUM.NewRow
                            rowUSSUM.Item("SUM") = re_ep
                            rowUSSUM.Item("PRO") = mwst_satz
                            dtUSSUM.Rows.Add(rowUSSUM)
                        End If

                    End If


                    ' Text, report-header, '#' and 'S' lines are shown without quantities, prices,
                    ' accounts or unit.
                    If kz = "*" Or kz = "B" Or kz = "#" Or kz = "S" Then
                        row("Menge") = 0
                        row("EP") = 0
                        row("GP") = 0
                        row("Prozent") = 0
                        row("Mengeneinheit") = ""
                        row("Erlöskonto") = 0
                        row("Kostenstelle") = 0
                        row("Kostenträger") = 0
                    End If

                    ' '#' and 'S' lines go to dtSTEXT instead of POSITION. A '#' line also keeps
                    ' its price, percentage, rate and VAT key for the deduction blocks after the
                    ' loop; an 'S' line keeps only text and kind.
                    If kz = "#" Or kz = "S" Then

                        Dim row2 As DataRow = dtSTEXT.NewRow
                        row2("TEXT") = tx
                        row2("KZ") = kz

                        If kz = "#" Then
                            row2("EP") = ep
                            row2("Prozent") = pro
                            row2("UST") = mwst_satz
                            row2("USTNR") = iBSInt(dtKABRDA.Rows(i).Item("UST"))
                        End If

                        dtSTEXT.Rows.Add(row2)

                    Else

                        LLDRUCK.Tables("POSITION").Rows.Add(row)

                    End If

                    ' Some lines are left out of ZUGFeRD: '*' and 'B' lines, lines whose text
                    ' contains 'zwischensumme' in any case, and lines without a unit unless they
                    ' are 'Z'.
                    Dim lei_me As String = iBSStr(row("Mengeneinheit")).Trim

                    If kz = "*" Then

                    ElseIf kz = "B" Then

                    ElseIf tx.ToLower.IndexOf("zwischensumme") >= 0 Then

                    ElseIf lei_me = "" And kz <> "Z" Then

                    Else

                        ' ZUGFeRD lines are collected only when ZUGFeRD or XRechnung output is
                        ' selected. The unit and quantity are read back from the POSITION row.
                        If CB_ZUG.Checked = True Or CB_XRECHNUNG.Checked = True Then
                            L_ZUGFeRD_OZ(iBSStr(row("Mengeneinheit")).Trim, iBSDec(row("Menge")), tx, ep, re_ep)
                        End If

                    End If

                End If

                ' Line values are cleared for the next line; gp_netto, zws, bs and the VAT sums
                ' carry over.
                re_ep = 0
                ep = 0
                zl = 0

            Next

        Catch ex As Exception
            ' An error on any line abandons the whole print after reporting it, leaving the rows
            ' added so far in LLDRUCK.
            Dim st As New StackTrace
            Dim Fehler As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally

        End Try

        ' After the last line, the open block is closed. Unlike inside the loop, bs > 0 is enough
        ' here, so a document with a single 'B' block still gets its subtotal and dtBESU entry.
        If tsm_BAUS.Checked Then bs = 0

        If bs > 0 Then

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "110"
            row("Leistungsbeschreibung") = "Summe:" & bt
            row("GP") = zws
            row.Item("KZ") = "Z"

            LLDRUCK.Tables("POSITION").Rows.Add(row)

            Dim rowBESU As DataRow = dtBESU.NewRow
            rowBESU.Item("BN") = bb
            rowBESU.Item("BT") = bt
            rowBESU.Item("BS") = zws.ToString("###,###,##0.00")
            dtBESU.Rows.Add(rowBESU)


        End If

        Try

            ' Group-110 rows of POSITION receive report texts from dtBESU in order, so the n-th
            ' such row gets the n-th entry. The pass covers the whole POSITION table, and an index
            ' past the end of dtBESU ends it through the ignored exception.
            If dtBESU.Rows.Count > 0 Then

                Dim yyy As Integer = 0

                For xxx As Integer = 0 To LLDRUCK.Tables("POSITION").Rows.Count - 1
                    If LLDRUCK.Tables("POSITION").Rows(xxx).Item("GRUPPE") = "110" Then
                        LLDRUCK.Tables("POSITION").Rows(xxx).Item("Bericht_Text") = iBSStr(dtBESU.Rows(yyy).Item("BT")).Trim
                        yyy += 1
                    End If
                Next

            End If

        Catch ex As Exception

        End Try

        ' Group 300 carries the net total gpn, worded for offers when H_TYP is 'A'.
        row = LLDRUCK.Tables("POSITION").NewRow()
        row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
        row("Rechnungsnummer") = _renr
        row("Verteiler") = verteiler_nr
        row("GRUPPE") = "300"
        If H_TYP.Value = "A" Then
            row("Leistungsbeschreibung") = "Nettoangebotssumme"
        Else
            row("Leistungsbeschreibung") = "Nettorechnungssumme"
        End If
        row("GP") = gpn
        LLDRUCK.Tables("POSITION").Rows.Add(row)


        ' A header percentage in ZUSCHLAG_PR adjusts the net. nl is that percentage of gpn; it is
        ' printed with reversed sign and subtracted from gpn. Example: gpn 1000 and 3 give a row
        ' of -30.00 and gpn 970.00, while -2 gives +20.00 and gpn 1020.00.
        If iBSDec(dtKABRKO.Rows(0).Item("ZUSCHLAG_PR")) <> 0 Then

            Dim nl As Decimal = Math.Round(gpn * iBSDec(dtKABRKO.Rows(0).Item("ZUSCHLAG_PR")) / 100, 2, MidpointRounding.AwayFromZero) ' 2014-11-14

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "305"

            ' Positive percentages are worded as a discount and negative ones as a surcharge. The
            ' amount and sign handling is the same in both branches.
            If iBSDec(dtKABRKO.Rows(0).Item("ZUSCHLAG_PR")) > 0 Then
                row("Leistungsbeschreibung") = "abzüglich " & iBSDec(dtKABRKO.Rows(0).Item("ZUSCHLAG_PR")).ToString("##0.00") & " % Nachlaß"
                row("GP") = nl * -1
                row("Prozent") = iBSDec(dtKABRKO.Rows(0).Item("ZUSCHLAG_PR"))
            Else
                row("Leistungsbeschreibung") = "zuzüglich " & iBSDec(dtKABRKO.Rows(0).Item("ZUSCHLAG_PR")).ToString("##0.00") & " % Zulage"
                row("GP") = nl * -1
                row("Prozent") = iBSDec(dtKABRKO.Rows(0).Item("ZUSCHLAG_PR"))
            End If

            LLDRUCK.Tables("POSITION").Rows.Add(row)

            gpn = gpn - nl


            ' Group 306 shows the adjusted net, which the VAT and gross steps below use.
            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "306"
            row("Leistungsbeschreibung") = "Neue Zwischensumme"
            row("GP") = gpn
            LLDRUCK.Tables("POSITION").Rows.Add(row)


        End If

        ' For header ART 'A' with tsm_AZNETTO checked, dtSTEXT entries are shown as net
        ' deductions. This produces a 352Z row with the current net, a 352U row, one 352A row per
        ' entry, a 352S total and a 353 row with the reduced net.
        If tsm_AZNETTO.Checked = True And iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim = "A" Then

            If dtSTEXT.Rows.Count > 0 Then

                row = LLDRUCK.Tables("POSITION").NewRow()
                row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                row("Rechnungsnummer") = _renr
                row("Verteiler") = verteiler_nr
                row("GRUPPE") = "352Z"

                row("Leistungsstand") = gpn.ToString("###,###,##0.00")

                LLDRUCK.Tables("POSITION").Rows.Add(row)

                row = LLDRUCK.Tables("POSITION").NewRow()
                row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                row("Rechnungsnummer") = _renr
                row("Verteiler") = verteiler_nr
                row("GRUPPE") = "352U"

                LLDRUCK.Tables("POSITION").Rows.Add(row)

                Dim vv_ep As Decimal : vv_ep = 0
                Dim vv_gs As Decimal : vv_gs = 0
                Dim vv_gp As Decimal : vv_gp = 0

                For Each dr As DataRow In dtSTEXT.Rows

                    If iBSDec(dr.Item("EP")) = 0 Then Continue For

                    ' Entries without a price are skipped here and printed later as closing text
                    ' in group 390. Entries whose text contains '!' are skipped as well.
                    If iBSStr(dr.Item("TEXT")).Trim.ToLower.IndexOf("!") >= 0 Then
                        Continue For
                    End If

                    vv_ep = iBSDec(dr.Item("EP"))

                    ' Prices are forced negative so that each entry reduces the total. Example: EP
                    ' 500 and Prozent 19 give net -500.00, VAT -95.00 and gross -595.00.
                    If vv_ep > 0 Then
                        vv_ep = vv_ep * -1
                    End If

                    vv_gs += vv_ep

                    row = LLDRUCK.Tables("POSITION").NewRow()
                    row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                    row("Rechnungsnummer") = _renr
                    row("Verteiler") = verteiler_nr
                    row("GRUPPE") = "352A"
                    row("Bruttoabzug_Mwst_Prozent") = iBSDec(dr.Item("Prozent")).ToString("#0.00")
                    ' The VAT part is formatted and read back through iBSDec. The gross amount and
                    ' the running VAT sum vv_gp use that read-back value.
                    row("Bruttoabzug_Mwst") = (iBSDec(dr.Item("Prozent")) * vv_ep / 100).ToString("###,###,##0.00")
                    vv_gp += iBSDec(row("Bruttoabzug_Mwst"))
                    row("Bruttoabzug_Netto") = vv_ep.ToString("###,###,##0.00")
                    row("Bruttoabzug_Netto_Dez") = vv_ep
                    row("Leistungsbeschreibung") = dr.Item("TEXT")
                    row("Bruttoabzug_Brutto") = (vv_ep + iBSDec(row("Bruttoabzug_Mwst"))).ToString("###,###,##0.00")
                    row("Bruttoabzug_Brutto_Dez") = iBSDec(row("Bruttoabzug_Brutto"))
                    row("Bruttoabzug_Mwst_Dez") = iBSDec(row("Bruttoabzug_Mwst"))
                    LLDRUCK.Tables("POSITION").Rows.Add(row)

                Next

                If vv_gs <> 0 Then

                    row = LLDRUCK.Tables("POSITION").NewRow()
                    row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                    row("Rechnungsnummer") = _renr
                    row("Verteiler") = verteiler_nr
                    row("GRUPPE") = "352S"
                    row("Bruttoabzug_Netto") = vv_gs.ToString("###,###,##0.00")
                    row("Bruttoabzug_Mwst") = vv_gp.ToString("###,###,##0.00")
                    row("Bruttoabzug_Brutto") = (vv_gs + vv_gp).ToString("###,###,##0.00")
                    LLDRUCK.Tables("POSITION").Rows.Add(row)

                End If

                If vv_gs <> 0 Then

                    ' gpn is lowered by the deducted net before the 353 row shows it, so the VAT
                    ' and gross steps below work on the reduced net.
                    gpn += vv_gs


                    row = LLDRUCK.Tables("POSITION").NewRow()
                    row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                    row("Rechnungsnummer") = _renr
                    row("Verteiler") = verteiler_nr
                    row("GRUPPE") = "353"
                    row("Bruttoabzug_Brutto") = vv_gs.ToString("###,###,##0.00")
                    row("Bruttoabzug_Anforderung") = gpn.ToString("###,###,##0.00")
                    row("Bruttoabzug_Brutto_Dez") = vv_gs
                    row("Bruttoabzug_Anforderung_Dez") = gpn
                    LLDRUCK.Tables("POSITION").Rows.Add(row)

                End If

            End If

        End If

        ' GEBUCHT 'Z' or 'X' sets bl_ust, which prints P13_T, and 'Z' or 'Y' sets bl_vorsteuer,
        ' which prints P14_T; 'Z' sets both.
        Dim bl_ust As Boolean = False

        If iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim = "Z" Or
           iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim = "X" Then
            bl_ust = True
        End If

        Dim bl_vorsteuer As Boolean = False

        If iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim = "Z" Or
           iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim = "Y" Then
            bl_vorsteuer = True
        End If


        ' With tsm_P13 checked on a header that has bl_ust set, the whole VAT and gross block is
        ' skipped. gpb is then set to gpn after the label further down.
        If Not (tsm_P13.Checked = True And bl_ust = True) Then

            ' Counts the rates with a non-zero sum. Exactly one selects the single-rate
            ' calculation; any other count, including none, selects the per-rate listing.
            Dim anz_mwst_sätze As Integer = 0

            For Each dr As DataRow In dtUSSUM.Rows

                If iBSDec(dr.Item("SUM")) <> 0 Then

                    anz_mwst_sätze += 1

                End If

            Next


            ' mwst_satz is cleared for 'Z' or 'X' headers so that the single-rate VAT becomes 0.
            ' It is restored from muster_mwst_satz once the VAT rows are built.
            Dim muster_mwst_satz As Decimal : muster_mwst_satz = mwst_satz

            If iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim = "Z" Or
               iBSStr(dtKABRKO.Rows(0).Item("GEBUCHT")).Trim = "X" Then
                mwst_satz = 0
            End If

            Dim zuschlag_mwst As Decimal : zuschlag_mwst = 0

            ' With one rate, VAT is mwst_satz percent of gpn, rounded to cents. Example: gpn
            ' 1000.00 at 19 gives 190.00 and gpb 1190.00. The rate used is mwst_satz, not the PRO
            ' of the dtUSSUM row.
            If anz_mwst_sätze = 1 Then

                zuschlag_mwst = Math.Round(gpn * mwst_satz / 100, 2, MidpointRounding.AwayFromZero)

                row = LLDRUCK.Tables("POSITION").NewRow()

                row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                row("Rechnungsnummer") = _renr
                row("Verteiler") = verteiler_nr
                row("GRUPPE") = "310"
                row("Leistungsbeschreibung") = "Mehrwertsteuer"
                row("Prozent") = mwst_satz
                row("GP") = zuschlag_mwst
                LLDRUCK.Tables("POSITION").Rows.Add(row)

                gpb = gpn + zuschlag_mwst

            Else

                ' With several rates, one group-315 row is added per rate in ascending order. Each
                ' rate is rounded on its own and added to gpb. Example: 200 at 7 and 800 at 19
                ' give 14.00 and 152.00, so gpb is gpn plus 166.00.
                Dim dv As New DataView(dtUSSUM)
                dv.Sort = "PRO ASC"

                gpb = gpn

                For i As Integer = 0 To dv.Count - 1

                    Dim dr As DataRow = dv(i).Row

                    zuschlag_mwst = Math.Round(iBSDec(dr.Item("SUM")) * iBSDec(dr.Item("PRO")) / 100, 2, MidpointRounding.AwayFromZero)

                    row = LLDRUCK.Tables("POSITION").NewRow()
                    row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                    row("Rechnungsnummer") = _renr
                    row("Verteiler") = verteiler_nr
                    row("GRUPPE") = "315"
                    row("Leistungsbeschreibung") = "Mehrwertsteuer " & iBSDec(dr.Item("PRO")).ToString("##0.00") & " %"
                    row("Prozent") = iBSDec(dr.Item("PRO"))
                    row("EP") = iBSDec(dr.Item("SUM"))
                    row("GP") = zuschlag_mwst
                    LLDRUCK.Tables("POSITION").Rows.Add(row)

                    gpb += zuschlag_mwst

                Next

            End If

            mwst_satz = muster_mwst_satz

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "350"
            If H_TYP.Value = "A" Then
                row("Leistungsbeschreibung") = "Bruttoangebotssumme"
            Else
                row("Leistungsbeschreibung") = "Bruttorechnungssumme"
            End If
            ' Bruttoabzug_Vorhanden tells the layout whether the header carries a gross deduction
            ' in BABZUG.
            If iBSDec(dtKABRKO.Rows(0).Item("BABZUG")) = 0 Then
                row("Bruttoabzug_Vorhanden") = "N"
            Else
                row("Bruttoabzug_Vorhanden") = "J"
            End If

            row("Anforderung_Netto") = gpn.ToString("###,###,##0.00")

            row("GP") = gpb
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            row = LLDRUCK.Tables("POSITION").NewRow()

            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "350M"
            ' Without 0-percent lines, the VAT shown is gpb minus gpn. With them, the VAT is the
            ' header rate on the rest of the net, and gpb is recomputed. Example: gpn 1000, ust_0
            ' 200 and rate 19 give 152.00 and gpb 1152.00.
            If ust_0 = 0 Then
                row("Anforderung_Mwst") = (gpb - gpn).ToString("###,###,##0.00")
            Else
                row("Anforderung_Mwst") = ((gpn - ust_0) * (mwst_satz_rko / 100)).ToString("###,###,##0.00")
                gpb = gpn + iBSDec(row("Anforderung_Mwst"))
            End If
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            row = LLDRUCK.Tables("POSITION").NewRow()

            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "350B"
            row("Anforderung_Brutto") = gpb.ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(row)


            ' A separate group-350O row lists the amount without VAT only when there is one.
            If ust_0 <> 0 Then

                row = LLDRUCK.Tables("POSITION").NewRow()

                row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                row("Rechnungsnummer") = _renr
                row("Verteiler") = verteiler_nr
                row("GRUPPE") = "350O"
                row("Leistungsbeschreibung") = "Summe_ohne_UST"
                row("Summe_ohne_UST") = ust_0.ToString("###,###,##0.00")
                LLDRUCK.Tables("POSITION").Rows.Add(row)

            End If

        End If


        ' This block applies to header ART 'S', or KZ_RECHNUNG 'T', when dtSTEXT has entries. It
        ' lists '#' entries as gross deductions at their own rates and ends with a 370_05 row of
        ' the adjusted totals.
        If (iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim = "S" And dtSTEXT.Rows.Count > 0) Or
           (iBSStr(dtKABRKO.Rows(0).Item("KZ_RECHNUNG")).Trim = "T" And dtSTEXT.Rows.Count > 0) Then

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "370_01"
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "370_02"
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "370_03"
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            Dim vv_ep As Decimal : vv_ep = 0
            Dim vv_ss As Decimal : vv_ss = 0
            Dim vv_gs As Decimal : vv_gs = 0
            Dim vv_ms As Decimal : vv_ms = 0
            Dim vv_pro As Decimal : vv_pro = 0

            For Each dr As DataRow In dtSTEXT.Rows

                ' And binds tighter than Or, so the test is met by every entry for ART 'S'. For
                ' ART 'A' or 'N' with KZ_RECHNUNG 'T', it is met only by entries whose text
                ' contains '!'.
                If iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim = "S" Or
                   (iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim = "A" And iBSStr(dtKABRKO.Rows(0).Item("KZ_RECHNUNG")).Trim = "T") And
                     iBSStr(dr.Item("TEXT")).Trim.ToLower.IndexOf("!") >= 0 Or (iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim = "N" And iBSStr(dtKABRKO.Rows(0).Item("KZ_RECHNUNG")).Trim = "T") And iBSStr(dr.Item("TEXT")).Trim.ToLower.IndexOf("!") >= 0 Then

                    ' The '!' is removed from the entry itself, so the later loops over dtSTEXT
                    ' (groups 352 and 390) print the cleaned text.
                    dr.Item("TEXT") = dr.Item("TEXT").Replace("!", "")

                    If iBSStr(dr.Item("KZ")).Trim = "#" Then

                        vv_ep = iBSDec(dr.Item("EP"))
                        vv_pro = iBSDec(dr.Item("Prozent"))

                        ' The rate is chosen with later rules winning: the entry's Prozent, else
                        ' the current mwst_satz. A positive UST overrides both. A positive USTNR
                        ' overrides everything with the rate L_LESE_MW leaves in mwst_satz, which
                        ' is restored afterwards.
                        If vv_pro = 0 Then
                            vv_pro = mwst_satz
                        End If

                        If iBSInt(dr.Item("UST")) > 0 Then
                            vv_pro = iBSInt(dr.Item("UST"))
                        End If

                        If iBSInt(dr.Item("USTNR")) > 0 Then
                            Dim intmerk As Integer = mwst_satz
                            L_LESE_MW(iBSInt(dr.Item("USTNR")))
                            vv_pro = mwst_satz
                            mwst_satz = intmerk
                        End If

                        row = LLDRUCK.Tables("POSITION").NewRow()
                        row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                        row("Rechnungsnummer") = _renr
                        row("Verteiler") = verteiler_nr
                        row("GRUPPE") = "370_04"
                        row("Bruttoabzug_Mwst_Prozent") = vv_pro.ToString("#0.00")
                        ' Example: EP 100 at 19 gives VAT 19.00 and gross 119.00. vv_ms, vv_gs and
                        ' vv_ss sum the VAT, gross and net of the listed entries.
                        row("Bruttoabzug_Mwst") = (vv_pro * vv_ep / 100).ToString("###,###,##0.00")
                        row("Bruttoabzug_Netto") = vv_ep.ToString("###,###,##0.00")
                        row("Leistungsbeschreibung") = dr.Item("TEXT")
                        row("Bruttoabzug_Brutto") = (vv_ep + iBSDec(row("Bruttoabzug_Mwst"))).ToString("###,###,##0.00")
                        LLDRUCK.Tables("POSITION").Rows.Add(row)

                        vv_ms += iBSDec(row("Bruttoabzug_Mwst"))
                        vv_gs += iBSDec(row("Bruttoabzug_Brutto"))
                        vv_ss += vv_ep

                    End If


                End If

            Next

            ' The closing row adds the summed entries to the current totals: gpb plus the gross
            ' sum and gpn plus the net sum, with the VAT as their difference. gpn and gpb
            ' themselves stay unchanged.
            If vv_ss <> 0 Then

                row = LLDRUCK.Tables("POSITION").NewRow()
                row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                row("Rechnungsnummer") = _renr
                row("Verteiler") = verteiler_nr
                row("GRUPPE") = "370_05"
                row("Anforderung_Brutto") = (gpb + vv_gs).ToString("###,###,##0.00")
                row("Anforderung_Netto") = (gpn + vv_ss).ToString("###,###,##0.00")
                row("Anforderung_Mwst") = (iBSDec(row("Anforderung_Brutto")) - iBSDec(row("Anforderung_Netto"))).ToString("###,###,##0.00")
                LLDRUCK.Tables("POSITION").Rows.Add(row)

            End If


        End If


        ' The ZUGFeRD totals are taken here, before the earlier-payment and gross-deduction steps
        ' below lower gpb.
        ZUGFeRD_Netto = gpn
        ZUGFeRD_Brutto = gpb
        ZUGFeRD_Mwst = ZUGFeRD_Brutto - ZUGFeRD_Netto


        ' AZNETTO documents of ART 'A' already showed their deductions on the net, so the
        ' earlier-payment and gross-deduction steps are skipped.
        If tsm_AZNETTO.Checked = True And iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim = "A" Then
            GoTo Gehe_Zu_Zahlungsbedingung
        End If

        ' Earlier payments of the project are listed for header ART 'A' with AZNR above 1, and for
        ' ART 'S'. ART 'S' uses 999 as the limit, so every lower AZNR qualifies.
        If iBSStr(dtKABRKO.Rows(0).Item("PROJEKT")).Trim <> "" Then

            If (iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim = "A" And dtKABRKO.Rows(0).Item("AZNR") > 1) Or iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim = "S" Then

                Dim aznr As Integer = iBSInt(dtKABRKO.Rows(0).Item("AZNR"))

                If iBSStr(dtKABRKO.Rows(0).Item("ART")).Trim = "S" Then
                    aznr = 999
                End If

                Dim myOdbcCommand2 As New OdbcCommand

                Try
                    myOdbcCommand2.Connection = cnnPGMKAIBS
                    ' The query returns KABPRA rows for the project with KTR '0' and an AZNR below
                    ' the limit, in ascending AZNR order. Errors here fall into the empty Catch.
                    myOdbcCommand2.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND AZNR < ? ORDER BY AZNR ASC"
                    myOdbcCommand2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    myOdbcCommand2.Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(dtKABRKO.Rows(0).Item("PROJEKT")).Trim
                    myOdbcCommand2.Parameters.Add("KTR", OdbcType.Char).Value = "0"
                    myOdbcCommand2.Parameters.Add("AZNR", OdbcType.Int).Value = aznr
                    myOdbcCommand2.CommandType = CommandType.Text
                    daKABPRA.SelectCommand = myOdbcCommand2
                    dtKABPRA = New DataTable
                    daKABPRA.Fill(dtKABPRA)
                    If dtKABPRA.Rows.Count > 0 Then
                        Dim gp_rb As Decimal : gp_rb = 0
                        row = LLDRUCK.Tables("POSITION").NewRow()
                        row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                        row("Rechnungsnummer") = _renr
                        row("Verteiler") = verteiler_nr
                        row("GRUPPE") = "520"
                        row("Bruttoabzug_Text") = "Abzüglich erhaltener Zahlungen:"
                        LLDRUCK.Tables("POSITION").Rows.Add(row)
                        For i As Integer = 0 To dtKABPRA.Rows.Count - 1
                            row = LLDRUCK.Tables("POSITION").NewRow()
                            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                            row("Rechnungsnummer") = _renr
                            row("Verteiler") = verteiler_nr
                            row("GRUPPE") = "522"

                            ' The gross of each earlier payment is the sum of ZSUM_E and ZSUM_1 to
                            ' ZSUM_5, printed as text and read back into gp_rb.
                            row("Bruttoabzug_Brutto") = (iBSDec(dtKABPRA.Rows(i).Item("ZSUM_E")) +
                                                         iBSDec(dtKABPRA.Rows(i).Item("ZSUM_1")) +
                                                         iBSDec(dtKABPRA.Rows(i).Item("ZSUM_2")) +
                                                         iBSDec(dtKABPRA.Rows(i).Item("ZSUM_3")) +
                                                         iBSDec(dtKABPRA.Rows(i).Item("ZSUM_4")) +
                                                         iBSDec(dtKABPRA.Rows(i).Item("ZSUM_5"))).ToString("###,###,##0.00")

                            row("Bruttoabzug_Text") = iBSStr(dtKABPRA.Rows(i).Item("AZNR")).Trim & ". AR [" &
                                                       iBSStr(dtKABPRA.Rows(i).Item("BNR")).Trim & "] vom " &
                                                       iBSDate(dtKABPRA.Rows(i).Item("RVOM"))

                            LLDRUCK.Tables("POSITION").Rows.Add(row)

                            gp_rb += iBSDec(row("Bruttoabzug_Brutto"))

                        Next



                        row = LLDRUCK.Tables("POSITION").NewRow()
                        row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                        row("Rechnungsnummer") = _renr
                        row("Verteiler") = verteiler_nr
                        row("GRUPPE") = "528"
                        row("Bruttoabzug_Text") = "Summe der erhaltenen Zahlungen"
                        row("Bruttoabzug_Brutto") = gp_rb.ToString("###,###,##0.00")
                        LLDRUCK.Tables("POSITION").Rows.Add(row)

                        ' gpb is lowered by all earlier payments before the 353 row shows what is
                        ' still requested. The discount amounts below are computed from this
                        ' reduced gpb.
                        gpb = gpb - gp_rb

                        row = LLDRUCK.Tables("POSITION").NewRow()
                        row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                        row("Rechnungsnummer") = _renr
                        row("Verteiler") = verteiler_nr
                        row("GRUPPE") = "353"
                        row("Bruttoabzug_Anforderung") = gpb.ToString("###,###,##0.00")
                        row("Bruttoabzug_Anforderung_Dez") = gpb
                        LLDRUCK.Tables("POSITION").Rows.Add(row)

                    End If
                Catch ex As Exception

                Finally

                    If Not myOdbcCommand2 Is Nothing Then myOdbcCommand2.Dispose()

                End Try

            End If

        End If

        ' Without a header BABZUG, each priced dtSTEXT entry becomes a group-352 gross deduction
        ' at its own rate. With a BABZUG, a single 352 row splits that gross amount instead.
        If iBSDec(dtKABRKO.Rows(0).Item("BABZUG")) = 0 Then

            If dtSTEXT.Rows.Count > 0 Then

                Dim vv_ep As Decimal : vv_ep = 0
                Dim vv_gp As Decimal : vv_gp = 0
                Dim vv_ms As Decimal : vv_ms = 0
                Dim vv_gs As Decimal : vv_gs = 0
                Dim vv_ss As Decimal : vv_ss = 0
                Dim vv_ns As Decimal : vv_ns = 0

                For Each dr As DataRow In dtSTEXT.Rows

                    If iBSDec(dr.Item("EP")) = 0 Then Continue For

                    vv_ep = iBSDec(dr.Item("EP"))

                    vv_ss += iBSDec(dr.Item("EP"))

                    ' The rate is the entry's Prozent, else its UST column, which holds the
                    ' mwst_satz that applied when the entry was stored.
                    Dim vv_mwst As Decimal = iBSDec(dr.Item("Prozent"))

                    If vv_mwst = 0 Then
                        vv_mwst = iBSDec(dr.Item("UST"))
                    End If

                    ' Gross is the net times (1 + rate / 100), rounded to cents, and VAT is the
                    ' difference. Example: EP 100 at 19 gives 119.00 and 19.00.
                    vv_gp = Math.Round(vv_ep * (1 + vv_mwst / 100), 2, MidpointRounding.AwayFromZero)                 ' 2014-11-14
                    vv_ms = vv_gp - vv_ep

                    vv_gs += vv_gp
                    vv_ns += vv_ms

                    row = LLDRUCK.Tables("POSITION").NewRow()
                    row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                    row("Rechnungsnummer") = _renr
                    row("Verteiler") = verteiler_nr
                    row("GRUPPE") = "352"
                    row("Bruttoabzug_Brutto") = vv_gp.ToString("###,###,##0.00")
                    row("Bruttoabzug_Mwst") = vv_ms.ToString("###,###,##0.00")
                    row("Bruttoabzug_Mwst_Prozent") = (vv_mwst.ToString("##0.00")) & " %"
                    row("Bruttoabzug_Netto") = vv_ep.ToString("###,###,##0.00")
                    row("Leistungsbeschreibung") = dr.Item("TEXT")
                    row("Bruttoabzug_Text") = dr.Item("TEXT")
                    row("Bruttoabzug_Netto_Dez") = vv_ep
                    row("Bruttoabzug_Mwst_Dez") = vv_ms
                    row("Bruttoabzug_Brutto_Dez") = vv_gp
                    LLDRUCK.Tables("POSITION").Rows.Add(row)

                Next

                ' The 352S total row appears only when the net sum is positive.
                If vv_ss > 0 Then

                    row = LLDRUCK.Tables("POSITION").NewRow()
                    row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                    row("Rechnungsnummer") = _renr
                    row("Verteiler") = verteiler_nr
                    row("Bruttoabzug_Netto") = vv_ss.ToString("###,###,##0.00")
                    row("Bruttoabzug_Brutto") = vv_gs.ToString("###,###,##0.00")
                    row("Bruttoabzug_Mwst") = vv_ns.ToString("###,###,##0.00")
                    row("GRUPPE") = "352S"
                    LLDRUCK.Tables("POSITION").Rows.Add(row)

                End If

                ' gpb is lowered by the absolute gross sum, whatever its sign; -119 and +119 both
                ' reduce gpb by 119.
                If vv_gs <> 0 Then

                    If vv_gs < 0 Then
                        gpb = gpb + vv_gs
                    Else
                        gpb = gpb - vv_gs
                    End If

                    row = LLDRUCK.Tables("POSITION").NewRow()
                    row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                    row("Rechnungsnummer") = _renr
                    row("Verteiler") = verteiler_nr
                    row("GRUPPE") = "353"
                    row("Bruttoabzug_Brutto") = vv_gs.ToString("###,###,##0.00")
                    row("Bruttoabzug_Anforderung") = gpb.ToString("###,###,##0.00")
                    row("Bruttoabzug_Anforderung_Dez") = gpb
                    LLDRUCK.Tables("POSITION").Rows.Add(row)

                End If

            End If

        Else

            ' BABZUG is a gross amount. Its net is BABZUG / (1 + rate / 100), rounded to cents,
            ' and the VAT is the rest. Example: 1190 at 19 gives 1000.00 net and 190.00 VAT.
            Dim vv_ep As Decimal : vv_ep = iBSDec(dtKABRKO.Rows(0).Item("BABZUG"))
            Dim vv_mw As Decimal = Math.Round(vv_ep / (1 + (mwst_satz / 100)), 2, MidpointRounding.AwayFromZero)       ' 2014-11-14
            Dim vv_ms As Decimal = vv_ep - vv_mw

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "352"
            row("Bruttoabzug_Brutto") = vv_ep.ToString("###,###,##0.00")
            row("Bruttoabzug_Mwst") = vv_ms.ToString("###,###,##0.00")
            row("Bruttoabzug_Netto") = vv_mw.ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(row)
            ' The Dez columns are set on the same row object after it was added, so the values
            ' still reach the table.
            row("Bruttoabzug_Netto_Dez") = vv_mw
            row("Bruttoabzug_Mwst_Dez") = vv_ms
            row("Bruttoabzug_Brutto_Dez") = vv_ep

            ' The whole gross deduction lowers gpb before the 353 row shows the remaining request.
            gpb = gpb - vv_ep

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "353"
            row("Bruttoabzug_Anforderung") = gpb.ToString("###,###,##0.00")
            row("Bruttoabzug_Anforderung_Dez") = gpb
            LLDRUCK.Tables("POSITION").Rows.Add(row)

        End If

' The AZNETTO jump and the normal path meet here for the texts and payment terms.
Gehe_Zu_Zahlungsbedingung:


        If bl_ust = True Then

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "356"
            row("Leistungsbeschreibung") = P13_T
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            ' With tsm_P13 checked, the payment terms below are computed on the net.
            If tsm_P13.Checked = True Then gpb = gpn

        End If

        ' The texts of 356 and 358 are printed again later as 376 and 378, in other groups of the
        ' layout.
        If bl_vorsteuer = True Then

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "358"
            row("Leistungsbeschreibung") = P14_T
            LLDRUCK.Tables("POSITION").Rows.Add(row)


        End If

        ' tsm_AUF adds a group-358 row that splits the amount into a 'Lohnanteil' share from
        ' tstb_AUF_LO and a 'Stoffanteil' share from tstb_AUF_MA.
        If tsm_AUF.Checked = True Then

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "358"

            Dim tx_aufteilung As String = ""
            Dim gp_auf_lo, gp_auf_ma As Decimal : gp_auf_lo = 0 : gp_auf_ma = 0

            ' A value of 100 or more is taken as an amount, and a smaller positive value as a
            ' percentage of gpn. Example: 150 gives 150.00, and 40 with gpn 2500 gives 1000.00.
            ' Zero or less leaves the share at 0.
            If iBSInt(tstb_AUF_LO.Text) > 0 Then
                If iBSInt(tstb_AUF_LO.Text) >= 100 Then
                    gp_auf_lo = iBSInt(tstb_AUF_LO.Text)
                Else
                    gp_auf_lo = Math.Round(gpn * iBSInt(tstb_AUF_LO.Text) / 100, 2, MidpointRounding.AwayFromZero)
                End If
            End If

            If iBSInt(tstb_AUF_MA.Text) > 0 Then
                If iBSInt(tstb_AUF_MA.Text) >= 100 Then
                    gp_auf_ma = iBSInt(tstb_AUF_MA.Text)
                Else
                    gp_auf_ma = Math.Round(gpn * iBSInt(tstb_AUF_MA.Text) / 100, 2, MidpointRounding.AwayFromZero)
                End If
            End If

            ' And binds tighter than Or, so the fixed wording is used when the template text is
            ' empty or contains neither '#L' nor '#M'. Otherwise the placeholders in tstb_AUF_TX
            ' are replaced by the formatted shares.
            If tstb_AUF_TX.Text = "" Or tstb_AUF_TX.Text.IndexOf("#L") < 0 And
               tstb_AUF_TX.Text.IndexOf("#M") < 0 Then

                If iBSInt(tstb_AUF_LO.Text) > 0 And iBSInt(tstb_AUF_MA.Text) > 0 Then
                    tx_aufteilung = "Lohnanteil: " & gp_auf_lo.ToString("###,###,##0.00") & " € /" &
                                    "Stoffanteil: " & gp_auf_ma.ToString("###,###,##0.00") & " €"
                ElseIf iBSInt(tstb_AUF_LO.Text) > 0 Then
                    tx_aufteilung = "Lohnanteil: " & gp_auf_lo.ToString("###,###,##0.00") & " €"
                ElseIf iBSInt(tstb_AUF_MA.Text) > 0 Then
                    tx_aufteilung = "Stoffanteil: " & gp_auf_ma.ToString("###,###,##0.00") & " €"
                End If

            Else

                If tstb_AUF_TX.Text.IndexOf("#L") >= 0 And tstb_AUF_TX.Text.IndexOf("#M") >= 0 Then
                    tx_aufteilung = tstb_AUF_TX.Text.Replace("#L", gp_auf_lo.ToString("###,###,##0.00") & " €")
                    tx_aufteilung = tx_aufteilung.Replace("#M", gp_auf_ma.ToString("###,###,##0.00") & " €")
                ElseIf tstb_AUF_TX.Text.IndexOf("#L") >= 0 Then
                    tx_aufteilung = tstb_AUF_TX.Text.Replace("#L", gp_auf_lo.ToString("###,###,##0.00") & " €")
                ElseIf tstb_AUF_TX.Text.IndexOf("#M") >= 0 Then
                    tx_aufteilung = tstb_AUF_TX.Text.Replace("#M", gp_auf_ma.ToString("###,###,##0.00") & " €")
                End If

            End If

            row("Leistungsbeschreibung") = tx_aufteilung

            LLDRUCK.Tables("POSITION").Rows.Add(row)

        End If

        ' glzb_text, when set, is printed as group 360 before the dated payment terms.
        If glzb_text <> "" Then

            row = LLDRUCK.Tables("POSITION").NewRow()

            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "360"

            row("Leistungsbeschreibung") = glzb_text

            LLDRUCK.Tables("POSITION").Rows.Add(row)

        End If

        ' Each term's due date starts from the document date H_DATUM.
        Dim dat_zb As Date = H_DATUM.Value
        Dim an_tage As Integer = 1

        If glzb_tag1 > 0 Then

            If tsm_ZB.Checked Then

                ' With tsm_ZB checked, only weekdays are counted; a weekend day is stepped past
                ' without counting. Example: from a Friday with 1 day, Saturday leads to Sunday,
                ' the next step reaches Monday and counts it, so Monday is the due date.
                Do Until an_tage > glzb_tag1

                    dat_zb = dat_zb.AddDays(1)
                    Dim day As DayOfWeek = dat_zb.DayOfWeek

                    If day.ToString = "Saturday" Or
                       day.ToString = "Sunday" Then
                        dat_zb = dat_zb.AddDays(1)
                    Else
                        an_tage += 1
                    End If

                Loop

            Else

                ' Without tsm_ZB, the term is counted in plain calendar days.
                dat_zb = dat_zb.AddDays(glzb_tag1)

            End If

            row = LLDRUCK.Tables("POSITION").NewRow()

            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "361"

            ' Dates are printed in the short date format of the current culture.
            row("Skonto_Datum") = dat_zb.ToString("d")
            row("Skonto_Prozent") = iBSDec(glzb_pro1).ToString("##0.00")
            ' The discount and the discounted amount are computed from gpb. Example: gpb 1190.00
            ' at 2 percent gives 23.80 and 1166.20.
            row("Skonto_Betrag") = iBSDec(Math.Round(gpb * glzb_pro1 / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")           ' 2014-11-14
            row("Skonto_Brutto") = iBSDec(Math.Round(gpb - (gpb * glzb_pro1 / 100), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")       ' 2014-11-14

            LLDRUCK.Tables("POSITION").Rows.Add(row)


            ' The matching RKOPF row is found by the header NUMMER and the copy number. A zero
            ' percentage prints the plain 'due by' wording. Only this first term also fills a
            ' separate date field.
            For Each dr As DataRow In LLDRUCK.Tables("RKOPF").Rows
                If dr.Item("Rechnungsnummer") = iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim And
                   dr.Item("Verteiler") = verteiler_nr Then
                    If iBSDec(glzb_pro1) = 0 Then
                        dr.Item("Zahlungsbedingung_Tage1") = "Zahlbar ohne Abzug bis zum: " & dat_zb.ToString("d")
                        dr.Item("Zahlungsbedingung_Tage1_Datum") = dat_zb.ToString("d")
                    Else
                        dr.Item("Zahlungsbedingung_Tage1") = "Zahlbar bis zum: " & dat_zb.ToString("d") &
                                                             " mit " & iBSDec(glzb_pro1).ToString("##0.00") & " % Skonto = " &
                                                             row("Skonto_Betrag") & " € [" & row("Skonto_Brutto") & " €]"
                        dr.Item("Zahlungsbedingung_Tage1_Datum") = dat_zb.ToString("d")
                    End If
                    Exit For
                End If
            Next

        End If

        ' The second term repeats the first with glzb_tag2 and glzb_pro2 as group 362, restarting
        ' from H_DATUM.
        If glzb_tag2 > 0 Then


            dat_zb = H_DATUM.Value
            an_tage = 1

            If tsm_ZB.Checked Then

                Do Until an_tage > glzb_tag2

                    dat_zb = dat_zb.AddDays(1)
                    Dim day As DayOfWeek = dat_zb.DayOfWeek

                    If day.ToString = "Saturday" Or
                       day.ToString = "Sunday" Then
                        dat_zb = dat_zb.AddDays(1)
                    Else
                        an_tage += 1
                    End If

                Loop

            Else

                dat_zb = dat_zb.AddDays(glzb_tag2)

            End If

            row = LLDRUCK.Tables("POSITION").NewRow()

            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "362"

            row("Skonto_Datum") = dat_zb.ToString("d")
            row("Skonto_Prozent") = iBSDec(glzb_pro2).ToString("##0.00")
            row("Skonto_Betrag") = iBSDec(Math.Round(gpb * glzb_pro2 / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")           ' 2014-11-14
            row("Skonto_Brutto") = iBSDec(Math.Round(gpb - (gpb * glzb_pro2 / 100), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")       ' 2014-11-14

            LLDRUCK.Tables("POSITION").Rows.Add(row)

            For Each dr As DataRow In LLDRUCK.Tables("RKOPF").Rows
                If dr.Item("Rechnungsnummer") = iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim And
                   dr.Item("Verteiler") = verteiler_nr Then
                    If iBSDec(glzb_pro2) = 0 Then
                        dr.Item("Zahlungsbedingung_Tage2") = "Zahlbar ohne Abzug bis zum: " & dat_zb.ToString("d")
                    Else
                        dr.Item("Zahlungsbedingung_Tage2") = "Zahlbar bis zum: " & dat_zb.ToString("d") &
                                                                    " mit " & iBSDec(glzb_pro2).ToString("##0.00") & " % Skonto = " &
                                                                    row("Skonto_Betrag") & " € [" & row("Skonto_Brutto") & " €]"
                    End If
                    Exit For
                End If
            Next

        End If

        ' The third term uses glzb_tag3 and glzb_pro3 as group 363, again from H_DATUM, and writes
        ' only the text field of the RKOPF row.
        If glzb_tag3 > 0 Then
            dat_zb = H_DATUM.Value
            an_tage = 1

            If tsm_ZB.Checked Then

                Do Until an_tage > glzb_tag3

                    dat_zb = dat_zb.AddDays(1)
                    Dim day As DayOfWeek = dat_zb.DayOfWeek

                    If day.ToString = "Saturday" Or
                       day.ToString = "Sunday" Then
                        dat_zb = dat_zb.AddDays(1)
                    Else
                        an_tage += 1
                    End If

                Loop
            Else

                dat_zb = dat_zb.AddDays(glzb_tag3)

            End If

            row = LLDRUCK.Tables("POSITION").NewRow()

            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "363"

            row("Skonto_Datum") = dat_zb.ToString("d")
            row("Skonto_Prozent") = iBSDec(glzb_pro3).ToString("##0.00")
            row("Skonto_Betrag") = iBSDec(Math.Round(gpb * glzb_pro3 / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")                    ' 2014-11-14
            row("Skonto_Brutto") = iBSDec(Math.Round(gpb - (gpb * glzb_pro3 / 100), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")        ' 2014-11-14

            LLDRUCK.Tables("POSITION").Rows.Add(row)

            For Each dr As DataRow In LLDRUCK.Tables("RKOPF").Rows
                If dr.Item("Rechnungsnummer") = iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim And
                   dr.Item("Verteiler") = verteiler_nr Then
                    If iBSDec(glzb_pro3) = 0 Then
                        dr.Item("Zahlungsbedingung_Tage3") = "Zahlbar ohne Abzug bis zum: " & dat_zb.ToString("d")
                    Else
                        dr.Item("Zahlungsbedingung_Tage3") = "Zahlbar bis zum: " & dat_zb.ToString("d") &
                                                                    " mit " & iBSDec(glzb_pro3).ToString("##0.00") & " % Skonto = " &
                                                                    row("Skonto_Betrag") & " € [" & row("Skonto_Brutto") & " €]"
                    End If
                    Exit For
                End If
            Next

        End If


        ' P13_T and P14_T are repeated as groups 376 and 378 after the payment terms.
        If bl_ust = True Then

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "376"
            row("Leistungsbeschreibung") = P13_T
            LLDRUCK.Tables("POSITION").Rows.Add(row)

        End If

        If bl_vorsteuer = True Then

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "378"
            row("Leistungsbeschreibung") = P14_T
            LLDRUCK.Tables("POSITION").Rows.Add(row)

        End If

        ' dtSTEXT entries without a price are printed last as closing texts in group 390.
        For Each dr As DataRow In dtSTEXT.Rows

            If iBSDec(dr.Item("EP")) = 0 Then

                row = LLDRUCK.Tables("POSITION").NewRow()
                row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                row("Rechnungsnummer") = _renr
                row("Verteiler") = verteiler_nr
                row("GRUPPE") = "390"
                row("Leistungsbeschreibung") = dr.Item("TEXT")
                LLDRUCK.Tables("POSITION").Rows.Add(row)

            End If

        Next

        ' The summary values are copied into the RKOPF row of this number and copy so the layout
        ' can print them from the header. A later row of the same group overwrites an earlier one,
        ' and errors are ignored.
        Try
            Dim kopf As DataRow = LLDRUCK.Tables("RKOPF").Rows(0)
            For Each dr As DataRow In LLDRUCK.Tables("RKOPF").Rows
                If iBSStr(dr.Item("Rechnungsnummer.Verteiler")) = _renr & "." & verteiler_nr Then kopf = dr : Exit For
            Next
            For intPOS As Integer = 0 To LLDRUCK.Tables("POSITION").Rows.Count - 1
                If iBSStr(LLDRUCK.Tables("POSITION").Rows(intPOS).Item("Rechnungsnummer.Verteiler")) <> _renr & "." & verteiler_nr Then Continue For
                If LLDRUCK.Tables("POSITION").Rows(intPOS).Item("GRUPPE") = "350" Then
                    kopf.Item("399_Leistungsbeschreibung") = LLDRUCK.Tables("POSITION").Rows(intPOS).Item("Leistungsbeschreibung")
                    kopf.Item("399_Bruttoabzug_Vorhanden") = LLDRUCK.Tables("POSITION").Rows(intPOS).Item("Bruttoabzug_Vorhanden")
                    kopf.Item("399_Anforderung_Netto") = LLDRUCK.Tables("POSITION").Rows(intPOS).Item("Anforderung_Netto")
                ElseIf LLDRUCK.Tables("POSITION").Rows(intPOS).Item("GRUPPE") = "350M" Then
                    kopf.Item("399_Anforderung_Mwst") = LLDRUCK.Tables("POSITION").Rows(intPOS).Item("Anforderung_Mwst")
                ElseIf LLDRUCK.Tables("POSITION").Rows(intPOS).Item("GRUPPE") = "350B" Then
                    kopf.Item("399_Anforderung_Brutto") = LLDRUCK.Tables("POSITION").Rows(intPOS).Item("Anforderung_Brutto")
                ElseIf LLDRUCK.Tables("POSITION").Rows(intPOS).Item("GRUPPE") = "356" Then
                    kopf.Item("399_Leistungsbeschreibung_P13") = LLDRUCK.Tables("POSITION").Rows(intPOS).Item("Leistungsbeschreibung_P13")
                ElseIf LLDRUCK.Tables("POSITION").Rows(intPOS).Item("GRUPPE") = "358" Then
                    kopf.Item("399_Leistungsbeschreibung_P14") = LLDRUCK.Tables("POSITION").Rows(intPOS).Item("Leistungsbeschreibung_P14")
                ElseIf LLDRUCK.Tables("POSITION").Rows(intPOS).Item("GRUPPE") = "390" Then
                    kopf.Item("399_Leistungsbeschreibung_Ende") = LLDRUCK.Tables("POSITION").Rows(intPOS).Item("Leistungsbeschreibung")
                End If
            Next
        Catch ex As Exception

        End Try

        ' The layout file is read only to look for the marker below. If reading fails, the string
        ' stays empty and no report listing is built.
        Dim druckvorlage_string As String : druckvorlage_string = ""

        Try
            druckvorlage_string = File.ReadAllText(DRUCKVORLAGEN & "\" & DD_DV.Text & ".LST")
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New GL.Fehlermeldung(st, ex)
        End Try


        ' The report listing (groups 620, 622 and 625) is added only when report blocks exist and
        ' the layout text contains 'druckgruppe 620' in any case. L_GR999 runs first.
        If dtBESU.Rows.Count > 0 And druckvorlage_string.ToLower.IndexOf("druckgruppe 620") >= 0 Then

            L_GR999(_renr)

            Dim summe As Decimal : summe = 0.0

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "620"
            row("Bruttoabzug_Text") = "Aufstellung der Berichte:"
            LLDRUCK.Tables("POSITION").Rows.Add(row)

            For yyy As Integer = 0 To dtBESU.Rows.Count - 1
                row = LLDRUCK.Tables("POSITION").NewRow()
                row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
                row("Rechnungsnummer") = _renr
                row("Verteiler") = verteiler_nr
                row("GRUPPE") = "622"
                row("Bericht_Nummer") = iBSStr(dtBESU.Rows(yyy).Item("BN")).Trim
                row("Bericht_Text") = iBSStr(dtBESU.Rows(yyy).Item("BT")).Trim
                row("Bericht_Summe") = iBSDec(dtBESU.Rows(yyy).Item("BS")).ToString("###,###,##0.00")
                ' summe adds each block's BS, read back from text, to give the total shown in
                ' group 625.
                summe += iBSDec(dtBESU.Rows(yyy).Item("BS"))
                LLDRUCK.Tables("POSITION").Rows.Add(row)
            Next yyy

            row = LLDRUCK.Tables("POSITION").NewRow()
            row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
            row("Rechnungsnummer") = _renr
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "625"
            row("Bericht_Text") = "***Summe aller Berichte"
            row("Bericht_Summe") = summe.ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(row)

        End If


        ' Group 999 closes this copy's rows.
        row = LLDRUCK.Tables("POSITION").NewRow()
        row("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
        row("Rechnungsnummer") = _renr
        row("Verteiler") = verteiler_nr
        row("GRUPPE") = "999"
        LLDRUCK.Tables("POSITION").Rows.Add(row)

        ' File output, mail and DMS run only with CB_BA checked and only for copy numbers up to 1,
        ' so further copies only add data rows.
        If CB_BA.Checked = False Then
            Exit Sub
        End If

        If verteiler_nr > 1 Then
            Exit Sub
        End If

        ' With CB_DMS, a 12-digit barcode is taken. A document that already has one in KABRKO
        ' keeps it; otherwise the global counter is raised by one.
        If CB_DMS.Checked = True Then

            Dim ddd As Long = 0

            Dim myOdbcCommand3 As New OdbcCommand

            Try
                myOdbcCommand3.Parameters.Clear()
                myOdbcCommand3.Connection = cnnPGMKAIBS
                ' The counter lives in the DRVOR field of the KAVOR row for PROGRAMM 'GLOBAL' and
                ' BENUTZER 'ALLE', as key-value text read with GetItemID.
                myOdbcCommand3.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                myOdbcCommand3.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                myOdbcCommand3.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                myOdbcCommand3.CommandType = CommandType.Text
                daKAVOR.SelectCommand = myOdbcCommand3
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
            Catch ex As Exception
                Dim st As New StackTrace
                Dim Fehler As New GL.Fehlermeldung(st, ex)
            End Try

            If dtKAVOR.Rows.Count > 0 Then

            ' The command builder supplies the update command that daKAVOR.Update uses to write
            ' the counter back.
            Dim builder As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = builder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = builder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = builder.GetDeleteCommand(True)

            Dim str_DRVOR As String = dtKAVOR.Rows(0).Item("DRVOR")

            For i As Integer = 0 To dtRKOPF.Rows.Count - 1

                ' Only dtRKOPF rows whose number matches this document get the barcode.
                If iBSStr(dtRKOPF.Rows(i).Item("Rechnungsnummer")).Trim = iBSStr(_renr).Trim Then

                    Dim myOdbcCommand4 As New OdbcCommand

                    Try
                        myOdbcCommand4.Parameters.Clear()
                        myOdbcCommand4.Connection = cnnPGMKAIBS
                        myOdbcCommand4.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
                        myOdbcCommand4.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                        myOdbcCommand4.Parameters.Add("TYP", OdbcType.Char).Value = "R"
                        myOdbcCommand4.Parameters.Add("NUMMER", OdbcType.Char).Value = _renr
                        myOdbcCommand4.CommandType = CommandType.Text
                        daKABRKB.SelectCommand = myOdbcCommand4
                        dtKABRKB = New DataTable
                        daKABRKB.Fill(dtKABRKB)

                        ' The header is looked up with TYP 'R' regardless of H_TYP. Example: a
                        ' stored counter of 41 gives 42, printed as '000000000042' and written
                        ' back to DRVOR at once. Errors in this block are ignored.
                        If iBSStr(dtKABRKB.Rows(0).Item("BARCODE")).Trim = "" Then

                            str_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

                            ddd = iBSLng(GetItemID(str_DRVOR, "BARCODE")) + 1

                            dtRKOPF.Rows(i).Item("Barcode") = ddd.ToString("000000000000")

                            Dim row31 As DataRow = dtKAVOR.Rows(0)
                            PutItemID(str_DRVOR, "BARCODE", ddd.ToString("000000000000"))
                            row31.Item("DRVOR") = str_DRVOR
                            row31.Item("PROGRAMM") = "GLOBAL"
                            row31.Item("BENUTZER") = "ALLE"
                            daKAVOR.Update(dtKAVOR)

                            Barcode = ddd

                        Else

                            ' An existing BARCODE is reused unchanged, and the counter is not
                            ' touched.
                            dtRKOPF.Rows(i).Item("Barcode") = iBSStr(dtKABRKB.Rows(0).Item("BARCODE")).Trim

                            Barcode = iBSStr(dtKABRKB.Rows(0).Item("BARCODE")).Trim


                        End If


                    Catch ex As Exception

                    Finally

                    End Try

                End If

            Next

            End If

        End If

        ' BAühAKÜTE starts as the BAUAKTE folder and is then extended to the output path. The
        ' folder is created when missing: silently the first time, and with a message if the
        ' second attempt fails.
        Dim BAühAKÜTE As String : BAühAKÜTE = BAUAKTE

        If Directory.Exists(BAühAKÜTE) = False Then
            Try
                System.IO.Directory.CreateDirectory(BAühAKÜTE)
            Catch ex As Exception

            End Try
        End If

        ' The layout name is the part of DD_DV's value before '-->'.
        Dim ELE() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        Dim DUVO As String = DRUCKVORLAGEN & "\" & ELE(0) & ".LST"

        If Directory.Exists(BAühAKÜTE) = False Then
            Try
                System.IO.Directory.CreateDirectory(BAühAKÜTE)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Anlegen des Verzeichnisse:")
                PutItemID(ASKText, "T1", "'" & BAühAKÜTE & "'")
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
            End Try
        End If

        ' The timestamp from ZeitMarke loses colons and spaces so it can be part of a file name.
        ' The Substring calls expect its day, month, year and time at fixed positions.
        Dim pa As String = ZeitMarke()
        pa = pa.Replace(":", ".")
        pa = pa.Replace(" ", "_")


        ' The file name is the number alone, the number with date, or the number with date and
        ' time, separated by '·'. tsm_ZBA_NAME appends the user name.
        If tsm_ZBA_DAT.Checked = True Then
            BAühAKÜTE = BAühAKÜTE & "\" & _renr & "_" & pa.Substring(0, 2) & "·" & pa.Substring(3, 2) & "·" & pa.Substring(6, 4)
        ElseIf tsm_ZBA_DATU.Checked = True Then
            BAühAKÜTE = BAühAKÜTE & "\" & _renr & "_" & pa.Substring(0, 2) & "·" & pa.Substring(3, 2) & "·" & pa.Substring(6, 4) & "··" & pa.Substring(11, 2) & "·" & pa.Substring(14, 2) & "·" & pa.Substring(17, 2)
        Else
            BAühAKÜTE = BAühAKÜTE & "\" & _renr
        End If

        If tsm_ZBA_NAME.Checked = True Then
            BAühAKÜTE = BAühAKÜTE & "··" & AppVar.BENUTZER
        End If

        ' The data set holds only this document, with RKOPF and POSITION filtered by number. If
        ' the filter expression cannot be applied, the unfiltered table is copied instead.
        Dim ds As New DataSet

        Dim dv1 As New DataView(LLDRUCK.Tables("RKOPF"))

        Try
            dv1.RowFilter = "Rechnungsnummer = " & _renr
            ds.Tables.Add(dv1.ToTable("RKOPF"))
        Catch ex As Exception
            ds.Tables.Add(dv1.ToTable("RKOPF"))
        End Try

        Dim dv2 As New DataView(LLDRUCK.Tables("POSITION"))

        Try
            dv2.RowFilter = "Rechnungsnummer = " & _renr
            ds.Tables.Add(dv2.ToTable("POSITION"))
        Catch ex As Exception
            ds.Tables.Add(dv2.ToTable("POSITION"))
        End Try


        Try
            ' The relation links each header copy to its positions through the number.copy key. If
            ' it cannot be built, nothing is rendered.
            ds.Relations.Add(New DataRelation("Rechnungskopf-->Rechnungsdaten",
                             ds.Tables("RKOPF").Columns("Rechnungsnummer.Verteiler"),
                             ds.Tables("POSITION").Columns("Rechnungsnummer.Verteiler")))
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New GL.Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' With CB_PDF_1, the target is replaced by a PDF path built from the document number and a
        ' yyyyMMdd date. Depending on type and user, it also includes the customer number and
        ' TEXT_01.
        If CB_PDF_1.Checked = True And CB_BA.Checked = True Then

            ' CStr of the date is cut at fixed positions, so it expects the dd.MM.yyyy layout: day
            ' from 0, month from 3 and year from 6, reassembled as yyyyMMdd.
            Dim Datum As String = CStr(H_DATUM.Value)

            Dim Jahr As String = Datum.Substring(6, 4)
            Dim Monat As String = Datum.Substring(3, 2)
            Dim Ta As String = Datum.Substring(0, 2)

            Dim Tagliste As String = Jahr & Monat & Ta

            If iBSStr(dtKABRKO.Rows(0).Item("TYP")).Trim = "A" Then
                Try

                    BAühAKÜTE = BAUAKTE & "\\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim _
                                        & "_" & iBSInt(dtKABRKO.Rows(0).Item("KD")).ToString("#########0") & "_" _
                                        & Tagliste & "_" _
                                        & iBSStr(dtKABRKO.Rows(0).Item("TEXT_01")).Trim & ".PDF"

                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim Fehler As New GL.Fehlermeldung(st, ex)
                    BAühAKÜTE = BAUAKTE & "\\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim & ".PDF"
                End Try
            Else
                ' For types other than 'A', BAUAKTE is first replaced by the folder typed in B_BA.
                ' This also changes the shared field for later calls.
                Try

                    ' TEST 2020-04-07
                    BAUAKTE = iBSStr(B_BA.Text).Trim
                    ' TEST 2020-04-07

                    If AppVar.BENUTZER = "ab" And AppVar.BENUTZER.Length = 2 Then

                        ' For one specific user name, the file name carries TEXT_01 instead of the
                        ' customer number.
                        BAühAKÜTE = BAUAKTE & "\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim _
                                        & "_" & iBSStr(dtKABRKO.Rows(0).Item("TEXT_01")).Trim & "_" _
                                        & Tagliste & ".PDF"

                    Else

                        BAühAKÜTE = BAUAKTE & "\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim _
                                                        & "_" & iBSInt(dtKABRKO.Rows(0).Item("KD")).ToString("#########0") & "_" _
                                                        & Tagliste & ".PDF"
                    End If


                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim Fehler As New GL.Fehlermeldung(st, ex)
                    BAühAKÜTE = BAUAKTE & "\\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim & ".PDF"
                End Try
            End If

        End If

        Dim objLLAufruf As New GL.LLAufruf

        ' Format_TX is passed to the report call as its output format code.
        Dim Format_TX As GL.LLAufruf.CLSAusgabeFormat : Format_TX = 11

        ' Starten renders the layout DUVO with ds, RKOPF as master table, into BAühAKÜTE. A False
        ' result only shows a message, and the method goes on to mail and DMS.
        If objLLAufruf.Starten(GLDLLVar.LL_LicensingInfo,
                               GLDLLVar.Benutzer,
                               DUVO,
                               ds,
                               "RKOPF",
                               combit.Reporting.LlProject.List,
                               combit.Reporting.LlAutoMasterMode.AsFields,
                               Format_TX,
                               BAühAKÜTE) = False Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses? | Dateizugriff? | Berechtigung?)")
            PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
            PutItemID(ASKText, "T2", BAühAKÜTE)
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
        End If


        Try


            ' If FAKT_E_MAIL cannot be read from the header table, the address stays empty.
            Dim dmail As String : dmail = ""

            Try
                dmail = iBSStr(dtKABRKO.Rows(0).Item("FAKT_E_MAIL")).Trim
            Catch ex As Exception
                dmail = ""
            End Try

            ' Mailing needs CB_EMAIL and either a customer number or a header address.
            If CB_EMAIL.Checked = True _
                               And ((iBSInt(ag_kundennummer) <> 0) _
                               Or (dmail <> "")) Then

                Dim myOdbcCommand4 As New OdbcCommand

                Try
                    myOdbcCommand4.Parameters.Clear()
                    myOdbcCommand4.Connection = cnnPGMDBIBS
                    myOdbcCommand4.CommandText = "SELECT * FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND KTO = ?"
                    myOdbcCommand4.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                    myOdbcCommand4.Parameters.Add("KTOA", OdbcType.Char).Value = "D"
                    myOdbcCommand4.Parameters.Add("KTO", OdbcType.Int).Value = iBSInt(ag_kundennummer)
                    myOdbcCommand4.CommandType = CommandType.Text
                    daFIPERS.SelectCommand = myOdbcCommand4
                    ' Fill appends to dtFIPERS without clearing it, so the last row is taken as
                    ' the current customer record.
                    daFIPERS.Fill(dtFIPERS)

                    If dtFIPERS.Rows.Count = 0 And iBSStr(dtKABRKO.Rows(0).Item("FAKT_E_MAIL")).Trim = "" Then
                        drPROTO = dtPROTO.NewRow
                        drPROTO.Item("TEXT") = "Keine Übergabe nach Outlook: Rechnung '" & _renr & "'-->" &
                                               "Keine Kundennummer vorhanden."
                        dtPROTO.Rows.Add(drPROTO)
                    Else
                        Dim mail_adr As String : mail_adr = ""
                        Try
                            ' The header address wins over the customer record. With no customer
                            ' row, Rows(-1) throws, and the Catch falls back to the header
                            ' address.
                            mail_adr = iBSStr(dtFIPERS.Rows(dtFIPERS.Rows.Count - 1).Item("FAKT_E_MAIL")).Trim
                            If iBSStr(dtKABRKO.Rows(0).Item("FAKT_E_MAIL")).Trim <> "" Then
                                mail_adr = iBSStr(dtKABRKO.Rows(0).Item("FAKT_E_MAIL")).Trim
                            End If
                        Catch ex As Exception
                            mail_adr = iBSStr(dtKABRKO.Rows(0).Item("FAKT_E_MAIL")).Trim
                        End Try

                        If mail_adr = "" Then
                            drPROTO = dtPROTO.NewRow
                            drPROTO.Item("TEXT") = "Keine Übergabe nach Outlook: Rechnung '" & _renr & "'-->" &
                                                   "Konto '" & CStr(iBSInt(dtFIPERS.Rows(dtFIPERS.Rows.Count - 1).Item("KTO"))) & "'-->" &
                                                   "Die eMailadresse (=FIPERS.FAKT_E_MAIL) ist nicht vorhanden."
                            dtPROTO.Rows.Add(drPROTO)
                        Else

                            If tsm_OUTLOOK.Checked = True Then

                                ' The mail template text is kept in shinetext, then filled with
                                ' #RNR and #RDA and written over the template file for
                                ' KASOUT.OUTMAIL. Finally writes the original back, also when
                                ' OUTMAIL throws. Offers use PfadnameMail_Angebot.
                                Dim muSIK_LIED As String : muSIK_LIED = ""
                                Dim shinetext As String : shinetext = File.ReadAllText(PfadnameMail)
                                If iBSStr(H_TYP.Value).Trim = "A" Then
                                    shinetext = File.ReadAllText(PfadnameMail_Angebot)
                                End If

                                Dim hini_muster As New StringBuilder()
                                hini_muster.Append(File.ReadAllText(PfadnameMail))
                                If iBSStr(H_TYP.Value).Trim = "A" Then
                                    hini_muster.Clear()
                                    hini_muster.Append(File.ReadAllText(PfadnameMail_Angebot))
                                End If
                                hini_muster.Replace("#RNR", _renr)
                                hini_muster.Replace("#RDA", H_DATUM.Value)

                                ' PfadnameAnhang is cleared first, so only this header's ANLAGE
                                ' can be attached.
                                PfadnameAnhang = ""
                                If iBSStr(dtKABRKO.Rows(0).Item("ANLAGE")).Trim <> "" Then
                                    PfadnameAnhang = iBSStr(dtKABRKO.Rows(0).Item("ANLAGE")).Trim
                                End If

                                Try
                                If iBSStr(H_TYP.Value).Trim = "A" Then
                                    File.WriteAllText(PfadnameMail_Angebot, hini_muster.ToString, Encoding.UTF8)
                                    KASOUT.OUTMAIL(mail_adr, BAühAKÜTE, PfadnameMail_Angebot, PfadnameAnhang, BT_OUTLOOK.Text & " " & _renr, muSIK_LIED)
                                Else
                                    File.WriteAllText(PfadnameMail, hini_muster.ToString, Encoding.UTF8)
                                    KASOUT.OUTMAIL(mail_adr, BAühAKÜTE, PfadnameMail, PfadnameAnhang, BT_OUTLOOK.Text & " " & _renr, muSIK_LIED)
                                End If
                                Finally
                                Threading.Thread.Sleep(123)
                                If iBSStr(H_TYP.Value).Trim = "A" Then
                                    File.WriteAllText(PfadnameMail_Angebot, shinetext, Encoding.UTF8)
                                Else
                                    File.WriteAllText(PfadnameMail, shinetext, Encoding.UTF8)
                                End If
                                End Try

                                ' After OUTMAIL, DollarStatus 0 is logged to dtPROTO as handed
                                ' over. -1, -2 and -3 are answered with messages about the
                                ' template, the PDF and the extra attachment.
                                If DollarStatus = 0 Then

                                    drPROTO = dtPROTO.NewRow
                                    drPROTO.Item("TEXT") = "Übergabe nach Outlook: Rechnung|Angebot '" & _renr & "'-->" &
                                                           "Konto '" & CStr(iBSInt(ag_kundennummer)) & "'-->" &
                                                           "eMailadresse: '" & mail_adr
                                    dtPROTO.Rows.Add(drPROTO)

                                    ' For offers, rko_kz__ is set to 'M' when ASK leaves
                                    ' DollarStatus at 1.
                                    If iBSStr(H_TYP.Value).Trim = "A" Then

                                        PutItemID(ASKText, "T0", "Soll für dieses Angebot jetzt das Kennzeichen 'Mailversand' (=M) gesetzt werden?")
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
                                        If DollarStatus = 1 Then rko_kz__ = "M"


                                    End If

                                ElseIf DollarStatus = -1 Then

                                    ASKText = ""
                                    If iBSStr(H_TYP.Value).Trim = "A" Then
                                        PutItemID(ASKText, "T0", "Die Anschreibendatei '" & PfadnameMail_Angebot & "' ist nicht vorhanden!")
                                    Else
                                        PutItemID(ASKText, "T0", "Die Anschreibendatei '" & PfadnameMail & "' ist nicht vorhanden!")
                                    End If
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

                                    drPROTO = dtPROTO.NewRow

                                    If iBSStr(H_TYP.Value).Trim = "A" Then
                                        drPROTO.Item("TEXT") = "Übergabe nach Outlook: Angebot '" & _renr & "'-->" &
                                                        "Die Anschreibendatei '" & PfadnameMail_Angebot & "' ist nicht vorhanden!"
                                    Else
                                        drPROTO.Item("TEXT") = "Übergabe nach Outlook: Rechnung '" & _renr & "'-->" &
                                                        "Die Anschreibendatei '" & PfadnameMail & "' ist nicht vorhanden!"
                                    End If

                                    dtPROTO.Rows.Add(drPROTO)


                                ElseIf DollarStatus = -2 Then

                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Kann den Mailanhang:" & vbCrLf &
                                                             BAühAKÜTE & ".PDF" & vbCrLf &
                                                             "nicht finden!")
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

                                    drPROTO = dtPROTO.NewRow
                                    drPROTO.Item("TEXT") = "Übergabe nach Outlook: Rechnung '" & _renr & "'-->" &
                                                                     "Kann den Mailanhang:" & BAühAKÜTE & ".PDF" & "nicht finden!"

                                    dtPROTO.Rows.Add(drPROTO)


                                ElseIf DollarStatus = -3 Then

                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Die Zusatzdatei für den eMailanhang '" & PfadnameAnhang & "' ist nicht vorhanden!")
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

                                End If


                            Else
                                ' alternativ emailversand
                                Dim Mail As New System.Net.Mail.MailMessage()

                                Dim netz As Net.NetworkCredential
                                netz = New System.Net.NetworkCredential()

                                netz.UserName = "<SMTP-BENUTZER>"
                                netz.Password = "<SMTP-PASSWORT>"

                                Mail.IsBodyHtml = False

                                Dim Smtpserver As New System.Net.Mail.SmtpClient
                                Smtpserver.Host = "smtp.firma.example"
                                Smtpserver.Port = 465
                                Smtpserver.EnableSsl = True
                                Smtpserver.UseDefaultCredentials = False
                                Smtpserver.Credentials = netz

                                Try
                                    Mail.From = New System.Net.Mail.MailAddress("info@firma.example")
                                    Mail.To.Add("empfaenger@mail.example")
                                    Mail.Subject = "Betrefftext"
                                    Mail.Body = "Inhalt der Mail"

                                    ' A '.PDF' extension is added when the path has none.
                                    If BAühAKÜTE.ToLower.IndexOf(".pdf") < 0 Then
                                        BAühAKÜTE += ".PDF"
                                    End If

                                    Dim ANHANG As Object = New System.Net.Mail.Attachment(BAühAKÜTE, "")

                                    Mail.Attachments.Add(ANHANG)
                                    Smtpserver.Send(Mail)

                                    MsgBox("E-Mail gesendet.", vbInformation, "Information")

                                Catch ex As Exception
                                    MsgBox(Err.Number & ex.Message & ex.StackTrace.ToString)
                                End Try

                                Try

                                    Dim MailSubj As String = "Betreff"
                                    Dim MailBody As String = "Mitteilung der Mail"
                                    Dim fromAddr As String = "kontakt@firma.example"
                                    Dim NV As New List(Of String)
                                    NV.Add("info@firma.example")
                                    NV.Add("empfaenger@mail.example")
                                    Dim toAddr As String : toAddr = ""
                                    For i As Integer = 0 To NV.Count - 1
                                        If toAddr = "" Then
                                            toAddr = NV(i)
                                        Else
                                            toAddr = toAddr & "," & NV(i)
                                        End If
                                    Next
                                    Dim smtp As Net.Mail.SmtpClient
                                    smtp = New System.Net.Mail.SmtpClient("smtp.firma.example")
                                    smtp.Credentials = New System.Net.NetworkCredential("kontakt@firma.example", "<SMTP-PASSWORT>")
                                    smtp.Send(fromAddr, toAddr, MailSubj, MailBody)
                                Catch ex As Exception
                                    Dim st_Text As String : st_Text = ex.Message
                                    Dim st As New StackTrace
                                    Dim Fehler As New GL.Fehlermeldung(st, ex)
                                Finally
                                    MessageBox.Show("Ihre Nachricht wurde erfolgreich versandt", "Nachricht versandt", MessageBoxButtons.OK)
                                End Try


                                Dim FromAddress As String = "XX"
                                Dim ToAddress As New List(Of String)
                                ToAddress.Add("info@firma.example")
                                ToAddress.Add("empfaenger@mail.example")
                                Dim CC As New List(Of String)
                                CC.Add("kopie@firma.example")
                                Dim BCC As New List(Of String)

                                If BAühAKÜTE.ToLower.IndexOf(".pdf") < 0 Then
                                    BAühAKÜTE += ".PDF"
                                End If

                                BCC.Add(BAühAKÜTE)

                                ' A False result from SendeEmail shows an error dialog.
                                If Not SendeEmail(ToAddress,
                                                  CC,
                                                  "Betreff",
                                                  "ue_TEXT????",
                                                  BCC,
                                                  True,
                                                  "",
                                                  "kontakt@firma.example",
                                                  "Max Mustermann",
                                                  Nothing,
                                                  False,
                                                  "",
                                                  5000) Then

                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Fehler beim Senden eMail")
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
                                    PutItemID(ASKText, "BI", "!")
                                    DollarStatus = 0
                                    ASK()

                                End If

                            End If

                        End If

                    End If
                Catch ex As Exception

                Finally
                    If Not myOdbcCommand4 Is Nothing Then myOdbcCommand4.Dispose()

                End Try
            End If

        Catch ex As Exception

        End Try

        ' With CB_DMS, a semicolon-separated text file is written next to the output file, with a
        ' header line and one data line.
        If CB_DMS.Checked Then

            Dim ddd As Long = iBSLng(Barcode)

            ' A barcode below 2 means the counter was not set up. The method stops when ASK leaves
            ' DollarStatus at 1 and otherwise writes the file anyway.
            If ddd < 2 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Barcodezähler für die TXT Metadatei ist nicht vorhanden!")
                PutItemID(ASKText, "T1", "Hinterlegung: Globale Parameter-->Feld 'Barcode'.")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Abbruch")
                PutItemID(ASKText, "B1", "Weiter")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then Exit Sub
            End If


            Dim sWriter As StreamWriter = Nothing

            Try

                Dim str_Name As String = ""

                ' The text file takes the output path with '.txt' appended.
                str_Name = BAühAKÜTE & ".txt"

                sWriter = File.CreateText(str_Name)

                sWriter.Write("Mandant" & ";" &
                              "Debitorenkontonummer" & ";" &
                              "Belegnummer" & ";" &
                              "Belegdatum" & ";" &
                              "Kostenstellennummer" & ";" &
                              "Summe Netto" & ";" &
                              "Summe MwSt" & ";" &
                              "SummeBrutto" & ";" &
                              "Barcodenummer" & ";" &
                              "Belegart" & ";" &
                              "Dateiname Bilddatei" & vbCrLf)


                ' Amounts have no thousands separator and a dot as decimal mark; for example,
                ' 1234.5 under a comma culture becomes '1234.50'. The VAT column is gpb minus gpn
                ' at this point, and the barcode is padded to 12 digits.
                sWriter.Write(AppVar.FIRMA & ";" &
                              ag_kundennummer & ";" &
                              _renr & ";" &
                              ds.Tables(0).Rows(0).Item("Druck_Datum") & ";" &
                              rko_kost & ";" &
                              gpn.ToString("########0.00").Replace(",", ".") & ";" &
                              (gpb - gpn).ToString("########0.00").Replace(",", ".") & ";" &
                              gpb.ToString("########0.00").Replace(",", ".") & ";" &
                              ddd.ToString("000000000000") & ";" &
                              ds.Tables(0).Rows(0).Item("Rechnungsart_Text") & ";" &
                              BAühAKÜTE & ".pdf" & vbCrLf)


                sWriter.Close()

            Catch ex As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler bei der Erzeugung der TXT Datei (Übergabe an DMS)!")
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
                Dim st As New StackTrace
                Dim Fehler As New GL.Fehlermeldung(st, ex)

            Finally
                ' Finally closes the writer also when writing failed.
                If sWriter IsNot Nothing Then sWriter.Close()
            End Try


        End If


    End Sub


End Class
