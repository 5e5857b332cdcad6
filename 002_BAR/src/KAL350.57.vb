' Builds the opening part of an XRechnung (UBL 2.1 Invoice) XML document for the current invoice
' as a list of text lines, one line per row of dtXRechnung_K, in file order. It runs only when
' verteiler_nr is 1. It reads the project row in dtKABPRO, the print header in LLDRUCK, form
' controls and several module fields, and fetches the supplier and buyer addresses from GLADRES
' and the buyer contact lines from GLADBEM over ODBC. Missing mandatory data is reported through
' the ASK dialog and clears XRechnung_OK. A missing supplier, a missing address or a query error
' ends the method with a partial table, while missing contact values only insert a "????"
' placeholder and let the build continue. dtXRechnung_D is created empty alongside it with the
' same single TEXT column and gets no rows here, and nothing in this method sets XRechnung_OK to
' True.
Imports System.Data.Odbc
Imports GL
Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "XRechnung erzeugen"


    ''' <summary>
    ''' Both tables are recreated on every run that gets past the first two checks, so lines from an
    ''' earlier call are discarded. dtKABPRO and the KOPF table of LLDRUCK are read at row 0 with no
    ''' row-count test, so an empty table throws and lands in the outer Catch. The early exit for
    ''' other verteiler_nr values leaves the tables and XRechnung_OK untouched.
    ''' </summary>
    Private Sub L_ZZZ_XRechnung_Anfang()
        '
        ' Erstellen der XRechnung
        ' --> siehe 'Fremdsoftware'
        '
        ' "PRÜFTOOLS & ONLINE-VALIDIERUNG:"
        ' https://www.kosit.de/index.php/xrechnung-pruefen/
        ' Online-Service: xRechnung validieren
        '
        ' Wenn die Rechnung im Status 1 (Versendet) steht, dann gib es in LLPOS nur 1 Seite
        If verteiler_nr <> 1 Then Exit Sub

        ' Any exception not handled by an inner Try ends up in the final Catch, for example a
        ' too-short date string, an empty dtKABPRO or a Nothing ab_name1. That Catch leaves
        ' XRechnung_OK unchanged.
        Try
            '
            '
            If GLModule.iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 Then
                '
                ' In dem Projekt fehlt der Bieter (=Rechnungssteller)
                '
                ASKText = ""
                ' A BIETER value that converts to zero counts as no supplier. ASKText has just
                ' been emptied, so the dialog contains only the lines added here before ASK shows
                ' it.
                PutItemID(ASKText, "T0", "Für diese Rechnung kann keine 'XRechnung'-datei erzeugt werden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Grund:")
                PutItemID(ASKText, "T3", "In dem Projekt fehlen die Bieterdaten (=Bieter aus der Adressverwaltung)")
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
                ' XRechnung_OK = False marks the failure for the caller. This exit happens before
                ' the tables are created, so dtXRechnung_K and dtXRechnung_D keep whatever they
                ' held before the call.
                XRechnung_OK = False
                Exit Sub
                '
            End If
            '
            dtXRechnung_K = New DataTable("XRechnung")
            ' Each row is one line of the output file and row order is output order, so every line
            ' must be added in document order.
            dtXRechnung_K.Columns.Add("TEXT", GetType(String))
            '
            dtXRechnung_D = New DataTable("XRechnung")
            ' Only the column is set up here; no rows are added to dtXRechnung_D anywhere in this
            ' method.
            dtXRechnung_D.Columns.Add("TEXT", GetType(String))
            '
            ' Erstellt den Kopfbereich der Rechnung
            ' ======================================
            drXRechnung_K = dtXRechnung_K.NewRow
            ' Every line below follows the same steps: NewRow, set TEXT, Rows.Add. A fresh row is
            ' needed each time because a DataRow already in the table cannot be added a second
            ' time. Replace turns apostrophes into double quotes (Chr(34)), so the attribute
            ' values can sit inside VB string literals without doubled quotes.
            drXRechnung_K("TEXT") = "<?xml version='1.0' encoding='UTF-8'?>".Replace("'", Chr(34))
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The root start tag is spread over this row and the next four. Only the last of them
            ' closes it with '>', so namespace rows can be added or removed in between without
            ' touching the bracket.
            drXRechnung_K("TEXT") = "<ubl:Invoice xmlns:ubl='urn:oasis:names:specification:ubl:schema:xsd:Invoice-2'".Replace("'", Chr(34))
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "             xmlns:cac='urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2'".Replace("'", Chr(34))
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "             xmlns:cbc='urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2'".Replace("'", Chr(34))
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "             xmlns:xsi='http://www.w3.org/2001/XMLSchema-instance'".Replace("'", Chr(34))
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The '>' is appended after Replace and closes the ubl:Invoice start tag. The root
            ' element is still open when this method returns.
            drXRechnung_K("TEXT") = "             xsi:schemaLocation='urn:oasis:names:specification:ubl:schema:xsd:Invoice-2 http://docs.oasis-open.org/ubl/os-UBL-2.1/xsd/maindoc/UBL-Invoice-2.1.xsd'".Replace("'", Chr(34)) & ">"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Fester Wert laut 'XRechung'-Dokumentation
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cbc:CustomizationID>urn:cen.eu:en16931:2017#compliant#urn:xoev-de:kosit:standard:xrechnung_1.2</cbc:CustomizationID>".Replace("'", Chr(34))
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The invoice number comes from the H_BNR control, trimmed and inserted as it stands.
            drXRechnung_K("TEXT") = "   <cbc:ID>" & GLModule.iBSStr(H_BNR.Value).Trim & "</cbc:ID>"  'Rechnungsnummer
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Gibt es immer nur eine Seite? --> entweder LLPOS oder eine normale formatierte Ausgabe!
            drXRechnung_K = dtXRechnung_K.NewRow
            ' Rechnungsdatum must be text of at least 10 characters in day.month.year layout.
            ' Characters 7–10 become the year, 4–5 the month and 1–2 the day, so dd.mm.yyyy turns
            ' into yyyy-mm-dd. A shorter string makes Substring throw, which ends in the outer
            ' Catch.
            Dim s_DATUM = GLModule.iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Rechnungsdatum")).Substring(6, 4) & "-" &
                          GLModule.iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Rechnungsdatum")).Substring(3, 2) & "-" &
                          GLModule.iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Rechnungsdatum")).Substring(0, 2)
            ' s_DATUM is used again for TaxPointDate below, so the issue date and the tax point
            ' date always match.
            drXRechnung_K("TEXT") = "   <cbc:IssueDate>" & s_DATUM & "</cbc:IssueDate>"                             'Rechnungsdatum  2019-07-31
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Rechnungsart ermitteln
            drXRechnung_K = dtXRechnung_K.NewRow
            ' DD_ART decides the type code: the value "G" writes 389, and every other value,
            ' including empty, writes 380.
            Dim sRechnungsart = "380"
            If DD_ART.Value = "G" Then sRechnungsart = "389"
            '
            ' Abweichende Rechnungsart (siehe oben: SELECT TEXT FROM)
            ' -------------
            drXRechnung_K("TEXT") = "   <cbc:InvoiceTypeCode>" & sRechnungsart & "</cbc:InvoiceTypeCode>"      'Fester Wert laut 'XRechung'-Dokumentation
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Kommentar zur Rechnung
            ' ----------------------
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cbc:Note>Rechnungserstellung mit der iBS Bauauftragsrechnung</cbc:Note>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Steuer Fälligkeitstag!
            ' ----------------------
            ' cbc-TaxPointDate ist die quasi greifbare Vorgabe für den Steuersatz, wenn zum Zeitpunkt der Leistungserbringung mehrere möglich wären.
            drXRechnung_K = dtXRechnung_K.NewRow
            ' This reuses the converted invoice date; no separate tax date is read.
            drXRechnung_K("TEXT") = "   <cbc:TaxPointDate>" & s_DATUM & "</cbc:TaxPointDate>"                     'Rechnungsdatum  2019-07-31
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Währung festlegen:
            ' ------------------
            ' Siehe auch "Glocke ok!"
            drXRechnung_K = dtXRechnung_K.NewRow
            ' Document and tax currency are both fixed to EUR, whatever the project data says.
            drXRechnung_K("TEXT") = "   <cbc:DocumentCurrencyCode>EUR</cbc:DocumentCurrencyCode>"                 'laut 'xrechnung_profil.txt')
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Für Steuerzahlungen
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cbc:TaxCurrencyCode>EUR</cbc:TaxCurrencyCode>"                           'laut 'xrechnung_profil.txt')
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Unternehmenszeichen 'BuyerReference'
            ' =====================================
            drXRechnung_K = dtXRechnung_K.NewRow                                                                 ' XR Leitweg-ID
            ' XR_Leitweg_ID, XR_Bestellnummer, XR_Vertragsnummer and PROJEKT_NR are inserted as
            ' they stand. Each element is written unconditionally, so an empty value gives an
            ' empty element rather than an omitted one.
            drXRechnung_K("TEXT") = "   <cbc:BuyerReference>" & XR_Leitweg_ID & "</cbc:BuyerReference>"          ' XR Leitweg-ID
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' BUSINESS_TERM=BT-13
            ' Die vereinbarte Bestellnummer zwischen Verkäufer und Käufer.
            ' Erklärung: Bestellnummer bedeutet hier eine schriftlich, textliche Bestellung eines Käufers (Abrufbestellung?)
            ' Bestellnummer aus der Angebotsaufforderung '<BG-3>' 'Verweis auf den Kaufvertrag'
            ' Bestellnummer aus der Ordersuche
            '
            ' Wird in Feld Vorgangsnummer (BAR_KOPF.VORGANG_NUMMER) in der Ausgabe 'Ihre Bestellnummer' --> Das könte stimmen!
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The order, contract and project references are each three rows (open, ID, close) and
            ' are always written in this order.
            drXRechnung_K("TEXT") = "   <cac:OrderReference>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cbc:ID>" & XR_Bestellnummer & "</cbc:ID>"                            ' ?
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:OrderReference>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Verweis auf den Vertrag
            ' Quelle: ZTerm2 in der Kundenverwaltung
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cac:ContractDocumentReference>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cbc:ID>" & XR_Vertragsnummer & "</cbc:ID>"                           ' ?
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:ContractDocumentReference>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Verweis auf Auftragsnummer
            ' oder Umsatzbeleg
            ' --------------------------
            ' Hier kann entweder der Verweis auf Auftragskonto (In diesem Projekt) ODER auf beliebige Anzahl Umsatzbelege angegeben werden -
            '   dies ist vom Geschäftsprozess abhängig.
            '   Quelle: ProjektNr?
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cac:ProjectReference>"                                               'Auftragsnummer?
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cbc:ID>" & PROJEKT_NR & "</cbc:ID>"                               ' ?
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:ProjectReference>"                                              'Auftragsnummer?
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Das hier muß für den Biet erfolgen!
            ' ===================================
            Dim cmdGLADRES As New OdbcCommand
            ' SELECT --> dtGLADRES
            Try

                ' The supplier address is looked up in GLADRES by the project's BIETER ident. ODBC
                ' binds '?' placeholders by position, so the parameter name is only a label.
                With cmdGLADRES
                    .Parameters.Clear()
                    .Connection = cnnPGMDBIBS
                    .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    .Parameters.Add("IDENT", OdbcType.Int).Value = GLModule.iBSInt(dtKABPRO.Rows(0).Item("BIETER"))
                    .CommandType = CommandType.Text
                    ' daGLADRES is shared across the form, and assigning SelectCommand replaces
                    ' whatever command it held before.
                    daGLADRES.SelectCommand = cmdGLADRES
                    '
                    ' Die Empfänger werden zum Druck auf die KOMBIT-Datenbank geprinted (Kopfdaten werden später verwendet-
                    dtGLADRES = New DataTable
                    ' dtGLADRES is replaced by a new table on each Fill, and the supplier rows
                    ' below read its row 0. The buyer query later refills dtGLADRES, so the
                    ' supplier party must be written before that second query.
                    daGLADRES.Fill(dtGLADRES)
                    '
                    If dtGLADRES.Rows.Count = 0 Then
                        '
                        ' "Die Adresse (=Bieter=Rechnungssteller) mit der Identnummer wurde nicht gefunden!"
                        '
                        ASKText = ""
                        ' The message includes the ident read from BIETER. Rows already added stay
                        ' in dtXRechnung_K, so callers have to check XRechnung_OK rather than the
                        ' row count.
                        PutItemID(ASKText, "T0", "Die Adresse (=Bieter=Rechnungssteller) mit der Identnummer: '" & GLModule.iBSInt(dtKABPRO.Rows(0).Item("BIETER")) & "' wurde nicht gefunden!")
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
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        XRechnung_OK = False
                        Exit Sub
                    End If
                    ' Lieferant
                    ' ---------
                    ' Lieferant/Verkäufer (="Rechnungssteller") (In diesem Falle der Bieter)
                    ' ---------------

                End With
            Catch ex As Exception
                '
                Dim objFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                ' The exception is handed to a new Fehlermeldung with the current stack trace, and
                ' the method ends without changing XRechnung_OK. Finally still runs on Exit Sub,
                ' so the command is disposed.
                Exit Sub
                '
            Finally
                '
                If Not cmdGLADRES Is Nothing Then
                    '
                    cmdGLADRES.Dispose()
                    '
                End If
            End Try
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The supplier party nests the postal address, tax scheme, legal entity and contact
            ' blocks in that order. The leading spaces in the literals only indent the file.
            drXRechnung_K("TEXT") = "   <cac:AccountingSupplierParty>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cac:Party>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PostalAddress>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' STR, ORT and PLZ_STR of the supplier row are trimmed and inserted as they stand.
            drXRechnung_K("TEXT") = "            <cbc:StreetName>" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & "</cbc:StreetName>"      'Straße
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:CityName>" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim & "</cbc:CityName>"           'Ort
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:PostalZone>" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & "</cbc:PostalZone>"      'Postleitzahl
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cac:Country>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' ISO 3166-1 alpha-2 country code
            drXRechnung_K = dtXRechnung_K.NewRow
            ' An LKZ of "D" is written as DE. Any other value is passed through trimmed, so it
            ' must already be a two-letter ISO 3166-1 code for the element to be valid.
            If GLModule.iBSStr(dtGLADRES.Rows(0).Item("LKZ")).Trim = "D" Then
                drXRechnung_K("TEXT") = "               <cbc:IdentificationCode>DE</cbc:IdentificationCode>"  'Ländercode: https://de.wikipedia.org/wiki/ISO_3166-1
            Else
                drXRechnung_K("TEXT") = "               <cbc:IdentificationCode>" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("LKZ")).Trim & "</cbc:IdentificationCode>"  'Ländercode: https://de.wikipedia.org/wiki/ISO_3166-1
            End If
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            </cac:Country>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PostalAddress>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' Only the supplier gets a PartyTaxScheme block; the buyer party below has none.
            drXRechnung_K("TEXT") = "         <cac:PartyTaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The VAT ID is checked case-insensitively for the letters "de" anywhere in it. If
            ' they are found, the trimmed value is used as it is; otherwise "DE" is put in front.
            ' So 12345 becomes DE12345, de12345 stays de12345, and an empty UST_ID becomes just
            ' DE.
            If GLModule.iBSStr(dtGLADRES.Rows(0).Item("UST_ID")).Trim.ToLower.IndexOf("de") >= 0 Then
                drXRechnung_K("TEXT") = "            <cbc:CompanyID>" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("UST_ID")).Trim & "</cbc:CompanyID>"      'Ust. ID
            Else
                drXRechnung_K("TEXT") = "            <cbc:CompanyID>DE" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("UST_ID")).Trim & "</cbc:CompanyID>"      'Ust. ID
            End If
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Umsatzsteueridentifikationsnummer (falls erhanden, siehe Code: DE <XR-BT-31>)
            ' ----------------------------------------------------------------------------
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "               <cbc:ID>VAT</cbc:ID>"                                            'Features VAT value 'VAT'
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            </cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PartyTaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PartyLegalEntity>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The ampersand is replaced by &amp; so a company name such as "A & B" stays
            ' well-formed XML. The buyer name and the account holder name get the same treatment.
            drXRechnung_K("TEXT") = "            <cbc:RegistrationName>" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim.Replace("&", "&amp;") & "</cbc:RegistrationName>"     'Firmenname
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PartyLegalEntity>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Muß gefüllt werden zwingend! (Siehe scheinliste.pdf --> Unterabteilung: !!)
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The supplier contact comes from the XR_* module fields, not from the GLADRES row
            ' just read.
            drXRechnung_K("TEXT") = "         <cac:Contact>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' "Ansprechpartner" ist zwingend vorgeschrieben!
            '
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' In VB a Nothing string also equals "", so an unset field takes this branch as well.
            ' The user is warned and XRechnung_OK is cleared, but the build goes on and writes
            ' ???? in place of the name, so the Contact block keeps its structure.
            If XR_Ansprechpartner = "" Then
                '
                ' Pflichtfeld!
                '
                ASKText = ""
                PutItemID(ASKText, "T0", "Beim Bieter (=Rechnungssteller) fehlt der Name des 'Ansprechpartners'!")
                PutItemID(ASKText, "T1", "siehe 'Projektauftragsdaten'")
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
                XRechnung_OK = False
                drXRechnung_K("TEXT") = "            <cbc:Name>????</cbc:Name>"                                                ' Ansporechpartner?
                dtXRechnung_K.Rows.Add(drXRechnung_K)
            Else
                drXRechnung_K("TEXT") = "            <cbc:Name>" & GLModule.iBSStr(XR_Ansprechpartner).Trim & "</cbc:Name>"  ' Ansporechpartner!
                dtXRechnung_K.Rows.Add(drXRechnung_K)
            End If
            '
            Dim cmdGLADBEM As New OdbcCommand
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The telephone follows the same rule as the name: an empty value shows a warning,
            ' clears XRechnung_OK and writes ????, and the build continues.
            If XR_Telefon = "" Then
                '
                ' Pflichtfeld!
                '
                ASKText = ""
                PutItemID(ASKText, "T0", "Beim Bieter (=Rechnungssteller) fehlt die 'Telefonnummer' des Ansprechpartners!")
                PutItemID(ASKText, "T1", "siehe 'Projektauftragsdaten'")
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
                XRechnung_OK = False
                drXRechnung_K("TEXT") = "            <cbc:Telephone>????</cbc:Telephone>"                                                'Telefonnummer: Ansporechpartner?
                dtXRechnung_K.Rows.Add(drXRechnung_K)
            Else
                drXRechnung_K("TEXT") = "            <cbc:Telephone>" & GLModule.iBSStr(XR_Telefon).Trim & "</cbc:Telephone>"     'Telefonnummer: Ansporechpartner!
                dtXRechnung_K.Rows.Add(drXRechnung_K)
            End If
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' Each empty field shows its own dialog, so a supplier with no contact data at all
            ' triggers three warnings one after another.
            If XR_eMail = "" Then
                '
                ' Pflichtfeld!
                '
                ASKText = ""
                PutItemID(ASKText, "T0", "Beim Bieter (=Rechnungssteller) fehlt die 'eMailadresse' des Ansprechpartner!")
                PutItemID(ASKText, "T1", "siehe 'Projektauftragsdaten'")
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
                XRechnung_OK = False
                drXRechnung_K("TEXT") = "            <cbc:ElectronicMail>????</cbc:ElectronicMail>"                                     ' eMail: Ansporechpartner?
                dtXRechnung_K.Rows.Add(drXRechnung_K)
            Else
                drXRechnung_K("TEXT") = "            <cbc:ElectronicMail>" & GLModule.iBSStr(XR_eMail).Trim & "</cbc:ElectronicMail>"  ' eMail: Ansporechpartner!
                dtXRechnung_K.Rows.Add(drXRechnung_K)
            End If
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:Contact>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      </cac:Party>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' This closes the supplier party. Everything after this point depends on the buyer
            ' lookup that follows.
            drXRechnung_K("TEXT") = "   </cac:AccountingSupplierParty>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            '
            ' Bauherr= Rechnungsempfänger
            ' ===========================
            Try

                ' The buyer address is fetched with the same command and adapter, now keyed by
                ' BAUHERR1. The new Fill replaces dtGLADRES, so from here on row 0 is the buyer,
                ' not the supplier.
                With cmdGLADRES
                    .Parameters.Clear()
                    .Connection = cnnPGMDBIBS
                    .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    .Parameters.Add("IDENT", OdbcType.Int).Value = GLModule.iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))
                    .CommandType = CommandType.Text
                    daGLADRES.SelectCommand = cmdGLADRES
                    '
                    ' Die Empfänger werden zum Druck auf die KOMBIT-Datenbank geprinted (Kopfdaten werden später verwendet-
                    dtGLADRES = New DataTable
                    daGLADRES.Fill(dtGLADRES)
                    '
                    If dtGLADRES.Rows.Count = 0 Then
                        '
                        ' "Die Adresse (=Bauherr=Rechnungsempfänger) mit der Identnummer:18614 wurde nicht gefunden!"
                        '
                        ASKText = ""
                        ' As with the supplier, a missing buyer address warns, clears XRechnung_OK
                        ' and ends the method. The supplier party is already in dtXRechnung_K at
                        ' that point.
                        PutItemID(ASKText, "T0", "Die Adresse (=Bauherr=Rechnungsempfänger) mit der Identnummer: '" & GLModule.iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) & "' wurde nicht gefunden!")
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
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        XRechnung_OK = False
                        Exit Sub
                    End If
                    '
                    '
                End With
            Catch ex As Exception
                '
                Dim objFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                ' Handled like the supplier query: the error goes to a Fehlermeldung and the
                ' method ends without clearing XRechnung_OK.
                Exit Sub
                '
            Finally
                '
                If Not cmdGLADRES Is Nothing Then
                    '
                    cmdGLADRES.Dispose()
                    '
                End If
            End Try


            '
            ' Rechungsempfänger
            ' -----------------
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The buyer party mirrors the supplier layout, with the same street, city, postal
            ' zone, country and name handling, but with no tax scheme block.
            drXRechnung_K("TEXT") = "   <cac:AccountingCustomerParty>"                                            'Rechnungsempfänger
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cac:Party>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PostalAddress>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:StreetName>" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & "</cbc:StreetName>"      'Straße
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:CityName>" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim & "</cbc:CityName>"           'Ort
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:PostalZone>" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & "</cbc:PostalZone>"      'Postleitzahl
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cac:Country>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' ISO 3166-1 alpha-2 country code
            drXRechnung_K = dtXRechnung_K.NewRow
            ' Same mapping as for the supplier: "D" becomes DE, and any other LKZ is written
            ' trimmed as it is.
            If GLModule.iBSStr(dtGLADRES.Rows(0).Item("LKZ")).Trim = "D" Then
                drXRechnung_K("TEXT") = "               <cbc:IdentificationCode>DE</cbc:IdentificationCode>"  'Ländercode: https://de.wikipedia.org/wiki/ISO_3166-1
            Else
                drXRechnung_K("TEXT") = "               <cbc:IdentificationCode>" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("LKZ")).Trim & "</cbc:IdentificationCode>"  'Ländercode: https://de.wikipedia.org/wiki/ISO_3166-1
            End If
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            </cac:Country>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PostalAddress>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PartyLegalEntity>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:RegistrationName>" & GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim.Replace("&", "&amp;") & "</cbc:RegistrationName>"     'Firmenname
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PartyLegalEntity>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:Contact>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            '
            ' "Ansprechpartner" ist zwingend vorgeschrieben!
            ' ==============================================
            '
            ' SELECT --> DT_GLADBEM
            Try
                '
                With cmdGLADBEM
                    '
                    .Parameters.Clear()
                    '
                    .Connection = cnnPGMDBIBS
                    '
                    .CommandText = "SELECT * FROM GLADBEM WHERE IDENT = ?"
                    ' Buyer contact data is read from GLADBEM by the BAUHERR1 ident, and only the
                    ' first returned row is used.
                    .Parameters.Add("IDENT", OdbcType.Int).Value = GLModule.iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))
                    .CommandType = CommandType.Text
                    daGLADBEM.SelectCommand = cmdGLADBEM
                    '
                    dtGLADBEM = New DataTable
                    daGLADBEM.Fill(dtGLADBEM)
                    '
                    If dtGLADBEM.Rows.Count = 0 Then
                        ' "Beim AG (=Bauherr) fehlen die Werte für '<Ansprechpartner>', <Telefonnummer> und <eMailadrese>!"
                        ASKText = ""
                        ' With no GLADBEM row the dialog names the three expected values and where
                        ' they are entered, and XRechnung_OK is cleared. Processing continues, and
                        ' the Contact element below is closed with no children.
                        PutItemID(ASKText, "T0", "Beim AG (=Bauherr) fehlen die Werte für 'Ansprechpartner', 'Telefonnummer' und 'eMailadresse'!")
                        PutItemID(ASKText, "T1", "Adressverwaltung-->Reiter: Bemerkungen")
                        PutItemID(ASKText, "T2", " Name")
                        PutItemID(ASKText, "T3", " Telefon")
                        PutItemID(ASKText, "T4", " eMail")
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
                        XRechnung_OK = False
                    Else
                        '
                        ' Splitte die drei Werte aus Tabelle "GLADBEM"
                        Dim hs = GLModule.iBSStr(dtGLADBEM.Rows(0).Item("DATEN")).Trim
                        Dim ha() As String = hs.Split(Chr(13))
                        '
                        drXRechnung_K = dtXRechnung_K.NewRow
                        ' Each part is read in its own Try. If DATEN has fewer than three lines
                        ' the array index throws, and the Catch writes an empty element instead,
                        ' so all three elements are always present. Example: "Name" CR LF "Phone"
                        ' gives two items, so Name and Telephone are filled and ElectronicMail is
                        ' empty.
                        Try
                            drXRechnung_K("TEXT") = "            <cbc:Name>" & GLModule.iBSStr(ha(0)).Trim & "</cbc:Name>"  'Ansporechpartner Muss aufgrund von einem Bug in CODE und Verarbeitung lt. 'XRechnung' vorhanden sein
                        Catch ex As Exception
                            drXRechnung_K("TEXT") = "            <cbc:Name></cbc:Name>"                                      ' Ansporechpartner!
                        End Try
                        dtXRechnung_K.Rows.Add(drXRechnung_K)
                        '
                        drXRechnung_K = dtXRechnung_K.NewRow
                        Try
                            drXRechnung_K("TEXT") = "            <cbc:Telephone>" & GLModule.iBSStr(ha(1)).Trim & "</cbc:Telephone>"     'Telefonnummer: Muss aufgrund von einem Bug in CODE und Verarbeitung lt. 'XRechnung' vorhanden sein
                        Catch ex As Exception
                            drXRechnung_K("TEXT") = "            <cbc:Telephone></cbc:Telephone>"                                         'Telefonnummer:! Name
                        End Try
                        dtXRechnung_K.Rows.Add(drXRechnung_K)
                        '
                        drXRechnung_K = dtXRechnung_K.NewRow
                        Try
                            drXRechnung_K("TEXT") = "            <cbc:ElectronicMail>" & GLModule.iBSStr(ha(2)).Trim & "</cbc:ElectronicMail>"     'eMail: Ansporechpartner!
                            ' mail_an is set only when a third line exists; otherwise it keeps the
                            ' value it had before this call.
                            mail_an = GLModule.iBSStr(ha(2)).Trim
                        Catch ex As Exception
                            drXRechnung_K("TEXT") = "            <cbc:ElectronicMail></cbc:ElectronicMail>"                                     'eMail: Ansporechpartner!
                        End Try
                        dtXRechnung_K.Rows.Add(drXRechnung_K)
                        '
                    End If
                End With
                '
            Catch ex As Exception
                '
                Dim objFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                ' Errors from the GLADBEM query end the method with the Contact element still open
                ' in dtXRechnung_K and XRechnung_OK unchanged.
                Exit Sub
                '
            Finally
                '
                If Not cmdGLADBEM Is Nothing Then
                    '
                    cmdGLADBEM.Dispose()
                    '
                End If
                '
            End Try
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:Contact>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      </cac:Party>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:AccountingCustomerParty>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Hier beginnt die Definition der Seite(n)-Struktur
            ' =================================================
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The Delivery and PaymentMeans blocks are written for every invoice, whatever the
            ' data checks above found.
            drXRechnung_K("TEXT") = "   <cac:Delivery>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' H_KOM1.Text does not go through the conversion applied to IssueDate, so the control
            ' must already hold the date in yyyy-mm-dd form for the element to be valid.
            drXRechnung_K("TEXT") = "      <cbc:ActualDeliveryDate>" & H_KOM1.Text & "</cbc:ActualDeliveryDate>" ' Leistungsdatum
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:Delivery>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cac:PaymentMeans>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The payment means code is a fixed value written for every invoice.
            drXRechnung_K("TEXT") = "      <cbc:PaymentMeansCode>30</cbc:PaymentMeansCode>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            '   '-> Zahlungsreferenz noch nicht vorhanden? ??
            drXRechnung_K = dtXRechnung_K.NewRow
            ' PaymentID takes Rechnungsnummer from the LLDRUCK print header, while cbc:ID above
            ' uses H_BNR. Both are trimmed, but they come from different sources.
            drXRechnung_K("TEXT") = "      <cbc:PaymentID>" & GLModule.iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Rechnungsnummer")).Trim & "</cbc:PaymentID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cac:PayeeFinancialAccount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Exist ein wichtiger Wert?!
            ' --------------------------
            ' in den Modulvariablen empfängerbank_swift,  empfängerbank_iban_, ab_name1, empfängerbank_name
            ' Diese Werte werden in lddruck festgelegt und überschreiben alle anderen!
            '         <cac:PayeeFinancialAccount>
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The IBAN and BIC fields go in unchanged and untrimmed; an empty field gives an empty
            ' ID element.
            drXRechnung_K("TEXT") = "         <cbc:ID>" & empfängerbank_iban_ & "</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' ab_name1 must not be Nothing, because Replace is called on it. A Nothing value
            ' throws and ends in the outer Catch with only part of the header written.
            drXRechnung_K("TEXT") = "         <cbc:Name>" & ab_name1.Replace("&", "&amp;") & "</cbc:Name>"    'empfängerbank_name oder BLZ-Name-aus-der.Vergangenen
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            '   '-> Bankleitzahl in der Adressverwaltung auf Seite: "Zahlungsangaben" gibt es nur 'Kontonummer' und 'Bankleitzahl', woher kommt der Internationale Bankcode 'BIC'?
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:FinancialInstitutionBranch>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:ID>" & empfängerbank_swift & "</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:FinancialInstitutionBranch>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      </cac:PayeeFinancialAccount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:PaymentMeans>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Achtung: 'XRechnung_2.1-ECluster.txt
            ' Dieses hier stimmt nicht mit der XR-Dokunetation überein? ODER?
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The payment terms block always holds exactly one Note, even when the terms text is
            ' empty.
            drXRechnung_K("TEXT") = "   <cac:PaymentTerms>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            ' Hier nochmals den Text einfügen 'ZahlungsBedingungen'---> Warum 2 mal?
            drXRechnung_K = dtXRechnung_K.NewRow
            ' glzb_text is inserted as it stands, with no trimming or replacement.
            drXRechnung_K("TEXT") = "      <cbc:Note>" & glzb_text & "</cbc:Note>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '
            '
            drXRechnung_K = dtXRechnung_K.NewRow
            ' This is the last line this method adds. The ubl:Invoice root element is still open
            ' at this point.
            drXRechnung_K("TEXT") = "   </cac:PaymentTerms>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)




        Catch ex As Exception
            ' The message box uses the form's Text as its caption. dtXRechnung_K keeps the lines
            ' added before the failure, and XRechnung_OK stays as it was.
            MessageBox.Show("Fehler: [" & ex.Message & "]", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

End Class
