' Produces the electronic invoice output (XRechnung XML or a ZUGFeRD PDF) for the form's invoice
' print, plus two menu handlers that only open the options drop-down. L_ZUGFeRD_Prüfen sets
' ZUGFeRD_OK, refuses when invoice data or the receiver IBAN are missing, and deletes the per-user
' temp XML and ZUGFeRD PDF names that L_ZUGFeRD_Ende later writes. L_ZUGFeRD_Ende feeds totals,
' tax, payment terms and bank data into the shared alo object, then saves and merges files and may
' move them into the project folder. Both methods talk to the user by filling ASKText through
' PutItemID, resetting DollarStatus and calling ASK.
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_ZUGFeRD_Ende(ByVal _bauakte As String)
        ' Only distribution number 1 produces e-invoice data; any other value returns before alo
        ' is touched.
        If verteiler_nr <> 1 Then Exit Sub
        Dim _ZidBrutto As Decimal
        Dim _ZidNetto As Decimal
        Dim _ZidMwst As Decimal
        Dim _ZidRabatt As Decimal

        ' With ZUGFeRD ticked and no project storage, PDF_Anzeige("K") is called first, and any
        ' exception from it is ignored.
        If Not CB_BA.Checked And CB_ZUG.Checked Then
            Try
                PDF_Anzeige("K", "")
            Catch ex As Exception
            End Try
        End If

        ' The tax amount is the gross minus net difference, e.g. gpb 119.00 and gpn 100.00 give
        ' ZUGFeRD_Mwst 19.00.
        ZUGFeRD_Netto = gpn
        ZUGFeRD_Brutto = gpb
        ZUGFeRD_Mwst = ZUGFeRD_Brutto - ZUGFeRD_Netto


        ' _ZidBrutto and _ZidNetto both take the net amount, so _ZidRabatt comes out 0, and
        ' _ZidBrutto carries the net amount into _BruttoTotal below.
        _ZidBrutto = ZUGFeRD_Netto
        _ZidNetto = ZUGFeRD_Netto
        _ZidMwst = ZUGFeRD_Brutto
        _ZidRabatt = _ZidBrutto - _ZidNetto

        ' Decimal amounts become Double for WriteTotals. With net 100.00 and gross 119.00 this
        ' passes BruttoTotal 100, Gross 119, Netto 100 and Zuschlag 19, while discount, deduction,
        ' sum and the last argument are all 0.
        Dim _BruttoTotal As Double = CDbl(_ZidBrutto)
        Dim _Nettoamount As Double = CDbl(ZUGFeRD_Netto)
        Dim _MwstAmount As Double = CDbl(ZUGFeRD_Brutto - ZUGFeRD_Netto)
        Dim _GrossAmount As Double = CDbl(ZUGFeRD_Brutto)
        Dim _Rabattsumme As Double = 0.0
        Dim _Dekaktiert As Double = 0.0
        Dim _Zuschlag As Double = _MwstAmount
        Dim _Abzug As Double = 0.0
        Dim _Summe As Double = 0.0

        If (_Summe < 0) Then
            _Summe = _Summe * -1
        End If
        alo.WriteTotals(_BruttoTotal, _GrossAmount, _Rabattsumme, _Nettoamount, _Zuschlag, _Abzug, _Summe, _Dekaktiert)

        ' The rate is formatted with two decimals and any comma turned into a dot, so 19 under a
        ' German culture gives "19,00" and then "19.00".
        Dim MwstSatz = mwst_satz_rko.ToString("#0.00").Replace(",", ".")
        ' A rate of exactly 0 selects the reverse-charge category code; every other rate selects
        ' the standard VAT category.
        If mwst_satz_rko = 0 Then
            alo.AddTradeTax(_MwstAmount, "EUR", _Nettoamount, "EUR", "VAT",
                GLModule.iBSStr(alo.VatCategoryCode(Aloaha_ZUGFeRD.iXML.VAT_Category.VAT_UmkehrDerSteuerschuldnerschaft)).Trim, MwstSatz, "", "", "", "")
        Else
            alo.AddTradeTax(_MwstAmount, "EUR", _Nettoamount, "EUR", "VAT",
                GLModule.iBSStr(alo.VatCategoryCode(Aloaha_ZUGFeRD.iXML.VAT_Category.VAT_Standard)).Trim, MwstSatz, "", "", "", "")
        End If

        ' Payment terms come from the first row of the RKOPF table. Any failure here, such as a
        ' missing row or column or a due date shorter than ten characters, is swallowed, and terms
        ' already added stay in alo.
        Try
            alo.AddTradePaymentTerms(LLDRUCK.Tables("RKOPF").Rows(0)("Zahlungsbedingung").Trim, "", "", "")
            ' The second term with a due date is added only when the day count is non-zero.
            If GLModule.iBSInt(LLDRUCK.Tables("RKOPF").Rows(0)("Zahlungsbedingung_Tage1")) <> 0 Then
                Dim _faelligkeit As String = GLModule.iBSStr(LLDRUCK.Tables("RKOPF").Rows(0)("Zahlungsbedingung_Tage1_Datum")).Trim
                ' The day.month.year text is rebuilt from characters 6-9, 3-4 and 0-1 into year,
                ' month, day, matching the "102" format code used for the delivery date.
                alo.AddTradePaymentTerms(GLModule.iBSStr(LLDRUCK.Tables("RKOPF").Rows(0)("Zahlungsbedingung_Tage1")).Trim, _faelligkeit.Substring(6, 4) & _faelligkeit.Substring(3, 2) & _faelligkeit.Substring(0, 2), "102", "")
            End If
        Catch ex As Exception

        End Try

        Try
            ' This IBAN is the one L_ZUGFeRD_Prüfen requires to be non-empty; any error from
            ' AddPaymentMeans is ignored.
            alo.AddPaymentMeans("58", "", empfängerbank_iban_, "", "", "", "", empfängerbank_bez__, False, "", "")
        Catch ex As Exception

        End Try

        Dim _Adobe As String = ""
        Dim _xrech As String = ""
        ' Checked XRechnung writes a plain XML file; otherwise the XML is merged into the printed
        ' PDF as ZUGFeRD.
        If CB_XRECHNUNG.Checked Then
            Dim _str As String = CType(GLModule.iBSDate(H_DATUM.Value), String)
            Dim _strDate As String = ""
            ' Dates whose text is shorter than ten characters leave _strDate empty, and that empty
            ' string is passed as the delivery date.
            If _str.Length > 9 Then _strDate = _str.Substring(6, 4) & _str.Substring(3, 2) & _str.Substring(0, 2)
            alo.SetActualDeliveryDate(_strDate, "102") 'vbYYYYMMDD = "102"
            iBS_SetStatusText("Erzeugen der XRechnung XML Datei ...")
            Me.Refresh()
            ' The per-user temp XML name is the same file L_ZUGFeRD_Prüfen deletes beforehand, so
            ' a successful save here writes a fresh file.
            If alo.SaveXML(TMPDIR & "KAL380_" & AppVar.BENUTZER & ".XML", "", Aloaha_ZUGFeRD.iXML.ZUGFeRDVersion.V2_2_XRechnung) Then
                _Adobe = TMPDIR & "KAL380_" & AppVar.BENUTZER & ".XML"
                _xrech = TMPDIR & "KAL380_" & AppVar.BENUTZER & ".XML"
                Dim _text As String = "Die Rechnungsdaten 'PDF' und 'XML' wurden im Verzeichnis '" & TMPDIR & "' erzeugt!"
                Dim _text15 As String = ""
                Try
                    ' With a project set, the temp XML and PDF are moved into the B_BA folder
                    ' under the RKANZ_AG01 name. Each target is deleted first because File.Move
                    ' throws when the target already exists.
                    If BAUAKTE <> "" Then
                        PDF_Anzeige("K", "")
                        Threading.Thread.Sleep(2000)
                        _xrech = CStr(B_BA.Text) & "\" & RKANZ_AG01 & ".XML"
                        If IO.File.Exists(_xrech) Then IO.File.Delete(_xrech)
                        IO.File.Move(_Adobe, _xrech)
                        _Adobe = TMPDIR & "KAL380_" & AppVar.BENUTZER & ".PDF"
                        _xrech = CStr(B_BA.Text) & "\" & RKANZ_AG01 & ".PDF"
                        If IO.File.Exists(_xrech) Then IO.File.Delete(_xrech)
                        IO.File.Move(_Adobe, _xrech)
                        _text = "Die Rechnungsdaten 'PDF' und 'XML' wurden in der Bauakte '" & CStr(B_BA.Text) & "' erzeugt!"
                        _text15 = RKANZ_AG01
                        ' Ticking CB_BA makes the "open directory" action below open the project
                        ' folder instead of TMPDIR; the box is cleared again after this branch.
                        CB_BA.Checked = True
                    End If
                Catch ex As Exception
                    Dim st As New System.Diagnostics.StackTrace
                    Dim FM As New Fehlermeldung(st, ex, False, "")
                End Try
                ' T0-T5 are message lines, B0-B5 button captions and BI the icon code.
                ' DollarStatus is reset before ASK so that an old value cannot trigger the
                ' directory branch.
                ASKText = ""

                PutItemID(ASKText, "T0", _text)
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", _text15)
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "IBAN=" & empfängerbank_iban_)
                PutItemID(ASKText, "T5", "Anforderungsbetrag (Brutto) = " & ZUGFeRD_Brutto.ToString("###,###,##0.00") & " €")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Verzeichnis öffnen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                ' _xrech holds the last path assigned: the project PDF after successful moves,
                ' otherwise the temp XML path.
                PDF_Anzeige("A", _xrech)
                If DollarStatus = 2 Then
                    ' The process is started with a folder path, not a program, and any start
                    ' failure is ignored.
                    Dim _prozess As System.Diagnostics.Process = New System.Diagnostics.Process()
                    Try
                        If CB_BA.Checked Then
                            _prozess.StartInfo.FileName = CStr(B_BA.Text)
                        Else
                            _prozess.StartInfo.FileName = TMPDIR & ""
                        End If
                        _prozess.Start()
                    Catch ex As Exception
                    End Try
                End If
            Else
                ' When SaveXML fails, nothing is moved or displayed, and the message shows
                ' alo.Last_Error.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Erzeugen der XRechnung (XML) Datei!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Fehlercode:" & alo.Last_Error)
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
            End If
            ' After this branch the current thread's culture is left as de-DE for the code that
            ' runs afterwards.
            Dim _culture12 As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultureInfo("de-DE")
            Dim _hauptculture12 As System.Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = _culture12
            CB_BA.Checked = False
        Else 'ZUGFERD BITTE
            iBS_SetStatusText("Erzeugen der ZUGFeRD XML Datei ...")
            Me.Refresh()
            ' _PDF is the printed temp PDF and _PDFZ the merged output. A Rechnungsart containing
            ' "gutschrift" in any letter case switches to the credit-note name, and a read failure
            ' keeps the invoice name.
            Dim _PDF As String = TMPDIR & "KAL380_" & AppVar.BENUTZER & ".PDF"
            Dim _PDFZ As Object = TMPDIR & "380_Rechnung_ZUGFeRD_" & RKANZ_AG01 & ".PDF"
            Try
                If GLModule.iBSStr(LLDRUCK.Tables("RKOPF").Rows(0)("Rechnungsart")).Trim.ToLower.IndexOf("gutschrift") >= 0 Then _PDFZ = TMPDIR & "380_Gutschrift_ZUGFeRD_" & RKANZ_AG01 & ".PDF"
            Catch ex As Exception
            End Try
            _Adobe = TMPDIR & "KAL380_" & AppVar.BENUTZER & ".XML"
            If alo.SaveXML(TMPDIR & "KAL380_" & AppVar.BENUTZER & ".XML", "", Aloaha_ZUGFeRD.iXML.ZUGFeRDVersion.V2_2_XRechnung) Then
                Try
                    ' MergeXMLIntoPDF embeds the saved XML into _PDF and writes the result to
                    ' _PDFZ; success and failure take separate branches.
                    If alo.MergeXMLIntoPDF(_Adobe, _PDF, _PDFZ, True, "", "") Then

                        PDF_Anzeige("K", "")
                        Threading.Thread.Sleep(500)
                        ' The path is wrapped in double quotes before display so that a TMPDIR
                        ' with spaces stays one argument.
                        PDF_Anzeige("A", ("""" & _PDFZ & """"))
                        Dim _text As String = "Die 'ZUGFeRD PDF' wurde im Verzeichnis '" & TMPDIR & "' erzeugt!"
                        If CB_BA.Checked Then
                            _text = "Die 'ZUGFeRD PDF' wurde in der Bauakte '" & BAUAKTE & "' erzeugt!"
                            ' This replaces the project copy. The printed file is deleted, and the
                            ' ZUGFeRD name is built by replacing the last occurrence of the text of
                            ' verteiler_nr (always 1 here) in the path. File.Copy without overwrite
                            ' throws if the target exists, hence the delete first.
                            Try
                                IO.File.Delete(_bauakte)
                                ' For example, "…\Rechnung_1.PDF" becomes
                                ' "…\Rechnung_ZUGFeRD.PDF". When no "1" is found, the path stays
                                ' unchanged and the ZUGFeRD PDF is copied under the printed file's
                                ' own name.
                                Dim _vnPos As Integer = _bauakte.LastIndexOf(CStr(verteiler_nr))
                                If _vnPos >= 0 Then _bauakte = _bauakte.Substring(0, _vnPos) & "ZUGFeRD" & _bauakte.Substring(_vnPos + CStr(verteiler_nr).Length)
                                IO.File.Delete(_bauakte)
                                IO.File.Copy(_PDFZ, _bauakte)
                            Catch ex As Exception
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Die ZUGFeRD PDF konnte nicht erzeugt werden!")
                                PutItemID(ASKText, "T1", "(Die Datei '" & _bauakte & "' ist bereits vorhanden bzw. in Bearbeitung.")
                                PutItemID(ASKText, "T2", "")
                                PutItemID(ASKText, "T3", "")
                                PutItemID(ASKText, "T4", "")
                                PutItemID(ASKText, "T5", "")
                                PutItemID(ASKText, "B0", "OK")
                                PutItemID(ASKText, "B1", "Verzeichnis anzeigen")
                                PutItemID(ASKText, "B2", "")
                                PutItemID(ASKText, "B3", "")
                                PutItemID(ASKText, "B4", "")
                                PutItemID(ASKText, "B5", "")
                                PutItemID(ASKText, "BI", "!")
                                DollarStatus = 0
                                ASK()
                            End Try
                        End If
                    Else
                        ' A zero error code gets the administrator hint plus Last_Error; a
                        ' non-zero code is shown together with Last_Error.
                        If GLModule.iBSInt(alo.Last_Error_Code) = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler beim Erzeugen der 'ZUGFeRD Datei'!")
                            PutItemID(ASKText, "T1", "Die Rechnung muß -einmalig- von einem 'Systemadminstrator' erzeugt worden sein!")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", alo.Last_Error)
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
                        Else
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler beim Erzeugen der 'ZUGFeRD Datei':")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Errorcode: " & alo.Last_Error_Code)
                            PutItemID(ASKText, "T3", alo.Last_Error)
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
                        End If
                    End If
                Catch ex As Exception
                    ' An exception during merging or display falls back to showing the unmerged
                    ' printed PDF and reports the error through Fehlermeldung.
                    PDF_Anzeige("A", """" & _PDF & """")
                    Dim st As New System.Diagnostics.StackTrace
                    Dim FM As New Fehlermeldung(st, ex, False, "")
                End Try
            End If
            Dim _culture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultureInfo("de-DE")
            Dim _hauptculture As System.Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = _culture
        End If

    End Sub 'L_ZUGFeRD_Ende

    ''' <summary>
    ''' ZUGFeRD_OK starts True and is set False on each refusal path; nothing on the passing path
    ''' changes it again.
    ''' </summary>
    Private Sub L_ZUGFeRD_Prüfen()
        ZUGFeRD_OK = True
        ' With neither format ticked, the check passes at once.
        If Not CB_ZUG.Checked And Not CB_XRECHNUNG.Checked Then Exit Sub
        Dim _pos As Integer = 0
        ' _pos counts grid rows up to the first row that is selected and marked DRUK, and is then
        ' used as the row index into dtKABRKO. If no row matches, _pos ends at the row count.
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In RKANZ.Rows
            If row.Selected And row.Cells("DRUK").Value = True Then Exit For
            _pos += 1
        Next
        ' A blank DATEN field for that row means no e-invoice data exist, so the user is told and
        ' the check fails.
        If GLModule.iBSStr(dtKABRKO.Rows(_pos)("DATEN")).Trim = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die XRechnung oder ZUGFeRD Rechnung kann nicht erzeugt werden!")
            PutItemID(ASKText, "T1", "Grund: Die XRechnung|ZUGFeRD Daten in der Rechnung sind nicht vorhanden!")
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
            ZUGFeRD_OK = False
            Exit Sub
        Else
            ' Bank data are read before any file is touched.
            L_LESE_FIBANK()  'BANKDATEN holen
            Dim _ZUGDatei As String = TMPDIR & "KAL380_" & AppVar.BENUTZER & ".XML"
            ' A stale per-user XML is removed so L_ZUGFeRD_Ende saves a new one. If the file is
            ' locked, the user may open TMPDIR, and L_ENDE runs before the check fails.
            Try
                If IO.File.Exists(_ZUGDatei) Then IO.File.Delete(_ZUGDatei)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die 'ZUGFeRD' oder 'XRechnung' XML-Datei existiert (noch) im Verzeichnis")
                PutItemID(ASKText, "T1", TMPDIR)
                PutItemID(ASKText, "T2", "und muss (manuell) gelöscht werden, da sie momentan noch geschützt ist!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Ins Verzeichnis wechseln")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                If DollarStatus = 2 Then
                    Dim _prozess As System.Diagnostics.Process = New System.Diagnostics.Process()
                    Try
                        _prozess.StartInfo.FileName = TMPDIR & ""
                        _prozess.Start()
                    Catch ex3 As Exception
                    End Try
                End If
                L_ENDE()
                ZUGFeRD_OK = False
                Exit Sub
            End Try
            ' Only the ZUGFeRD path needs the target PDF name cleared, the same invoice name
            ' L_ZUGFeRD_Ende builds, but not its credit-note variant.
            If CB_ZUG.Checked Then
                Dim _ZUGFeRDDatei As String = TMPDIR & "380_Rechnung_ZUGFeRD_" & RKANZ_AG01 & ".PDF"
                Try
                    If IO.File.Exists(_ZUGFeRDDatei) Then IO.File.Delete(_ZUGFeRDDatei)
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die 'ZUGFeRD' PDF-Datei existiert bereits im Verzeichnis")
                    PutItemID(ASKText, "T1", TMPDIR)
                    PutItemID(ASKText, "T2", "und muss (manuell) gelöscht werden, da sie momentan noch geschützt ist!")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Ins Verzeichnis wechseln")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                    If DollarStatus = 2 Then
                        Dim _prozess As System.Diagnostics.Process = New System.Diagnostics.Process()
                        Try
                            _prozess.StartInfo.FileName = TMPDIR & ""
                            _prozess.Start()
                        Catch ex3 As Exception
                        End Try
                    End If
                    ' As in the XML case, the remaining checks are skipped after this. ZUGFeRD_OK
                    ' stays False, because nothing sets it back to True.
                    ZUGFeRD_OK = False
                    L_ENDE()
                    Exit Sub
                End Try
            End If
            ' Customer and invoice address are read before the IBAN test. Any exception inside the
            ' test is swallowed, which leaves ZUGFeRD_OK True.
            L_LESE_FI() 'KUNDE & RECHNUNGSADRESSE holen
            Try
                ' An empty receiver IBAN blocks both formats, because L_ZUGFeRD_Ende writes it as
                ' the payment means.
                If empfängerbank_iban_ = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Für diese Rechnung kann keine 'XRechnung' oder 'ZUGFeRD' erzeugt werden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Grund:")
                    PutItemID(ASKText, "T3", "Entweder sind im Projekt die Bankdaten nicht hinterlegt, oder")
                    PutItemID(ASKText, "T4", "-wenn kein Projekt hinterlegt ist- fehlt die Bank im Druckvorlauf!")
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
                    ZUGFeRD_OK = False
                    Exit Sub
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub 'L_ZUGFeRD_Prüfen

    ''' <summary>
    ''' Both menu items only open the tsm_OPTIONEN drop-down.
    ''' </summary>
    Private Sub tsm_OUTLOOK_Click(sender As Object, e As EventArgs) Handles tsm_OUTLOOK.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_Proto_Click(sender As Object, e As EventArgs) Handles tsm_Proto.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
End Class
