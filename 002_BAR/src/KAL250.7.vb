' Turns the current outline position and price data into print rows for the report table POSITION
' in LLDRUCK. Heading methods for levels 1–3 write rows in groups 110/120/130. The level 1 and 2
' subtotal methods write rows in groups 210/220, plus an optional percentage row and a new
' subtotal, and add a summary row to dtSTUSU. L_GR350 splits one unit price into up to six
' cost-type rows (group 350). A level's heading method must run before its subtotal method: it
' stores start_sN/start_tN and zeroes the gpN counters, and the subtotal prints whatever gpN holds
' when it runs.
Imports GL

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Splits a unit price across the six cost slots epauf_kos(0..5) so that the slots add up to
    ''' the printed price, then writes one row per non-zero slot. _ep is the unit price, _epz an
    ''' optional replacement price, _prozent a percentage surcharge and _faktor a multiplier.
    ''' </summary>
    Private Sub L_GR350(_oz As String, _gr As String, _prozent As Decimal, _faktor As Decimal,
                    _ep As Decimal, _epz As Decimal)


        ' Does nothing unless a first cost-type number is set and unit prices are being printed.
        If epauf_knr(0) = "" Or CB_EP.Checked = False Then Exit Sub

        ' The six slots and epauf_vsu are zeroed before L_LESE_TL runs, so any slot it leaves
        ' untouched counts as 0 in the sums below.
        epauf_kos(0) = 0
        epauf_kos(1) = 0
        epauf_kos(2) = 0
        epauf_kos(3) = 0
        epauf_kos(4) = 0
        epauf_kos(5) = 0
        epauf_vsu = 0
        Dim Zeile1 As Decimal = 0
        Dim ePreis As Decimal = 0

        L_LESE_TL(_oz, _gr)

        ' Raises every slot and the hours by the same percentage; for example, 40.00 at 5 %
        ' becomes 42.00. Money is rounded to 2 places and hours to 4.
        If _prozent <> 0 Then
            epauf_kos(0) = Math.Round(epauf_kos(0) + ((epauf_kos(0) * _prozent) / 100), 2, MidpointRounding.AwayFromZero)
            epauf_kos(1) = Math.Round(epauf_kos(1) + ((epauf_kos(1) * _prozent) / 100), 2, MidpointRounding.AwayFromZero)
            epauf_kos(2) = Math.Round(epauf_kos(2) + ((epauf_kos(2) * _prozent) / 100), 2, MidpointRounding.AwayFromZero)
            epauf_kos(3) = Math.Round(epauf_kos(3) + ((epauf_kos(3) * _prozent) / 100), 2, MidpointRounding.AwayFromZero)
            epauf_kos(4) = Math.Round(epauf_kos(4) + ((epauf_kos(4) * _prozent) / 100), 2, MidpointRounding.AwayFromZero)
            epauf_kos(5) = Math.Round(epauf_kos(5) + ((epauf_kos(5) * _prozent) / 100), 2, MidpointRounding.AwayFromZero)
            epauf_stunde = Math.Round(epauf_stunde + ((epauf_stunde * _prozent) / 100), 4, MidpointRounding.AwayFromZero)
        End If

        'Rundung Liste KOSTEN
        If _faktor = 0 Then _faktor = 1

        ' A factor of 0 was turned into 1 just above, so this block runs only for a real
        ' multiplier, and it scales _ep too so that the ratio below stays consistent.
        If _faktor <> 1 Then
            epauf_kos(0) = Math.Round(epauf_kos(0) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_kos(1) = Math.Round(epauf_kos(1) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_kos(2) = Math.Round(epauf_kos(2) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_kos(3) = Math.Round(epauf_kos(3) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_kos(4) = Math.Round(epauf_kos(4) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_kos(5) = Math.Round(epauf_kos(5) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_stunde = Math.Round(epauf_stunde * _faktor, 4, MidpointRounding.AwayFromZero)
            _ep = Math.Round(_ep * _faktor, 2, MidpointRounding.AwayFromZero)
        End If

        ' When a replacement price is given, the slots are scaled by epz/ep (rounded to 6 places).
        ' For example, _ep 100 and _epz 120 give a factor of 1.2, and slots of 40 and 30 become 48
        ' and 36.
        If _epz <> 0 And _ep <> 0 Then
            _faktor = Math.Round(_epz / _ep, 6)
            epauf_kos(0) = Math.Round(epauf_kos(0) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_kos(1) = Math.Round(epauf_kos(1) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_kos(2) = Math.Round(epauf_kos(2) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_kos(3) = Math.Round(epauf_kos(3) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_kos(4) = Math.Round(epauf_kos(4) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_kos(5) = Math.Round(epauf_kos(5) * _faktor, 2, MidpointRounding.AwayFromZero)
            epauf_stunde = Math.Round(epauf_stunde * _faktor, 4, MidpointRounding.AwayFromZero)
        End If

        ' The price to reach is the replacement price if there is one, otherwise the (possibly
        ' scaled) unit price.
        If _epz = 0 Then
            ePreis = _ep
        Else
            ePreis = _epz
        End If
        ' Zeile1 is whatever rounding and scaling left over: the target price minus all six slots
        ' and epauf_vsu.
        Zeile1 = ePreis - epauf_kos(0) - epauf_kos(1) - epauf_kos(2) - epauf_kos(3) - epauf_kos(4) - epauf_kos(5) - epauf_vsu

        ' The remainder plus epauf_vsu goes into the slot whose cost-type number equals epauf_ver,
        ' or into slot 0 when none matches or epauf_ver is empty. For example, price 100, slots 40
        ' and 30, vsu 5 and a match on slot 1 give Zeile1 = 25 and slot 1 = 60, so 40 + 60 = 100.
        If epauf_knr(0) = epauf_ver Then
            epauf_kos(0) = epauf_kos(0) + Zeile1 + epauf_vsu
        ElseIf epauf_knr(1) = epauf_ver Then
            epauf_kos(1) = epauf_kos(1) + Zeile1 + epauf_vsu
        ElseIf epauf_knr(2) = epauf_ver Then
            epauf_kos(2) = epauf_kos(2) + Zeile1 + epauf_vsu
        ElseIf epauf_knr(3) = epauf_ver Then
            epauf_kos(3) = epauf_kos(3) + Zeile1 + epauf_vsu
        ElseIf epauf_knr(4) = epauf_ver Then
            epauf_kos(4) = epauf_kos(4) + Zeile1 + epauf_vsu
        ElseIf epauf_knr(5) = epauf_ver Then
            epauf_kos(5) = epauf_kos(5) + Zeile1 + epauf_vsu
        ElseIf epauf_ver = "" Then
            epauf_kos(0) = epauf_kos(0) + Zeile1 + epauf_vsu
        Else
            epauf_kos(0) = epauf_kos(0) + Zeile1 + epauf_vsu
        End If

        Zeile1 = 0
        Dim txt As String
        Dim drLLDRUCK As DataRow = LLDRUCK.Tables("POSITION").NewRow

        ' An hours row is added only when there are hours and epauf_stdaus asks for them.
        If epauf_stunde <> 0 And epauf_stdaus Then
            drLLDRUCK = LLDRUCK.Tables("POSITION").NewRow()
            drLLDRUCK.Item("Verbindung") = Verbindung
            drLLDRUCK.Item("GRUPPE") = "350"
            drLLDRUCK.Item("KURZTEXT") = "Lohn Std"
            drLLDRUCK.Item("EP") = epauf_stunde.ToString("###,###,##0.0000") + " h"
            LLDRUCK.Tables("POSITION").Rows.Add(drLLDRUCK)
        End If


        ' Only indexes 0–5 do any work; index 6 reaches Exit Sub, which ends the method.
        For ep_zei = 0 To 100

            If ep_zei = 0 Then
                Zeile1 = epauf_kos(0)
                txt = epauf_bez(0)
            ElseIf ep_zei = 1 Then
                Zeile1 = epauf_kos(1)
                txt = epauf_bez(1)
            ElseIf ep_zei = 2 Then
                Zeile1 = epauf_kos(2)
                txt = epauf_bez(2)
            ElseIf ep_zei = 3 Then
                Zeile1 = epauf_kos(3)
                txt = epauf_bez(3)
            ElseIf ep_zei = 4 Then
                Zeile1 = epauf_kos(4)
                txt = epauf_bez(4)
            ElseIf ep_zei = 5 Then
                Zeile1 = epauf_kos(5)
                txt = epauf_bez(5)
            Else
                Exit Sub
            End If
            ' Slots that ended at zero produce no row.
            If Zeile1 = 0 Then Continue For

            drLLDRUCK = LLDRUCK.Tables("POSITION").NewRow()
            drLLDRUCK.Item("Verbindung") = Verbindung
            drLLDRUCK.Item("GRUPPE") = "350"
            drLLDRUCK.Item("OZ") = ""
            drLLDRUCK.Item("KURZTEXT") = txt
            drLLDRUCK.Item("LANGTEXT") = ""
            drLLDRUCK.Item("LANGTEXT_CPI") = ""
            drLLDRUCK.Item("LV_MENGE") = ""
            drLLDRUCK.Item("ME") = ""
            If ep_zei = 0 And epauf_stunde <> 0 Then
                drLLDRUCK.Item("EP") = Zeile1.ToString("###,###,##0.00")
            Else
                drLLDRUCK.Item("EP") = Zeile1.ToString("###,###,##0.00")
            End If
            drLLDRUCK.Item("GP") = ""
            drLLDRUCK.Item("POSART") = ""

            LLDRUCK.Tables("POSITION").Rows.Add(drLLDRUCK)
        Next


    End Sub
    ''' <summary>
    ''' Writes the level 1 heading row and starts a new level 1 subtotal; L_GR210 closes it later.
    ''' </summary>
    Private Sub L_GR110()
        If CB_STUSU.Checked = False Then
            Exit Sub
        End If

        ' With no level 1 part, start_s1 is cleared so that L_GR210 writes no subtotal.
        If G_ST1 = "" Then
            start_s1 = ""
            start_t1 = ""
            Exit Sub
        End If

        ZwiSum = 0


        Dim _beartb = ""
        Dim _langtext2 = ""
        ' G_DROZ is reduced to the level 1 number (lower parts passed empty), and L_OZEIN then
        ' supplies its short text in _beartb and its long RTF text in _langtext2.
        Call KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")
        Call L_OZEIN(G_DROZ, _beartb, _langtext2, G_DROZ)

        ' A negative DollarStatus after the lookup means no heading row. stufe1_fehlt is set only
        ' when warnings are on; start_s1 is cleared either way, so L_GR210 skips the subtotal.
        If DollarStatus < 0 Then
            If tsm_WARNEN_02.Checked = True Then
                drPROTO = dtPROTO.NewRow()
                drPROTO.Item("TEXT") = G_DROZ & "<-- Stufe 1 ist nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlHinweise = AnzahlHinweise + 1
                stufe1_fehlt = True
            End If
            start_s1 = ""
            start_t1 = ""
            Exit Sub
        End If

        ' With tsm_HSTU on and G_OZST2 zero, L_GR999 runs and poanz_merker is set to 1, so the
        ' tsm_JSTU branch below does not call it again; poanz_merker goes back to 0 only in the
        ' subtotal methods.
        If tsm_HSTU.Checked = True Then
            If G_OZST2 = 0 Then
                L_GR999()
                poanz_merker = 1
            End If
        End If
        If poanz_merker = 0 Then

            If tsm_JSTU.Checked = True Then
                L_GR999()
            End If

        End If

        ' The level 1 running total starts from zero at each heading.
        gp1 = 0

        Dim drLLDRUCK As DataRow = LLDRUCK.Tables("POSITION").NewRow()

        drLLDRUCK.Item("Verbindung") = Verbindung
        drLLDRUCK.Item("GRUPPE") = "110"
        drLLDRUCK.Item("OZ") = G_DROZ
        drLLDRUCK.Item("KURZTEXT") = _beartb
        drLLDRUCK.Item("LANGTEXT") = _langtext2
        ' If the long text is not valid RTF, the exception is ignored and LANGTEXT_CPI stays
        ' unset; the row is still added.
        Try
            RTB.Rtf = _langtext2
            drLLDRUCK.Item("LANGTEXT_CPI") = RTB.Text
        Catch ex As Exception
        End Try
        ' L_GR210 reads these values to label the subtotal.
        start_s1 = G_ST1
        start_t1 = _beartb

        LLDRUCK.Tables("POSITION").Rows.Add(drLLDRUCK)

    End Sub
    ''' <summary>
    ''' Writes the level 1 subtotal from gp1, applies NLStufe1 or the tax flag USStufe1, adds a
    ''' dtSTUSU summary row and then resets the level 1 state.
    ''' </summary>
    Private Sub L_GR210()
        If CB_STUSU.Checked = False Then
            Exit Sub
        End If
        '' stufe 1
        If stufe1_fehlt = True Then
            Exit Sub
        End If

        ' Empty when L_GR110 found no level 1 part or no heading.
        If start_s1 = "" Then
            Exit Sub
        End If

        ' An empty subtotal clears poanz_merker so the next heading can call L_GR999 again.
        If gp1 = 0 Then poanz_merker = 0

        Dim drLLDRUCK As DataRow = LLDRUCK.Tables("POSITION").NewRow()

        drLLDRUCK.Item("Verbindung") = Verbindung

        ' Builds the full number from the highest level that is set downward; for example, s3 =
        ' "01", s2 = "02" and s1 = "03" give "01.02.03". start_s1 keeps this joined value
        ' afterwards.
        If start_s5 <> "" Then
            start_s1 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s4 <> "" Then
            start_s1 = start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s3 <> "" Then
            start_s1 = start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s2 <> "" Then
            start_s1 = start_s2 & "." & start_s1
        End If

        drLLDRUCK.Item("GRUPPE") = "210"
        drLLDRUCK.Item("OZ") = start_s1
        drLLDRUCK.Item("KURZTEXT") = start_t1
        drLLDRUCK.Item("GP") = gp1.ToString("###,###,##0.00")
        If Summe_NEP <> 0 Then
            drLLDRUCK.Item("NEP_Summe") = "(" & Summe_NEP.ToString("###,###,##0.00") & " €)"
        End If
        ' When PAUSU is above zero, gp1 is cleared before printing. The amount then shows blank,
        ' and the percentage below works out to 0.
        If iBSDec(PAUSU.Value) > 0 Then
            gp1 = 0
        End If
        If gp1 = 0 Then drLLDRUCK.Item("GP") = ""

        LLDRUCK.Tables("POSITION").Rows.Add(drLLDRUCK)

        Dim _oz As String = ""
        ' L_DRUCK_OZ may return a different display number; the row is already in the table, but
        ' setting its OZ afterwards still changes the stored row.
        Call L_DRUCK_OZ(start_s1, "1", _oz)
        If _oz <> "" Then
            drLLDRUCK.Item("OZ") = _oz
        End If

        Dim drstusu As DataRow
        Dim zusatztext As String = "Nachlass"
        ' A positive percentage is labelled as a surcharge and anything else as a discount.
        ' USStufe1 overrides both with a fixed 19 % labelled Umsatzsteuer.
        If NLStufe1 > 0 Then zusatztext = "Zulage"

        If USStufe1 = True Then
            NLStufe1 = 19
            zusatztext = "Umsatzsteuer"
        End If

        Dim _zGP As Decimal = 0
        If NLStufe1 = 0 Then

        Else
            ' For example, gp1 = 1000.00 at -3 % gives _zGP = -30.00, printed as a 212 row,
            ' followed by a 213 row with the new subtotal of 970.00.
            _zGP = Math.Round(((gp1 * NLStufe1) / 100), 2, MidpointRounding.AwayFromZero)

            '' Nachlass eintragen
            drLLDRUCK = LLDRUCK.Tables("POSITION").NewRow()

            drLLDRUCK.Item("Verbindung") = Verbindung
            drLLDRUCK.Item("GRUPPE") = "212"
            drLLDRUCK.Item("OZ") = ""
            drLLDRUCK.Item("KURZTEXT") = zusatztext
            drLLDRUCK.Item("NL") = NLStufe1.ToString("##0.00") & " %"
            drLLDRUCK.Item("GP") = _zGP.ToString("###,###,##0.00")

            If gp1 = 0 Then drLLDRUCK.Item("GP") = ""

            ' Without unit prices, underscore lines stand in for the percentage and the amount.
            If CB_EP.Checked = False Then
                drLLDRUCK.Item("NL") = "__________"
                drLLDRUCK.Item("GP") = "____________________"
            End If

            LLDRUCK.Tables("POSITION").Rows.Add(drLLDRUCK)

            ' The surcharge or discount is carried into every running total from this level up to
            ' the grand total gpg, and into ZwiSum.
            gp1 = Math.Round(gp1 + _zGP, 2, MidpointRounding.AwayFromZero)
            gp2 = Math.Round(gp2 + _zGP, 2, MidpointRounding.AwayFromZero)
            gp3 = Math.Round(gp3 + _zGP, 2, MidpointRounding.AwayFromZero)
            gp4 = Math.Round(gp4 + _zGP, 2, MidpointRounding.AwayFromZero)
            gp5 = Math.Round(gp5 + _zGP, 2, MidpointRounding.AwayFromZero)
            gpg = Math.Round(gpg + _zGP, 2, MidpointRounding.AwayFromZero)
            ZwiSum = ZwiSum + _zGP

            drLLDRUCK = LLDRUCK.Tables("POSITION").NewRow()

            drLLDRUCK.Item("Verbindung") = Verbindung
            drLLDRUCK.Item("GRUPPE") = "213"
            drLLDRUCK.Item("OZ") = ""
            drLLDRUCK.Item("KURZTEXT") = "Neue Zwischensumme"
            drLLDRUCK.Item("GP") = gp1.ToString("###,###,##0.00")
            If gp1 = 0 Then drLLDRUCK.Item("GP") = ""

            If CB_EP.Checked = False Then drLLDRUCK.Item("GP") = "____________________"

            LLDRUCK.Tables("POSITION").Rows.Add(drLLDRUCK)
        End If
        ' Tax is shown but not kept: it is taken out of gp1 to gpg again. For example, 1000.00 at
        ' 19 % prints 1190.00, but gp1 and the summary row go back to 1000.00. ZwiSum keeps the
        ' added amount.
        If USStufe1 = True Then
            gp1 = gp1 - _zGP
            gp2 = gp2 - _zGP
            gp3 = gp3 - _zGP
            gp4 = gp4 - _zGP
            gp5 = gp5 - _zGP
            gpg = gpg - _zGP
        End If

        ' The summary row in dtSTUSU uses the same number as the printed subtotal, including any
        ' override from L_DRUCK_OZ.
        drstusu = dtSTUSU.NewRow()
        drstusu.Item("OZ") = start_s1
        If _oz <> "" Then
            drstusu.Item("OZ") = _oz
        End If

        drstusu.Item("KT") = start_t1
        drstusu.Item("GP") = gp1.ToString("###,###,##0.00")

        drstusu.Item("ST") = "1"

        ' Summe_NEP is printed with the subtotal and cleared only here, after the level 1 summary
        ' row.
        If Summe_NEP <> 0 Then

            drstusu.Item("NS") = "(" & Summe_NEP.ToString("###,###,##0.00") & " €)"
            Summe_NEP = 0
        End If

        dtSTUSU.Rows.Add(drstusu)

        ' Resetting here keeps the percentage flag and total from carrying into the next level 1
        ' block.
        poanz_merker = 0
        gp1 = 0
        USStufe1 = False


    End Sub
    ''' <summary>
    ''' Writes the level 2 heading row and starts a new level 2 subtotal; L_GR220 closes it.
    ''' </summary>
    Private Sub L_GR120()
        If CB_STUSU.Checked = False Then
            Exit Sub
        End If
        ' With no level 2 part, start_s2 is cleared so that L_GR220 writes nothing.
        If G_ST2 = "" Then
            start_s2 = ""
            start_t2 = ""
            Exit Sub
        End If
        Dim _beartb = ""
        Dim _langtext2 = ""
        Call KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, "", "", "")
        Call L_OZEIN(G_DROZ, _beartb, _langtext2, G_DROZ)

        ' A negative DollarStatus means no heading was found; stufe2_fehlt is set only when
        ' warnings are on.
        If DollarStatus < 0 Then
            If tsm_WARNEN_02.Checked = True Then
                drPROTO = dtPROTO.NewRow()
                drPROTO.Item("TEXT") = G_DROZ & "<-- Stufe 2 ist nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlHinweise = AnzahlHinweise + 1
                stufe2_fehlt = True
            End If
            Exit Sub
        End If

        If tsm_HSTU.Checked = True Then
            If G_OZST3 = 0 Then
                L_GR999()
                poanz_merker = 1

            End If
        End If
        If poanz_merker = 0 Then

            If tsm_JSTU.Checked = True Then
                L_GR999()
            End If

        End If

        ' The level 1 total is cleared as well, because a new level 2 heading also starts a new
        ' level 1 count.
        gp2 = 0
        gp1 = 0

        Dim drLLDRUCK As DataRow = LLDRUCK.Tables("POSITION").NewRow()

        drLLDRUCK.Item("Verbindung") = Verbindung
        drLLDRUCK.Item("GRUPPE") = "120"
        drLLDRUCK.Item("OZ") = G_DROZ
        drLLDRUCK.Item("KURZTEXT") = _beartb
        drLLDRUCK.Item("LANGTEXT") = _langtext2
        Try
            RTB.Rtf = _langtext2
            drLLDRUCK.Item("LANGTEXT_CPI") = RTB.Text
        Catch ex As Exception
        End Try
        start_s2 = G_ST2
        start_t2 = _beartb

        LLDRUCK.Tables("POSITION").Rows.Add(drLLDRUCK)

    End Sub
    ''' <summary>
    ''' Writes the level 2 subtotal from gp2, applies NLStufe2 or USStufe2 and adds a dtSTUSU
    ''' summary row with ST = "2".
    ''' </summary>
    Private Sub L_GR220()
        If CB_STUSU.Checked = False Then
            Exit Sub
        End If
        '' stufe 2
        If stufe2_fehlt = True Then
            Exit Sub
        End If

        If start_s2 = "" Then
            Exit Sub
        End If

        ' An empty level 2 subtotal is skipped unless DD_ART is "A" and unit prices are printed;
        ' both paths clear gp1 and poanz_merker.
        If gp2 = 0 Then
            gp1 = 0
            poanz_merker = 0
            If DD_ART.Value = "A" And CB_EP.Checked Then

            Else
                Exit Sub
            End If
        End If

        Dim drLLDRUCK As DataRow = LLDRUCK.Tables("POSITION").NewRow()

        drLLDRUCK.Item("Verbindung") = Verbindung

        ' Same numbering as level 1, joined only down to level 2; for example, s3 = "01" and s2 =
        ' "04" give "01.04".
        If start_s5 <> "" Then
            start_s2 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2
        ElseIf start_s4 <> "" Then
            start_s2 = start_s4 & "." & start_s3 & "." & start_s2
        ElseIf start_s3 <> "" Then
            start_s2 = start_s3 & "." & start_s2
        End If

        drLLDRUCK.Item("GRUPPE") = "220"
        drLLDRUCK.Item("OZ") = start_s2
        drLLDRUCK.Item("KURZTEXT") = start_t2
        drLLDRUCK.Item("GP") = gp2.ToString("###,###,##0.00")
        If iBSDec(PAUSU.Value) > 0 Then
            gp2 = 0
        End If
        If gp2 = 0 Then drLLDRUCK.Item("GP") = ""

        LLDRUCK.Tables("POSITION").Rows.Add(drLLDRUCK)

        Dim _oz As String = ""
        Call L_DRUCK_OZ(start_s2, "2", _oz)
        If _oz <> "" Then
            drLLDRUCK.Item("OZ") = _oz
        End If

        Dim drstusu As DataRow
        Dim zusatztext As String = "Nachlass"
        If NLStufe2 > 0 Then zusatztext = "Zulage"
        If USStufe2 = True Then
            NLStufe2 = 19
            zusatztext = "Umsatzsteuer"
        End If
        Dim _zGP As Decimal = 0
        If NLStufe2 = 0 Then

        Else
            _zGP = Math.Round(((gp2 * NLStufe2) / 100), 2, MidpointRounding.AwayFromZero)
            '' Nachlass eintragen
            drLLDRUCK = LLDRUCK.Tables("POSITION").NewRow()

            drLLDRUCK.Item("Verbindung") = Verbindung
            drLLDRUCK.Item("GRUPPE") = "222"
            drLLDRUCK.Item("OZ") = ""
            drLLDRUCK.Item("KURZTEXT") = zusatztext
            drLLDRUCK.Item("NL") = NLStufe2.ToString("##0.00") & " %"
            drLLDRUCK.Item("GP") = _zGP.ToString("###,###,##0.00")

            If gp2 = 0 Then drLLDRUCK.Item("GP") = ""

            If CB_EP.Checked = False Then
                drLLDRUCK.Item("NL") = "__________"
                drLLDRUCK.Item("GP") = "____________________"
            End If

            LLDRUCK.Tables("POSITION").Rows.Add(drLLDRUCK)

            ' Unlike level 1, gp1 is not touched, since it is reset at the end of this method
            ' anyway.
            gp2 = Math.Round(gp2 + _zGP, 2, MidpointRounding.AwayFromZero)
            gp3 = Math.Round(gp3 + _zGP, 2, MidpointRounding.AwayFromZero)
            gp4 = Math.Round(gp4 + _zGP, 2, MidpointRounding.AwayFromZero)
            gp5 = Math.Round(gp5 + _zGP, 2, MidpointRounding.AwayFromZero)
            gpg = Math.Round(gpg + _zGP, 2, MidpointRounding.AwayFromZero)
            ZwiSum = ZwiSum + _zGP

            drLLDRUCK = LLDRUCK.Tables("POSITION").NewRow()

            drLLDRUCK.Item("Verbindung") = Verbindung
            drLLDRUCK.Item("GRUPPE") = "223"
            drLLDRUCK.Item("OZ") = ""
            drLLDRUCK.Item("KURZTEXT") = "Neue Zwischensumme"
            drLLDRUCK.Item("GP") = gp2.ToString("###,###,##0.00")
            If gp2 = 0 Then drLLDRUCK.Item("GP") = ""

            If CB_EP.Checked = False Then drLLDRUCK.Item("GP") = "____________________"

            LLDRUCK.Tables("POSITION").Rows.Add(drLLDRUCK)
        End If
        ' Removes the tax amount again, so that only the printed rows include it.
        If USStufe2 = True Then
            gp2 = gp2 - _zGP
            gp3 = gp3 - _zGP
            gp4 = gp4 - _zGP
            gp5 = gp5 - _zGP
            gpg = gpg - _zGP
        End If

        drstusu = dtSTUSU.NewRow()
        drstusu.Item("OZ") = start_s2
        If _oz <> "" Then
            drstusu.Item("OZ") = _oz
        End If
        drstusu.Item("KT") = start_t2
        drstusu.Item("GP") = gp2.ToString("###,###,##0.00")

        ' Summe_NEP is not printed or cleared at this level.
        drstusu.Item("ST") = "2"

        dtSTUSU.Rows.Add(drstusu)

        poanz_merker = 0

        ' Both the level 1 and level 2 totals restart after a level 2 subtotal.
        gp1 = 0
        gp2 = 0
        USStufe2 = False
    End Sub
    ''' <summary>
    ''' Writes the level 3 heading row and clears all totals below level 3; no level 3 subtotal
    ''' method appears here.
    ''' </summary>
    Private Sub L_GR130()
        If CB_STUSU.Checked = False Then
            Exit Sub
        End If
        '' Stufe 3
        If G_ST3 = "" Then
            start_s3 = ""
            start_t3 = ""
            Exit Sub
        End If
        Dim _beartb = ""
        Dim _langtext2 = ""
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, "", "", "", "")
        L_OZEIN(G_DROZ, _beartb, _langtext2, G_DROZ)


        If DollarStatus < 0 Then
            If tsm_WARNEN_02.Checked = True Then
                drPROTO = dtPROTO.NewRow()
                drPROTO.Item("TEXT") = G_DROZ & "<-- Stufe 3 ist nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlHinweise = AnzahlHinweise + 1
                stufe3_fehlt = True
            End If
            Exit Sub
        End If
        ' With tsm_HSTU on and G_OZST4 zero, L_GR999 runs once and poanz_merker blocks the second
        ' call through tsm_JSTU.
        If tsm_HSTU.Checked = True Then
            If G_OZST4 = 0 Then
                L_GR999()
                poanz_merker = 1
                gp3 = 0
                gp2 = 0
                gp1 = 0
            End If
        End If
        If poanz_merker = 0 Then

            If tsm_JSTU.Checked = True Then
                L_GR999()
            End If

        End If
        ' gp3, gp2 and gp1 are zeroed on every path that reaches the heading row.
        gp3 = 0
        gp2 = 0
        gp1 = 0

        Dim drLLDRUCK As DataRow = LLDRUCK.Tables("POSITION").NewRow()

        drLLDRUCK.Item("Verbindung") = Verbindung
        drLLDRUCK.Item("GRUPPE") = "130"
        drLLDRUCK.Item("OZ") = G_DROZ
        drLLDRUCK.Item("KURZTEXT") = _beartb
        drLLDRUCK.Item("LANGTEXT") = _langtext2
        Try
            RTB.Rtf = _langtext2
            drLLDRUCK.Item("LANGTEXT_CPI") = RTB.Text
        Catch ex As Exception
        End Try
        start_s3 = G_ST3
        start_t3 = _beartb

        LLDRUCK.Tables("POSITION").Rows.Add(drLLDRUCK)


    End Sub

End Class
