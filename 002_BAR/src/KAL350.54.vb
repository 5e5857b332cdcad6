' Finishes an e-invoice. It reads totals from the first row of the KOPF table in LLDRUCK and adds
' allowances, totals, tax, payment terms and payment means to the alo object. It then saves either
' an XRechnung XML file or a ZUGFeRD PDF with the XML merged in, chosen by CB_XRECHNUNG. Work
' files go to TMPDIR under names built from BENUTZER. When CB_BA is checked, the result is also
' copied into the Bauakte path passed in. Results and errors are shown through ASK dialogs, and
' the user's choice comes back in DollarStatus.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports GL
Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _bauakte is the base path of the invoice in the Bauakte. The XRechnung branch appends ".XML"
    ''' to it for the copy target. The ZUGFeRD branch treats it as the rendered PDF and adds ".PDF"
    ''' when that extension is missing.
    ''' </summary>
    Private Sub L_ZUGFeRD_Ende(ByVal _bauakte As String)
        ' Any verteiler_nr other than 1 returns at once, so the XML and PDF are produced on the
        ' first distribution pass only.
        If verteiler_nr <> 1 Then Exit Sub   '   nur beim ersten Mal !
        Dim Leistungsstand_netto As Decimal
        Dim Leistungsstand_Brutto As Decimal
        Dim Leistungsstand_Steuerbetrag As Decimal
        Dim Leistungsstand_Gesamt As Decimal
        Dim Brutto_Netto As Decimal
        Dim Brutto_Brutto As Decimal
        Dim Brutto_Steuerbetrag As Decimal
        Dim Brutto_Gesamt As Decimal
        Dim Brutto_Dif_Brutto As Decimal
        Dim Brutto_Dif_Steuerbetrag As Decimal
        Dim Brutto_Dif_Netto As Decimal
        Dim Brutto_Zahlung_Brutto_16 As Decimal
        Dim Brutto_Zahlung_Brutto As Decimal
        Dim x_Brutto_Netto_double As Double
        Dim x_Brutto_Brutto_double As Double
        Dim x_Brutto_Steuerbetrag_double As Double
        Dim x_Brutto_Gesamt_double As Double
        Dim x_Brutto_Dif_Brutto_double As Double
        Dim x_Brutto_Dif_Steuerbetrag_double As Double
        Dim x_Brutto_Dif_Netto_double As Double
        Dim x_Nachlass_Betrag_double As Double


        ' When the output does not go to the Bauakte, PDF_Anzeige("K", "") runs first, and any
        ' exception it raises is ignored.
        If CB_BA.Checked = False Then
            Try
                PDF_Anzeige("K", "")
            Catch ex As Exception
            End Try
        End If

        ' Every read below uses Rows(0) of KOPF outside any Try. An empty KOPF table therefore
        ' throws out of this method before anything is written.
        Leistungsstand_netto = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Leistungsstand"))
        Brutto_Netto = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Bruttosumme_Netto"))
        Brutto_Brutto = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Bruttosumme_Betrag"))
        Leistungsstand_Steuerbetrag = Leistungsstand_netto - Brutto_Netto

        Brutto_Dif_Brutto = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto_DIF"))
        Brutto_Dif_Steuerbetrag = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Mwst_DIF"))
        Brutto_Dif_Netto = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Netto_DIF"))

        Brutto_Zahlung_Brutto_16 = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Erhaltene_Zahlung_Brutto_ohne_Skonto_16")) ' mit 16% MwSt
        Brutto_Zahlung_Brutto = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Erhaltene_Zahlung_Brutto_ohne_Skonto")) ' mit anderem USt Satz

        ' The allowance base is the Leistungsstand, while the tax base on the next line is
        ' Bruttosumme_Netto.
        x_Brutto_Netto_double = Leistungsstand_netto
        x_Brutto_Brutto_double = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Bruttosumme_Netto"))
        ' Tax is base times XR_UST_Satz / 100, rounded to cents away from zero. For example,
        ' 9,500.00 at 19 gives 1,805.00, and the total on the next line becomes 11,305.00.
        x_Brutto_Steuerbetrag_double = Math.Round(CType((x_Brutto_Brutto_double * XR_UST_Satz) / 100, Double), 2, MidpointRounding.AwayFromZero)
        x_Brutto_Gesamt_double = x_Brutto_Brutto_double + x_Brutto_Steuerbetrag_double

        x_Brutto_Dif_Brutto_double = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto_DIF"))
        ' For DD_ART "A", the full Anforderungs_Summe_Brutto replaces the DIF amount handed to
        ' WriteTotals.
        If DD_ART.Value = "A" Then x_Brutto_Dif_Brutto_double = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto"))
        x_Brutto_Dif_Netto_double = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Netto_DIF"))
        ' The difference tax passed to WriteTotals is the same figure as the computed tax on the
        ' whole base.
        x_Brutto_Dif_Steuerbetrag_double = x_Brutto_Steuerbetrag_double
        x_Nachlass_Betrag_double = Leistungsstand_netto - Brutto_Netto

        Dim x_Offene_Zahlung As Double = Brutto_Zahlung_Brutto_16 + Brutto_Zahlung_Brutto + iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Offene_Zahlung_Brutto_16")) + iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Offene_Zahlung_Brutto"))
        If x_Offene_Zahlung < 0 Then x_Offene_Zahlung = x_Offene_Zahlung * -1

        ' Kopf: ' Nachlaß Bezeichnung 1
        Try
            If iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_01_BEZ")).Trim <> "" Then
                ' ToString follows the current culture, so a comma decimal separator is replaced
                ' to always give a dot, e.g. "3,00" becomes "3.00".
                Dim cr1_Percentage1 As String = ((-1 * iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_01_PRO"))).ToString("##0.00")).Replace(",", ".")
                Dim cr1_ActualAmount1 As String = x_Nachlass_Betrag_double.ToString("##0.00").Replace(",", ".")
                Dim cr1_Reason1 As String = (iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_01_BEZ"))).Trim
                ' Nachlaß Bezeichnung 2
                If iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_03_BEZ")).Trim <> "" Then
                    ' Reason texts are joined with "+", e.g. "Rabatt+Skonto+Sonder". When
                    ' Nachlaß_03 is set, Nachlaß_02 is included as read.
                    cr1_Reason1 = cr1_Reason1 & "+" & iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_02_BEZ")).Trim & "+" & iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_03_BEZ")).Trim
                Else
                    If iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_02_BEZ")).Trim <> "" Then
                        cr1_Reason1 = cr1_Reason1 & "+" & iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_02_BEZ")).Trim
                    End If
                End If
                Dim cr1_Btw As String = XR_UST_Satz.ToString("##0.00").Replace(",", ".")
                Dim cr1_BtwCateg As String = "S"
                ' Category "S" applies to any non-zero rate and "Z" to a zero rate; the same rule
                ' repeats for the second allowance.
                If XR_UST_Satz = 0 Then cr1_BtwCateg = "Z"
                alo.AddTradeAllowanceCharge(False, x_Brutto_Netto_double, "", cr1_ActualAmount1, "", "VAT", cr1_BtwCateg, cr1_Btw, cr1_Reason1)
            End If
        Catch ex_cr As Exception
        End Try
        ' A separate Try, so a failure in the first allowance does not stop this one.
        Try
            If iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_09_BEZ")).Trim <> "" Then
                Dim cr2_Percentage2 As String = ((-1 * iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_09_PRO"))).ToString("##0.00")).Replace(",", ".")
                Dim cr2_Percentage2_DEC As Decimal = -1 * iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_09_PRO"))
                ' The amount is Brutto_Netto times the negated Nachlaß_09_PRO / 100, rounded to
                ' cents. For example, a stored 3 on 9,500.00 gives -285.00.
                Dim cr2_ActualAmount2 As String = Math.Round(Brutto_Netto * cr2_Percentage2_DEC / 100, 2, MidpointRounding.AwayFromZero).ToString("#######0.00").Replace(",", ".")
                Dim cr2_ActualAmount2_DEC As Decimal = Math.Round(Brutto_Netto * cr2_Percentage2_DEC / 100, 2, MidpointRounding.AwayFromZero)
                Dim cr2_Reason2 As String = iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_09_BEZ")).Trim
                Dim cr2_Btw As String = XR_UST_Satz.ToString("##0.00").Replace(",", ".")
                Dim cr2_BtwCateg As String = "S"
                If XR_UST_Satz = 0 Then cr2_BtwCateg = "Z"
                alo.AddTradeAllowanceCharge(False, x_Brutto_Netto_double, "", cr2_ActualAmount2, "", "VAT", cr2_BtwCateg, cr2_Btw, cr2_Reason2)
                x_Brutto_Gesamt_double += cr2_ActualAmount2_DEC
                LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto_DIF") = x_Brutto_Gesamt_double
            End If
        Catch ex_cr As Exception
        End Try


        alo.WriteTotals(x_Brutto_Netto_double, x_Brutto_Gesamt_double, x_Brutto_Dif_Brutto_double, x_Brutto_Brutto_double, x_Brutto_Dif_Steuerbetrag_double, x_Nachlass_Betrag_double, x_Offene_Zahlung, 0)
        ' The rate is formatted with a dot separator, e.g. 19 becomes "19.00".
        Dim XR_UST_Satz2 = XR_UST_Satz.ToString("#0.00").Replace(",", ".")
        ' With tsm_P13 checked, the tax entry uses category "AE" plus the number typed into
        ' tst_P13. Otherwise the category comes from VatCategoryCode(0).
        If tsm_P13.Checked = True Then
            'Reverse Charge Steuernummer
            alo.AddTradeTax(x_Brutto_Steuerbetrag_double, "EUR", x_Brutto_Brutto_double, "EUR", "VAT", "AE", XR_UST_Satz2, tst_P13.Text, "", "", "")
        Else
            ' 01 = Umsatzsteuer von 16%
            alo.AddTradeTax(x_Brutto_Steuerbetrag_double, "EUR", x_Brutto_Brutto_double, "EUR", "VAT", iBSStr(alo.VatCategoryCode(CType(0, Aloaha_ZUGFeRD.iXML.VAT_Category))).Trim, XR_UST_Satz2, "", "", "", "")
        End If
        ' The payment terms text and the first due entry share one Try, so an error in the text
        ' also skips Tage1. Tage2 and Tage3 each have their own Try.
        Try
            'BT-20
            alo.AddTradePaymentTerms(LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung").Trim, "", "", "")
            'BT-9
            If LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage1") <> "" Then
                Dim x_datum As String = iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage1_Datum")).Trim
                ' The date is read by position as DD.MM.YYYY and rebuilt as YYYYMMDD with format
                ' code "102". A shorter string makes Substring throw, and that entry is skipped.
                alo.AddTradePaymentTerms(iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage1")).Trim, x_datum.Substring(6, 4) + x_datum.Substring(3, 2) + x_datum.Substring(0, 2), "102", "")
            End If
        Catch ex As Exception
        End Try
        Try
            If LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage2") <> "" Then
                Dim x_datum As String = iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage2_Datum")).Trim
                'BT-9
                alo.AddTradePaymentTerms(iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage2")).Trim, x_datum.Substring(6, 4) + x_datum.Substring(3, 2) + x_datum.Substring(0, 2), "102", "")
            End If
        Catch ex As Exception
        End Try
        Try
            If LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage3") <> "" Then
                Dim x_datum As String = iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage3_Datum")).Trim
                alo.AddTradePaymentTerms(iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage3")).Trim, x_datum.Substring(6, 4) + x_datum.Substring(3, 2) + x_datum.Substring(0, 2), "102", "")
            End If
        Catch ex As Exception
        End Try

        Try
            Try
                ' Adds payment means "58" with the recipient IBAN and bank name. A failure is
                ' recorded through Fehlermeldung, and the method carries on.
                alo.AddPaymentMeans("58", "", empfängerbank_iban_, "", "", "", "", empfängerbank_bez__, False, "", "")
            Catch ex_20200416 As Exception
                Dim z_e20200416 As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex_20200416)
            End Try
        Catch ex As Exception
        End Try
        Dim xPDF_FILE_MERGE As String = ""
        Dim xPDF_FILE_ZUGFERD As String = ""
        ' The XRechnung branch saves the XML only, after setting the business process context.
        If CB_XRECHNUNG.Checked = True Then
            alo.BusinessProcessSpecifiedDocumentContextParameter = "urn:fdc:peppol.eu:2017:poacc:billing:01:1.0"   ' Business Process Kennung
            iBS_SetStatusText("Erzeugen der XRechnung (CII) XML Datei ...")
            Me.Refresh()
            ' SaveXML returns True on success. The temp name contains BENUTZER, so users sharing
            ' TMPDIR write to separate files.
            If alo.SaveXML(TMPDIR & "KAL350_" & BENUTZER & ".XML", "", CType(2, Aloaha_ZUGFeRD.iXML.ZUGFeRDVersion)) = True Then
                xPDF_FILE_MERGE = TMPDIR & "KAL350_" & BENUTZER & ".XML"
                xPDF_FILE_ZUGFERD = TMPDIR & "KAL350_" & BENUTZER & ".XML"
                Dim x_aufruf As String = "Die Rechnungsdaten 'PDF' und 'XML' wurden im Verzeichnis '" & TMPDIR & "' erzeugt!"
                If CB_BA.Checked = True Then
                    x_aufruf = "Die Rechnungsdaten 'PDF' und 'XML' wurden in der Bauakte '" & BAUAKTE_PROJEKT & "' erzeugt!"
                    xPDF_FILE_ZUGFERD = _bauakte & ".XML"
                    ' An existing target from an earlier run is overwritten.
                    ' This call is not inside a Try.
                    System.IO.File.Copy(xPDF_FILE_MERGE, xPDF_FILE_ZUGFERD, True)
                End If
                ' DollarStatus is reset to 0 before ASK, and the code treats the value 2
                ' afterwards as the "Verzeichnis öffnen" button.
                ASKText = "" : PutItemID(ASKText, "T0", x_aufruf) : PutItemID(ASKText, "T1", _bauakte) : PutItemID(ASKText, "T2", xPDF_FILE_ZUGFERD) : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "IBAN=" & empfängerbank_iban_) : PutItemID(ASKText, "T5", "Anforderungsbetrag (Brutto) = " & iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Anforderungs_Summe_Brutto")).ToString("###,###,##0.00") & " €") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Verzeichnis öffnen") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "!") : DollarStatus = 0
                ASK()
                ' The PDF is shown after the dialog closes, whatever button was pressed.
                PDF_Anzeige("A", _bauakte)
                If DollarStatus = 2 Then
                    ' Starting a process with a folder path as FileName opens that folder. Any
                    ' failure is ignored.
                    Dim p As New Process
                    Try
                        If CB_BA.Checked = True Then
                            p.StartInfo.FileName = BAUAKTE_PROJEKT
                        Else
                            p.StartInfo.FileName = TMPDIR
                        End If
                        p.Start()
                    Catch ex456 As Exception
                    End Try
                End If
            Else
                ' The XML could not be saved. The dialog shows alo.Last_Error, and no file is
                ' copied.
                ASKText = "" : PutItemID(ASKText, "T0", "Fehler beim Erzeugen der XRechnung (XML) Datei!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "Fehlercode:" & alo.Last_Error) : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "W") : DollarStatus = 0 : ASK()
            End If

            ' Sets the thread culture to de-DE after the XML is already saved. The change stays on
            ' the thread after return, and stPrevCult only holds the previous value locally.
            Dim cult As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultureInfo("de-DE")
            ' ** damit bei "XML" das Dezimaltrennzeichen passt!
            Dim stPrevCult As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
            System.Threading.Thread.CurrentThread.CurrentCulture = cult

        Else
            ' Checks case-insensitively, so "x.pdf" and "x.PDF" stay unchanged, while "x" becomes
            ' "x.PDF".
            If _bauakte.ToLower.IndexOf(".pdf") < 0 Then
                _bauakte = _bauakte & ".PDF"
            End If
            iBS_SetStatusText("Erzeugen der ZUGFeRD XML Datei ...")
            Me.Refresh()
            Dim xPDF_FILE_1 As String = TMPDIR & "KAL350_" & BENUTZER & ".PDF"
            ' The rendered PDF is copied to the temp name only when no file exists there. An
            ' existing temp file is used as it stands.
            If System.IO.File.Exists(xPDF_FILE_1) = False Then
                Try
                    System.IO.File.Copy(_bauakte, xPDF_FILE_1)
                Catch ex As Exception
                    Dim z As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                End Try
            End If
            Dim xPDF_FILE_2 = TMPDIR & "350_Rechnung_ZUGFeRD_" & BENUTZER & ".PDF"
            Try
                ' Removes the previous merge result so MergeXMLIntoPDF writes a new file. Errors,
                ' such as the file being open, are ignored.
                System.IO.File.Delete(xPDF_FILE_2)
            Catch ex As Exception
            End Try
            xPDF_FILE_MERGE = TMPDIR & "KAL350_" & BENUTZER & ".XML"
            ' The merge step needs the XML saved first, since xPDF_FILE_MERGE points at the file
            ' SaveXML writes.
            If alo.SaveXML(TMPDIR & "KAL350_" & BENUTZER & ".XML", "", CType(2, Aloaha_ZUGFeRD.iXML.ZUGFeRDVersion)) = True Then
                Try
                    ' Merges the saved XML into the temp PDF and writes the result to xPDF_FILE_2.
                    ' Only a True result counts as success.
                    If alo.MergeXMLIntoPDF(xPDF_FILE_MERGE, xPDF_FILE_1, xPDF_FILE_2, True, "", "") = True Then
                        ' Anzeigen der ZUGFeRD PDF
                        PDF_Anzeige("K", "")
                        ' Runs PDF_Anzeige("K", "") and waits 500 ms before showing the merged
                        ' file. The path is wrapped in quotes so spaces survive.
                        Threading.Thread.Sleep(500)
                        PDF_Anzeige("A", """" & xPDF_FILE_2 & """")
                        Dim x_aufruf As String = "Die 'ZUGFeRD PDF' wurde im Verzeichnis '" & TMPDIR & "' erzeugt!"
                        If CB_BA.Checked = True Then
                            x_aufruf = "Die 'ZUGFeRD PDF' wurde in der Bauakte '" & BAUAKTE_PROJEKT & "' erzeugt!"
                            Try
                                ' alte Datei löschen, damit kein Kopieren notwendig wird
                                ' ist auch einmalig (zur Show) wenn wiedermal eine andere ZUGFeRD Version rauskommt 
                                ' bzw. der Bewerber etwas anderes will !
                                Dim x_bauakte_orig As String = _bauakte
                                ' The Verteiler_Name part of the path is replaced by "ZUGFeRD" in
                                ' both branches. For example, "...Rechnung_Bauherr.PDF" with
                                ' Verteiler_Name "Bauherr" becomes "...Rechnung_ZUGFeRD.PDF".
                                If Verteiler_Name = "" Then
                                    _bauakte = _bauakte.Replace(Verteiler_Name, "ZUGFeRD")
                                Else
                                    _bauakte = _bauakte.Replace(Verteiler_Name, "ZUGFeRD")
                                End If
                                ' Delete does not throw on a missing file, but it does throw on a
                                ' locked one. Copy has no overwrite flag, so both must succeed in
                                ' order; either failure shows the "bereits vorhanden" dialog.
                                System.IO.File.Delete(_bauakte)
                                System.IO.File.Copy(xPDF_FILE_2, _bauakte)
                                ' The original PDF is removed only when the name actually changed,
                                ' so the ZUGFeRD file never deletes itself.
                                If x_bauakte_orig <> _bauakte Then System.IO.File.Delete(x_bauakte_orig)
                            Catch ex As Exception
                                ASKText = "" : PutItemID(ASKText, "T0", "Die ZUGFeRD PDF konnte nicht erzeugt werden!") : PutItemID(ASKText, "T1", "(Die Datei '" & _bauakte & "' ist bereits vorhanden bzw. in Bearbeitung.") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Verzeichnis anzeigen") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "!") : DollarStatus = 0 : ASK()
                            End Try
                        End If
                        ASKText = "" : PutItemID(ASKText, "T0", x_aufruf) : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Verzeichnis anzeigen") : PutItemID(ASKText, "B2", "Nochmal anzeigen") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "!") : DollarStatus = 0 : ASK()
                        If DollarStatus = 2 Then
                            Dim p As New Process
                            Try
                                If CB_BA.Checked = True Then
                                    p.StartInfo.FileName = BAUAKTE_PROJEKT
                                Else
                                    p.StartInfo.FileName = TMPDIR
                                End If
                                p.Start()
                            Catch ex456 As Exception
                            End Try
                        End If
                        If DollarStatus = 3 Then
                            Try
                                PDF_Anzeige("A", """" & xPDF_FILE_2 & """")
                            Catch ex As Exception
                                Dim z As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                            End Try
                        End If
                    Else
                        ' A Last_Error_Code of 0 gets the administrator message; any other code is
                        ' shown with Last_Error.
                        If iBSInt(alo.Last_Error_Code) = 0 Then
                            ASKText = "" : PutItemID(ASKText, "T0", "Fehler beim Erzeugen der 'ZUGFeRD Datei'!") : PutItemID(ASKText, "T1", "Die Rechnung muß -einmalig- von einem 'Systemadminstrator' erzeugt worden sein!") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", alo.Last_Error) : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "W") : DollarStatus = 0 : ASK()
                        Else
                            ASKText = "" : PutItemID(ASKText, "T0", "Fehler beim Erzeugen der 'ZUGFeRD Datei':") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "Errorcode: " & alo.Last_Error_Code) : PutItemID(ASKText, "T3", alo.Last_Error) : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "W") : DollarStatus = 0 : ASK()
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception during merge or display shows the unmerged temp PDF instead
                    ' and records the error.
                    PDF_Anzeige("A", """" & xPDF_FILE_1 & """")
                    Dim z789 As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                End Try
            End If

            ' Same culture switch as the XRechnung branch, made after the files are written;
            ' stPrevCult is not used to restore it.
            Dim cult As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultureInfo("de-DE")
            ' ** damit bei "XML" das Dezimaltrennzeichen passt!
            Dim stPrevCult As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
            System.Threading.Thread.CurrentThread.CurrentCulture = cult

            ' das Format PDF/A-3 und nicht nur PDF/A-1 ist mit einzelnen Adobe-Version noch nicht kompatibel!
            ' Das PDF/A-3 Format ist mit "Foxit Reader" in Ordnung jedenfalls!
        End If

    End Sub

End Class
