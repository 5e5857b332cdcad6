' Loads one cost-carrier row from KABKTR for the current firm, project and the number chosen in
' DD_KTR, formats its client address into the BAUHERR text box, and copies its descriptions,
' address parts, percentage and an optional ledger account into form-level fields. When CB_ZUG or
' CB_XRECHNUNG is checked, it then reads a fixed sequence of required items from the row's DATEN
' column and stops at the first empty one, showing a warning through ASKText and ASK. A non-zero
' bank number triggers L_LESE_FIBANK, and the bank's name, place, IBAN and SWIFT are copied from
' dtFIBANK. Finally, payment terms are loaded through L_LESE_ZB, with DD_ART deciding whether
' ZB_SR takes precedence over ZB.
Imports CT = System.ComponentModel
Imports IAWin = Infragistics.Win
Imports IAMisc = Infragistics.Win.Misc
Imports IAUltraGrid = Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm
    Private Sub L_LESE_KT()

        ' These MyAg locals exist only to build the address text in bef_stra; the ktr_ fields
        ' further down read the same columns again.
        Dim MyAgAnrede As String
        Dim MyAgName1 As String
        Dim MyAgName2 As String
        Dim MyAgName3 As String
        Dim MyAgName4 As String
        Dim MyAgStr As String
        Dim MyAgLkz As String
        Dim MyAgPlz As String
        Dim MyAgOrt As String

        ' Collects the multi-line address shown in BAUHERR, one CRLF-terminated line per non-empty
        ' part.
        Dim bef_stra As String

        Dim CMD As New Odbc.OdbcCommand
        Try
            ' The inner Try reports query failures through Fehlermeldung and jumps to EXITSUB. The
            ' outer Finally disposes CMD on every path, including both GoTo jumps.
            Try
                CMD.Parameters.Clear()
                CMD.Connection = cnnPGMKAIBS
                ' ODBC binds the ? markers by position, so the three Parameters.Add calls must
                ' stay in the order FIRMA, PROJEKT, NUMMER.
                CMD.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
                CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = DD_KTR.Value
                CMD.CommandType = CommandType.Text
                daKABKTR.SelectCommand = CMD
                ' A new DataTable is created on each call, so Fill never appends to rows left over
                ' from a previously selected carrier.
                dtKABKTR = New DataTable
                daKABKTR.Fill(dtKABKTR)
                ' When no row matches, nothing below runs, so BAUHERR, the ktr_ fields and the XR_
                ' fields keep whatever values they held before.
                If dtKABKTR.Rows.Count = 0 Then GoTo EXITSUB

            Catch ex As Exception
                ' The stack trace and the exception are passed to Fehlermeldung, which handles the
                ' report; this method then simply leaves through EXITSUB.
                Dim st = New StackTrace()
                Dim fm As New Fehlermeldung(st, ex, False, "")
                GoTo EXITSUB
            End Try
        Finally
            ' Disposing the command is harmless here because Fill has already copied the result
            ' rows into dtKABKTR.
            CMD.Dispose()
        End Try


        ' Only row 0 is read. Firm, project and number are expected to identify a single carrier.
        MyAgAnrede = iBSStr(dtKABKTR.Rows(0).Item("AG_ANREDE")).Trim
        MyAgName1 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME1")).Trim
        MyAgName2 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME2")).Trim
        MyAgName3 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME_3")).Trim
        MyAgName4 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME_4")).Trim
        MyAgStr = iBSStr(dtKABKTR.Rows(0).Item("AG_STR")).Trim
        MyAgLkz = iBSStr(dtKABKTR.Rows(0).Item("AG_LKZ")).Trim
        MyAgPlz = iBSStr(dtKABKTR.Rows(0).Item("AG_PLZ")).Trim
        MyAgOrt = iBSStr(dtKABKTR.Rows(0).Item("AG_ORT")).Trim

        ' Empty parts are skipped so the address has no blank lines. Example: salutation "Herrn",
        ' Name1 "Firma A", Names 2 to 4 empty, street "Hauptstr. 1", country "D", postcode
        ' "12345", town "Stadt" gives "Herrn", "Firma A", "Hauptstr. 1", "D 12345 Stadt" on four
        ' lines.
        bef_stra = ""
        If Not MyAgAnrede = "" Then
            bef_stra = MyAgAnrede & vbCrLf
        End If
        If Not MyAgName1 = "" Then
            bef_stra = bef_stra & MyAgName1 & vbCrLf
        End If
        If Not MyAgName2 = "" Then
            bef_stra = bef_stra & MyAgName2 & vbCrLf
        End If
        If Not MyAgName3 = "" Then
            bef_stra = bef_stra & MyAgName3 & vbCrLf
        End If
        If Not MyAgName4 = "" Then
            bef_stra = bef_stra & MyAgName4 & vbCrLf
        End If
        ' The street line and the postcode/town line are appended even when empty, and the last
        ' line has no trailing CRLF. The country code prefix appears only when AG_LKZ is set, e.g.
        ' "12345 Stadt" versus "D 12345 Stadt".
        If MyAgLkz = "" Then
            bef_stra = bef_stra & MyAgStr & vbCrLf & MyAgPlz & " " & MyAgOrt
        Else
            bef_stra = bef_stra & MyAgStr & vbCrLf & MyAgLkz & " " & MyAgPlz & " " & MyAgOrt
        End If

        ' These form-level ktr_ fields take the raw trimmed column values, independent of the
        ' formatted BAUHERR text.
        ktr_bez1 = iBSStr(dtKABKTR.Rows(0).Item("BEZ")).Trim
        ktr_bez2 = iBSStr(dtKABKTR.Rows(0).Item("BEZ2")).Trim
        ktr_bez3 = iBSStr(dtKABKTR.Rows(0).Item("BEZ3")).Trim
        ktr_kdnr = iBSStr(dtKABKTR.Rows(0).Item("AG")).Trim
        ktr_nr = iBSStr(dtKABKTR.Rows(0).Item("NUMMER")).Trim
        BAUHERR.Text = bef_stra

        ' PROZENT is converted with iBSDec rather than iBSStr, so ktr_proz holds a number.
        ktr_proz = iBSDec(dtKABKTR.Rows(0).Item("PROZENT"))
        ktr_na1 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME1")).Trim
        ktr_na2 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME2")).Trim
        ktr_na3 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME_3")).Trim
        ktr_na4 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME_4")).Trim
        ktr_str = iBSStr(dtKABKTR.Rows(0).Item("AG_STR")).Trim
        ktr_lkz = iBSStr(dtKABKTR.Rows(0).Item("AG_LKZ")).Trim
        ktr_plz = iBSStr(dtKABKTR.Rows(0).Item("AG_PLZ")).Trim
        ktr_ort = iBSStr(dtKABKTR.Rows(0).Item("AG_ORT")).Trim

        ' BD_SACHKONTO is overwritten only when SAKO is positive. With zero or a negative value,
        ' the account already on the form stays.
        If iBSInt(dtKABKTR.Rows(0).Item("SAKO")) > 0 Then
            BD_SACHKONTO = iBSInt(dtKABKTR.Rows(0).Item("SAKO"))
        End If

        ' Both checkboxes lead to the same checks. Or evaluates both operands, which is harmless
        ' for two Checked reads.
        If CB_ZUG.Checked Or
           CB_XRECHNUNG.Checked Then
            ' Any exception from GetItemID or the conversion is treated like an empty value, so a
            ' missing or unreadable item produces the warning below instead of an error.
            Try
                XR_Leitweg_ID = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Leitlinien_ID")).Trim
            Catch ex As Exception
                XR_Leitweg_ID = ""
            End Try

            If XR_Leitweg_ID = "" Then
                ' The dialog text goes into T0. T1 to T5 and B1 to B5 are blanked, leaving B0 as
                ' the only button, "OK", with BI set to "W". DollarStatus is reset before ASK, and
                ' Exit Sub skips the remaining checks and the payment terms.
                PutItemID(ASKText, "T0", "In dem Kostenträger '" & DD_KTR.Value & "' fehlt die Leitweg ID!")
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
                Exit Sub
            End If

            ' The checks run in fixed order: Leitweg ID, Bestellnummer, Vertragsnummer, then
            ' contact, phone and e-mail for AN, then the same for AG, then BANR. Only the first
            ' missing item is reported per call.
            Try
                XR_Bestellnummer = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Bestellnummer")).Trim
            Catch ex As Exception
                XR_Bestellnummer = ""
            End Try

            If XR_Bestellnummer = "" Then
                ' ASKText is cleared before PutItemID here and in each later check, so the dialog
                ' is built from an empty string.
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Kostenträger '" & DD_KTR.Value & "' fehlt die Bestellnummer!")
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
                Exit Sub
            End If

            Try
                XR_Vertragsnummer = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Vertragsnummer")).Trim
            Catch ex As Exception
                XR_Vertragsnummer = ""
            End Try

            If XR_Vertragsnummer = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Kostenträger '" & DD_KTR.Value & "' fehlt die Vertragsnummer!")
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
                Exit Sub
            End If

            Try
                XR_Ansprechpartner = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Ansprechpartner")).Trim
            Catch ex As Exception
                XR_Ansprechpartner = ""
            End Try

            If XR_Ansprechpartner = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Kostenträger '" & DD_KTR.Value & "' fehlt der Ansprechpartner des AN!")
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
                Exit Sub
            End If

            Try
                XR_Telefon = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Telefon")).Trim
            Catch ex As Exception
                XR_Telefon = ""
            End Try

            If XR_Telefon = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Kostenträger '" & DD_KTR.Value & "' fehlt die Telefonnummer des AN!")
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
                Exit Sub
            End If

            Try
                XR_eMail = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "eMail")).Trim
            Catch ex As Exception
                XR_eMail = ""
            End Try
            If XR_eMail = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Kostenträger '" & DD_KTR.Value & "' fehlt die eMailadresse des AN!")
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
                Exit Sub
            End If

            Try
                ' The AG contact, phone and e-mail checks mirror the AN checks above but read the
                ' items with the _AG suffix from DATEN.
                XR_Ansprechpartner_AG = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Ansprechpartner_AG")).Trim
            Catch ex As Exception
                XR_Ansprechpartner_AG = ""
            End Try
            If XR_Ansprechpartner_AG = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Kostenträger '" & DD_KTR.Value & "' fehlt der Ansprechpartner des AG!")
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
                Exit Sub
            End If

            Try
                XR_Telefon_AG = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "Telefon_AG")).Trim
            Catch ex As Exception
                XR_Telefon_AG = ""
            End Try
            If XR_Telefon_AG = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Kostenträger '" & DD_KTR.Value & "' fehlt die Telefonnummer des AG!")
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
                Exit Sub
            End If

            Try
                XR_eMail_AG = iBSStr(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "eMail_AG")).Trim
            Catch ex As Exception
                XR_eMail_AG = ""
            End Try
            If XR_eMail_AG = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Kostenträger '" & DD_KTR.Value & "' fehlt die eMailadresse des AG!")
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
                Exit Sub
            End If

            ' This outer Try swallows any exception in the bank block, including one from
            ' L_LESE_FIBANK. Execution then continues to the payment terms without a message.
            Try
                ' A BANR of 0 is reported as a missing bank connection and ends the method like
                ' the other checks.
                If iBSInt(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "BANR")) = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In dem Kostenträger '" & DD_KTR.Value & "' fehlt die Bankverbindung!")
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
                    Exit Sub
                Else
                    L_LESE_FIBANK(iBSInt(GetItemID(dtKABKTR.Rows(0).Item("DATEN"), "BANR")))

                    ' A DollarStatus of 0 after L_LESE_FIBANK is taken to mean dtFIBANK holds the
                    ' bank. Any other status is reset to 0, and the empfängerbank fields keep
                    ' their previous values.
                    If DollarStatus = 0 Then

                        ' If dtFIBANK has no rows, Rows(0) throws. The empty Catch then leaves the
                        ' four bank fields unchanged.
                        Try
                            empfängerbank_bez__ = iBSStr(dtFIBANK.Rows(0).Item("BEZ1")).Trim
                            empfängerbank_ort__ = iBSStr(dtFIBANK.Rows(0).Item("ORT")).Trim
                            empfängerbank_iban_ = iBSStr(dtFIBANK.Rows(0).Item("IBAN")).Trim
                            empfängerbank_swift = iBSStr(dtFIBANK.Rows(0).Item("SWIFT")).Trim
                        Catch ex As Exception

                        End Try
                    Else
                        DollarStatus = 0
                    End If

                End If
            Catch ex As Exception

            End Try
        End If

        ' When neither ZB nor ZB_SR is set, no payment terms are loaded. And evaluates both
        ' conditions.
        If iBSInt(dtKABKTR.Rows(0).Item("ZB")) = 0 And
           iBSInt(dtKABKTR.Rows(0).Item("ZB_SR")) = 0 Then Exit Sub

        ' For DD_ART "S", ZB_SR wins whenever it is non-zero; otherwise ZB is used. Example: ZB 3
        ' and ZB_SR 7 load terms 7 for "S" and terms 3 for any other type.
        If DD_ART.Value = "S" Then
            If iBSInt(dtKABKTR.Rows(0).Item("ZB_SR")) = 0 Then
                L_LESE_ZB(iBSInt(dtKABKTR.Rows(0).Item("ZB")))
            Else
                L_LESE_ZB(iBSInt(dtKABKTR.Rows(0).Item("ZB_SR")))
            End If
        Else
            ' For types other than "S", only ZB is considered. With ZB 0 and ZB_SR 7, L_LESE_ZB is
            ' therefore called with 0.
            L_LESE_ZB(iBSInt(dtKABKTR.Rows(0).Item("ZB")))
        End If


' This is the target of the two GoTo jumps, taken for a query error or an empty result. Nothing
' runs after the label.
EXITSUB:


    End Sub


End Class
