' Builds a UBL XRechnung invoice as lines of XML text, one DataTable row per line, and writes them
' to a file. L_ZZZ_XRechnung_OZ is called once per position. It appends one InvoiceLine block to
' dtXRechnung_D, numbers the lines through XRechnung_NR and adds the rounded line amounts to
' XR_GP. L_ZZZ_XRechnung_Ende then appends the tax and monetary totals from the first KOPF row of
' LLDRUCK to dtXRechnung_K, books any difference between XR_GP and XR_Netto on the first invoice
' line, and appends the collected lines and the closing tag. It writes every dtXRechnung_K row, in
' row order, to a file in TMPDIR, so all line calls must come before it. If CB_BA is checked, it
' also copies the file into the project folder and can mail it.
Option Explicit On
Imports System.IO
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Appends one complete InvoiceLine for a position. The quantity, short text and unit price
    ''' come from the parameters. The line amount is recomputed here from _fa_menge and _ep.
    ''' </summary>
    Private Sub L_ZZZ_XRechnung_OZ(_me As String, _fa_menge As Decimal, _kurztext As String, _ep As Decimal, _gp As Decimal)
        ' Only distributor number 1 produces lines. For any other value nothing is appended, and
        ' XRechnung_NR and XR_GP keep their values.
        If verteiler_nr <> 1 Then Exit Sub
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "   <cac:InvoiceLine>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        ' The line ID is XRechnung_NR printed without leading zeros or separators (7 gives "7").
        ' The counter is raised afterwards, so the next call gets the next number.
        drXRechnung_D("TEXT") = "      <cbc:ID>" & XRechnung_NR.ToString("########0") & "</cbc:ID>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        XRechnung_NR += 1
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        ' Replace turns the single quotes into double quotes, so the attribute is written as
        ' unitCode="H87". The comma-to-dot Replace turns a culture's decimal comma into the dot
        ' XML decimals need. The format has no grouping, so only the decimal separator can be a
        ' comma: 2.5 gives "2,5000" and then "2.5000".
        drXRechnung_D("TEXT") = "      <cbc:InvoicedQuantity unitCode='H87'>".Replace("'", """") & _fa_menge.ToString("#######0.0000").Replace(",", ".") & "</cbc:InvoicedQuantity>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        ' Rounds to cents with ties away from zero. Quantity 1 at price 0.125 gives 0.13, where
        ' the default banker's rounding would give 0.12.
        Dim __gp As Decimal = Math.Round(_fa_menge * _ep, 2, MidpointRounding.AwayFromZero)
        ' XR_GP collects the rounded amounts of all lines, so that L_ZZZ_XRechnung_Ende can
        ' compare their sum with XR_Netto.
        XR_GP += __gp
        drXRechnung_D("TEXT") = "      <cbc:LineExtensionAmount currencyID='EUR'>".Replace("'", """") & __gp.ToString("#######0.00").Replace(",", ".") & "</cbc:LineExtensionAmount>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "      <cac:Item>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        ' The short text goes through SecurityElement.Escape, so characters such as &, < and >
        ' become XML entities and cannot break the element.
        drXRechnung_D("TEXT") = "         <cbc:Description>" & System.Security.SecurityElement.Escape(_kurztext) & "</cbc:Description>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        ' The same G_DROZ value is used as the item name here and as the seller item ID below, and
        ' it is inserted as it stands.
        drXRechnung_D("TEXT") = "         <cbc:Name>" & G_DROZ & "</cbc:Name>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "         <cac:SellersItemIdentification>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "            <cbc:ID>" & G_DROZ & "</cbc:ID>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "         </cac:SellersItemIdentification>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "         <cac:ClassifiedTaxCategory>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        ' Every line gets tax category "S" under scheme VAT with the one project rate
        ' mwst_satz_projekt. A rate of 19 is written as "19.00".
        drXRechnung_D("TEXT") = "            <cbc:ID>S</cbc:ID>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "            <cbc:Percent>" & mwst_satz_projekt.ToString("##0.00").Replace(",", ".") & "</cbc:Percent>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "            <cac:TaxScheme>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "               <cbc:ID>VAT</cbc:ID>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "            </cac:TaxScheme>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "         </cac:ClassifiedTaxCategory>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "      </cac:Item>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "      <cac:Price>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        ' The unit price keeps four decimals, while the line amount above has two. A price of
        ' 0.125 is written as "0.1250".
        drXRechnung_D("TEXT") = "         <cbc:PriceAmount currencyID='EUR'>".Replace("'", """") & _ep.ToString("#######0.0000").Replace(",", ".") & "</cbc:PriceAmount>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        drXRechnung_D("TEXT") = "      </cac:Price>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        drXRechnung_D = dtXRechnung_D.NewRow
        ' The closed block stays in dtXRechnung_D until L_ZZZ_XRechnung_Ende copies it into
        ' dtXRechnung_K.
        drXRechnung_D("TEXT") = "   </cac:InvoiceLine>"
        dtXRechnung_D.Rows.Add(drXRechnung_D)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    End Sub
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub L_ZZZ_XRechnung_Ende(ByVal _bauakte As String)
        ' Continues when BIETER is nonzero or verteiler_nr is 1. VB's And evaluates both sides, so
        ' row 0 of dtKABPRO is read in every case and must exist.
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 And verteiler_nr <> 1 Then Exit Sub
        Dim __mwst As Decimal
        Dim __netto As Decimal
        Dim sMsg As String
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Try
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cac:TaxTotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The document-level tax amount comes from ZUGFeRD_Mwst, while the subtotal's tax
            ' amount below comes from the KOPF column Anforderungs_Summe_Mwst_DIF. These are two
            ' separate sources.
            drXRechnung_K("TEXT") = "      <cbc:TaxAmount currencyID='EUR'>".Replace("'", """") & ZUGFeRD_Mwst.ToString("########0.00").Replace(",", ".") & "</cbc:TaxAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cac:TaxSubtotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The taxable amount is the net DIF sum from the first KOPF row, converted with iBSDec
            ' and written with two decimals and a dot.
            __netto = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Netto_DIF"))
            drXRechnung_K("TEXT") = "         <cbc:TaxableAmount currencyID='EUR'>".Replace("'", """") & __netto.ToString("########0.00").Replace(",", ".") & "</cbc:TaxableAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            __mwst = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Mwst_DIF"))
            drXRechnung_K("TEXT") = "         <cbc:TaxAmount currencyID='EUR'>".Replace("'", """") & __mwst.ToString("########0.00").Replace(",", ".") & "</cbc:TaxAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:TaxCategory>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:ID>S</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:Percent>" & mwst_satz_projekt.ToString("##0.00").Replace(",", ".") & "</cbc:Percent>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "               <cbc:ID>VAT</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            </cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:TaxCategory>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      </cac:TaxSubtotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:TaxTotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cac:LegalMonetaryTotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            ' LineExtensionAmount and TaxExclusiveAmount both carry the net DIF sum.
            ' TaxInclusiveAmount and PayableAmount further down both carry the gross DIF sum.
            sMsg = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Netto_DIF")).ToString("########0.00").Replace(",", ".")
            drXRechnung_K("TEXT") = "      <cbc:LineExtensionAmount currencyID='EUR'>".Replace("'", """") & sMsg & "</cbc:LineExtensionAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            sMsg = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Netto_DIF")).ToString("########0.00").Replace(",", ".")
            drXRechnung_K("TEXT") = "      <cbc:TaxExclusiveAmount currencyID='EUR'>".Replace("'", """") & sMsg & "</cbc:TaxExclusiveAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            sMsg = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto_DIF")).ToString("########0.00").Replace(",", ".")
            drXRechnung_K("TEXT") = "      <cbc:TaxInclusiveAmount currencyID='EUR'>".Replace("'", """") & sMsg & "</cbc:TaxInclusiveAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            sMsg = (-1 * ZUGFeRD_Nachlass).ToString("########0.00").Replace(",", ".")
            drXRechnung_K("TEXT") = "      <cbc:AllowanceTotalAmount currencyID='EUR'>".Replace("'", """") & "0.00" & "</cbc:AllowanceTotalAmount>".Replace("'", """")
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cbc:ChargeTotalAmount currencyID='EUR'>0.00</cbc:ChargeTotalAmount>".Replace("'", """")
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The prepaid amount is the negated sum of the two received-payment fields. For
            ' example, 100 and 50 give "-150.00".
            sMsg = (-1 * (iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Erhaltene_Zahlung_Brutto_16")) + iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Erhaltene_Zahlung_Brutto")))).ToString("########0.00").Replace(",", ".")
            drXRechnung_K("TEXT") = "      <cbc:PrepaidAmount currencyID='EUR'>".Replace("'", """") & sMsg & "</cbc:PrepaidAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cbc:PayableRoundingAmount currencyID='EUR'>0.00</cbc:PayableRoundingAmount>".Replace("'", """")
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            ' PayableAmount repeats the gross DIF value used for TaxInclusiveAmount.
            sMsg = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto_DIF")).ToString("########0.00").Replace(",", ".")
            drXRechnung_K("TEXT") = "      <cbc:PayableAmount currencyID='EUR'>".Replace("'", """") & sMsg & "</cbc:PayableAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:LegalMonetaryTotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If XR_GP <> XR_Netto Then
                For i1 As Integer = 0 To dtXRechnung_D.Rows.Count - 1
                    If iBSStr(dtXRechnung_D.Rows(i1).Item("TEXT")).Trim.IndexOf("LineExtensionAmount") >= 0 Then
                        ' j1 is the first '>', which ends the opening tag including its attribute.
                        ' j2 is the start of the closing tag. The text between them is the amount,
                        ' such as "37.04".
                        Dim j1 As Integer = CType(dtXRechnung_D.Rows(i1).Item("TEXT").IndexOf(">"), Integer)
                        Dim j2 As Integer = CType(dtXRechnung_D.Rows(i1).Item("TEXT").IndexOf("</"), Integer)
                        Dim x_dif As Decimal = XR_GP - XR_Netto
                        Try
                            ' The parsed value is divided by 100, and then x_dif is subtracted.
                            ' With XR_GP 100.02 and XR_Netto 100.00, x_dif is 0.02. If parsing
                            ' throws, the empty Catch leaves the row as it was.
                            Dim _y As Decimal = iBSDec(dtXRechnung_D.Rows(i1).Item("TEXT").Substring(j1 + 1, j2 - j1 - 1)) / 100
                            If XR_GP > XR_Netto Then
                                _y = _y - x_dif
                            Else
                                _y = _y - x_dif
                            End If
                            dtXRechnung_D.Rows(i1).Item("TEXT") = "      <cbc:LineExtensionAmount currencyID='EUR'>".Replace("'", """") & _y.ToString("########0.00").Replace(",", ".") & "</cbc:LineExtensionAmount>"
                        Catch ex As Exception

                        End Try
                        ' The loop stops at the first matching row, whether or not the rewrite
                        ' succeeded, so at most one line is changed.
                        Exit For
                    End If
                Next i1
            End If
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            For i1 As Integer = 0 To dtXRechnung_D.Rows.Count - 1
                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = dtXRechnung_D.Rows(i1).Item("TEXT")
                dtXRechnung_K.Rows.Add(drXRechnung_K)
            Next i1
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "</ubl:Invoice>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' AUSGABEDATEI AUF C SPEICHERN ...
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            Dim sDatei As String = ""
            Try
                ' The file name uses the trimmed Rechnungsnummer. A character that is not allowed
                ' in a path makes CreateText throw, which leads to the message in the Catch below.
                sDatei = TMPDIR & "\" & "XRechnung_[UBL]_" & iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Rechnungsnummer")).Trim & ".XML"
                ' File.CreateText writes UTF-8 and replaces any existing file with the same name.
                Dim FILE_REC As IO.StreamWriter = File.CreateText(sDatei)
                For Each _drXRechnung_K As DataRow In dtXRechnung_K.Rows
                    ' Each row is followed by vbNewLine, so the file also ends with a line break.
                    FILE_REC.Write(_drXRechnung_K("TEXT") & vbNewLine)
                Next _drXRechnung_K
                FILE_REC.Close()
                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                If AppVar.BENUTZER = "dev1" Then
                    Try
                        Process.Start("C:\Program Files\Notepad++\notepad++.exe", sDatei)
                    Catch ex As Exception
                        Process.Start("notepad.exe", sDatei)
                    End Try
                Else
                    Process.Start("notepad.exe", sDatei)
                End If
            Catch ex As Exception
                ' The dialog is assembled as keyed items in ASKText: T0 to T5 are text lines, B0
                ' to B5 are button captions and BI is an icon code. DollarStatus is reset before
                ' ASK is called.
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Ausgabedatei:")
                Call PutItemID(ASKText, "T1", "'" & sDatei & "'")
                Call PutItemID(ASKText, "T2", "Eventuell ist ein nicht erlaubtes Zeichen (:/\) in der Rechnungsnummer vorhanden?")
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                Call ASK()
                ' This Exit Sub skips the copy-and-mail section. The outer Catch does not exit, so
                ' an error while building the rows still reaches that section.
                Exit Sub
            End Try
        Catch ex As Exception
            ' Errors from building the rows are handed to Fehlermeldung with the current stack
            ' trace, and execution then continues with the CB_BA check below.
            Dim sT As StackTrace = New StackTrace()
            Dim er As Fehlermeldung = New Fehlermeldung(sT, ex, False, "")
        End Try
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' MÖGLICHEN OP VERSAND ...
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        If CB_BA.Checked = True Then
            Dim _len As Integer = 0
            ' Each month, day, hour, minute and second value is padded to two digits (3 becomes
            ' "03"). They are joined as Year_MM_DD__hh_mm_ss, with the double underscore
            ' separating date from time.
            Dim _timeString0 As String = CType(System.DateTime.Now.Month(), String)
            _len = _timeString0.Length
            If _len = 1 Then _timeString0 = CType(0, String) & _timeString0
            Dim _timeString1 As String = CType(System.DateTime.Now.Day(), String)
            _len = _timeString1.Length
            If _len = 1 Then _timeString1 = CType(0, String) & _timeString1
            Dim _timeString2 As String = CType(System.DateTime.Now.Hour(), String)
            _len = _timeString2.Length
            If _len = 1 Then _timeString2 = CType(0, String) & _timeString2
            Dim _timeString3 As String = CType(System.DateTime.Now.Minute(), String)
            _len = _timeString3.Length
            If _len = 1 Then _timeString3 = CType(0, String) & _timeString3
            Dim _timeString4 As String = CType(System.DateTime.Now.Second(), String)
            _len = _timeString4.Length
            If _len = 1 Then _timeString4 = CType(0, String) & _timeString4
            Dim _datum = CType(System.DateTime.Now.Year(), String) & "_" & _timeString0 & "_" & _timeString1 & "__" & _timeString2 & "_" & _timeString3 & "_" & _timeString4
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            Dim sBHTX As String = bh_name1.Replace(" ", "_")
            sBHTX = sBHTX.Replace("/", "_")
            sBHTX = sBHTX.Replace(":", "_")
            sBHTX = sBHTX.Replace(".", "_")
            Try
                ' The target name is built from the timestamp, the fixed label, the cleaned name
                ' in brackets and the trimmed H_BNR value. The source path below is rebuilt the
                ' same way sDatei was built.
                Dim sQDatei As String = BAUAKTE_PROJEKT & "\" & _datum & "_" & "XRechnung_[UBL]_" & "[" & sBHTX & "]_" & iBSStr(H_BNR.Value).Trim & ".XML"
                ' File.Copy without the overwrite flag throws if the target exists. The timestamp,
                ' down to the second, keeps the names of separate runs apart.
                File.Copy(TMPDIR & "\" & "XRechnung_[UBL]_" & iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Rechnungsnummer")).Trim & ".XML", sQDatei)
                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                If mail_an = "" Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Die 'XRechnung' XML Datei:")
                    Call PutItemID(ASKText, "T1", "'" & sQDatei & "'")
                    Call PutItemID(ASKText, "T2", "wurde in der Bauakte erzeugt!")
                    Call PutItemID(ASKText, "T3", "")
                    ' The amount shown to the user uses the culture's own formatting with grouping
                    ' and is not converted to dot decimals.
                    Call PutItemID(ASKText, "T4", "Anforderungsbetrag (Brutto) = " & iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto_DIF")).ToString("###,###,##0.00") & " €")
                    Call PutItemID(ASKText, "T5", "")
                    Call PutItemID(ASKText, "B0", "OK")
                    Call PutItemID(ASKText, "B1", "")
                    Call PutItemID(ASKText, "B2", "")
                    Call PutItemID(ASKText, "B3", "")
                    Call PutItemID(ASKText, "B4", "")
                    Call PutItemID(ASKText, "B5", "")
                    Call PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    Call ASK()
                Else
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Die 'XRechnung' XML Datei:")
                    Call PutItemID(ASKText, "T1", "'" & sQDatei & "'")
                    Call PutItemID(ASKText, "T2", "wurde in der Bauakte erzeugt! Anforderung=" & iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto_DIF")).ToString("###,###,##0.00") & " €")
                    Call PutItemID(ASKText, "T3", "")
                    Call PutItemID(ASKText, "T4", "Versenden nach (=Mailadresse des Bauherrn):")
                    Call PutItemID(ASKText, "T5", mail_an)
                    Call PutItemID(ASKText, "B0", "OK")
                    Call PutItemID(ASKText, "B1", "Jetzt versenden?")
                    Call PutItemID(ASKText, "B2", "")
                    Call PutItemID(ASKText, "B3", "")
                    Call PutItemID(ASKText, "B4", "")
                    Call PutItemID(ASKText, "B5", "")
                    Call PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    Call ASK()
                    ' Mail is sent only when ASK leaves DollarStatus at 2. The attachment is the
                    ' copy in the project folder, and the subject is "Rechnung: ", the project
                    ' number and KUBEZ1.
                    If DollarStatus = 2 Then
                        Call KASOUT.OUTMAIL(mail_an, _bauakte, PfadnameMail, sQDatei, "Rechnung: " & iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim, "")
                    End If
                End If
            Catch ex As Exception
                ' Errors from the copy or the mail call are handed to Fehlermeldung, and no
                ' further dialog is shown here.
                Dim sT As StackTrace = New StackTrace()
                Dim er As Fehlermeldung = New Fehlermeldung(sT, ex, False, "")
            End Try
        End If
    End Sub
End Class
