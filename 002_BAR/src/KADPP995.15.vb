' Reads an invoice file chosen by the user line by line as plain text, not through an XML parser,
' and turns recognised cbc:/cac: element lines into label/value rows in the table dtXR, which is
' then bound to the grid PPANZ. Simple header elements are cut out of single lines. Whole blocks
' such as the parties, payment means, tax totals, monetary totals and invoice lines are consumed
' by nested loops, so their child tags get labels that depend on the block. A message is shown
' through BAR_Global.ASKText and BAR_Subs.ASK when the first line is not XML or no header element
' matched.
Imports System.IO
Imports System.Xml
Imports CYLARIA.ENTW
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports combit.ListLabel27
Imports Infragistics.Win.Layout
Imports GL


Partial Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Click handler for B_XR that does everything in one pass: it picks a file, checks its first
    ''' line, walks the remaining lines with one shared StreamReader and fills a fresh dtXR. Every
    ''' branch below may read further lines from the same reader. Whichever branch handles a line
    ''' therefore decides where the outer loop resumes: the outer loop always continues with the
    ''' line after the last one that branch consumed.
    ''' </summary>
    Private Sub B_XR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_XR.Click

#Region "Zum Testen"
        ' The filter accepts any file; whether it is XML is only checked afterwards from its first
        ' line. Cancelling returns before dtXR is replaced, so the grid keeps its previous data.
        OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.FileName = ""
        If OFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
        Else
            Exit Sub
        End If
        Dim strLine As String = ""
        Dim strTemp As String = ""
        ' Len1 starts at 1 and is raised once for each top-level header element and each order or
        ' contract reference that is met. The block loops further down never raise it. The final
        ' check Len1 < 2 therefore means that none of those header tags was seen, even if block
        ' rows were added.
        Dim Len1 As Integer = 1
        Dim NummerErhöhung As Integer = 0
        Dim idxErstes As Integer = 0
        Dim idxLetztes As Integer = 0
        Dim idxsummand As Integer = 0
        ' A new table replaces dtXR on every run, so rows never pile up across files. Each row is
        ' MAR (always added as False here), KOM (the German label chosen by the branch) and BEZ
        ' (the text cut out of the tag, or "????"/"???" when cutting failed).
        dtXR = New DataTable("XRechnung")
        dtXR.Columns.Add("MAR", GetType(System.Boolean))
        dtXR.Columns.Add("KOM", GetType(String))
        dtXR.Columns.Add("BEZ", GetType(String))
#End Region

        ' The Using block closes the reader on every exit path, including the two Exit Sub calls
        ' that follow a message.
        Using sr1 As New StreamReader(OFD.FileName)

            strLine = sr1.ReadLine
            ' Only the first line is tested, and it is consumed here, so tags on that line are
            ' never parsed. A file whose elements all sit on that one line passes this test but
            ' then matches nothing, which leads to the no-match message at the end.
            If strLine Is Nothing OrElse strLine.IndexOf("<?xml") < 0 Then
                'Meldung, kein XML File
                BAR_Global.ASKText = ""
                ' The message is built key by key into BAR_Global.ASKText, which was just emptied.
                ' The keys T0 to T5, B0 to B5 and BI are all written, the unused ones as empty
                ' strings, and DollarStatus is set to 0 before BAR_Subs.ASK is called.
                UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die gewählte Datei '" & OFD.FileName & "' ist keine XML Datei!")
                UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                ' Leaving here still disposes the reader through Using; dtXR has already been
                ' replaced by the empty new table at this point.
                Exit Sub
            End If

            ' The Until test can only stop the loop on its first check. Afterwards the loop ends
            ' through the Catch below, because ReadLine returns Nothing at end of file and calling
            ' Trim on Nothing throws.
            Do Until strLine Is Nothing
                Try
                    ' Indentation is trimmed so that the multi-line values joined further down are
                    ' separated by single spaces. Each line is handled by at most one branch of
                    ' the ElseIf chain, the first whose tag text it contains.
                    strLine = sr1.ReadLine.Trim
                Catch ex As Exception
                    Exit Do
                End Try
                'einlesen bis zum Ende der Datei
                If strLine.IndexOf("<cbc:ID>") >= 0 Then
                    Len1 = Len1 + 1
                    Try
                        idxErstes = strLine.IndexOf("<cbc:ID>")
                        idxLetztes = strLine.IndexOf("</cbc:ID>")
                        ' An empty ID produces no row, although Len1 has already been raised. A
                        ' missing closing tag makes idxLetztes -1, the Substring length negative
                        ' and Substring throw, and the Catch turns that into a "????" row.
                        If iBSStr(strLine.Substring(idxErstes + 8, idxLetztes - idxErstes - 8)).Trim <> "" Then
                            dtXR.Rows.Add(New Object() {False, "Rechnungsnummer", iBSStr(strLine.Substring(idxErstes + 8, idxLetztes - idxErstes - 8)).Trim})
                        End If
                    Catch ex As Exception
                        dtXR.Rows.Add(New Object() {False, "Rechnungsnummer", "????"})
                    End Try
                ElseIf strLine.IndexOf("<cbc:IssueDate>") >= 0 Then
                    ' Same cutting scheme as the ID branch, with 15 as the length of
                    ' "<cbc:IssueDate>". The date text is copied as written in the file; no date
                    ' conversion happens in this method.
                    Len1 = Len1 + 1
                    Try
                        idxErstes = strLine.IndexOf("<cbc:IssueDate>")
                        idxLetztes = strLine.IndexOf("</cbc:IssueDate>")
                        dtXR.Rows.Add(New Object() {False, "Rechnungsdatum", iBSStr(strLine.Substring(idxErstes + 15, idxLetztes - idxErstes - 15)).Trim})
                    Catch ex As Exception
                        dtXR.Rows.Add(New Object() {False, "Rechnungsdatum", "????"})
                    End Try
                ElseIf strLine.IndexOf("<cbc:DueDate>") >= 0 Then
                    ' 13 is the length of "<cbc:DueDate>". Unlike the ID branch, an empty value
                    ' still gives a row, with an empty BEZ.
                    Len1 = Len1 + 1
                    Try
                        idxErstes = strLine.IndexOf("<cbc:DueDate>")
                        idxLetztes = strLine.IndexOf("</cbc:DueDate>")
                        dtXR.Rows.Add(New Object() {False, "Fälligkeitsdatum", iBSStr(strLine.Substring(idxErstes + 13, idxLetztes - idxErstes - 13)).Trim})
                    Catch ex As Exception
                        dtXR.Rows.Add(New Object() {False, "Fälligkeitsdatum", "????"})
                    End Try


                    '<cbc:InvoiceTypeCode>380</cbc:InvoiceTypeCode>
                ElseIf strLine.IndexOf("<cbc:InvoiceTypeCode>") >= 0 Then
                    ' 21 is the length of "<cbc:InvoiceTypeCode>". A failed cut adds no row at all
                    ' here, because the Catch below is empty, yet Len1 has still been raised.
                    Len1 = Len1 + 1
                    Try
                        idxErstes = strLine.IndexOf("<cbc:InvoiceTypeCode>")
                        idxLetztes = strLine.IndexOf("</cbc:InvoiceTypeCode>")
                        ' Only the code 380 is labelled as an invoice. Every other value, for
                        ' example 381, goes to a Gutschrift row with " (=Gutschrift)" appended to
                        ' the code.
                        If iBSStr(strLine.Substring(idxErstes + 21, idxLetztes - idxErstes - 21)).Trim = "380" Then
                            dtXR.Rows.Add(New Object() {False, "Art der Rechnung/Gutschrift", iBSStr(strLine.Substring(idxErstes + 21, idxLetztes - idxErstes - 21)).Trim & " (=Rechnung)"})
                        Else
                            dtXR.Rows.Add(New Object() {False, "Gutschrift", iBSStr(strLine.Substring(idxErstes + 21, idxLetztes - idxErstes - 21)).Trim & " (=Gutschrift)"})
                        End If
                    Catch ex As Exception

                    End Try

                ElseIf strLine.IndexOf("<cbc:Note>") >= 0 Then 'Kommentar ???
                    ' Only <cbc:Note> lines outside the PaymentTerms block reach this branch,
                    ' because that block's loop consumes its own notes. 10 is the length of
                    ' "<cbc:Note>". Each note line adds its own Kommentar row. A note that
                    ' continues onto further lines has no closing tag on this line, so it becomes
                    ' a "????" row.
                    Len1 = Len1 + 1
                    Try
                        idxErstes = strLine.IndexOf("<cbc:Note>")
                        idxLetztes = strLine.IndexOf("</cbc:Note>")
                        dtXR.Rows.Add(New Object() {False, "Kommentar", iBSStr(strLine.Substring(idxErstes + 10, idxLetztes - idxErstes - 10)).Trim})
                    Catch ex As Exception
                        dtXR.Rows.Add(New Object() {False, "Kommentar", "????"})
                    End Try


                ElseIf strLine.IndexOf("<cbc:DocumentCurrencyCode>") >= 0 Then 'Währungseinheit
                    ' 26 is the length of "<cbc:DocumentCurrencyCode>". The code found here does
                    ' not steer the totals branches below, which only match amounts written with
                    ' currencyID="EUR".
                    Len1 = Len1 + 1
                    Try
                        idxErstes = strLine.IndexOf("<cbc:DocumentCurrencyCode>")
                        idxLetztes = strLine.IndexOf("</cbc:DocumentCurrencyCode>")
                        dtXR.Rows.Add(New Object() {False, "Währungseinheit", iBSStr(strLine.Substring(idxErstes + 26, idxLetztes - idxErstes - 26)).Trim})
                    Catch ex As Exception
                        dtXR.Rows.Add(New Object() {False, "Währungseinheit", "????"})
                    End Try

                ElseIf strLine.IndexOf("<cbc:TaxCurrencyCode>") >= 0 Then 'Währungseinheit (Umsatzsteuer)
                    ' 21 is the length of "<cbc:TaxCurrencyCode>"; this row only appears when the
                    ' file carries the element.
                    Len1 = Len1 + 1
                    Try
                        idxErstes = strLine.IndexOf("<cbc:TaxCurrencyCode>")
                        idxLetztes = strLine.IndexOf("</cbc:TaxCurrencyCode>")
                        dtXR.Rows.Add(New Object() {False, "Währungseinheit (Umsatzsteuer)", iBSStr(strLine.Substring(idxErstes + 21, idxLetztes - idxErstes - 21)).Trim})
                    Catch ex As Exception
                        dtXR.Rows.Add(New Object() {False, "Währungseinheit (Umsatzsteuer)", "????"})
                    End Try


                ElseIf strLine.IndexOf("<cbc:BuyerReference>") >= 0 Then 'Leitweg ID
                    ' 20 is the length of "<cbc:BuyerReference>"; apart from iBSStr and trimming,
                    ' the value goes into BEZ as found.
                    Len1 = Len1 + 1
                    Try
                        idxErstes = strLine.IndexOf("<cbc:BuyerReference>")
                        idxLetztes = strLine.IndexOf("</cbc:BuyerReference>")
                        dtXR.Rows.Add(New Object() {False, "Leitweg ID (=Behörde)", iBSStr(strLine.Substring(idxErstes + 20, idxLetztes - idxErstes - 20)).Trim})
                    Catch ex As Exception
                        dtXR.Rows.Add(New Object() {False, "Leitweg ID (=Behörde)", "????"})
                    End Try

                ElseIf strLine.IndexOf("<cac:OrderReference>") >= 0 Then 'Bestellnummer
                    ' Only the single line right after the opening tag is examined for the order
                    ' ID, so the ID must directly follow <cac:OrderReference>. If that read fails
                    ' at end of file, the error is swallowed and strLine keeps the opening-tag
                    ' line. No ID is then found, and the next outer read ends the loop.
                    Try
                        strLine = sr1.ReadLine.Trim
                    Catch ex As Exception

                    End Try
                    ' Len1 is raised even when the line that follows holds no ID.
                    Len1 = Len1 + 1
                    If strLine.IndexOf("<cbc:ID>") >= 0 Then
                        Try
                            idxErstes = strLine.IndexOf("<cbc:ID>")
                            idxLetztes = strLine.IndexOf("</cbc:ID>")
                            dtXR.Rows.Add(New Object() {False, "Bestellnummer", iBSStr(strLine.Substring(idxErstes + 8, idxLetztes - idxErstes - 8)).Trim})
                        Catch ex As Exception
                            dtXR.Rows.Add(New Object() {False, "Bestellnummer", "????"})
                        End Try
                    End If

                ElseIf strLine.IndexOf("<cac:ContractDocumentReference>") >= 0 Then 'Vertragsnummer
                    ' Same one-line lookahead as for the order reference: only the line
                    ' immediately after <cac:ContractDocumentReference> can supply the
                    ' Vertragsnummer.
                    Try
                        strLine = sr1.ReadLine.Trim
                    Catch ex As Exception

                    End Try
                    Len1 = Len1 + 1
                    If strLine.IndexOf("<cbc:ID>") >= 0 Then
                        Try
                            idxErstes = strLine.IndexOf("<cbc:ID>")
                            idxLetztes = strLine.IndexOf("</cbc:ID>")
                            dtXR.Rows.Add(New Object() {False, "Vertragsnummer", iBSStr(strLine.Substring(idxErstes + 8, idxLetztes - idxErstes - 8)).Trim})
                        Catch ex As Exception
                            dtXR.Rows.Add(New Object() {False, "Vertragsnummer", "????"})
                        End Try
                    End If


                ElseIf strLine.IndexOf("<cac:AccountingSupplierParty>") >= 0 Then 'Kopfdaten Rechnungssteller
                    ' The block loop reads line after line until the closing tag. cc1 starts at 1
                    ' and grows with each read, so the 100th read makes it 101 and ends the loop
                    ' without parsing that line; at most 99 lines of the block are examined. A
                    ' failed read at end of file is swallowed and leaves strLine unchanged, so the
                    ' counter is what ends the loop when no closing tag comes. Consuming the whole
                    ' party here keeps its nested <cbc:ID> and <cbc:Name> lines away from the
                    ' top-level branches.
                    Dim cc1 As Integer = 1
                    Do While cc1 > 0
                        Try
                            strLine = sr1.ReadLine.Trim
                        Catch ex As Exception
                        End Try
                        cc1 = cc1 + 1
                        If strLine.IndexOf("</cac:AccountingSupplierParty>") >= 0 Or cc1 > 100 Then
                            Exit Do
                        Else

                            ' Child tags are matched anywhere within the party, whatever
                            ' sub-element they sit in, and every match adds its own row. 16 is the
                            ' length of "<cbc:StreetName>". The customer block further down
                            ' handles the same tags with the prefix Rechnungsempfänger.
                            If strLine.IndexOf("<cbc:StreetName>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:StreetName>")
                                    idxLetztes = strLine.IndexOf("</cbc:StreetName>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Straße", iBSStr(strLine.Substring(idxErstes + 16, idxLetztes - idxErstes - 16)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Straße", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:CityName>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:CityName>")
                                    idxLetztes = strLine.IndexOf("</cbc:CityName>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Ort", iBSStr(strLine.Substring(idxErstes + 14, idxLetztes - idxErstes - 14)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Ort", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:PostalZone>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:PostalZone>")
                                    idxLetztes = strLine.IndexOf("</cbc:PostalZone>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: PLZ", iBSStr(strLine.Substring(idxErstes + 16, idxLetztes - idxErstes - 16)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: PLZ", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:IdentificationCode>") >= 0 Then 'Liste List5
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:IdentificationCode>")
                                    idxLetztes = strLine.IndexOf("</cbc:IdentificationCode>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Land", iBSStr(strLine.Substring(idxErstes + 24, idxLetztes - idxErstes - 24)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Land", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:CompanyID>") >= 0 Then
                                ' 15 is the length of "<cbc:CompanyID>". This branch exists only
                                ' for the supplier; the customer block has no CompanyID case, so a
                                ' CompanyID line there adds no row.
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:CompanyID>")
                                    idxLetztes = strLine.IndexOf("</cbc:CompanyID>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: USTID-Nummer", iBSStr(strLine.Substring(idxErstes + 15, idxLetztes - idxErstes - 15)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: USTID-Nummer", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:RegistrationName>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:RegistrationName>")
                                    idxLetztes = strLine.IndexOf("</cbc:RegistrationName>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Unternehmensname", iBSStr(strLine.Substring(idxErstes + 22, idxLetztes - idxErstes - 22)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Unternehmensname", "????"})
                                End Try

                            ElseIf strLine.IndexOf("<cbc:Name>") >= 0 Then
                                ' Every <cbc:Name> line inside the party is labelled
                                ' Ansprechpartner, whichever sub-element it belongs to.
                                ' "<cbc:RegistrationName>" does not contain "<cbc:Name>", so the
                                ' order of these two branches does not change the result.
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:Name>")
                                    idxLetztes = strLine.IndexOf("</cbc:Name>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Ansprechpartner", iBSStr(strLine.Substring(idxErstes + 10, idxLetztes - idxErstes - 10)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Ansprechpartner", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:Telephone>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:Telephone>")
                                    idxLetztes = strLine.IndexOf("</cbc:Telephone>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Ansprechpartner Telefon", iBSStr(strLine.Substring(idxErstes + 15, idxLetztes - idxErstes - 15)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Ansprechpartner Telefon", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:ElectronicMail>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:ElectronicMail>")
                                    idxLetztes = strLine.IndexOf("</cbc:ElectronicMail>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Ansprechpartner Mail", iBSStr(strLine.Substring(idxErstes + 20, idxLetztes - idxErstes - 20)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungssteller: Ansprechpartner Mail", "????"})
                                End Try

                            End If
                        End If

                    Loop

                ElseIf strLine.IndexOf("<cac:AccountingCustomerParty>") >= 0 Then 'Kopfdaten Rechnungsempfänger
                    Dim cc1 As Integer = 1
                    ' Same bounded loop as for the supplier: the closing
                    ' </cac:AccountingCustomerParty> line ends it normally, and cc1 stops it after
                    ' 100 reads at the latest.
                    Do While cc1 > 0
                        Try
                            strLine = sr1.ReadLine.Trim
                        Catch ex As Exception
                        End Try
                        cc1 = cc1 + 1
                        If strLine.IndexOf("</cac:AccountingCustomerParty>") >= 0 Or cc1 > 100 Then
                            Exit Do
                        Else

                            If strLine.IndexOf("<cbc:StreetName>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:StreetName>")
                                    idxLetztes = strLine.IndexOf("</cbc:StreetName>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Straße", iBSStr(strLine.Substring(idxErstes + 16, idxLetztes - idxErstes - 16)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Straße", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:CityName>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:CityName>")
                                    idxLetztes = strLine.IndexOf("</cbc:CityName>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Ort", iBSStr(strLine.Substring(idxErstes + 14, idxLetztes - idxErstes - 14)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Ort", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:PostalZone>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:PostalZone>")
                                    idxLetztes = strLine.IndexOf("</cbc:PostalZone>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: PLZ", iBSStr(strLine.Substring(idxErstes + 16, idxLetztes - idxErstes - 16)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: PLZ", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:IdentificationCode>") >= 0 Then 'Liste List5
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:IdentificationCode>")
                                    idxLetztes = strLine.IndexOf("</cbc:IdentificationCode>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Land", iBSStr(strLine.Substring(idxErstes + 24, idxLetztes - idxErstes - 24)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Land", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:RegistrationName>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:RegistrationName>")
                                    idxLetztes = strLine.IndexOf("</cbc:RegistrationName>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Unternehmensname", iBSStr(strLine.Substring(idxErstes + 22, idxLetztes - idxErstes - 22)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Unternehmensname", "????"})
                                End Try

                            ElseIf strLine.IndexOf("<cbc:Name>") >= 0 Then
                                ' As in the supplier block, any <cbc:Name> line in this block
                                ' becomes a contact row, whatever sub-element it sits in.
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:Name>")
                                    idxLetztes = strLine.IndexOf("</cbc:Name>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Ansprechpartner", iBSStr(strLine.Substring(idxErstes + 10, idxLetztes - idxErstes - 10)).Trim})

                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Ansprechpartner", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:Telephone>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:Telephone>")
                                    idxLetztes = strLine.IndexOf("</cbc:Telephone>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Ansprechpartner Telefon", iBSStr(strLine.Substring(idxErstes + 15, idxLetztes - idxErstes - 15)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Ansprechpartner Telefon", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:ElectronicMail>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:ElectronicMail>")
                                    idxLetztes = strLine.IndexOf("</cbc:ElectronicMail>")
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Ansprechpartner Mail", iBSStr(strLine.Substring(idxErstes + 20, idxLetztes - idxErstes - 20)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsempfänger: Ansprechpartner Mail", "????"})
                                End Try

                            End If
                        End If

                    Loop

                ElseIf strLine.IndexOf("<cac:PaymentMeans>") >= 0 Then 'Zahlungsmittel
                    ' created decides whether a <cbc:ID> line becomes the IBAN row or the SWIFT
                    ' row. Dim with an initializer runs again each time this branch is entered, so
                    ' the flag starts as False for each PaymentMeans block. Trace: ID followed by
                    ' ID gives IBAN and then SWIFT. Name followed by ID gives Kontoinhaber and
                    ' then SWIFT, because the Name branch also sets created.
                    Dim created As Boolean = False
                    Dim cc1 As Integer = 1
                    Do While cc1 > 0
                        Try
                            strLine = sr1.ReadLine.Trim
                        Catch ex As Exception
                        End Try
                        cc1 = cc1 + 1
                        If strLine.IndexOf("</cac:PaymentMeans>") >= 0 Or cc1 > 100 Then
                            Exit Do
                        Else
                            If strLine.IndexOf("<cbc:PaymentMeansCode>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:PaymentMeansCode>")
                                    idxLetztes = strLine.IndexOf("</cbc:PaymentMeansCode>")
                                    ' 22 is the length of "<cbc:PaymentMeansCode>"; the code is
                                    ' shown as text and is not mapped to a name.
                                    dtXR.Rows.Add(New Object() {False, "Rechnungscode", iBSStr(strLine.Substring(idxErstes + 22, idxLetztes - idxErstes - 22)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungscode", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:PaymentID>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:PaymentID>")
                                    idxLetztes = strLine.IndexOf("</cbc:PaymentID>")
                                    ' PaymentID rows get the same KOM label as the top-level ID
                                    ' branch, so the grid can show two Rechnungsnummer rows.
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsnummer", iBSStr(strLine.Substring(idxErstes + 15, idxLetztes - idxErstes - 15)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Rechnungsnummer", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:ID>") >= 0 Then
                                If created = False Then
                                    Try
                                        idxErstes = strLine.IndexOf("<cbc:ID>")
                                        idxLetztes = strLine.IndexOf("</cbc:ID>")
                                        dtXR.Rows.Add(New Object() {False, "Bankverbindung IBAN", iBSStr(strLine.Substring(idxErstes + 8, idxLetztes - idxErstes - 8)).Trim})
                                        ' created is only set after a successful cut. If the first
                                        ' ID fails, its "????" row keeps the IBAN label, and the
                                        ' next ID is again treated as the IBAN.
                                        created = True
                                    Catch ex As Exception
                                        dtXR.Rows.Add(New Object() {False, "Bankverbindung IBAN", "????"})
                                    End Try
                                Else
                                    Try
                                        idxErstes = strLine.IndexOf("<cbc:ID>")
                                        idxLetztes = strLine.IndexOf("</cbc:ID>")
                                        dtXR.Rows.Add(New Object() {False, "Bankverbindung SWIFT", iBSStr(strLine.Substring(idxErstes + 8, idxLetztes - idxErstes - 8)).Trim})
                                    Catch ex As Exception
                                        dtXR.Rows.Add(New Object() {False, "Bankverbindung SWIFT", "???"})
                                    End Try
                                End If

                            ElseIf strLine.IndexOf("<cbc:Name>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:Name>")
                                    idxLetztes = strLine.IndexOf("</cbc:Name>")
                                    dtXR.Rows.Add(New Object() {False, "Kontoinhaber", iBSStr(strLine.Substring(idxErstes + 10, idxLetztes - idxErstes - 10)).Trim})
                                    created = True
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Kontoinhaber", "???"})
                                End Try
                            End If
                        End If

                    Loop

                ElseIf strLine.IndexOf("<cac:PaymentTerms>") >= 0 Then 'Zahlungsbedingung
                    ' PaymentTerms is consumed as a block so that its notes become
                    ' Zahlungsbedingung rows instead of reaching the top-level Kommentar branch.
                    ' Each note line adds one row, and the same 100-read cap applies.
                    Dim cc1 As Integer = 1
                    Do While cc1 > 0
                        Try
                            strLine = sr1.ReadLine.Trim
                        Catch ex As Exception
                        End Try
                        cc1 = cc1 + 1
                        If strLine.IndexOf("</cac:PaymentTerms>") >= 0 Or cc1 > 100 Then
                            Exit Do
                        Else
                            If strLine.IndexOf("<cbc:Note>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:Note>")
                                    idxLetztes = strLine.IndexOf("</cbc:Note>")
                                    dtXR.Rows.Add(New Object() {False, "Zahlungsbedingung", iBSStr(strLine.Substring(idxErstes + 10, idxLetztes - idxErstes - 10)).Trim})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Zahlungsbedingung", "???"})
                                End Try
                            End If
                        End If

                    Loop

                ElseIf strLine.IndexOf("<cac:TaxTotal>") >= 0 Then 'Mehrwertsteuersätze
                    ' Every matching amount or rate line in the tax block adds its own row in file
                    ' order, so repeated amounts or rates give repeated rows with the same label.
                    Dim cc1 As Integer = 1
                    Do While cc1 > 0
                        Try
                            strLine = sr1.ReadLine.Trim
                        Catch ex As Exception
                        End Try
                        cc1 = cc1 + 1
                        If strLine.IndexOf("</cac:TaxTotal>") >= 0 Or cc1 > 100 Then
                            Exit Do
                        Else
                            ' Only amounts written with exactly currencyID="EUR" and no other
                            ' attributes match. 32 is the length of that whole opening tag: 14 for
                            ' "<cbc:TaxAmount", 1 for the space, 11 for currencyID=, 5 for "EUR"
                            ' with its quotes and 1 for ">".
                            If strLine.IndexOf("<cbc:TaxAmount currencyID=""EUR"">") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:TaxAmount currencyID=""EUR"">")
                                    idxLetztes = strLine.IndexOf("</cbc:TaxAmount>")
                                    ' Replacing the dot with a comma turns "19.00" into "19,00".
                                    ' The value stays a string; no number is parsed.
                                    dtXR.Rows.Add(New Object() {False, "Umsatzsteuer €", iBSStr(strLine.Substring(idxErstes + 32, idxLetztes - idxErstes - 32)).Trim.Replace(".", ",")})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Umsatzsteuer €", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:TaxableAmount currencyID=""EUR"">") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:TaxableAmount currencyID=""EUR"">")
                                    idxLetztes = strLine.IndexOf("</cbc:TaxableAmount>")
                                    ' 36 is the length of the opening tag <cbc:TaxableAmount
                                    ' currencyID="EUR">, counted the same way as above.
                                    dtXR.Rows.Add(New Object() {False, "Steuerbasis €", iBSStr(strLine.Substring(idxErstes + 36, idxLetztes - idxErstes - 36)).Trim.Replace(".", ",")})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Steuerbasis €", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:Percent>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:Percent>")
                                    idxLetztes = strLine.IndexOf("</cbc:Percent>")
                                    ' 13 is the length of "<cbc:Percent>"; the rate is kept as
                                    ' text with a decimal comma.
                                    dtXR.Rows.Add(New Object() {False, "Mehrwertsteuersatz %", iBSStr(strLine.Substring(idxErstes + 13, idxLetztes - idxErstes - 13)).Trim.Replace(".", ",")})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Mehrwertsteuersatz %", "????"})
                                End Try
                            End If
                        End If

                    Loop

                ElseIf strLine.IndexOf("<cac:LegalMonetaryTotal>") >= 0 Then 'Gesamtsummen
                    ' In the monetary totals, LineExtensionAmount and TaxExclusiveAmount both
                    ' become Nettosumme € rows, and TaxInclusiveAmount and PayableAmount both
                    ' become Bruttosumme € rows. A file with all four shows two rows for each
                    ' label. Other total elements in this block are read and ignored.
                    Dim cc1 As Integer = 1
                    Do While cc1 > 0
                        Try
                            strLine = sr1.ReadLine.Trim
                        Catch ex As Exception
                        End Try
                        cc1 = cc1 + 1
                        If strLine.IndexOf("</cac:LegalMonetaryTotal>") >= 0 Or cc1 > 100 Then
                            Exit Do
                        Else
                            ' 42 = 5 for "<cbc:" + 19 for LineExtensionAmount + 1 space + 11 for
                            ' currencyID= + 5 for "EUR" with its quotes + 1 for ">".
                            If strLine.IndexOf("<cbc:LineExtensionAmount currencyID=""EUR"">") >= 0 Then 'Netto Summe 
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:LineExtensionAmount currencyID=""EUR"">")
                                    idxLetztes = strLine.IndexOf("</cbc:LineExtensionAmount>")
                                    dtXR.Rows.Add(New Object() {False, "Nettosumme €", iBSStr(strLine.Substring(idxErstes + 42, idxLetztes - idxErstes - 42)).Trim.Replace(".", ",")})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Nettosumme €", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:TaxExclusiveAmount currencyID=""EUR"">") >= 0 Then 'Netto Summe 
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:TaxExclusiveAmount currencyID=""EUR"">")
                                    idxLetztes = strLine.IndexOf("</cbc:TaxExclusiveAmount>")
                                    ' 41 is the opening-tag length with the 18-character name
                                    ' TaxExclusiveAmount in place of LineExtensionAmount.
                                    dtXR.Rows.Add(New Object() {False, "Nettosumme €", iBSStr(strLine.Substring(idxErstes + 41, idxLetztes - idxErstes - 41)).Trim.Replace(".", ",")})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Nettosumme €", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:TaxInclusiveAmount currencyID=""EUR"">") >= 0 Then 'Brutto Summe 
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:TaxInclusiveAmount currencyID=""EUR"">")
                                    idxLetztes = strLine.IndexOf("</cbc:TaxInclusiveAmount>")
                                    ' The label carries a trailing space, so "Bruttosumme € " is a
                                    ' different KOM string from "Bruttosumme €" without it.
                                    dtXR.Rows.Add(New Object() {False, "Bruttosumme € ", iBSStr(strLine.Substring(idxErstes + 41, idxLetztes - idxErstes - 41)).Trim.Replace(".", ",")})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Bruttosumme € ", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:PayableAmount currencyID=""EUR"">") >= 0 Then 'Brutto Summe 
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:PayableAmount currencyID=""EUR"">")
                                    idxLetztes = strLine.IndexOf("</cbc:PayableAmount>")
                                    ' 36 is the opening-tag length with the 13-character name
                                    ' PayableAmount; this row uses the same KOM text as the
                                    ' tax-inclusive branch.
                                    dtXR.Rows.Add(New Object() {False, "Bruttosumme € ", iBSStr(strLine.Substring(idxErstes + 36, idxLetztes - idxErstes - 36)).Trim.Replace(".", ",")})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Bruttosumme € ", "????"})
                                End Try
                            End If
                        End If

                    Loop

                ElseIf strLine.IndexOf("<cac:InvoiceLine>") >= 0 Then 'Artikelbereich
                    ' Each invoice line is consumed here. cc1 counts only the lines read by this
                    ' loop itself, not those read by the nested Item and Price loops, so the
                    ' 100-read cap applies to the line's own lines outside those sub-blocks. Rows
                    ' for all invoice lines follow one another in file order; when the ID comes
                    ' before the other elements, the Lfd.Nr. row marks where a new line begins.
                    Dim cc1 As Integer = 1
                    Do While cc1 > 0
                        Try
                            strLine = sr1.ReadLine.Trim
                        Catch ex As Exception
                        End Try
                        cc1 = cc1 + 1
                        If strLine.IndexOf("</cac:InvoiceLine>") >= 0 Or cc1 > 100 Then
                            Exit Do
                        Else
                            If strLine.IndexOf("<cbc:ID>") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:ID>")
                                    idxLetztes = strLine.IndexOf("</cbc:ID>")
                                    ' The line ID also gets the dot-to-comma replacement, so an ID
                                    ' such as "1.1" appears as "1,1".
                                    dtXR.Rows.Add(New Object() {False, "Lfd.Nr.:", iBSStr(strLine.Substring(idxErstes + 8, idxLetztes - idxErstes - 8)).Trim.Replace(".", ",")})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Lfd.Nr.:", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:InvoicedQuantity unitCode=") >= 0 Then
                                ' 37 covers "<cbc:InvoicedQuantity unitCode=" (31 characters) plus
                                ' six more for a quoted three-character unit code and the closing
                                ' ">", as in unitCode="ABC">. A unit code of any other length
                                ' shifts the cut, because the offset is fixed rather than taken
                                ' from the position of ">". The unit itself is not shown.
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:InvoicedQuantity unitCode=")
                                    idxLetztes = strLine.IndexOf("</cbc:InvoicedQuantity>")
                                    dtXR.Rows.Add(New Object() {False, "Menge", iBSStr(strLine.Substring(idxErstes + 37, idxLetztes - idxErstes - 37)).Trim.Replace(".", ",")})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Menge", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cbc:LineExtensionAmount currencyID=") >= 0 Then
                                Try
                                    idxErstes = strLine.IndexOf("<cbc:LineExtensionAmount currencyID=")
                                    idxLetztes = strLine.IndexOf("</cbc:LineExtensionAmount>")
                                    ' Here currencyID may have any value, but the offset 42
                                    ' assumes a three-character code in quotes, like "EUR" in the
                                    ' totals block. The currency is not shown.
                                    dtXR.Rows.Add(New Object() {False, "Gesamtpreis", iBSStr(strLine.Substring(idxErstes + 42, idxLetztes - idxErstes - 42)).Trim.Replace(".", ",")})
                                Catch ex As Exception
                                    dtXR.Rows.Add(New Object() {False, "Gesamtpreis", "????"})
                                End Try
                            ElseIf strLine.IndexOf("<cac:Item>") >= 0 Then
                                ' The Item sub-block gets its own counter cc2 with the same
                                ' 100-read cap. Consuming it here means its <cbc:Name> and
                                ' <cbc:ID> lines are labelled as article data instead of reaching
                                ' the Lfd.Nr. branch above.
                                Dim cc2 As Integer = 1
                                Do While cc2 > 0
                                    Try
                                        strLine = sr1.ReadLine.Trim
                                    Catch ex As Exception
                                    End Try
                                    cc2 = cc2 + 1
                                    If strLine.IndexOf("</cac:Item>") >= 0 Or cc2 > 100 Then
                                        Exit Do
                                    Else
                                        If strLine.IndexOf("<cbc:Description>") >= 0 Then
                                            Try
                                                idxErstes = strLine.IndexOf("<cbc:Description>")
                                                idxLetztes = strLine.IndexOf("</cbc:Description>")
                                                'Beschreibung über mehrere Zeilen
                                                If idxLetztes < 0 Then
                                                    Dim tempstr As String = strLine
                                                    Do While strLine.IndexOf("</cbc:Description>") < 0
                                                        strLine = sr1.ReadLine.Trim
                                                        tempstr = tempstr & " " & strLine
                                                    Loop
                                                    idxErstes = tempstr.IndexOf("<cbc:Description>")
                                                    idxLetztes = tempstr.IndexOf("</cbc:Description>")
                                                    dtXR.Rows.Add(New Object() {False, "Leistungsbeschreibung", iBSStr(tempstr.Substring(idxErstes + 17, idxLetztes - idxErstes - 17)).Trim})

                                                Else
                                                    dtXR.Rows.Add(New Object() {False, "Leistungsbeschreibung", iBSStr(strLine.Substring(idxErstes + 17, idxLetztes - idxErstes - 17)).Trim})
                                                End If

                                            Catch ex As Exception
                                                dtXR.Rows.Add(New Object() {False, "Leistungsbeschreibung", "????"})
                                            End Try
                                        ElseIf strLine.IndexOf("<cbc:Name>") >= 0 Then
                                            Try
                                                idxErstes = strLine.IndexOf("<cbc:Name>")
                                                idxLetztes = strLine.IndexOf("</cbc:Name>")
                                                'Name über mehrere Zeilen
                                                If idxLetztes < 0 Then
                                                    ' Same joining for names that span several lines; 10
                                                    ' is the length of "<cbc:Name>".
                                                    Dim tempstr As String = strLine
                                                    Do While strLine.IndexOf("</cbc:Name>") < 0
                                                        strLine = sr1.ReadLine.Trim
                                                        tempstr = tempstr & " " & strLine
                                                    Loop
                                                    idxErstes = tempstr.IndexOf("<cbc:Name>")
                                                    idxLetztes = tempstr.IndexOf("</cbc:Name>")
                                                    dtXR.Rows.Add(New Object() {False, "Artikelname", iBSStr(tempstr.Substring(idxErstes + 10, idxLetztes - idxErstes - 10)).Trim})
                                                Else
                                                    dtXR.Rows.Add(New Object() {False, "Artikelname", iBSStr(strLine.Substring(idxErstes + 10, idxLetztes - idxErstes - 10)).Trim})
                                                End If
                                            Catch ex As Exception
                                                dtXR.Rows.Add(New Object() {False, "Artikelname", "????"})
                                            End Try
                                        ElseIf strLine.IndexOf("<cac:SellersItemIdentification>") >= 0 Then
                                            ' This loop has no line counter and ends only on a
                                            ' line that contains the closing tag. Any <cbc:ID>
                                            ' line inside it becomes an Artikelnummer row.
                                            Do While strLine.IndexOf("</cac:SellersItemIdentification>") < 0
                                                strLine = sr1.ReadLine.Trim
                                                If strLine.IndexOf("<cbc:ID>") >= 0 Then
                                                    Try
                                                        idxErstes = strLine.IndexOf("<cbc:ID>")
                                                        idxLetztes = strLine.IndexOf("</cbc:ID>")
                                                        dtXR.Rows.Add(New Object() {False, "Artikelnummer", iBSStr(strLine.Substring(idxErstes + 8, idxLetztes - idxErstes - 8)).Trim})
                                                    Catch ex As Exception
                                                        dtXR.Rows.Add(New Object() {False, "Artikelnummer", "????"})
                                                    End Try
                                                End If
                                            Loop
                                        ElseIf strLine.IndexOf("<cac:ClassifiedTaxCategory>") >= 0 Then
                                            ' Same pattern for the tax category. Its <cbc:Percent>
                                            ' becomes the per-article rate row, kept apart from
                                            ' the invoice-level Mehrwertsteuersatz % rows of the
                                            ' TaxTotal block.
                                            Do While strLine.IndexOf("</cac:ClassifiedTaxCategory>") < 0
                                                strLine = sr1.ReadLine.Trim
                                                If strLine.IndexOf("<cbc:Percent>") >= 0 Then
                                                    Try
                                                        idxErstes = strLine.IndexOf("<cbc:Percent>")
                                                        idxLetztes = strLine.IndexOf("</cbc:Percent>")
                                                        dtXR.Rows.Add(New Object() {False, "Artikel Mehrwertsteuersatz %", iBSStr(strLine.Substring(idxErstes + 13, idxLetztes - idxErstes - 13)).Trim.Replace(".", ",")})
                                                    Catch ex As Exception
                                                        dtXR.Rows.Add(New Object() {False, "Artikel Mehrwertsteuersatz %", "????"})
                                                    End Try
                                                End If
                                            Loop
                                        End If
                                    End If
                                Loop
                            ElseIf strLine.IndexOf("<cac:Price>") >= 0 Then
                                ' Price is matched at InvoiceLine level, not inside Item. Like the
                                ' two loops above, this loop has no counter and ends on the line
                                ' containing </cac:Price>.
                                Do While strLine.IndexOf("</cac:Price>") < 0
                                    strLine = sr1.ReadLine.Trim
                                    If strLine.IndexOf("<cbc:PriceAmount currencyID=") >= 0 Then
                                        Try
                                            idxErstes = strLine.IndexOf("<cbc:PriceAmount currencyID=")
                                            idxLetztes = strLine.IndexOf("</cbc:PriceAmount>")
                                            ' 34 covers "<cbc:PriceAmount currencyID=" (28
                                            ' characters) plus six for a quoted three-character
                                            ' currency and ">". The label says € whatever currency
                                            ' the file gives.
                                            dtXR.Rows.Add(New Object() {False, "Artikel Einzelpreis €", iBSStr(strLine.Substring(idxErstes + 34, idxLetztes - idxErstes - 34)).Trim.Replace(".", ",")})
                                        Catch ex As Exception
                                            dtXR.Rows.Add(New Object() {False, "Artikel Einzelpreis €", "????"})
                                        End Try
                                    End If
                                Loop
                            End If
                        End If
                    Loop
                End If
            Loop
            ' PrüfArt is set and the grid is bound before the match check, so the grid shows
            ' whatever rows were collected even when the message below appears.
            PrüfArt = "XRechnung"
            PPANZ.DataSource = dtXR

            ' Len1 < 2 means that no top-level header element or reference was met; rows from the
            ' block loops do not count here.
            If Len1 < 2 Then
                BAR_Global.ASKText = ""
                UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es wurden keine passenden Datensätze gefunden!")
                UFModule.PutItemID(BAR_Global.ASKText, "T1", "Eventuell ist diese Datei gar keine Datei vom Typ 'XRechnung'!?")
                UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                ' This return only ends the handler; the grid binding made above stays in place.
                Exit Sub
            End If
        End Using

    End Sub

End Class
