' Builds the rows of the POSITION table in LLDRUCK for a bidder price comparison, and works out
' unit prices from cost estimate tables. Each row carries Verbindung and a GRUPPE code:
' 210/212/215 frame a section block, 250/252/254/255 frame the totals block, and 999 is a lone
' marker row. L_GR210 ranks the bidders of the current section st_sta by SUM and writes each
' bidder's percentage above the lowest bid into the PRO column of dtST. L_GR220 later prints those
' PRO values for every section, so it shows percentages only for sections L_GR210 has already
' handled. L_EP sums a unit price for one position from KABEKT elements read over ODBC, either for
' one chosen cost type or per subitem for wage or material.
Imports GL.GLModule

Partial Public Class KAL285
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_GR210()

        Dim rowPOS As DataRow = Nothing
        Dim dvSummen As DataView
        Dim i210 As Integer
        Dim i212 As Integer
        Dim rowView210 As DataRowView
        Dim i As Integer
        Dim b_ges As String
        Dim agpr2 As Decimal
        Dim agpr3 As Decimal
        Dim agpr4 As Decimal
        Dim agpr5 As Decimal
        Dim agpr6 As Decimal
        Dim agpr7 As Decimal

        ' Looks at no more than 1001 rows of dtST for the first row of section st_sta. An index
        ' past the end of the table raises an exception, and the Catch ends the search, so a
        ' missing section adds no 210 row.
        For i210 = 0 To 1000
            Try
                If dtST.Rows(i210)("SNR") = st_sta Then
                    ' The name read by L_LESE_ST is written back into SBZ, where L_GR220 later
                    ' takes it as header text.
                    L_LESE_ST(st_sta, st_bez)
                    dtST.Rows(i210)("SBZ") = st_bez
                    rowPOS = LLDRUCK.Tables("POSITION").NewRow
                    rowPOS("Verbindung") = Verbindung
                    rowPOS("GRUPPE") = "210"
                    rowPOS("OZ") = G_DROZ
                    rowPOS("KURZTEXT") = st_bez
                    LLDRUCK.Tables("POSITION").Rows.Add(rowPOS)
                    ' An export line is started only when both CB_EXL and CB_ZUS are ticked. The
                    ' 210 row has already taken G_DROZ before KAS113_LSHIFT is called. gps is
                    ' reset so the next section starts its own running total.
                    If CB_EXL.Checked = True And CB_ZUS.Checked = True Then
                        Call KAS113_LSHIFT(st_sta, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        roEX = "S;" + G_DROZ + ";" + st_bez + ";" + gps.ToString("###,###,##0.00")
                        gps = 0
                    End If

                    Exit For
                End If
            Catch ex As Exception
                Exit For
            End Try
        Next

        'Kopfdaten aufbereiten
        dvSummen = New DataView(dtST)
        ' Sorting by SUM in ascending order makes the first matching row the lowest bid, which
        ' becomes the baseline.
        dvSummen.Sort = "SUM ASC"
        i212 = 0
        i = 0
        b_ges = ""
        agpr2 = 0
        agpr3 = 0
        agpr4 = 0
        agpr5 = 0
        agpr6 = 0
        agpr7 = 0

        For i210 = 0 To dvSummen.Count - 1
            rowView210 = dvSummen.Item(i210)

            If iBSStr(rowView210.Row("SNR")) = st_sta Then
                rowPOS = LLDRUCK.Tables("POSITION").NewRow
                rowPOS("Verbindung") = Verbindung
                rowPOS("GRUPPE") = "212"
                rowPOS("Bieter_Name1") = rowView210.Row("IBZ")
                rowPOS("Bieter_GP") = iBSDec(rowView210.Row("SUM")).ToString("###,###,##0.00")
                ' i is 0 until the baseline is taken. The lowest bid shows "0 %" and stores 0 in
                ' PRO.
                If i = 0 Then
                    rowPOS("Bieter_Prozent") = "0 %"
                    agpr7 = iBSDec(rowView210.Row("SUM"))
                    i = 1
                    rowView210.Row("PRO") = 0
                Else
                    ' When the baseline is zero or less, no percentage is shown or stored, which
                    ' avoids dividing by it. Example: a baseline of 1,000.00 and a sum of 1,150.00
                    ' give 150 × 100 / 1000 = 15.00, printed as "15 %" and stored as 15.
                    If agpr7 <= 0 Then
                    Else
                        ' The format "##0" prints no decimals, while PRO keeps two.
                        rowPOS("Bieter_Prozent") = (Math.Round((iBSDec(rowView210.Row("SUM")) - agpr7) * 100 / agpr7, 2, MidpointRounding.AwayFromZero).ToString("##0") + " %")
                        rowView210.Row("PRO") = Math.Round((iBSDec(rowView210.Row("SUM")) - agpr7) * 100 / agpr7, 2, MidpointRounding.AwayFromZero)
                    End If
                End If
                LLDRUCK.Tables("POSITION").Rows.Add(rowPOS)
            End If

        Next
        ' A 215 row with only the link closes the section block.
        rowPOS = LLDRUCK.Tables("POSITION").NewRow
        rowPOS("Verbindung") = Verbindung
        rowPOS("GRUPPE") = "215"
        LLDRUCK.Tables("POSITION").Rows.Add(rowPOS)

        'Datei in die dt-import
        If CB_EXL.Checked = True And CB_ZUS.Checked = True Then
            ' Appends each bidder's sum in dtST row order, not in sorted order, then the lowest
            ' sum as the last field. The whole semicolon-separated text goes into dtEX as one
            ' value.
            For i210 = 0 To dtST.Rows.Count - 1
                If iBSStr(dtST.Rows(i210)("SNR")) = st_sta Then
                    roEX = roEX + ";" + iBSDec(dtST.Rows(i210)("SUM")).ToString("###,###,##0.00")
                End If
            Next
            dtEX.Rows.Add(roEX + ";" + iBSDec(agpr7).ToString("###,###,##0.00"))
        End If
    End Sub

    Private Sub L_GR220()


        ' Does nothing unless CB_ZUS is ticked.
        If CB_ZUS.Checked = False Then Exit Sub

        Call L_GR999()

        Dim rowPOS As DataRow = Nothing
        Dim vzenn As String

        vzenn = ""

        ' A new 210 header is written whenever SNR differs from the previous row's SNR. A section
        ' therefore gets a single header only if its rows sit together in dtST.
        For Each prrow As DataRow In dtST.Rows
            Try

                If prrow("SNR") <> vzenn Then
                    rowPOS = LLDRUCK.Tables("POSITION").NewRow
                    rowPOS("Verbindung") = Verbindung
                    rowPOS("GRUPPE") = "210"
                    Dim tempst As String = ""
                    ' The position number comes back through tempst rather than G_DROZ.
                    Call KAS113_LSHIFT(prrow("SNR"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, tempst)
                    rowPOS("OZ") = tempst
                    rowPOS("KURZTEXT") = prrow("SBZ")
                    LLDRUCK.Tables("POSITION").Rows.Add(rowPOS)
                    vzenn = prrow("SNR")
                End If

                rowPOS = LLDRUCK.Tables("POSITION").NewRow
                rowPOS("Verbindung") = Verbindung
                rowPOS("GRUPPE") = "212"
                rowPOS("Bieter_Name1") = prrow("IBZ")
                rowPOS("Bieter_GP") = iBSDec(prrow("SUM")).ToString("###,###,##0.00")
                ' Shows the PRO value that L_GR210 stored. Rows of sections it did not handle keep
                ' whatever PRO already held.
                rowPOS("Bieter_Prozent") = (iBSDec(prrow("PRO")).ToString("###,###,##0") + " %")
                LLDRUCK.Tables("POSITION").Rows.Add(rowPOS)
            Catch ex As Exception
                ' Any failure ends the listing, and the rows added so far stay in the table.
                Exit For
            End Try
        Next


    End Sub

    Private Sub L_GR250()

        Dim rowPOS As DataRow = LLDRUCK.Tables("POSITION").NewRow


        rowPOS("GRUPPE") = "250"
        rowPOS("Verbindung") = Verbindung

        rowPOS("KURZTEXT") = "Gesamtsummen:"
        LLDRUCK.Tables("POSITION").Rows.Add(rowPOS)

        'Kopfdaten aufbereiten
        Dim dvSummen As DataView
        dvSummen = New DataView(dtBI)
        ' Sorting by GEW in ascending order lets the lowest positive total become the baseline.
        dvSummen.Sort = "GEW ASC"

        ' Any value above 1111111111 means no baseline has been taken yet. The first row with GEW
        ' > 0 replaces it and shows "0 %".
        Dim agpreis2 As Decimal = 9999999999D
        Dim rowView250 As DataRowView
        Dim agwer As Decimal
        Dim agfsu As Decimal
        Dim aganz As Integer
        Dim vzenn As String

        vzenn = ""
        agwer = 0
        aganz = 0
        agfsu = 0

        For j As Integer = 0 To dvSummen.Count - 1
            rowView250 = dvSummen.Item(j)

            vzenn = iBSStr(rowView250.Row("BEZ")).Trim
            agwer = iBSDec(rowView250.Row("GEW"))
            agfsu = iBSDec(rowView250.Row("FSU"))
            aganz = iBSInt(rowView250.Row("ANZ"))

            Try

                rowPOS = LLDRUCK.Tables("POSITION").NewRow
                rowPOS("GRUPPE") = "252"
                rowPOS("Verbindung") = Verbindung
                rowPOS("Bieter_Name1") = vzenn
                rowPOS("Bieter_EP1") = "Abgegeben: " & aganz
                rowPOS("Bieter_GP") = iBSDec(agwer).ToString("###,###,##0.00")
                rowPOS("Bieter_GF") = iBSDec(agfsu).ToString("###,###,##0.00")
                ' Rows with GEW of zero or less get no percentage, whether they come before or
                ' after the baseline. Example: a baseline of 200,000.00 and a GEW of 230,000.00
                ' give "15 %".
                If agpreis2 > 1111111111 And iBSDec(agwer) > 0 Then
                    rowPOS("Bieter_Prozent") = "0 %"
                    agpreis2 = iBSDec(agwer)
                Else
                    If agpreis2 > 0 And iBSDec(agwer) > 0 Then
                        rowPOS("Bieter_Prozent") = (Math.Round((iBSDec(agwer) - agpreis2) * 100 / agpreis2, 2, MidpointRounding.AwayFromZero).ToString("##0") + " %")
                    End If
                End If

                LLDRUCK.Tables("POSITION").Rows.Add(rowPOS)
            Catch ex As Exception
                Exit For
            End Try

        Next

        rowPOS = LLDRUCK.Tables("POSITION").NewRow
        rowPOS("GRUPPE") = "254"
        rowPOS("Verbindung") = Verbindung

        rowPOS("Bieter_Name1") = "Idealer Bieter:"
        ' gib is printed as it stands. The own-price line below appears only when ggw is positive.
        rowPOS("Bieter_GP") = iBSDec(gib).ToString("###,###,##0.00")

        LLDRUCK.Tables("POSITION").Rows.Add(rowPOS)

        If ggw > 0 Then
            rowPOS = LLDRUCK.Tables("POSITION").NewRow
            rowPOS("GRUPPE") = "254"
            rowPOS("Verbindung") = Verbindung

            rowPOS("Bieter_Name1") = "Summe Eigene Preise:"
            rowPOS("Bieter_GP") = iBSDec(ggw).ToString("###,###,##0.00")

            LLDRUCK.Tables("POSITION").Rows.Add(rowPOS)
        End If

        rowPOS = LLDRUCK.Tables("POSITION").NewRow
        ' A 255 row with only the link closes the totals block.
        rowPOS("GRUPPE") = "255"
        rowPOS("Verbindung") = Verbindung

        LLDRUCK.Tables("POSITION").Rows.Add(rowPOS)
    End Sub

    Private Sub L_GR999()


        Dim rowPOS As DataRow = LLDRUCK.Tables("POSITION").NewRow

        rowPOS("Verbindung") = Verbindung
        ' A row holding only the link and group 999. L_GR220 writes it before its listing.
        rowPOS("GRUPPE") = "999"

        LLDRUCK.Tables("POSITION").Rows.Add(rowPOS)


    End Sub

    ''' <summary>
    ''' Returns the unit price of position _oz in _ep, which starts at 0 and stays 0 when no rows
    ''' are found.
    ''' </summary>
    Private Sub L_EP(ByVal _oz As String,
                     ByRef _ep As Decimal)
        Dim _zfak As Decimal
        Dim _fak As Decimal
        Dim _lei As Decimal
        Dim _ml As Decimal
        Dim _kalk As Decimal
        Dim _art As String
        Dim cmdTL As Odbc.OdbcCommand
        Dim cmdEKT As Odbc.OdbcCommand
        Dim _tlmge As Decimal
        Dim _eklei As Decimal
        Dim _ekkof As Decimal
        Dim _gesfak As Decimal
        Dim _ekkoa As Decimal
        Dim _ekagk As Decimal
        Dim _ekbgk As Decimal
        Dim _ekzfak As Decimal
        Dim _ekwug As Decimal

        _ep = 0
        ' When dd_ka has a value, only that cost type's elements are priced and the method returns
        ' inside this branch. Otherwise the subitem mode below runs.
        If dd_ka.Value = Nothing Then
        Else

            ' Reads the chosen cost type's factors from dtKABKOA. If no NUMMER matches, _ekkoa
            ' stays 0, so every term and thus _ep come out as 0.
            For i As Integer = 0 To dtKABKOA.Rows.Count - 1
                If iBSStr(dtKABKOA.Rows(i)("NUMMER")).Trim = dd_ka.Value Then
                    _ekkoa = iBSDec(dtKABKOA.Rows(i)("KFAK"))
                    _ekzfak = iBSDec(dtKABKOA.Rows(i)("ZFAK"))
                    _ekbgk = iBSDec(dtKABKOA.Rows(i)("BGK"))
                    _ekagk = iBSDec(dtKABKOA.Rows(i)("AGK"))
                    _ekwug = iBSDec(dtKABKOA.Rows(i)("WUG"))
                    Exit For
                End If
            Next

            ' An unticked box turns its surcharge factor into 1, while KFAK always applies.
            If CB_ZFAK.Checked = False Then _ekzfak = 1
            If CB_BGK.Checked = False Then _ekbgk = 1
            If CB_AGK.Checked = False Then _ekagk = 1
            If CB_WUG.Checked = False Then _ekwug = 1

            _gesfak = Math.Round(_ekkoa * _ekzfak * _ekbgk * _ekagk * _ekwug, 6, MidpointRounding.AwayFromZero)


            'EKT suchen
            cmdEKT = New Odbc.OdbcCommand

            cmdEKT.Parameters.Clear()
            cmdEKT.Connection = cnnPGMKAIBS
            cmdEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KA = ? ORDER BY TL, NR"

            cmdEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmdEKT.Parameters.Add("KA", Odbc.OdbcType.Char).Value = dd_ka.Value
            cmdEKT.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmdEKT
            ' dtKABEKT is replaced, so after the call it holds the result of the last query.
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count = 0 Then Exit Sub

            For i As Integer = 0 To dtKABEKT.Rows.Count - 1

                ' FAK and LEI of 0 count as 1, but a KOF of 0 makes the element contribute
                ' nothing.
                _fak = dtKABEKT.Rows(i)("FAK")
                If _fak = 0 Then _fak = 1

                _lei = dtKABEKT.Rows(i)("LEI")
                If _lei = 0 Then _lei = 1

                _ekkof = dtKABEKT.Rows(i)("KOF")

                ' L_LESE_TL is passed the element's TL together with _tlmge and _eklei. The
                ' formula then uses these as the subitem's quantity factor and as a divisor.
                Call L_LESE_TL(_oz, dtKABEKT.Rows(i)("TL"), _tlmge, _eklei)

                ' STD is used when it is non-zero; KOS is used only when STD is 0.
                If iBSDec(dtKABEKT.Rows(i)("STD")) = 0 Then
                    _kalk = iBSDec(dtKABEKT.Rows(i)("KOS"))
                Else
                    _kalk = iBSDec(dtKABEKT.Rows(i)("STD"))
                End If
                ' Each element is rounded to 2 places before it is added. Example: kalk 40, fak 1,
                ' tlmge 2, kof 1, gesfak 1.25, eklei 1, lei 4 give 40 × 2 × 1.25 / 4 = 25.00.
                _ep = _ep + Math.Round(_kalk * _fak * _tlmge * _ekkof * _gesfak / (_eklei * _lei), 2, MidpointRounding.AwayFromZero)
            Next

            Exit Sub
        End If

        _art = ""
        ' CB_EP_MA is checked after CB_EP_LO, so M wins when both are ticked. When neither is
        ' ticked, no element adds anything, because only the L and M branches add.
        If CB_EP_LO.Checked Then _art = "L"
        If CB_EP_MA.Checked Then _art = "M"

        cmdTL = New Odbc.OdbcCommand
        cmdEKT = New Odbc.OdbcCommand

        Try
            cmdTL.Connection = cnnPGMKAIBS
            cmdTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
            cmdTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmdTL.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmdTL
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            ' With no subitems, _ep stays 0.
            If dtKABTL.Rows.Count = 0 Then Exit Sub

            For i As Integer = 0 To dtKABTL.Rows.Count - 1

                ' The subitem's FAK multiplies and its LEI divides each element below. A value of
                ' 0 counts as 1 for both.
                _tlmge = iBSDec(dtKABTL.Rows(i)("FAK"))
                If _tlmge = 0 Then _tlmge = 1

                _eklei = iBSDec(dtKABTL.Rows(i)("LEI"))
                If _eklei = 0 Then _eklei = 1

                'EKT suchen
                cmdEKT.Parameters.Clear()
                ' The same command is reused for each subitem, and its parameters are cleared
                ' first so they do not pile up.
                cmdEKT.Connection = cnnPGMKAIBS
                cmdEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR"
                cmdEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                cmdEKT.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSInt(dtKABTL.Rows(i)("NR"))
                cmdEKT.CommandType = CommandType.Text
                daKABEKT.SelectCommand = cmdEKT
                dtKABEKT = New DataTable
                daKABEKT.Fill(dtKABEKT)

                If dtKABEKT.Rows.Count > 0 Then
                    For j As Integer = 0 To dtKABEKT.Rows.Count - 1
                        ' Looks up the element's cost type in dtKABKOA. Only a type whose KAART
                        ' equals _art counts, and the first match ends the search, so elements of
                        ' the other kind add nothing.
                        For k As Integer = 0 To dtKABKOA.Rows.Count - 1
                            If iBSStr(dtKABKOA.Rows(k)("NUMMER")).Trim = iBSStr(dtKABEKT.Rows(j)("KA")).Trim Then
                                If _art = iBSStr(dtKABKOA.Rows(k)("KAART")).Trim Then
                                    _ekzfak = iBSDec(dtKABKOA.Rows(k)("ZFAK"))
                                    _ekbgk = iBSDec(dtKABKOA.Rows(k)("BGK"))
                                    _ekagk = iBSDec(dtKABKOA.Rows(k)("AGK"))
                                    _ekwug = iBSDec(dtKABKOA.Rows(k)("WUG"))

                                    If CB_ZFAK.Checked = False Then _ekzfak = 1
                                    If CB_BGK.Checked = False Then _ekbgk = 1
                                    If CB_AGK.Checked = False Then _ekagk = 1
                                    If CB_WUG.Checked = False Then _ekwug = 1

                                    ' Unlike the chosen-cost-type mode, KFAK is left out here. A
                                    ' combined factor of 0 counts as 1.
                                    _zfak = Math.Round(_ekzfak * _ekbgk * _ekagk * _ekwug, 6, MidpointRounding.AwayFromZero)
                                    If _zfak = 0 Then _zfak = 1

                                    ' ML enters only the wage formula.
                                    _ml = iBSDec(dtKABKOA.Rows(k)("ML"))

                                    _fak = iBSDec(dtKABEKT.Rows(j)("FAK"))
                                    If _fak = 0 Then _fak = 1

                                    _lei = iBSDec(dtKABEKT.Rows(j)("LEI"))
                                    If _lei = 0 Then _lei = 1

                                    _ekkof = iBSDec(dtKABEKT.Rows(j)("KOF"))
                                    If _ekkof = 0 Then _ekkof = 1

                                    ' Example for wages: STD 0.5, zfak 1.2, ML 48, tlmge 10, fak
                                    ' 1, kof 1, eklei 2, lei 1 give 0.5 × 1.2 × 48 × 10 / 2 = 144,
                                    ' rounded to 8 places.
                                    If _art = "L" Then
                                        _kalk = iBSDec(dtKABEKT.Rows(j)("STD"))
                                        _ep = _ep + Math.Round(_kalk * _zfak * _ml * _tlmge * _fak * _ekkof / (_eklei * _lei), 8, MidpointRounding.AwayFromZero)
                                    ElseIf _art = "M" Then
                                        ' Materials use KOS without ML.
                                        _kalk = iBSDec(dtKABEKT.Rows(j)("KOS"))
                                        _ep = _ep + Math.Round(_kalk * _zfak * _tlmge * _fak * _ekkof / (_eklei * _lei), 8, MidpointRounding.AwayFromZero)
                                    End If
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                End If
            Next

        Catch ex As Exception
            ' The failure is handed to GL.Fehlermeldung along with the stack trace. _ep keeps the
            ' partial sum up to the failing element.
            Dim fehler As GL.Fehlermeldung
            fehler = New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' Both commands of this mode are disposed whether the loop ends normally or fails.
            If cmdTL IsNot Nothing Then cmdTL.Dispose()
            If cmdEKT IsNot Nothing Then cmdEKT.Dispose()
        End Try

    End Sub

End Class
