' Builds a UBL invoice as plain text: each output line is appended as one row of the class-level
' table dtXRechnung_K, and at the end all rows are written to a temporary file in insertion order.
' Header values come from form controls, class fields and the first row of the KOPF table in
' LLDRUCK. The attachment and the invoice lines are pulled from a companion XML file next to
' _bauakte, which is scanned line by line for lowercase ram: tags. Because table order is file
' order, rows must be added exactly in document order. Problems are shown through
' BAR_Global.ASKText and ASK, most are also passed to Fehlermeldung, and generation usually goes
' on.
Imports System.IO
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "XRechnung"
    ''' <summary>
    ''' Runs only when verteiler_nr is 1 and returns at once otherwise. The meaning of _bauakte
    ''' depends on CB_BA. When CB_BA is checked, it is a base path to which .XML (the companion) and
    ''' _UBL.XML (the copy) are appended. Otherwise it is a PDF path whose lowercased .pdf becomes
    ''' .xml. The result always goes to a per-user temp file, and the companion XML is deleted at
    ''' the end.
    ''' </summary>
    Private Sub L_XRechnung_UBL(_bauakte As String)
        If verteiler_nr <> 1 Then Exit Sub
        ' The status text plus Refresh repaints the form before the long run of work that follows
        ' on the same thread; this pair recurs before each stage so the user sees progress.
        iBS_SetStatusText("Erzeugen UBL Format aktiv...")
        Me.Refresh()
        Dim zeile As String = ""
        ' TG holds one double-quote character and is spliced around every attribute value written
        ' below, such as mimeCode, filename, schemeID, unitCode and currencyID.
        Dim TG As String = Chr(34)
        Try
            ' Both tables are recreated on every run, so rows from an earlier invoice never carry
            ' over. drXRechnung_K is reused as the scratch row for every single append: NewRow,
            ' set TEXT, Rows.Add.
            dtXRechnung_K = New DataTable("XRechnung")
            dtXRechnung_K.Columns.Add("TEXT", GetType(String))
            dtXRechnung_D = New DataTable("XRechnung")
            ' Each table has one string column TEXT; one row stands for one line of the output
            ' file.
            dtXRechnung_D.Columns.Add("TEXT", GetType(String))

            drXRechnung_K = dtXRechnung_K.NewRow
            ' The literal is written with single quotes and Replace turns them into double quotes,
            ' so the declaration carries its version and encoding in double-quoted attributes.
            drXRechnung_K("TEXT") = "<?xml version='1.0' encoding='UTF-8'?>".Replace("'", Chr(34))
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The root start tag spans this row and the following namespace rows; it stays open
            ' until the schemaLocation row appends the closing bracket.
            drXRechnung_K("TEXT") = "<ubl:Invoice xmlns:ubl='urn:oasis:names:specification:ubl:schema:xsd:Invoice-2'".Replace("'", Chr(34))
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "             xmlns:cac='urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2'".Replace("'", Chr(34))
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "             xmlns:cbc='urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2'".Replace("'", Chr(34))
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "             xmlns:xsi='http://www.w3.org/2001/XMLSchema-instance'".Replace("'", Chr(34))
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            drXRechnung_K = dtXRechnung_K.NewRow
            ' Chr(62) is the closing angle bracket that ends the multi-row root start tag; without
            ' it every later element would sit inside an unterminated tag.
            drXRechnung_K("TEXT") = "             xsi:schemaLocation='urn:oasis:names:specification:ubl:schema:xsd:Invoice-2 http://docs.oasis-open.org/ubl/os-UBL-2.1/xsd/maindoc/UBL-Invoice-2.1.xsd'".Replace("'", Chr(34)) & Chr(62)
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '1-1 1 Customization Identifier M CustomizationID (3.2.18)
            drXRechnung_K = dtXRechnung_K.NewRow
            ' Fixed specification identifier; no input changes it.
            drXRechnung_K("TEXT") = "   <cbc:CustomizationID>urn:cen.eu:en16931:2017#compliant#urn:xoev-de:kosit:standard:xrechnung_2.0</cbc:CustomizationID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '1-2 2 ID 2 ID (3.2.2) BNR
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The invoice number is the trimmed H_BNR value; the identical expression fills
            ' PaymentID in the payment block, so both always match.
            drXRechnung_K("TEXT") = "   <cbc:ID>" & iBSStr(H_BNR.Value).Trim & "</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '1-3 3 Invoice Issue Date Date 1 IssueDate (3.2.3) Rechnungsdatum
            drXRechnung_K = dtXRechnung_K.NewRow
            ' Rechnungsdatum is read as text in dd.MM.yyyy form: characters 6 to 9 give the year,
            ' 3 to 4 the month, 0 to 1 the day, giving yyyy-MM-dd. Text shorter than ten
            ' characters makes Substring throw; this line is outside the inner Try, so the outer
            ' catch ends the whole run with the general message and no file is written. zw_uformat
            ' is also the fallback due date.
            Dim zw_uformat As String = iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Rechnungsdatum")).Substring(6, 4) & "-" & iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Rechnungsdatum")).Substring(3, 2) & "-" & iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Rechnungsdatum")).Substring(0, 2)
            drXRechnung_K("TEXT") = "   <cbc:IssueDate>" & zw_uformat & "</cbc:IssueDate>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            Try
                ' A trimmed due-date text longer than five characters is reformatted like the
                ' issue date; a shorter or empty one makes the issue date the due date. Text of
                ' six to nine characters passes this check but throws in Substring, landing in the
                ' catch below with no DueDate row at all.
                If iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage1_Datum")).Trim.Length > 5 Then
                    ' The value is trimmed before slicing here, unlike the issue date, so leading
                    ' spaces do not shift the positions.
                    Dim zw1 As String = iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage1_Datum")).Trim.Substring(6, 4) & "-" & iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage1_Datum")).Trim.Substring(3, 2) & "-" & iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Zahlungsbedingung_Tage1_Datum")).Trim.Substring(0, 2)

                    drXRechnung_K = dtXRechnung_K.NewRow
                    drXRechnung_K("TEXT") = "   <cbc:DueDate>" & zw1 & "</cbc:DueDate>"
                    dtXRechnung_K.Rows.Add(drXRechnung_K)
                Else
                    drXRechnung_K = dtXRechnung_K.NewRow
                    drXRechnung_K("TEXT") = "   <cbc:DueDate>" & zw_uformat & "</cbc:DueDate>"
                    dtXRechnung_K.Rows.Add(drXRechnung_K)
                End If
            Catch ex As Exception
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Fehler DB.")
                PutItemID(BAR_Global.ASKText, "T1", "Das Zahlungszieldatum konnte aus den Zahlungsbedingungen nicht berechnet werden!")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                ASK()
            End Try

            '1-4 4 Invoice Type Code M Code 1 InvoiceTypeCode (3.2.4)
            '325  Proforma
            '326  Teilrechnung
            '380 - Handelsrechnung
            '381 - Gutschrift
            '383 - Debitnotiz
            '384 - Korrekturrechnung
            '527 - Fakturierungsort spezifischer Leistungsauszug

            drXRechnung_K = dtXRechnung_K.NewRow
            ' 380 is the default code; only DD_ART G yields 381. A, S, T and any other value keep
            ' 380, since the A, S and T branches contain no statements.
            Dim DocTyp As String = "380"
            If DD_ART.Value = "A" Then
            Else
                If DD_ART.Value = "S" Then
                ElseIf DD_ART.Value = "T" Then
                ElseIf DD_ART.Value = "G" Then
                    DocTyp = "381"
                End If
            End If
            ' The chosen code is written as text exactly as assigned above.
            drXRechnung_K("TEXT") = "   <cbc:InvoiceTypeCode>" & DocTyp & "</cbc:InvoiceTypeCode>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            '1-5 7 Invoice Note O Text 1 Note (3.2.6)
            drXRechnung_K = dtXRechnung_K.NewRow
            ' Each of these four notes starts with #ADU#; the fixed line comes first, then the
            ' creator text, then the contract and order numbers.
            drXRechnung_K("TEXT") = "   <cbc:Note>#ADU#N</cbc:Note>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cbc:Note>#ADU#Rechnungserstellung mit der iBS Bauauftragsrechnung</cbc:Note>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' XR_Vertragsnummer and, below, XR_Bestellnummer are inserted as stored, without
            ' escaping, and are written even when empty.
            drXRechnung_K("TEXT") = "   <cbc:Note>#ADU#Vertragnummer: " & XR_Vertragsnummer & "</cbc:Note>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cbc:Note>#ADU#Bestellnummer: " & XR_Bestellnummer & "</cbc:Note>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            ' The glzb_text note is added only when that text is non-empty, and it carries no
            ' #ADU# prefix.
            If glzb_text <> "" Then
                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "   <cbc:Note>" & glzb_text & "</cbc:Note>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)
            End If

            '1-5 8 Document currency code M Code 1 DocumentCurrencyCode (3.2.9)
            drXRechnung_K = dtXRechnung_K.NewRow
            ' EUR is fixed here and is also the currencyID on every amount below, so no other
            ' currency can be produced.
            drXRechnung_K("TEXT") = "   <cbc:DocumentCurrencyCode>EUR</cbc:DocumentCurrencyCode>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            '1-6 9 Buyer reference M Text 1 BuyerReference (3.2.10)
            drXRechnung_K = dtXRechnung_K.NewRow
            ' XR_Leitweg_ID goes in as BuyerReference without a check for an empty value.
            drXRechnung_K("TEXT") = "   <cbc:BuyerReference>" & XR_Leitweg_ID & "</cbc:BuyerReference>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            ' Both period dates need at least eight characters; they are written unchanged, so
            ' they must already be in the date form the output expects. And evaluates both sides.
            ' If either is too short, a warning appears and no InvoicePeriod is written, but
            ' generation goes on. When both qualify, the Delivery block below also writes
            ' XR_DB_VON as ActualDeliveryDate.
            If XR_DB_VON.Length > 7 And XR_DB_BIS.Length > 7 Then
                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "   <cac:InvoicePeriod>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)
                drXRechnung_K = dtXRechnung_K.NewRow
                ' StartDate and EndDate are the raw XR_DB_VON and XR_DB_BIS strings, with no
                ' reformatting such as the issue date gets.
                drXRechnung_K("TEXT") = "      <cbc:StartDate>" & XR_DB_VON & "</cbc:StartDate>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)
                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "      <cbc:EndDate>" & XR_DB_BIS & "</cbc:EndDate>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)
                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "   </cac:InvoicePeriod>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)
            Else
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Übertrag UBL: Das Ausführungsdatum Von/Bis (='Ausführung Von/Bis' aus den XRechnungsdaten) ist nicht vorhanden!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                ASK()
            End If

            '1-7 21 Ordernummer O Text 1 OrderReference (3.3.2) Bestellnummer
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The order reference block is always written, even when XR_DB_BST is empty.
            drXRechnung_K("TEXT") = "   <cac:OrderReference>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cbc:ID>" & XR_DB_BST & "</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:OrderReference>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            '1-8 24 Additional supporting documents O 0..n AdditionalDocumentReference (3.3.5) Attachment
            If XR_PDF_Datei <> "" Then
                Dim index As Integer = 0
                Dim dateiName As String = ""
                If CB_BA.Checked = True Then
                    dateiName = _bauakte & ".XML"
                Else
                    ' The whole path is lowercased before .pdf becomes .xml, so Re1.PDF turns into
                    ' re1.xml; with CB_BA checked, .XML is simply appended to _bauakte.
                    dateiName = _bauakte.ToLower.Replace(".pdf", ".xml")
                End If
                Try
                    Dim ilx As Integer = 0
                    Dim refOffen As Boolean = False
                    ' The first ReadLine fetches a line that the loop replaces before any test, so
                    ' the first line of the file is never examined. ilx counts lines only for the
                    ' status text. refOffen records that an AdditionalDocumentReference start row
                    ' was written and not yet closed.
                    Using sr As TextReader = New StreamReader(dateiName)
                        zeile = sr.ReadLine()
                        Do While Not zeile Is Nothing
                            ilx += 1
                            ' The status bar is updated and the form repainted for every line
                            ' read, so long files show a running count.
                            iBS_SetStatusText("Suchen der Dateianlage (" & XR_PDF_ohneL & ")(" & ilx & ")")
                            Me.Refresh()
                            zeile = sr.ReadLine()
                            ' At end of file an open reference is closed so the start and end rows
                            ' stay paired; if no reference was opened, nothing is written.
                            If zeile Is Nothing Then
                                If refOffen Then
                                    drXRechnung_K = dtXRechnung_K.NewRow
                                    drXRechnung_K("TEXT") = "   </cac:AdditionalDocumentReference>"
                                    dtXRechnung_K.Rows.Add(drXRechnung_K)
                                End If
                                Exit Do
                            End If
                            ' Tags are matched on the lowercased line, so any letter case in the
                            ' source works, but each tag must sit on one line.
                            If zeile.ToLower.IndexOf("<ram:additionalreferenceddocument>") >= 0 Then
                                refOffen = True
                                drXRechnung_K = dtXRechnung_K.NewRow
                                ' Each ram:AdditionalReferencedDocument start opens a new
                                ' reference block and sets refOffen.
                                drXRechnung_K("TEXT") = "   <cac:AdditionalDocumentReference>"
                                dtXRechnung_K.Rows.Add(drXRechnung_K)
                            ElseIf zeile.ToLower.IndexOf("<ram:issuerassignedid>") >= 0 Then
                                ' The first IssuerAssignedID in the file is skipped by raising
                                ' index to 1; every later one emits an ID row. That ID text is
                                ' XR_PDF_ohneL, not the value found on the source line.
                                If index = 0 Then
                                    index += 1
                                Else
                                    drXRechnung_K = dtXRechnung_K.NewRow
                                    drXRechnung_K("TEXT") = "      <cbc:ID>" & XR_PDF_ohneL & "</cbc:ID>"
                                    dtXRechnung_K.Rows.Add(drXRechnung_K)
                                End If
                            ElseIf zeile.ToLower.IndexOf("<ram:attachmentbinaryobject") >= 0 Then
                                ' Only the first AttachmentBinaryObject is embedded: after it the
                                ' Attachment and the reference are closed and Exit Do ends the
                                ' scan, leaving the rest of the file unread.
                                iBS_SetStatusText("Einbetten der Dateianlage aktiv (" & XR_PDF_ohneL & ")")
                                Me.Refresh()
                                drXRechnung_K = dtXRechnung_K.NewRow
                                drXRechnung_K("TEXT") = "      <cac:Attachment>"
                                dtXRechnung_K.Rows.Add(drXRechnung_K)
                                ' zw1 is the position of the first > (end of the start tag); zw2 =
                                ' 28 is the length of /ram:AttachmentBinaryObject>. The substring
                                ' runs from that > up to the last 28 characters, keeping the < of
                                ' the closing tag. From <ram:AttachmentBinaryObject
                                ' mimeCode="x">DATA</ram:AttachmentBinaryObject> it keeps >DATA<,
                                ' and appending /cbc:EmbeddedDocumentBinaryObject plus > completes
                                ' the new end tag. The closing tag must end the line exactly, with
                                ' no trailing spaces.
                                Dim zw1 As Decimal = zeile.IndexOf(">")
                                Dim zw2 As Decimal = 28
                                drXRechnung_K = dtXRechnung_K.NewRow
                                ' The MIME code follows XR_PDF_ohneL: a name containing .pdf gives
                                ' application/pdf, otherwise one containing .csv gives text/csv,
                                ' and any other name also gets application/pdf. The .pdf test runs
                                ' first.
                                If XR_PDF_ohneL.ToLower.IndexOf(".pdf") >= 0 Then
                                    ' The source element's own attributes are dropped; mimeCode
                                    ' and filename are rebuilt from XR_PDF_ohneL, with TG quoting
                                    ' them.
                                    drXRechnung_K("TEXT") = "         <cbc:EmbeddedDocumentBinaryObject mimeCode=" & TG & "application/pdf" & TG & " filename=" & TG & XR_PDF_ohneL & TG & zeile.Substring(Convert.ToInt32(zw1), Convert.ToInt32(zeile.Length - zw1 - zw2)) & "/cbc:EmbeddedDocumentBinaryObject" & Chr(62)
                                Else
                                    If XR_PDF_ohneL.ToLower.IndexOf(".csv") >= 0 Then
                                        drXRechnung_K("TEXT") = "         <cbc:EmbeddedDocumentBinaryObject mimeCode=" & TG & "text/csv" & TG & " filename=" & TG & XR_PDF_ohneL & TG & zeile.Substring(Convert.ToInt32(zw1), Convert.ToInt32(zeile.Length - zw1 - zw2)) & "/cbc:EmbeddedDocumentBinaryObject" & Chr(62)
                                    Else
                                        drXRechnung_K("TEXT") = "         <cbc:EmbeddedDocumentBinaryObject mimeCode=" & TG & "application/pdf" & TG & " filename=" & TG & XR_PDF_ohneL & TG & zeile.Substring(Convert.ToInt32(zw1), Convert.ToInt32(zeile.Length - zw1 - zw2)) & "/cbc:EmbeddedDocumentBinaryObject" & Chr(62)

                                    End If
                                End If
                                dtXRechnung_K.Rows.Add(drXRechnung_K)
                                drXRechnung_K = dtXRechnung_K.NewRow
                                ' These two rows close the attachment and its reference right
                                ' away, so refOffen is no longer needed after Exit Do.
                                drXRechnung_K("TEXT") = "      </cac:Attachment>"
                                dtXRechnung_K.Rows.Add(drXRechnung_K)
                                drXRechnung_K = dtXRechnung_K.NewRow
                                drXRechnung_K("TEXT") = "   </cac:AdditionalDocumentReference>"
                                dtXRechnung_K.Rows.Add(drXRechnung_K)
                                iBS_SetStatusText("Einbetten der Dateianlage beendet (" & XR_PDF_ohneL & ")")
                                Me.Refresh()
                                Exit Do
                            End If
                        Loop
                    End Using
                Catch e As Exception
                    ' A missing or unreadable companion file, or a failing substring, lands here:
                    ' Fehlermeldung gets the stack trace and exception, and generation continues.
                    ' Rows added before the failure stay in the table.
                    Dim objST = New StackTrace()
                    Dim errmsg As New Fehlermeldung(objST, e, False, "")
                End Try
            End If

            '1-9 25 Rechnungssteller M 1 Accounting Supplier Party (3.3.8)
            drXRechnung_K = dtXRechnung_K.NewRow
            ' The supplier party is built from the ab_ address fields, ab_ust_id, XR_DB_KNR,
            ' XR_DB_HRNR and the XR_ contact fields.
            drXRechnung_K("TEXT") = "   <cac:AccountingSupplierParty>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cac:Party>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PartyIdentification>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            'Aussteller
            drXRechnung_K = dtXRechnung_K.NewRow
            ' XR_DB_KNR becomes the supplier's party identification.
            drXRechnung_K("TEXT") = "            <cbc:ID>" & XR_DB_KNR & "</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PartyIdentification>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PostalAddress>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' Street, city and postal code are inserted as stored, without escaping.
            drXRechnung_K("TEXT") = "            <cbc:StreetName>" & ab_str__ & "</cbc:StreetName>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:CityName>" & ab_ort__ & "</cbc:CityName>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:PostalZone>" & ab_plz__ & "</cbc:PostalZone>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cac:Country>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' Länder_KZ is the single country code used for the supplier, customer and delivery
            ' addresses alike.
            drXRechnung_K("TEXT") = "               <cbc:IdentificationCode>" & Länder_KZ & "</cbc:IdentificationCode>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            </cac:Country>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PostalAddress>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' Two PartyTaxScheme blocks carry the same ab_ust_id: this one with scheme ID VAT, the
            ' next one with an empty scheme ID.
            drXRechnung_K("TEXT") = "         <cac:PartyTaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:CompanyID>" & ab_ust_id & "</cbc:CompanyID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "               <cbc:ID>VAT</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            </cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PartyTaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PartyTaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:CompanyID>" & ab_ust_id & "</cbc:CompanyID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' The scheme ID of the second tax block is always written empty.
            drXRechnung_K("TEXT") = "               <cbc:ID></cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            </cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PartyTaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PartyLegalEntity>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' Only the registration names get "&" replaced by "&amp;". All other inserted values
            ' are written exactly as they are. The two names are joined with a space, so an empty
            ' ab_name2 leaves a trailing space.
            drXRechnung_K("TEXT") = "            <cbc:RegistrationName>" & ab_name1.Replace("&", "&amp;") & " " & ab_name2.Replace("&", "&amp;") & "</cbc:RegistrationName>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' The legal entity's CompanyID comes from XR_DB_HRNR, separate from the VAT number
            ' above.
            drXRechnung_K("TEXT") = "            <cbc:CompanyID>" & XR_DB_HRNR & "</cbc:CompanyID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PartyLegalEntity>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:Contact>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' Supplier contact name, telephone and e-mail are inserted unescaped and are written
            ' even when empty.
            drXRechnung_K("TEXT") = "            <cbc:Name>" & XR_Ansprechpartner & "</cbc:Name>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:Telephone>" & XR_Telefon & "</cbc:Telephone>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:ElectronicMail>" & XR_eMail & "</cbc:ElectronicMail>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:Contact>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      </cac:Party>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:AccountingSupplierParty>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            '1-13 57 Rechnungsempfänger M 1 Accounting Customer Party (3.4.4) Auftraggeber

            drXRechnung_K = dtXRechnung_K.NewRow
            ' The customer party uses the bh_ fields for address, name and endpoint, and the _AG
            ' fields for the contact.
            drXRechnung_K("TEXT") = "   <cac:AccountingCustomerParty>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cac:Party>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' The endpoint is bh_mail_ with scheme ID EM; TG supplies the attribute quotes.
            drXRechnung_K("TEXT") = "         <cbc:EndpointID schemeID=" & TG & "EM" & TG & ">" & bh_mail_ & "</cbc:EndpointID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PostalAddress>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:StreetName>" & bh_str & "</cbc:StreetName>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' AdditionalStreetName is always written as an empty element.
            drXRechnung_K("TEXT") = "            <cbc:AdditionalStreetName/>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:CityName>" & bh_ort & "</cbc:CityName>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:PostalZone>" & bh_plz & "</cbc:PostalZone>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cac:Country>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "               <cbc:IdentificationCode>" & Länder_KZ & "</cbc:IdentificationCode>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            </cac:Country>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PostalAddress>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PartyTaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' XR_DB_STNR is the customer's tax CompanyID under scheme VAT.
            drXRechnung_K("TEXT") = "            <cbc:CompanyID>" & XR_DB_STNR & "</cbc:CompanyID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "               <cbc:ID>VAT</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            </cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PartyTaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PartyLegalEntity>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' Only bh_name1 is used, with & escaped; unlike the supplier, no second name is
            ' appended.
            drXRechnung_K("TEXT") = "            <cbc:RegistrationName>" & bh_name1.Replace("&", "&amp;") & "</cbc:RegistrationName>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PartyLegalEntity>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:Contact>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' Customer contact values from the _AG fields are inserted unescaped.
            drXRechnung_K("TEXT") = "            <cbc:Name>" & XR_Ansprechpartner_AG & "</cbc:Name>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:Telephone>" & XR_Telefon_AG & "</cbc:Telephone>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:ElectronicMail>" & XR_eMail_AG & "</cbc:ElectronicMail>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:Contact>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      </cac:Party>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:AccountingCustomerParty>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            '------------------------------------------

            '2-1 72 Lieferdatum O 0..1 Delivery (3.5) (XRechnung: Ausführung von bis)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' The Delivery block is always written, whatever the dates.
            drXRechnung_K("TEXT") = "   <cac:Delivery>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            ' An XR_DB_VON of eight or more characters is written as ActualDeliveryDate. If
            ' filling or adding the row fails, the catch writes an empty date into the same
            ' drXRechnung_K row instead.
            If XR_DB_VON.Length > 7 Then
                Try
                    drXRechnung_K = dtXRechnung_K.NewRow
                    drXRechnung_K("TEXT") = "      <cbc:ActualDeliveryDate>" & XR_DB_VON & "</cbc:ActualDeliveryDate>"
                    dtXRechnung_K.Rows.Add(drXRechnung_K)
                Catch ex As Exception
                    drXRechnung_K("TEXT") = "      <cbc:ActualDeliveryDate></cbc:ActualDeliveryDate>"
                    dtXRechnung_K.Rows.Add(drXRechnung_K)
                End Try
            Else
                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "      <cbc:ActualDeliveryDate></cbc:ActualDeliveryDate>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Übertrag UBL: Das Lieferdatum 'Von'(='Ausführung Von' aus den XRechnungsdaten) ist nicht vorhanden!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                ASK()
            End If
            'wenn vorhanden, aber nur dann, wenn der Liefertermin vom Vertrags- (Auftrags-) Liefertermin abweicht
            'Es gilt hier ein Liefertermin (ActualDeliveryDate) oder ein Lieferzeitraum (InvoicePeriod). Die beiden schließen sich gegenseitig aus. Es können also nicht beide vorkommen

            drXRechnung_K = dtXRechnung_K.NewRow
            ' The delivery address comes from XR_DB_Strasse, XR_DB_Ort and XR_DB_PLZ plus the
            ' shared Länder_KZ.
            drXRechnung_K("TEXT") = "      <cac:DeliveryLocation>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:Address>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:StreetName>" & XR_DB_Strasse & "</cbc:StreetName>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:CityName>" & XR_DB_Ort & "</cbc:CityName>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:PostalZone>" & XR_DB_PLZ & "</cbc:PostalZone>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cac:Country>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "                <cbc:IdentificationCode>" & Länder_KZ & "</cbc:IdentificationCode>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            </cac:Country>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:Address>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      </cac:DeliveryLocation>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cac:DeliveryParty>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:PartyName>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            ' XR_DB_Name names the delivery party, inserted as stored.
            drXRechnung_K("TEXT") = "            <cbc:Name>" & XR_DB_Name & "</cbc:Name>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:PartyName>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      </cac:DeliveryParty>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:Delivery>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            '1.8 82 Anweisungen zur Zahlung M 1 Payment Means (3.7)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cac:PaymentMeans>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            ' Payment means code 58 and its note are fixed, so every invoice is issued with this
            ' one payment means.
            drXRechnung_K("TEXT") = "      <cbc:PaymentMeansCode>58</cbc:PaymentMeansCode>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            '58 SEPA-Überweisung

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cbc:InstructionNote>SEPA-Überweisung</cbc:InstructionNote>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' PaymentID repeats the invoice number from cbc:ID.
            drXRechnung_K("TEXT") = "      <cbc:PaymentID>" & iBSStr(H_BNR.Value).Trim & "</cbc:PaymentID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cac:PayeeFinancialAccount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            'Das BT-84 (IBAN des Rechnungsstellers) wird im cac:PayeeFinancialAccount / cbc:ID bereitgestellt.

            drXRechnung_K = dtXRechnung_K.NewRow
            ' empfängerbank_iban_ is written unchanged as the payee account ID.
            drXRechnung_K("TEXT") = "         <cbc:ID>" & empfängerbank_iban_ & "</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      </cac:PayeeFinancialAccount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:PaymentMeans>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            ' Bruttosumme_Netto is used as the taxable amount and TaxExclusiveAmount, and with the
            ' tax added as TaxInclusiveAmount.
            Dim zw_Nettosumme As Decimal = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Bruttosumme_Netto"))

            ' The prepaid amount is the sum of the four received and open payment fields.
            Dim zw_Vorauszahlung As Decimal = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Erhaltene_Zahlung_Brutto_16")) +
                iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Erhaltene_Zahlung_Brutto")) +
                iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Offene_Zahlung_Brutto_16")) +
                iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Offene_Zahlung_Brutto"))

            If zw_Vorauszahlung < 0 Then
                ' Only the sign of the total is flipped, not each part: -1000.00 + 200.00 =
                ' -800.00 becomes 800.00, while 500.00 - 200.00 stays 300.00.
                zw_Vorauszahlung *= (-1)
            End If

            'Offene Zahlungen subtrahieren

            Dim zw_Zahlbetrag As Decimal = zw_Nettosumme - zw_Vorauszahlung

            'Steuerausnahmegründe
            'UStG P13 Abs. 2 / 4 - Abs. 5 Gesetztext
            'Ist mit Satz 1 dieses Gesetzes auszuführen, wird der Leistungsempfänger hinsichtlich der an ihn ausgeführten steuerpflichtigen Leistungen insoweit Steuerschuldner, als er diese Leistungen für eine nachhaltige unternehmerische Tätigkeiten im Sinne des § 2 empfängt.

            Dim zw_ust_str As String = ""
            ' With tsm_P13 checked, rate and tax stay 0 and zw_ust_str holds the legal text.
            ' Otherwise zw_ust_str stays empty and the tax is computed from MWST_Satz_Projekt.
            Dim zw_ust_proz As Decimal = 0D
            Dim zw_ust_betrag As Decimal = 0D

            Dim zw_ust_betrag2 As Decimal = 0D
            If tsm_P13.Checked Then
                zw_ust_str = "Bauleistung im Sinne des §13 Abs. 2 Nr. 4 USTG - Für die empfangene Leistungen wird deshalb die Steuer vom Leistungsempfänger geschuldet (§13b Abs. 5 USTG)"
            Else
                zw_ust_proz = MWST_Satz_Projekt
                ' The gross is rounded to cents away from zero and the tax is the gross minus the
                ' net, so net plus tax always equals the rounded gross. Example: net 10.05 at 19
                ' gives 11.9595, rounded to 11.96, so the tax is 1.91; net 1000.00 gives tax
                ' 190.00.
                zw_ust_betrag2 = Math.Round(iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Bruttosumme_Netto")) * (1 + MWST_Satz_Projekt / 100), 2, MidpointRounding.AwayFromZero)
                zw_ust_betrag = zw_ust_betrag2 - iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Bruttosumme_Netto"))
            End If

            'Rabatt - Teile
            Dim zw_Leistungsstand As Decimal = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Leistungsstand"))
            'ggf um Nachlaß reduzieren
            Dim zw_Nachlaß As Decimal = 0D
            Dim zw_Nachlaß_bez As String = ""
            Dim zw_Nachlaß_Wert As String = ""
            Dim zw_Nachlaß_Pro As String = ""
            ' The discount is set only when Nachlaß_01_BEZ is non-empty. The values are assigned
            ' in order and the empty catch keeps whatever was set before a failure, so zw_Nachlaß
            ' can be non-zero while a later string stays empty.
            Try
                If iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_01_BEZ")).Trim <> "" Then

                    Dim zw_LS As Decimal = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Bruttosumme_Netto"))
                    zw_Leistungsstand = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Leistungsstand"))
                    ' The discount is Leistungsstand minus Bruttosumme_Netto, e.g. 10000.00 -
                    ' 9500.00 = 500.00; it keeps its sign.
                    zw_Nachlaß = zw_Leistungsstand - zw_LS
                    ' ToString uses the current culture's decimal separator, and replacing commas
                    ' yields a dot: 500 formats as 500,00 under a comma culture and is written
                    ' 500.00. The format has no group separators, so no other commas occur; every
                    ' amount below is formatted this way.
                    zw_Nachlaß_Wert = zw_Nachlaß.ToString("######0.00").Replace(",", ".")
                    zw_Nachlaß_Pro = iBSDec(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_01_PRO")).ToString("##0.00").Replace(",", ".")
                    ' The minus sign is removed so the percentage is written positive, e.g. -5.00
                    ' becomes 5.00.
                    zw_Nachlaß_Pro = zw_Nachlaß_Pro.Replace("-", "")
                    zw_Nachlaß_bez = iBSStr(LLDRUCK.Tables("KOPF").Rows(0).Item("Nachlaß_01_BEZ")).Trim
                End If
            Catch ex As Exception
            End Try

            ' A non-zero discount adds a document-level AllowanceCharge and a separate TaxTotal
            ' whose taxable amount is the discount. Both use category AE at 0.00 percent, and the
            ' tax amount is fixed at 0.00.
            If zw_Nachlaß <> 0D Then
                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "   <cac:AllowanceCharge>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "      <cbc:ChargeIndicator>false</cbc:ChargeIndicator>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "      <cbc:AllowanceChargeReason>" & zw_Nachlaß_bez & "</cbc:AllowanceChargeReason>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                ' MultiplierFactorNumeric gets the sign-stripped percentage, Amount the discount
                ' and BaseAmount the Leistungsstand.
                drXRechnung_K("TEXT") = "      <cbc:MultiplierFactorNumeric>" & zw_Nachlaß_Pro & "</cbc:MultiplierFactorNumeric>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "         <cbc:Amount currencyID=" & TG & "EUR" & TG & ">" & zw_Nachlaß_Wert & "</cbc:Amount>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "         <cbc:BaseAmount currencyID=" & TG & "EUR" & TG & ">" & zw_Leistungsstand.ToString("##0.00").Replace(",", ".") & "</cbc:BaseAmount>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "         <cac:TaxCategory>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "            <cbc:ID>AE</cbc:ID>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "            <cbc:Percent>0.00</cbc:Percent>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "            <cac:TaxScheme>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "               <cbc:ID>VAT</cbc:ID>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "            </cac:TaxScheme>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)


                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "         </cac:TaxCategory>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "   </cac:AllowanceCharge>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "   <cac:TaxTotal>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "      <cbc:TaxAmount currencyID=" & TG & "EUR" & TG & ">0.00</cbc:TaxAmount>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "      <cac:TaxSubtotal>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)


                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "         <cbc:TaxableAmount currencyID=" & TG & "EUR" & TG & ">" & zw_Nachlaß.ToString("#######0.00").Replace(",", ".") & "</cbc:TaxableAmount>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "         <cbc:TaxAmount currencyID=" & TG & "EUR" & TG & ">0.00</cbc:TaxAmount>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)


                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "         <cac:TaxCategory>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "            <cbc:ID>AE</cbc:ID>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "            <cbc:Percent>0.00</cbc:Percent>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                ' zw_ust_str is empty unless tsm_P13 is checked, giving an empty reason element.
                drXRechnung_K("TEXT") = "            <cbc:TaxExemptionReason>" & zw_ust_str & "</cbc:TaxExemptionReason>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "            <cac:TaxScheme>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "               <cbc:ID>VAT</cbc:ID>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "            </cac:TaxScheme>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "         </cac:TaxCategory>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)


                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "      </cac:TaxSubtotal>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

                drXRechnung_K = dtXRechnung_K.NewRow
                drXRechnung_K("TEXT") = "   </cac:TaxTotal>"
                dtXRechnung_K.Rows.Add(drXRechnung_K)

            End If

            drXRechnung_K = dtXRechnung_K.NewRow
            ' The main TaxTotal is always written. Its TaxAmount is zw_ust_betrag; the subtotal's
            ' taxable amount is the net total, and its TaxAmount (0.00), category AE and percent
            ' 0.00 are fixed.
            drXRechnung_K("TEXT") = "   <cac:TaxTotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cbc:TaxAmount currencyID=" & TG & "EUR" & TG & ">" & zw_ust_betrag.ToString("########0.00").Replace(",", ".") & "</cbc:TaxAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cac:TaxSubtotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cbc:TaxableAmount currencyID=" & TG & "EUR" & TG & ">" & zw_Nettosumme.ToString("########0.00").Replace(",", ".") & "</cbc:TaxableAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cbc:TaxAmount currencyID=" & TG & "EUR" & TG & ">0.00</cbc:TaxAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         <cac:TaxCategory>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:ID>AE</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:Percent>0.00</cbc:Percent>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cbc:TaxExemptionReason>" & zw_ust_str & "</cbc:TaxExemptionReason>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            <cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "               <cbc:ID>VAT</cbc:ID>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "            </cac:TaxScheme>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "         </cac:TaxCategory>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      </cac:TaxSubtotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:TaxTotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            'T.2 131 Gesamtsummen M 1 Legal Monetary Total (3.8.3) Summe Auftrag

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   <cac:LegalMonetaryTotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)
            'Netto
            'berech Brutto
            'bezahlt
            'Offene Zahlung
            drXRechnung_K = dtXRechnung_K.NewRow
            ' LineExtensionAmount is Leistungsstand before any discount and TaxExclusiveAmount is
            ' the net total, so with a discount their difference equals AllowanceTotalAmount:
            ' 10000.00 - 9500.00 = 500.00.
            drXRechnung_K("TEXT") = "      <cbc:LineExtensionAmount currencyID=" & TG & "EUR" & TG & ">" & zw_Leistungsstand.ToString("########0.00").Replace(",", ".") & "</cbc:LineExtensionAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cbc:TaxExclusiveAmount currencyID=" & TG & "EUR" & TG & ">" & zw_Nettosumme.ToString("########0.00").Replace(",", ".") & "</cbc:TaxExclusiveAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' TaxInclusiveAmount is the net plus zw_ust_betrag, e.g. 1000.00 + 190.00 = 1190.00;
            ' with tsm_P13 checked it equals the net.
            drXRechnung_K("TEXT") = "      <cbc:TaxInclusiveAmount currencyID=" & TG & "EUR" & TG & ">" & (zw_Nettosumme + zw_ust_betrag).ToString("########0.00").Replace(",", ".") & "</cbc:TaxInclusiveAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' AllowanceTotalAmount stays 0.00 when no discount was found.
            drXRechnung_K("TEXT") = "      <cbc:AllowanceTotalAmount currencyID=" & TG & "EUR" & TG & ">" & zw_Nachlaß.ToString("########0.00").Replace(",", ".") & "</cbc:AllowanceTotalAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            drXRechnung_K = dtXRechnung_K.NewRow
            ' Charge total and, below, rounding amount are fixed at 0.00.
            drXRechnung_K("TEXT") = "      <cbc:ChargeTotalAmount currencyID=" & TG & "EUR" & TG & ">0.00</cbc:ChargeTotalAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' With prepaid 800.00, net 1000.00 and tax 190.00, PayableAmount below becomes 1000.00
            ' - 800.00 + 190.00 = 390.00.
            drXRechnung_K("TEXT") = "      <cbc:PrepaidAmount currencyID=" & TG & "EUR" & TG & ">" & zw_Vorauszahlung.ToString("########0.00").Replace(",", ".") & "</cbc:PrepaidAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "      <cbc:PayableRoundingAmount currencyID=" & TG & "EUR" & TG & ">0.00</cbc:PayableRoundingAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            ' zw_Zahlbetrag is the net total minus the positive prepaid sum computed above; the
            ' tax is added to it.
            drXRechnung_K("TEXT") = "      <cbc:PayableAmount currencyID=" & TG & "EUR" & TG & ">" & (zw_Zahlbetrag + zw_ust_betrag).ToString("########0.00").Replace(",", ".") & "</cbc:PayableAmount>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            drXRechnung_K = dtXRechnung_K.NewRow
            drXRechnung_K("TEXT") = "   </cac:LegalMonetaryTotal>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)


            Try
                iBS_SetStatusText("Ausgabe der Positionen...")
                Me.Refresh()
                ' Thread.Sleep blocks the form's thread for the milliseconds iBSInt returns before
                ' the item scan starts.
                Threading.Thread.Sleep(iBSInt(1000))

                ' Working values for the current invoice line. They are never reset between lines,
                ' so each keeps its last value until the source supplies a new one. CB_ID tracks
                ' the position within each pair of ChargeAmount tags.
                Dim CB_ID As Integer = 0

                Dim ART_QTY As String = ""
                Dim ID_Nr As String = ""
                Dim ID_Menge As String = ""
                Dim ART_Einheit As String = ""

                Dim ID_Preis As String = ""
                Dim ID_netto_total As String = ""

                Dim ID_textbezeichnung As String = ""
                ' This is the same companion file as in the attachment scan, except for the
                ' Verteiler_Name step below.
                Dim dateiName As String = ""
                If CB_BA.Checked = True Then
                    dateiName = _bauakte & ".XML"
                Else
                    dateiName = _bauakte.ToLower.Replace(".pdf", ".xml")
                    If Verteiler_Name <> "" Then
                        ' Without CB_BA, an underscore plus the lowercased Verteiler_Name is
                        ' removed from the lowercased path: re_nord.pdf with Verteiler_Name Nord
                        ' becomes re_nord.xml, then re.xml.
                        Dim zw100 As String = dateiName.Replace("_" & Verteiler_Name.ToLower, "")
                        dateiName = zw100
                    End If
                End If
                Try
                    Using sr As TextReader = New StreamReader(dateiName)
                        zeile = sr.ReadLine()
                        ' As in the attachment scan, the first line is read and discarded before
                        ' any test. The loop ends at the first line with
                        ' ram:applicableheadertradeagreement. If the file ends first, zeile
                        ' becomes Nothing and ToLower throws, which the catch after End Using
                        ' reports.
                        Do While Not zeile Is Nothing
                            ' i and ii hold the positions of the first > and the first </ on the
                            ' current line; both restart at 0 for each line.
                            Dim i As Integer = 0
                            Dim ii As Integer = 0
                            zeile = sr.ReadLine()
                            If zeile.ToLower.IndexOf("<ram:lineid>") >= 0 Then
                                Try
                                    i = zeile.IndexOf(">")
                                    ii = zeile.IndexOf("</")
                                    ' The text between the first > and the first </ becomes the
                                    ' line ID, so <ram:LineID>3</ram:LineID> gives 3. A line
                                    ' without </ makes Substring throw, and the empty catch keeps
                                    ' the previous value.
                                    ART_QTY = zeile.Substring(i + 1, ii - i - 1)
                                Catch ex As Exception
                                End Try
                            Else
                                If zeile.ToLower.IndexOf("<ram:chargeamount>") >= 0 Then
                                    Try
                                        ' ChargeAmount tags are taken in pairs: the first of each
                                        ' pair only advances CB_ID, and the second is used and
                                        ' resets CB_ID for the next pair.
                                        If CB_ID = 0 Then
                                            CB_ID += 1
                                        Else
                                            If CB_ID = 1 Then
                                                CB_ID = 0
                                                i = zeile.IndexOf(">")
                                                ii = zeile.IndexOf("</")
                                                ' Length ii - i - 3 drops the last two characters
                                                ' before </:
                                                ' <ram:ChargeAmount>12.5000</ram:ChargeAmount> gives
                                                ' 12.50, so four source decimals leave two.
                                                ID_Preis = zeile.Substring(i + 1, ii - i - 3)
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Else
                                    If zeile.ToLower.IndexOf("<ram:sellerassignedid>") >= 0 Then
                                        Try
                                            i = zeile.IndexOf(">")
                                            ii = zeile.IndexOf("</")
                                            ' SellerAssignedID feeds both the item Name and the
                                            ' SellersItemIdentification ID.
                                            ID_Nr = zeile.Substring(i + 1, ii - i - 1)
                                        Catch ex As Exception
                                        End Try
                                    Else
                                        If zeile.ToLower.IndexOf("<ram:description>") >= 0 Then
                                            Try
                                                i = zeile.IndexOf(">")
                                                ii = zeile.IndexOf("</")
                                                ' When the closing tag is not on the opening line,
                                                ' the description is collected from the following
                                                ' lines and joined with CRLF. Each middle line is
                                                ' kept whole, and the final line keeps the text
                                                ' before "</". For example,
                                                ' "text</ram:Description>" adds "text".
                                                If ii < 0 Then
                                                    ' Without </ on the opening line, everything after
                                                    ' the first > starts the text. If the file ends
                                                    ' inside the description, ReadLine returns Nothing
                                                    ' and IndexOf throws into the empty catch.
                                                    ID_textbezeichnung = zeile.Substring(i + 1, zeile.Length - i - 1)
                                                    Do While Not zeile Is Nothing
                                                        zeile = sr.ReadLine()
                                                        ii = zeile.IndexOf("</")
                                                        If ii >= 0 Then
                                                            ID_textbezeichnung &= vbCrLf & zeile.Substring(0, ii)
                                                            Exit Do
                                                        Else
                                                            ID_textbezeichnung &= vbCrLf & zeile
                                                        End If
                                                    Loop
                                                Else
                                                    ' A one-line description is the text between the
                                                    ' first > and the first </.
                                                    ID_textbezeichnung = zeile.Substring(i + 1, ii - i - 1)
                                                End If
                                            Catch ex As Exception
                                            End Try
                                        Else
                                            ' The basis quantity triggers output: one complete
                                            ' InvoiceLine is written from the values gathered so
                                            ' far. Tags that follow it in the source count toward
                                            ' the next line, so LineID, price, ID and description
                                            ' must come before it.
                                            If zeile.ToLower.IndexOf("<ram:basisquantity unitcode=") >= 0 Then
                                                Try
                                                    i = zeile.IndexOf(">")
                                                    ii = zeile.IndexOf("</")
                                                    ID_Menge = zeile.Substring(i + 1, ii - i - 1)
                                                    iBS_SetStatusText("Erzeugen UBL Format aktiv: Ausgabe der Position " & ID_Nr)
                                                    Me.Refresh()
                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "   <cac:InvoiceLine>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    ' cbc:ID receives ART_QTY, the LineID text.
                                                    drXRechnung_K("TEXT") = "      <cbc:ID>" & ART_QTY & "</cbc:ID>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    ' The unit is taken from the unitCode the source
                                                    ' line carries, with H87 as the default.
                                                    ART_Einheit = "H87"
                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    ' unitcode= has nine characters, so +10 also skips
                                                    ' the opening quote, and ue is the next double or
                                                    ' single quote. For unitCode="MTR", u points at M
                                                    ' and the unit becomes MTR. If no closing quote
                                                    ' follows, ue is -1 and H87 stays.
                                                    Dim u As Integer = zeile.ToLower.IndexOf("unitcode=") + 10
                                                    Dim ue As Integer = zeile.IndexOfAny({Chr(34), "'"c}, u)
                                                    If ue > u Then
                                                        ART_Einheit = zeile.Substring(u, ue - u)
                                                    End If

                                                    drXRechnung_K("TEXT") = "      <cbc:InvoicedQuantity unitCode=" & TG & ART_Einheit & TG & ">" & ID_Menge & "</cbc:InvoicedQuantity>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    ' Dots become commas before iBSDec, the product is
                                                    ' rounded to cents away from zero, and commas become
                                                    ' dots again: 12.50 × 3.000 = 37.50. The format
                                                    ' ########.00 writes no digit before the separator,
                                                    ' so 0.5 appears as .50.
                                                    ID_netto_total = Math.Round(iBSDec(ID_Preis.Replace(".", ",")) * iBSDec(ID_Menge.Replace(".", ",")), 2, MidpointRounding.AwayFromZero).ToString("########.00").Replace(",", ".")
                                                    drXRechnung_K("TEXT") = "      <cbc:LineExtensionAmount currencyID=" & TG & "EUR" & TG & ">" & ID_netto_total & "</cbc:LineExtensionAmount>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)


                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "      <cac:Item>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    ' The description, possibly several CRLF-joined
                                                    ' lines, is inserted unescaped.
                                                    drXRechnung_K("TEXT") = "         <cbc:Description>" & ID_textbezeichnung & "</cbc:Description>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    ' Name and the seller's item ID below both get
                                                    ' ID_Nr.
                                                    drXRechnung_K("TEXT") = "         <cbc:Name>" & ID_Nr & "</cbc:Name>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "         <cac:SellersItemIdentification>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "            <cbc:ID>" & ID_Nr & "</cbc:ID>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "         </cac:SellersItemIdentification>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "         <cac:CommodityClassification/>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "         <cac:ClassifiedTaxCategory>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    ' Each line uses category AE at 0.00 percent,
                                                    ' whether or not tsm_P13 is checked.
                                                    drXRechnung_K("TEXT") = "            <cbc:ID>AE</cbc:ID>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "            <cbc:Percent>0.00</cbc:Percent>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "            <cac:TaxScheme>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "               <cbc:ID>VAT</cbc:ID>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "            </cac:TaxScheme>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "         </cac:ClassifiedTaxCategory>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "      </cac:Item>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "      <cac:Price>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    ' PriceAmount is the shortened ChargeAmount string
                                                    ' as read; BaseQuantity is fixed at 1.00 C62.
                                                    drXRechnung_K("TEXT") = "         <cbc:PriceAmount currencyID=" & TG & "EUR" & TG & ">" & ID_Preis & "</cbc:PriceAmount>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "         <cbc:BaseQuantity unitCode=" & TG & "C62" & TG & ">1.00</cbc:BaseQuantity>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    ' Every line gets a price-level AllowanceCharge with
                                                    ' ChargeIndicator true, amount 0.00 and the price as
                                                    ' base; the indicator value sits on its own row
                                                    ' between its tags.
                                                    drXRechnung_K("TEXT") = "         <cac:AllowanceCharge>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "            <cbc:ChargeIndicator>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "                                true"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "                            </cbc:ChargeIndicator>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "            <cbc:Amount currencyID=" & TG & "EUR" & TG & ">0.00</cbc:Amount>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "            <cbc:BaseAmount currencyID=" & TG & "EUR" & TG & ">" & ID_Preis & "</cbc:BaseAmount>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "         </cac:AllowanceCharge>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "      </cac:Price>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)


                                                    drXRechnung_K = dtXRechnung_K.NewRow
                                                    drXRechnung_K("TEXT") = "   </cac:InvoiceLine>"
                                                    dtXRechnung_K.Rows.Add(drXRechnung_K)

                                                Catch ex As Exception
                                                    ' A failure while writing one line is logged and the
                                                    ' scan goes on. Rows already added for that line
                                                    ' stay, so the InvoiceLine may end without its
                                                    ' closing rows.
                                                    Dim objST = New StackTrace()
                                                    Dim errmsg As New Fehlermeldung(objST, ex, False, "")
                                                End Try
                                            Else
                                                ' Reaching the header trade agreement means all line
                                                ' items are behind, so scanning stops here.
                                                If zeile.ToLower.IndexOf("<ram:applicableheadertradeagreement>") >= 0 Then
                                                    Exit Do
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Loop
                    End Using
                Catch ex As Exception
                    ' Catches errors from opening or reading the companion file, including the
                    ' end-of-file case above. The invoice is still closed and written with the
                    ' lines collected so far.
                    Dim objST = New StackTrace()
                    Dim errmsg As New Fehlermeldung(objST, ex, False, "")
                End Try
            Catch ex As Exception
                Dim objST = New StackTrace()
                Dim errmsg As New Fehlermeldung(objST, ex, False, "")
            End Try

            drXRechnung_K = dtXRechnung_K.NewRow
            ' The closing root tag is always appended, after whatever lines the scan produced.
            drXRechnung_K("TEXT") = "</ubl:Invoice>"
            dtXRechnung_K.Rows.Add(drXRechnung_K)

            iBS_SetStatusText("Erzeugen der UBL XRechnung...")
            Me.Refresh()

            ' One temp file per user in BAR_Global.TMPDIR, named KAL350_UBL_ plus AppVar.BENUTZER;
            ' TextDatei is an Object and is passed to the File methods as a string.
            Dim TextDatei As Object = BAR_Global.TMPDIR & "\KAL350_UBL_" & AppVar.BENUTZER & ".XML"
            Try
                ' An existing file is deleted first. If deletion fails, the dialog offers a second
                ' button; DollarStatus 2 after ASK is taken as that choice, and a process is
                ' started on the containing folder. The error is then logged, and writing still
                ' proceeds.
                If File.Exists(TextDatei) Then
                    File.Delete(TextDatei)
                End If
            Catch ex As Exception
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" & TextDatei & "' existiert, konnte aber nicht gelöscht werden!")
                PutItemID(BAR_Global.ASKText, "T1", "Eventuell ist diese Datei in einer anderen Anwendung geöffnet?")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "(Die Systemfehlermeldung wird zusätzlich eingeblendet)")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "Verzeichnis öffnen")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                ASK()
                If BAR_Global.DollarStatus = 2 Then
                    Dim p As New System.Diagnostics.Process
                    Try
                        p.StartInfo.FileName = Path.GetDirectoryName(CStr(TextDatei))
                        p.Start()
                    Catch ex2 As Exception
                    End Try
                End If
                Dim objST = New StackTrace()
                Dim errmsg As New Fehlermeldung(objST, ex, False, "")
            End Try
            ' File.CreateText writes UTF-8 without a byte-order mark and replaces any existing
            ' content; a locked file throws into the outer catch. Each row is followed by a lone
            ' LF, so the file uses LF line ends.
            Dim sw As StreamWriter = File.CreateText(TextDatei)
            For Each drA As DataRow In dtXRechnung_K.Rows
                sw.Write(drA("TEXT") & vbLf)
            Next
            ' Close flushes and releases the file before it is copied below.
            sw.Close()
            If CB_BA.Checked = True Then
                Dim TextDatei1 As Object = _bauakte & "_UBL.XML"
                Try
                    ' File.Copy without an overwrite flag throws when _bauakte_UBL.XML already
                    ' exists, so a repeated run for the same _bauakte shows the warning and leaves
                    ' the existing copy.
                    File.Copy(TextDatei, TextDatei1)
                Catch ex As Exception
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Kopieren der temporären UBL Datei in die Bauakte!")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    ASK()
                    Dim objST = New StackTrace()
                    Dim errmsg As New Fehlermeldung(objST, ex, False, "")
                End Try
            End If
            Try
                If CB_BA.Checked = True Then
                    ' The companion XML is removed in both modes and failures are ignored; this is
                    ' the path of the attachment scan, without the Verteiler_Name removal done for
                    ' the item scan.
                    File.Delete(_bauakte & ".XML")
                Else
                    File.Delete(_bauakte.ToLower.Replace(".pdf", ".xml"))
                End If
            Catch ex As Exception
            End Try

            ' For the user name dev the result is opened in an external editor at a fixed install
            ' path; if that program is absent, Process.Start throws into the outer catch.
            If AppVar.BENUTZER = "dev" Then
                Process.Start("C:\Program Files\Notepad++\notepad++.exe", TextDatei)
            End If

        Catch ex As Exception
            ' Any exception not handled above ends up here, for example a short Rechnungsdatum or
            ' a failed write. The remaining steps are skipped, a warning is shown and the error is
            ' logged.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Erzeugen der XRechnung (DB)!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            ASK()
            Dim objST = New StackTrace()
            Dim errmsg As New Fehlermeldung(objST, ex, False, "")
        End Try
    End Sub
#End Region

End Class
