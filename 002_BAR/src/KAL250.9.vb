' Builds rows of the LLDRUCK "POSITION" print table for a project. L_GRNAL appends the reduction,
' net, VAT and gross total lines, L_GRBIE appends a block of bidder lines, and L_OZEIN loads one
' KABPOS position by OZ. Every row carries Verbindung and a GRUPPE code per row kind (435/436
' reductions, 440 VAT, 450 gross, 500–515 bidder block). L_OZEIN adds rows to dtBIETER when a
' position's long text contains one of two fixed phrases, so L_GRBIE only has something to print
' after positions were read. The totals in L_GRNAL run through the shared fields gpg, gpn, gpm and
' gpb.
Imports GL

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' -------------- DATENBANK VARIABLE -------------

    '-----VISUAL

    Private Sub L_GRNAL()
        ' Loads the KABPRO row for PR_FIRMA and PROJEKT_NR into dtKABPRO, whose NL_ columns drive
        ' the reduction lines below. Parameters are positional (?), so the Add order must match
        ' the placeholders.
        Dim cmdDATA As New System.Data.Odbc.OdbcCommand()
        cmdDATA.Parameters.Clear()
        Try
            cmdDATA.Connection = cnnPGMKAIBS

            cmdDATA.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdDATA.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDATA.Parameters.Add("NUMMER", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdDATA.CommandType = System.Data.CommandType.Text

            daKABPRO.SelectCommand = cmdDATA
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            ' On a query error the error is reported through GL.Fehlermeldung and the method
            ' leaves before writing any print row, so gpg and the total fields keep their values.
            Dim errMsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdDATA Is Nothing Then cmdDATA.Dispose()
        End Try

        Dim DRUCK_ROW As DataRow
        DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
        Dim ndec As Decimal = 0
        Dim pdec As Decimal = 0
        ' Slot arrays for the ten reduction descriptions and their print flags ("T"/"F"), indexed
        ' 0–9 to match columns 01–10.
        Dim strNBez(10) As String
        strNBez(0) = ""
        strNBez(0) = ""
        strNBez(1) = ""
        strNBez(2) = ""
        strNBez(3) = ""
        strNBez(4) = ""
        strNBez(5) = ""
        strNBez(6) = ""
        strNBez(7) = ""
        strNBez(8) = ""
        strNBez(9) = ""

        Dim strNDru(10) As String
        strNDru(0) = ""
        strNDru(0) = ""
        strNDru(1) = ""
        strNDru(2) = ""
        strNDru(3) = ""
        strNDru(4) = ""
        strNDru(5) = ""
        strNDru(6) = ""
        strNDru(7) = ""
        strNDru(8) = ""
        strNDru(9) = ""

        Dim gpgmwst As Decimal
        ' gpgmwst keeps the total from before any reduction; slot 1 measures its base from it
        ' while the other slots use the running gpg. gpg must hold the net sum on entry.
        gpgmwst = gpg

        ' Reduction lines are built only when CB_EP is checked or PAUSU is non-zero; otherwise gpg
        ' goes straight to VAT unchanged.
        If CB_EP.Checked = True Or iBSDec(PAUSU.Value) <> 0 Then
            Dim xsi As Integer

            ' Each pass reads one numbered column set (xsi 0 → ...01, xsi 9 → ...10) from the
            ' first KABPRO row; pdec is reset so a slot without a value is skipped.
            For xsi = 0 To 9
                pdec = 0
                If (xsi = 0) Then pdec = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO01"))
                If (xsi = 0) Then strNBez(0) = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ01")).Trim
                If (xsi = 0) Then If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN01")) Then strNDru(0) = "T" Else strNDru(0) = "F"

                If (xsi = 1) Then pdec = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO02"))
                If (xsi = 1) Then strNBez(1) = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ02")).Trim
                If (xsi = 1) Then If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN02")) Then strNDru(1) = "T" Else strNDru(1) = "F"

                If (xsi = 2) Then pdec = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO03"))
                If (xsi = 2) Then strNBez(2) = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ03")).Trim
                If (xsi = 2) Then If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN03")) Then strNDru(2) = "T" Else strNDru(2) = "F"

                If (xsi = 3) Then pdec = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO04"))
                If (xsi = 3) Then strNBez(3) = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ04")).Trim
                If (xsi = 3) Then If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN04")) Then strNDru(3) = "T" Else strNDru(3) = "F"

                If (xsi = 4) Then pdec = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO05"))
                If (xsi = 4) Then strNBez(4) = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ05")).Trim
                If (xsi = 4) Then If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN05")) Then strNDru(4) = "T" Else strNDru(4) = "F"

                If (xsi = 5) Then pdec = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO06"))
                If (xsi = 5) Then strNBez(5) = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ06")).Trim
                If (xsi = 5) Then If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN06")) Then strNDru(5) = "T" Else strNDru(5) = "F"

                If (xsi = 6) Then pdec = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO07"))
                If (xsi = 6) Then strNBez(6) = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ07")).Trim
                If (xsi = 6) Then If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN07")) Then strNDru(6) = "T" Else strNDru(6) = "F"

                If (xsi = 7) Then pdec = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO08"))
                If (xsi = 7) Then strNBez(7) = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ08")).Trim
                If (xsi = 7) Then If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN08")) Then strNDru(7) = "T" Else strNDru(7) = "F"

                If (xsi = 8) Then pdec = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO09"))
                If (xsi = 8) Then strNBez(8) = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ09")).Trim
                If (xsi = 8) Then If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN09")) Then strNDru(8) = "T" Else strNDru(8) = "F"

                If (xsi = 9) Then pdec = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO10"))
                If (xsi = 9) Then strNBez(9) = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ10")).Trim
                If (xsi = 9) Then If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN10")) Then strNDru(9) = "T" Else strNDru(9) = "F"

                ' Berechne Nachlass Prozent
                If pdec <> 0 And strNDru(xsi) = "T" Then
                    ' A slot prints only with a non-zero value and its NL_FAN flag set; unprinted
                    ' slots leave gpg untouched.
                    DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
                    DRUCK_ROW("Verbindung") = Verbindung
                    DRUCK_ROW("GRUPPE") = "435"
                    DRUCK_ROW("OZ") = ""
                    DRUCK_ROW("KURZTEXT") = strNBez(xsi)
                    ' For slot 0 the description gets a "(Basis=…)" suffix showing NL_AB02 when
                    ' NL_AB02 is positive and below the current total, the same condition that
                    ' makes NL_AB02 its base further down.
                    If xsi = 0 Then
                        If iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")) > 0 And gpg > iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")) Then
                            DRUCK_ROW("KURZTEXT") = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ01")).Trim + " (Basis=" + iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")).ToString("###,###,##0.00") + " €)"
                        End If
                    End If
                    ' Values beyond ±100 are taken as a fixed amount, not a percentage: pdec 250
                    ' gives ndec 250, added unchanged to gpg, and the NL column stays blank.
                    If (pdec > 100) Or (pdec < -100) Then
                        ndec = pdec
                        DRUCK_ROW("NL") = ""
                    Else
                        ' Percentage case: ndec is the negated share of the base, rounded to cents
                        ' away from zero. Slot 0 uses NL_AB02 as base when that is positive and
                        ' smaller than gpg: gpg 10000, NL_AB02 4000, pdec 5 gives -200.
                        If (xsi = 0) Then
                            If iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")) > 0 And gpg > iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")) Then
                                ndec = Math.Round(((iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")) * pdec * -1) / 100), 2, MidpointRounding.AwayFromZero)
                            Else
                                ndec = Math.Round(((gpg * pdec * -1) / 100), 2, MidpointRounding.AwayFromZero)
                            End If
                        ElseIf (xsi = 1) Then
                            ' Slot 1 applies only to the part of the pre-reduction total above
                            ' NL_AB02: gpgmwst 10000, NL_AB02 4000, pdec 2 gives base 6000 and
                            ' ndec -120, and the text shows that base.
                            If iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")) > 0 And gpgmwst > iBSDec(dtKABPRO.Rows(0).Item("NL_AB02")) Then
                                ndec = Math.Round((((gpgmwst - iBSDec(dtKABPRO.Rows(0).Item("NL_AB02"))) * pdec * -1) / 100), 2, MidpointRounding.AwayFromZero)
                                DRUCK_ROW("KURZTEXT") = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ02")).Trim + " (Basis=" + (gpgmwst - iBSDec(dtKABPRO.Rows(0).Item("NL_AB02"))).ToString("###,###,##0.00") + " €)"
                            Else
                                ndec = Math.Round(((gpg * pdec * -1) / 100), 2, MidpointRounding.AwayFromZero)
                            End If
                        Else
                            ' All other slots use the running gpg, so reductions compound: 5 %
                            ' then 2 % on 10000 gives -500, then -190 on 9500.
                            ndec = Math.Round(((gpg * pdec * -1) / 100), 2, MidpointRounding.AwayFromZero)
                        End If
                        ' NL shows the negated percentage, so a positive pdec prints as a negative
                        ' percent.
                        DRUCK_ROW("NL") = (pdec * -1).ToString("##0.00") + " %"
                    End If
                    DRUCK_ROW("GP") = ndec.ToString("###,###,##0.00")
                    LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)

                    ' The running total is updated after every printed slot and rounded to two
                    ' places; a 436 row then shows the new net sum.
                    gpg = Math.Round(gpg + ndec, 2, MidpointRounding.AwayFromZero)
                    ' Zwischensumme Nach NACHLASS Nach Kauf
                    DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
                    DRUCK_ROW("Verbindung") = Verbindung
                    DRUCK_ROW("GRUPPE") = "436"
                    DRUCK_ROW("OZ") = ""
                    DRUCK_ROW("KURZTEXT") = "Neue Angebotssumme Netto"
                    DRUCK_ROW("GP") = gpg.ToString("###,###,##0.00")
                    LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)

                End If
                ' Slot 0 values are stored in Nachlass_Sum/Pro/Bez on every loop run, even when
                ' slot 0 was not printed; then Nachlass_Sum is 0 because ndec is only set in the
                ' printed branch, while Nachlass_Pro still gets the column value.
                If (xsi = 0) Then
                    Nachlass_Sum = ndec
                    Nachlass_Pro = pdec
                    Nachlass_Bez = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ01")).Trim
                End If
            Next
        End If

        ' Zwischensumme Nach NACHLASS
        gpn = gpg

        ' VAT is computed on the net after reductions, rounded to cents: gpg 9800 at mwst_satz 19
        ' gives 1862.00.
        Dim nMWST As Decimal = Math.Round(gpg * mwst_satz / 100, 2, MidpointRounding.AwayFromZero)
        DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
        DRUCK_ROW("Verbindung") = Verbindung
        DRUCK_ROW("GRUPPE") = "440"
        DRUCK_ROW("OZ") = ""
        DRUCK_ROW("KURZTEXT") = "Mehrwertsteuer"
        DRUCK_ROW("GP") = nMWST.ToString("###,###,##0.00")
        DRUCK_ROW("NL") = mwst_satz.ToString("##0.00") + " %"
        ' A zero total prints an empty amount; when CB_EP is unchecked the amount becomes an
        ' underscore line, which wins over the zero case because it runs last.
        If gpg = 0 Then DRUCK_ROW("GP") = ""
        If CB_EP.Checked = False Then DRUCK_ROW("GP") = "____________________"
        LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)

        ' gpg now becomes the gross total; gpm keeps the VAT and gpb the gross, next to gpn set
        ' above from the net.
        gpg = gpg + nMWST
        gpm = nMWST
        gpb = gpg
        ' Brutto ENDE
        DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
        DRUCK_ROW("Verbindung") = Verbindung
        DRUCK_ROW("GRUPPE") = "450"
        DRUCK_ROW("OZ") = ""
        DRUCK_ROW("KURZTEXT") = "Angebotssumme Brutto"
        DRUCK_ROW("GP") = gpg.ToString("###,###,##0.00")
        If gpg = 0 Then DRUCK_ROW("GP") = ""
        ' Same blanking rules as the VAT row.
        If CB_EP.Checked = False Then DRUCK_ROW("GP") = "____________________"
        LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)

    End Sub

    ''' <summary>
    ''' Appends the bidder block from dtBIETER: a 500 header row, then per entry a 510 row with OZ
    ''' and KT followed by 511–515 rows for each non-empty Z1–Z5 field. With no entries nothing is
    ''' printed and L_GR999 is not called.
    ''' </summary>
    Private Sub L_GRBIE()
        '-----
        If dtBIETER.Rows.Count = 0 Then Exit Sub

        ' L_GR999 runs before the 500 header, and only when there are entries.
        L_GR999()

        Dim DRUCK_ROW As DataRow
        DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
        DRUCK_ROW("Verbindung") = Verbindung
        DRUCK_ROW("GRUPPE") = "500"
        LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)

        For Each BIEROW As DataRow In dtBIETER.Rows
            DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
            DRUCK_ROW("Verbindung") = Verbindung
            DRUCK_ROW("GRUPPE") = "510"
            DRUCK_ROW("OZ") = BIEROW.Item("OZ")
            DRUCK_ROW("KURZTEXT") = BIEROW.Item("KT")
            LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)

            ' Each extra line is added only when its field is non-blank after trimming; entries
            ' made by L_OZEIN fill all five with dotted lines, so they produce all five rows.
            If iBSStr(BIEROW.Item("Z1")).Trim <> "" Then
                DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
                DRUCK_ROW("Verbindung") = Verbindung
                DRUCK_ROW("GRUPPE") = "511"
                DRUCK_ROW("Bieter_Z1") = BIEROW.Item("Z1")
                LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)
            End If

            If iBSStr(BIEROW.Item("Z2")).Trim <> "" Then
                DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
                DRUCK_ROW("Verbindung") = Verbindung
                DRUCK_ROW("GRUPPE") = "512"
                DRUCK_ROW("Bieter_Z2") = BIEROW.Item("Z2")
                LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)
            End If
            If iBSStr(BIEROW.Item("Z3")).Trim <> "" Then
                DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
                DRUCK_ROW("Verbindung") = Verbindung
                DRUCK_ROW("GRUPPE") = "513"
                DRUCK_ROW("Bieter_Z3") = BIEROW.Item("Z3")
                LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)
            End If
            If iBSStr(BIEROW.Item("Z4")).Trim <> "" Then
                DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
                DRUCK_ROW("Verbindung") = Verbindung
                DRUCK_ROW("GRUPPE") = "514"
                DRUCK_ROW("Bieter_Z4") = BIEROW.Item("Z4")
                LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)
            End If
            If iBSStr(BIEROW.Item("Z5")).Trim <> "" Then
                DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow
                DRUCK_ROW("Verbindung") = Verbindung
                DRUCK_ROW("GRUPPE") = "515"
                DRUCK_ROW("Bieter_Z5") = BIEROW.Item("Z5")
                LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)
            End If

        Next

    End Sub


    ''' <summary>
    ''' Reads one KABPOS position by _oz for the current firm and project and returns its short text
    ''' in _kt, its long text as RTF in _lt and its print OZ in _doz. DollarStatus is 0 on success
    ''' and -1 when no row matches or an error occurs. Besides the ByRef results it sets USStufe and
    ''' NLStufe fields and may add to dtBIETER.
    ''' </summary>
    Private Sub L_OZEIN(ByRef _oz As String, ByRef _kt As String, ByRef _lt As String, ByRef _doz As String)
        '-----
        DollarStatus = 0
        Dim cmdDATA As New System.Data.Odbc.OdbcCommand()
        Try
            cmdDATA.Parameters.Clear()
            cmdDATA.Connection = cnnPGMKAIBS

            cmdDATA.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdDATA.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDATA.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdDATA.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = _oz
            cmdDATA.CommandType = System.Data.CommandType.Text

            daKABPO1.SelectCommand = cmdDATA
            dtKABPO1 = New DataTable
            daKABPO1.Fill(dtKABPO1)

            ' No match: _kt becomes "????" while _lt and _doz keep the caller's values.
            If dtKABPO1.Rows.Count = 0 Then
                DollarStatus = -1
                _kt = "????"
                Exit Sub
            End If

            _kt = iBSStr(dtKABPO1.Rows(0).Item("TEXT")).Trim

            ' The level checks below read G_ST1–G_ST5 and G_POS as they stand after this call,
            ' which also receives _doz.
            KAS113.KAS113_LSHIFT(CStr(dtKABPO1.Rows(0).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, _
                                     G_ST3, G_ST2, G_ST1, G_POS, G_IND, _doz)
            ' With MW_AUS set, only the first non-empty level in the order ST1 to ST5 gets its
            ' USStufe flag; flags are only ever set to True here.
            If iBSBool(dtKABPO1.Rows(0).Item("MW_AUS")) Then
                If G_ST1 <> "" Then
                    USStufe1 = True
                ElseIf G_ST2 <> "" Then
                    USStufe2 = True
                ElseIf G_ST3 <> "" Then
                    USStufe3 = True
                ElseIf G_ST4 <> "" Then
                    USStufe4 = True
                ElseIf G_ST5 <> "" Then
                    USStufe5 = True
                End If
            End If
            ' When G_POS is empty, PROZENT is stored in the NLStufe of the first non-empty level,
            ' in the same order as above.
            If G_POS = "" Then
                If G_ST1 <> "" Then
                    NLStufe1 = iBSDec(dtKABPO1.Rows(0).Item("PROZENT"))
                ElseIf G_ST2 <> "" Then
                    NLStufe2 = iBSDec(dtKABPO1.Rows(0).Item("PROZENT"))
                ElseIf G_ST3 <> "" Then
                    NLStufe3 = iBSDec(dtKABPO1.Rows(0).Item("PROZENT"))
                ElseIf G_ST4 <> "" Then
                    NLStufe4 = iBSDec(dtKABPO1.Rows(0).Item("PROZENT"))
                ElseIf G_ST5 <> "" Then
                    NLStufe5 = iBSDec(dtKABPO1.Rows(0).Item("PROZENT"))
                End If
            End If
            ' RTB serves as a converter: plain LANG text is assigned to Text and read back as Rtf.
            ' With RTF_AKTIV the stored RTF_LANG is used, and conversion is only a fallback when
            ' it is empty; comparing a String to Nothing in VB is true for "".
            If RTF_AKTIV = True Then
                _lt = iBSStr(dtKABPO1.Rows(0).Item("RTF_LANG")).Trim
                If _lt = Nothing Then
                    RTB.Text = iBSStr(dtKABPO1.Rows(0).Item("LANG")).Trim
                    _lt = RTB.Rtf
                End If
            Else
                ' Langtext in RTF umwandeln
                RTB.Text = iBSStr(dtKABPO1.Rows(0).Item("LANG")).Trim
                _lt = RTB.Rtf
            End If
            ' A non-empty DRUCK_OZ replaces the _doz value set by KAS113_LSHIFT.
            If iBSStr(dtKABPO1.Rows(0).Item("DRUCK_OZ")).Trim <> "" Then
                _doz = iBSStr(dtKABPO1.Rows(0).Item("DRUCK_OZ")).Trim
            End If
            ' ggfs löschen
            If CB_LT.Checked = False Then
                ' With CB_LT unchecked, long text is kept only for positions whose KZLT is "T".
                If iBSStr(dtKABPO1.Rows(0).Item("KZLT")).Trim = "T" Then
                Else
                    _lt = ""
                End If
            End If
            ' CB_LTS drops the long text for rows with empty G_POS regardless of the checks above.
            If CB_LTS.Checked = True And G_POS = "" Then _lt = ""


            ' Positions whose LANG contains either phrase (case-insensitive) get a dtBIETER entry
            ' for L_GRBIE, keyed by G_DROZ rather than _doz. Errors here are caught, so they
            ' neither stop the method nor change DollarStatus.
            Try
                If iBSStr(dtKABPO1.Rows(0).Item("LANG")).Trim.ToLower.IndexOf("vom bieter einzutragen") >= 0 Or
                    iBSStr(dtKABPO1.Rows(0).Item("LANG")).Trim.ToLower.IndexOf("angaben des bieter") >= 0 Then
                    Dim BIEROW As DataRow
                    BIEROW = dtBIETER.NewRow
                    BIEROW.Item("OZ") = G_DROZ
                    BIEROW.Item("KT") = _kt
                    BIEROW.Item("Z1") = "........................................"
                    BIEROW.Item("Z2") = "........................................"
                    BIEROW.Item("Z3") = "........................................"
                    BIEROW.Item("Z4") = "........................................"
                    BIEROW.Item("Z5") = "........................................"
                    dtBIETER.Rows.Add(BIEROW)
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' Any other error sets DollarStatus to -1 and is reported; ByRef results may be only
            ' partly filled.
            DollarStatus = -1
            Dim errMsg As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdDATA Is Nothing Then
                cmdDATA.Dispose()
            End If
        End Try
    End Sub

End Class
