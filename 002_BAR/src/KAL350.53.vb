' Builds an electronic invoice, either ZUGFeRD 2.1.1 or XRechnung 1.2 depending on which of two
' check boxes is ticked, through the XML object held in alo. L_ZUGFeRD_Anfang has to run first: it
' creates alo and writes the invoice header, seller, buyer, references, billing period and an
' optional embedded PDF. It then switches the thread culture to de-DE. L_ZUGFeRD_OZ is called once
' per invoice position and appends one product line to the same alo, numbered through the shared
' counter ZUGFeRD_LfdNr. Both methods return at once unless verteiler_nr is 1. The remaining
' handlers cover keyboard navigation, keeping the two invoice check boxes apart, opening a mail
' file and opening a menu.
Partial Public Class KAL350

    Inherits CYLARIA.ENTW.iBS.iBSForm

    '--------------------------------------------------------------
    'Rechnung - ZUGFeRD/XRECHNUNG
    '--------------------------------------------------------------
    '//=================================================
    '//Rechnungskontrollfelder
    '//=================================================

    Private Sub L_ZUGFeRD_Anfang()

        ' Both culture variables are used only at the end, where the current thread culture is
        ' saved in alt_culture and replaced by de-DE.
        Dim alt_culture As System.Globalization.CultureInfo
        Dim neu_culture As System.Globalization.CultureInfo


        If verteiler_nr <> 1 Then Exit Sub

        'BIETER lesen
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 Then
            Call L_LESE_FI()
        Else
            Call L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BIETER")), "AB")
        End If

        Try
            '//====================================================================
            '//Notwendige Voreinstellungen für das Erzeugen eines ZUGFeRD-Paketes
            '//====================================================================
            If CB_ZUG.Checked = True Then

                ' CB_ZUG is checked before CB_XRECHNUNG. If neither box is ticked, alo is not
                ' reassigned and every call below works on whatever instance it already holds.
                alo = New Aloaha_ZUGFeRD.XML(Aloaha_ZUGFeRD.iXML.ZUGFeRDProfile.EN16931 _
                                        , True _
                                        , "YOUR_ALOAHA_LICENSE_KEY")


                alo.ZUGfeRDStandard = Aloaha_ZUGFeRD.iXML.ZUGFeRDVersion.Version_2p1p1
            ElseIf CB_XRECHNUNG.Checked = True Then

                alo = New Aloaha_ZUGFeRD.XML(Aloaha_ZUGFeRD.iXML.ZUGFeRDProfile.EN16931 _
                                       , True _
                                       , "YOUR_ALOAHA_LICENSE_KEY")

                alo.ZUGfeRDStandard = Aloaha_ZUGFeRD.iXML.ZUGFeRDVersion.Version_xrechnung_1p2
                ' isKOSIT is set only on the XRechnung path, so the ZUGFeRD path keeps the
                ' library's default for it.
                alo.isKOSIT = True

            End If

            ' The invoice is created with the number from H_BNR, the text from DD_ART, today's
            ' date and EUR.
            ZUG = alo.CreateInvoice(CStr(H_BNR.Value), CStr(DD_ART.Value), alo.TodayDate.Document_Date, alo.TodayDate.Document_DateFormat, "", "", "EUR")

            ' If XR_Bemerkung is not blank, the invoice is created a second time with the remark
            ' in place of the type text. Any exception from that second call is swallowed, so ZUG
            ' keeps the first result.
            Try

                'Bemerkung auswerten und statt der Art zusätzlich mitgeben
                If iBSStr(XR_Bemerkung).Trim <> "" Then

                    ZUG = alo.CreateInvoice(CStr(H_BNR.Value), XR_Bemerkung, alo.TodayDate.Document_Date, alo.TodayDate.Document_DateFormat, "", "", "EUR")

                End If

            Catch ex As Exception

            End Try

            alo.Document_Name = "Rechnung"
            alo.Document_Type = Aloaha_ZUGFeRD.iXML.DocumentType._380

            '//-------------------------------------
            '//Dokumentenwährungscodeschlüssel (ISO 4217)
            '//-------------------------------------
            alo.InvoiceCurrencyCode = "EUR"

            '//-------------------------
            '//Bemerkung im ZUGFeRD
            '//-------------------------

            alo.AddDocumentNote("Rechnungsstellung mit der iBS Software.", "", "")
            '//-------------------------------------
            '//Absenderdaten (Auftragnehmer)
            '//-------------------------------------
            alo.WriteSeller(ab_name1, _
                ab_plz__, _
                ab_ort__, _
                ab_str__, _
                "", _
                Länder_KZ, _
                ab_ust_id, _
                "")

            '//-------------------------------------
            '//Absenderdaten (Kontaktaufnahme) optional
            '//-------------------------------------

            alo.WriteSellerContactPerson(XR_Ansprechpartner, "", XR_eMail, XR_Telefon, "")

            '//-------------------------------------
            '//Empfängerdaten (Auftraggeber)
            '//-------------------------------------
            alo.WriteBuyer(bh_name1, _
                bh_plz, _
                bh_ort, _
                bh_str, _
                "", _
                Länder_KZ, _
                "", _
                "", _
                "", _
                "")

            '//-------------------------------------
            '//Kontaktaufnahme optional
            '//-------------------------------------
            alo.WriteBuyerContactPerson(XR_Ansprechpartner_AG, "", XR_eMail_AG, XR_Telefon_AG, "")

            'Code für Empfänger-Leitweg-ID zb. für den Bund
            'Öffentliche Auftraggeber benötigen eine Leitweg-ID

            alo.BuyerReference = XR_Leitweg_ID

            'Bestellnummer 
            alo.AddBuyerAssignedID(XR_Bestellnummer, "", "")

            ' Both notes are always added, even with empty values, which gives for example
            ' "Vertragsnummer: " with nothing after it.
            alo.AddDocumentNote("Vertragsnummer: " & XR_Vertragsnummer, "", "")
            alo.AddDocumentNote("Bestellnummer : " & XR_Bestellnummer, "", "")
            '//-------------------------------------
            '//Lieferdatensatz
            '//Optional: "Erbringungsdatum für die Lieferung"
            '//-------------------------------------
            'Code Werte sind aus dem UN/CEFACT-String möglich (Siehe CII16B Handbuch)

            alo.SetActualDeliveryDate(XR_Vertragvom, "102")

            ' The date strings are expected in a form like YYYY-MM-DD. Characters 0-3, 5-6 and 8-9
            ' are cut out, which drops the separators and gives YYYYMMDD. This matches format code
            ' "102" used in the calls below.
            If XR_DB_VON.Length > 7 And XR_DB_BIS.Length > 7 Then
                '//---------------
                '// Rechnungsperiode / WriteBillingPeriod
                '//---------------
                Dim VON As String = XR_DB_VON.Substring(0, 4) & XR_DB_VON.Substring(5, 2) & XR_DB_VON.Substring(8, 2)
                ' The period end is used three times: as the end of the billing period, as the
                ' ActualDeliveryDate property and through Set_Actual_DeliveryDate.
                Dim BIS As String = XR_DB_BIS.Substring(0, 4) & XR_DB_BIS.Substring(5, 2) & XR_DB_BIS.Substring(8, 2)
                alo.WriteBillingPeriod(VON, BIS, "102")

                '//wiederholen als Haupt-Struktur-Werte
                alo.ActualDeliveryDate = New Aloaha_ZUGFeRD.iXML.DocumentDate With {.Document_Date = BIS, .Document_DateFormat = "102"}

                alo.Set_Actual_DeliveryDate(BIS, "102")
            End If


        Catch ex As Exception
            ' Any failure in the header block is reported in a message box with the form's title.
            ' Execution then continues with the PDF step and the project reference.
            MessageBox.Show("Fehler: [" & ex.Message & "]", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            '//----------------------------------------------------
            '//Einbetten von PDF-Dokumenten in ZUGFeRD-Pakete
            '//abhängig von der ausgewählten Profilvariante
            '//nur für: PROFILE_EN16931 und PROFILE_EXTENDED möglich
            '//----------------------------------------------------


            If XR_PDF_Datei <> "" And CB_XRECHNUNG.Checked = True Then
                'zusätzliches PDF angehängt
                '---------------------------

                If System.IO.File.Exists(iBSStr(XR_PDF_Datei).Trim) = False Then

                    ' ASKText is cleared and rebuilt as keyed items: T0-T5 are text lines, B0-B5
                    ' are button captions, BI is set to "F". DollarStatus is reset to 0 before ASK
                    ' shows the message.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die einzubettende PDFDatei '" & XR_PDF_Datei & "' ist nicht (mehr) vorhanden!")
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

                Else

                    ' The order number from XR_Bestellnummer goes along with the file. A
                    ' Last_Error_Code of 0 counts as success and leads to no action.
                    alo.Add_AdditionalReferencedFile(XR_PDF_Datei, XR_Bestellnummer, "", "", "", "", "", "", "")
                    If alo.Last_Error_Code = 0 Then
                    Else
                        'Datei konnte nicht eingebettet werden. (Fehlermeldungen)

                        ASKText = ""
                        ' On failure the message carries the library's Last_Error text in T2 and
                        ' its numeric code in T3, and BI is set to "I" instead of "F".
                        PutItemID(ASKText, "T0", "Fehler beim Erzeugen der eingebetteten Datei: " & XR_PDF_Datei)
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", alo.Last_Error)
                        PutItemID(ASKText, "T3", CStr(alo.Last_Error_Code))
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

                End If

            End If

        Catch ex As Exception
            ' Exceptions from the embedding step go to Fehlermeldung with a stack trace and False.
            ' The object is not used any further.
            Dim e As New Fehlermeldung(New StackTrace, ex, False)
        End Try

        ' This runs outside both Try blocks, so it executes whatever happened above. The three
        ' short texts are joined with single spaces.
        alo.AddSpecifiedProcuringProject(PROJEKT_NR, PKubez1 & " " & PKubez2 & " " & PKubez3)

        '----------------------------------------------------
        'Formatierung der Datums-Angaben ohne Zeitanteil
        '----------------------------------------------------
        'Sicherung der aktuell eingestellten Kultur
        alt_culture = System.Threading.Thread.CurrentThread.CurrentCulture
        ' From here on, number formatting on this thread uses the German comma, and L_ZUGFeRD_OZ
        ' relies on that when it turns the comma into a dot.
        neu_culture = System.Globalization.CultureInfo.GetCultureInfo("de-DE")
        'Neue Kultur einstellen
        System.Threading.Thread.CurrentThread.CurrentCulture = neu_culture
        '----------------------------------------------------

    End Sub

    ''' <summary>
    ''' Appends one invoice position to alo, so L_ZUGFeRD_Anfang must already have created alo.
    ''' G_DROZ is passed as both product identifiers.
    ''' </summary>
    Private Sub L_ZUGFeRD_OZ(ByVal _me As String, ByVal _fa_menge As Decimal, ByVal _kurztext As String, ByVal _ep As Decimal, ByVal _gp As Decimal)

        If verteiler_nr <> 1 Then Exit Sub

        Dim sb As New System.Text.StringBuilder

        ZUGFeRD_LfdNr += 1
        If _me.Length > 3 Then
            _me = _me.Substring(0, 3)
        End If
        ' Whatever unit was passed in and possibly cut to three characters, every line is sent
        ' with unit code H87.
        _me = "H87"
        ' The format "####0" has no leading zeros, so position 7 becomes "7".
        Dim lfd As String = ZUGFeRD_LfdNr.ToString("####0")
        ' Under de-DE, 12.5 formats as "12,5000" and the Replace turns it into "12.5000"; zero
        ' gives "0.0000". The pattern has no group separator, so the only comma replaced is the
        ' decimal one.
        Dim _Fa_Menge_Z As String = _fa_menge.ToString("#######0.0000").Replace(",", ".")
        Dim _ep_Z As String = _ep.ToString("#######0.0000").Replace(",", ".")
        Dim _bp_Z As String = _gp.ToString("#######0.0000").Replace(",", ".")
        ' A VAT rate of 19 becomes "19.00".
        Dim _ust As String = XR_UST_Satz.ToString("##0.00").Replace(",", ".")
        sb.Clear()
        sb.Append(_kurztext)
        ' CR/LF pairs, single CR or LF and form feeds are turned into spaces, so the short text
        ' reaches the XML as one line.
        sb.Replace(Chr(13) & Chr(10), " ")
        sb.Replace(Chr(13), " ")
        sb.Replace(Chr(10), " ")
        sb.Replace(Chr(13) & Chr(10), " ")
        sb.Replace(Chr(12), " ")
        _kurztext = sb.ToString
        Dim tangente As String = "S"
        ' With tsm_P13 checked, the line gets VAT category "AE" and the text of tst_P13 as the
        ' extra tax text. Otherwise it gets category "S" and an empty text. All other arguments
        ' are the same in both branches.
        If tsm_P13.Checked = True Then
            alo.AddProduct_Comfort(lfd, _
                            "", _
                             G_DROZ, _
                            _Fa_Menge_Z, _
                            _me, _
                             G_DROZ, _
                            _kurztext, _
                            _ep_Z, _
                            "EUR", _
                            "", _
                            _me, _
                            False, _
                            "", _
                            "EUR", _
                            "", _
                            _ep_Z, _
                            "EUR", _
                            _Fa_Menge_Z, _
                            _me, _
                            "VAT", _
                            "AE", _
                            _ust, _
                            tst_P13.Text, _
                            _bp_Z, _
                            "EUR", _
                            "", _
                            "")

        Else
            alo.AddProduct_Comfort(lfd, _
                            "", _
                             G_DROZ, _
                            _Fa_Menge_Z, _
                            _me, _
                             G_DROZ, _
                            _kurztext, _
                            _ep_Z, _
                            "EUR", _
                            "", _
                            _me, _
                            False, _
                            "", _
                            "EUR", _
                            "", _
                            _ep_Z, _
                            "EUR", _
                            _Fa_Menge_Z, _
                            _me, _
                            "VAT", _
                            "S", _
                            _ust, _
                            "", _
                            _bp_Z, _
                            "EUR", _
                            "", _
                            "")

        End If

    End Sub

#Region "Private Subs KAL350"

    Private Sub CB_XRECHNUNG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_XRECHNUNG.KeyDown

        ' Up goes back to CB_ZUG. Down, Tab and Return go to F8 when BAUAKTE is empty and to CB_BA
        ' otherwise.
        Select Case e.KeyValue

            Case Keys.Up
                Me.CB_ZUG.Focus()
            Case Keys.Down
                If BAUAKTE = "" Then
                    Me.F8.Focus()
                Else
                    Me.CB_BA.Focus()
                End If
            ' These keys and F16 are listed with no action, so they do nothing in this handler.
            Case Keys.Right, Keys.Left, Keys.Home, Keys.End, Keys.PageDown
            Case Keys.Tab
                If BAUAKTE = "" Then
                    Me.F8.Focus()
                Else
                    Me.CB_BA.Focus()
                End If
            Case Keys.Return
                If BAUAKTE = "" Then
                    Me.F8.Focus()
                Else
                    Me.CB_BA.Focus()
                End If
            Case Keys.F16

        End Select

    End Sub

    Private Sub CB_XRECHNUNG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_XRECHNUNG.Leave

        iBS_SetStatusText("")
        Me.CB_XRECHNUNG.BackColor = Color.FromArgb(255, 240, 240, 240)

        ' If both boxes are ticked when focus leaves, CB_ZUG is cleared, so XRechnung wins.
        ' Without this, L_ZUGFeRD_Anfang would take the ZUGFeRD branch, because it checks CB_ZUG
        ' first.
        If Me.CB_XRECHNUNG.Checked = True And Me.CB_ZUG.Checked = True Then Me.CB_ZUG.Checked = False

    End Sub

    Private Sub B_EM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_EM.Click

        Me.OFD.Filter = "Alle(*.*)|*.*"
        ' The dialog starts on the last chosen file. The new choice is kept in PfadnameMail for
        ' the next call.
        Me.OFD.FileName = Me.PfadnameMail
        Me.OFD.RestoreDirectory = True
        Me.OFD.CheckFileExists = True
        If Me.OFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.PfadnameMail = Me.OFD.FileName
            ' The path is wrapped in quotes so that paths containing spaces reach WordPad as a
            ' single argument.
            System.Diagnostics.Process.Start("wordpad.exe", """" & Me.PfadnameMail & """")
        End If

    End Sub

    Private Sub tsm_BUFirma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BUFirma.Click
        ' The parent menu is opened first and then its submenu tsm_BD_FA, so the nested list has
        ' an open menu to hang from.
        Me.tsm_BD.ShowDropDown()
        Me.tsm_BD_FA.ShowDropDown()
    End Sub

#End Region

End Class
