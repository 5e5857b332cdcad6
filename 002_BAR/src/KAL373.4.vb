' Builds the grouped body of a report with four nested levels, writing print rows into the DATEN
' table of LLDRUCK and summary rows into dtSTUSU. The opening routines L_GR120, L_GR130 and
' L_GR140 derive the level's OZ with KAS113_RSHIFT and look up its texts with L_OZEIN. Each then
' writes a header row, keeps the OZ and short text in DDROZ_Sn and DTEXT_Sn, sets DSTART_Sn, and
' zeroes the amount and hours accumulators of its own level and every lower-numbered level. The
' closing routines L_GR210 to L_GR240 do nothing while their DSTART_Sn is empty. Otherwise each
' writes an amount row and an hours row from the current DSUM_Sn and DSTD_Sn values, zeroes the
' same accumulators, and adds one dtSTUSU row tagged with its level number. A closing routine
' therefore reports whatever has built up in those fields since the last reset.
Imports GL

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm




    '-----------------------------------------------------------------------------
    Private Sub L_GR210()
        '-----------------------------------------------------------------------------
        Dim DREC As DataRow

        ' Closes level 1, but only once DSTART_S1 holds a value. This routine never clears
        ' DSTART_S1, so it stays set until it is assigned again.
        If DSTART_S1 = "" Then Exit Sub

        ' The amount row (GRUPPE 210) reuses the OZ and text that were stored for level 1, not the
        ' current G_DROZ.
        DREC = LLDRUCK.Tables("DATEN").NewRow
        DREC("Verbindung") = "Daten"
        DREC("GRUPPE") = "210"
        DREC("OZ") = DDROZ_S1
        DREC("Kurztext") = DTEXT_S1
        ' Kurztext_30 holds the first 30 characters, so a 45-character text keeps characters 0 to
        ' 29. Shorter texts are copied unchanged.
        If DTEXT_S1.Length > 30 Then
            DREC("Kurztext_30") = DTEXT_S1.Substring(0, 30)
        Else
            DREC("Kurztext_30") = DTEXT_S1
        End If
        ' All amounts are stored as formatted strings, with at least one integer digit and two
        ' decimals. For example, 1234.5 becomes "1,234.50", with group and decimal separators
        ' taken from the current culture.
        DREC("Sollbetrag") = DSUM_S1_SOL.ToString("###,###,##0.00")
        DREC("Istbetrag") = DSUM_S1_IST.ToString("###,###,##0.00")
        ' The difference is actual minus planned, so overspending is positive. Planned 200 and
        ' actual 250 give "50.00".
        DREC("Soll-Ist_Betrag") = (DSUM_S1_IST - DSUM_S1_SOL).ToString("###,###,##0.00")
        ' The percentage is only set when the planned amount is non-zero, so a division by zero is
        ' avoided and the column stays unset otherwise. With planned 200 and actual 250, (50 *
        ' 100) / 200 = 25, rounded half away from zero to "25.00".
        If DSUM_S1_SOL <> 0 Then
            DREC("Soll-Ist_Betrag_Pro") =
                        Math.Round(((DSUM_S1_IST - DSUM_S1_SOL) * 100) / DSUM_S1_SOL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If
        LLDRUCK.Tables("DATEN").Rows.Add(DREC)

        ' These values are read from the amount row now, because DREC is reassigned to the hours
        ' row below. The trimmed, formatted strings are what the dtSTUSU row receives.
        Dim parm1 As String = iBSStr(DDROZ_S1).Trim
        Dim parm2 As String = iBSStr(DREC("Kurztext_30")).Trim
        Dim parm3 As String = iBSStr(DREC("Sollbetrag")).Trim
        Dim parm4 As String = iBSStr(DREC("Istbetrag")).Trim
        Dim parm5 As String = iBSStr(DREC("Soll-Ist_Betrag")).Trim
        Dim parm6 As String = iBSStr(DREC("Soll-Ist_Betrag_Pro")).Trim


        ' The second row (GRUPPE 210H) carries only the hours figures and has no OZ or text of its
        ' own.
        DREC = LLDRUCK.Tables("DATEN").NewRow
        DREC("Verbindung") = "Daten"
        DREC("GRUPPE") = "210H"
        DREC("Sollstunden") = DSTD_S1_SOL.ToString("###,###,##0.00")
        DREC("Iststunden") = DSTD_S1_IST.ToString("###,###,##0.00")
        DREC("Soll-Ist_Stunden") = (DSTD_S1_IST - DSTD_S1_SOL).ToString("###,###,##0.00")
        ' The hours percentage follows the same rule as the amounts: set only for non-zero planned
        ' hours. For example, 40 planned and 30 actual give (-10 * 100) / 40 = "-25.00".
        If DSTD_S1_SOL <> 0 Then
            DREC("Soll-Ist_Stunden_Pro") =
                        Math.Round(((DSTD_S1_IST - DSTD_S1_SOL) * 100) / DSTD_S1_SOL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If

        LLDRUCK.Tables("DATEN").Rows.Add(DREC)

        ' The level-1 accumulators are zeroed only after both rows have been built from them, so
        ' the next level-1 group starts from zero.
        DSTD_S1_SOL = 0
        DSTD_S1_IST = 0

        DSUM_S1_SOL = 0
        DSUM_S1_IST = 0

        ' *** Eintrag in Datentabelle STUSU
        Dim DRECST As DataRow

        ' One summary row per closed group goes into dtSTUSU, combining the amount values captured
        ' above with the hours values read from the hours row still held in DREC.
        DRECST = dtSTUSU.NewRow()

        DRECST("OZ__") = parm1
        DRECST("TEXT") = parm2
        DRECST("SOLL") = parm3
        DRECST("IST_") = parm4
        DRECST("S-IE") = parm5
        DRECST("S-IP") = parm6
        DRECST("SOLH") = DREC("SollStunden")
        DRECST("ISTH") = DREC("IstStunden")
        DRECST("S-IH") = DREC("Soll-Ist_Stunden")
        DRECST("S-I_") = DREC("Soll-Ist_Stunden_Pro")
        ' STUF records the level this row summarises: 1 here, and 2, 3 and 4 in the matching
        ' routines below.
        DRECST("STUF") = "1"
        dtSTUSU.Rows.Add(DRECST)

    End Sub
    '-----------------------------------------------------------------------------
    Private Sub L_GR120()
        '-----------------------------------------------------------------------------

        Dim KDTXT1 As String = ""
        Dim KDTXT2 As String = ""

        Dim DREC As DataRow

        ' Passes G_ST5 through G_ST2 with blanks for the rest. Afterwards G_DROZ is used as this
        ' level's OZ. The level-3 and level-4 openers pass progressively fewer parts.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, "", "", "")

        ' KDTXT1 and KDTXT2 are read after this call as the short and long text for the OZ in
        ' G_DROZ.
        L_OZEIN(G_DROZ, KDTXT1, KDTXT2, G_DROZ)

        ' When DollarStatus is negative after the lookup, both texts are blanked. The header row
        ' then shows the OZ with empty text, and the matching closing row later does the same.
        If DollarStatus < 0 Then
            KDTXT1 = ""
            KDTXT2 = ""
        End If

        ' Keeps the OZ and short text for L_GR220, which writes them again on its amount row when
        ' level 2 closes.
        DDROZ_S2 = G_DROZ
        DTEXT_S2 = KDTXT1

        DREC = LLDRUCK.Tables("DATEN").NewRow
        DREC("Verbindung") = "Daten"
        DREC("GRUPPE") = "120"
        DREC("OZ") = G_DROZ
        DREC("Kurztext") = KDTXT1
        If KDTXT1.Length > 30 Then
            DREC("Kurztext_30") = KDTXT1.Substring(0, 30)
        Else
            DREC("Kurztext_30") = KDTXT1
        End If

        DREC("Langtext") = KDTXT2

        LLDRUCK.Tables("DATEN").Rows.Add(DREC)

        ' DSTART_S2 receives G_ST2, and L_GR220 only writes its rows when this is non-empty. An
        ' empty G_ST2 therefore suppresses the level-2 closing rows.
        DSTART_S2 = G_ST2

        ' Opening level 2 starts fresh totals for level 2 and also for level 1 nested inside it.
        DSUM_S1_SOL = 0
        DSUM_S1_IST = 0

        DSUM_S2_SOL = 0
        DSUM_S2_IST = 0

        DSTD_S1_SOL = 0
        DSTD_S1_IST = 0

        DSTD_S2_SOL = 0
        DSTD_S2_IST = 0

    End Sub
    '-----------------------------------------------------------------------------
    Private Sub L_GR220()
        '-----------------------------------------------------------------------------
        Dim DREC As DataRow

        ' Closes level 2, but only when L_GR120 set a non-empty DSTART_S2. Its rows mirror L_GR210
        ' and use the level-2 accumulators.
        If DSTART_S2 = "" Then Exit Sub

        DREC = LLDRUCK.Tables("DATEN").NewRow
        DREC("Verbindung") = "Daten"
        DREC("GRUPPE") = "220"
        DREC("OZ") = DDROZ_S2
        DREC("Kurztext") = DTEXT_S2
        If DTEXT_S2.Length > 30 Then
            DREC("Kurztext_30") = DTEXT_S2.Substring(0, 30)
        Else
            DREC("Kurztext_30") = DTEXT_S2
        End If
        DREC("Sollbetrag") = DSUM_S2_SOL.ToString("###,###,##0.00")
        DREC("Istbetrag") = DSUM_S2_IST.ToString("###,###,##0.00")
        DREC("Soll-Ist_Betrag") = (DSUM_S2_IST - DSUM_S2_SOL).ToString("###,###,##0.00")
        If DSUM_S2_SOL <> 0 Then
            DREC("Soll-Ist_Betrag_Pro") =
                        Math.Round(((DSUM_S2_IST - DSUM_S2_SOL) * 100) / DSUM_S2_SOL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If
        LLDRUCK.Tables("DATEN").Rows.Add(DREC)


        ' These values are taken from the amount row before DREC is replaced by the hours row
        ' (GRUPPE 220H).
        Dim parm1 As String = iBSStr(DDROZ_S2).Trim
        Dim parm2 As String = iBSStr(DREC("Kurztext_30")).Trim
        Dim parm3 As String = iBSStr(DREC("Sollbetrag")).Trim
        Dim parm4 As String = iBSStr(DREC("Istbetrag")).Trim
        Dim parm5 As String = iBSStr(DREC("Soll-Ist_Betrag")).Trim
        Dim parm6 As String = iBSStr(DREC("Soll-Ist_Betrag_Pro")).Trim

        DREC = LLDRUCK.Tables("DATEN").NewRow
        DREC("Verbindung") = "Daten"
        DREC("GRUPPE") = "220H"
        DREC("Sollstunden") = DSTD_S2_SOL.ToString("###,###,##0.00")
        DREC("Iststunden") = DSTD_S2_IST.ToString("###,###,##0.00")
        DREC("Soll-Ist_Stunden") = (DSTD_S2_IST - DSTD_S2_SOL).ToString("###,###,##0.00")
        If DSTD_S2_SOL <> 0 Then
            DREC("Soll-Ist_Stunden_Pro") =
                    Math.Round(((DSTD_S2_IST - DSTD_S2_SOL) * 100) / DSTD_S2_SOL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If
        LLDRUCK.Tables("DATEN").Rows.Add(DREC)

        ' Closing level 2 zeroes both level-1 and level-2 accumulators, whether or not level 1 was
        ' closed before.
        DSTD_S1_SOL = 0
        DSTD_S1_IST = 0

        DSTD_S2_SOL = 0
        DSTD_S2_IST = 0

        DSUM_S1_SOL = 0
        DSUM_S1_IST = 0

        DSUM_S2_SOL = 0
        DSUM_S2_IST = 0

        ' *** Eintrag in Datentabelle STUSU
        Dim DRECST As DataRow

        DRECST = dtSTUSU.NewRow()

        DRECST("OZ__") = parm1
        DRECST("TEXT") = parm2
        DRECST("SOLL") = parm3
        DRECST("IST_") = parm4
        DRECST("S-IE") = parm5
        DRECST("S-IP") = parm6
        DRECST("SOLH") = DREC("SollStunden")
        DRECST("ISTH") = DREC("IstStunden")
        DRECST("S-IH") = DREC("Soll-Ist_Stunden")
        DRECST("S-I_") = DREC("Soll-Ist_Stunden_Pro")
        ' A STUF of "2" marks this dtSTUSU row as a level-2 summary.
        DRECST("STUF") = "2"
        dtSTUSU.Rows.Add(DRECST)

    End Sub
    '-----------------------------------------------------------------------------
    Private Sub L_GR130()
        '-----------------------------------------------------------------------------
        Dim KDTXT1 As String = ""
        Dim KDTXT2 As String = ""

        Dim DREC As DataRow

        ' Same derivation as in L_GR120, but G_ST2 is replaced by a blank, so only G_ST5 to G_ST3
        ' are passed.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, "", "", "", "")

        L_OZEIN(G_DROZ, KDTXT1, KDTXT2, G_DROZ)

        If DollarStatus < 0 Then
            KDTXT1 = ""
            KDTXT2 = ""
        End If

        ' These values are kept for L_GR230, which writes them on its amount row.
        DDROZ_S3 = G_DROZ
        DTEXT_S3 = KDTXT1

        DREC = LLDRUCK.Tables("DATEN").NewRow
        DREC("Verbindung") = "Daten"
        DREC("GRUPPE") = "130"
        DREC("OZ") = G_DROZ
        DREC("Kurztext") = KDTXT1
        If KDTXT1.Length > 30 Then
            DREC("Kurztext_30") = KDTXT1.Substring(0, 30)
        Else
            DREC("Kurztext_30") = KDTXT1
        End If
        DREC("Langtext") = KDTXT2

        LLDRUCK.Tables("DATEN").Rows.Add(DREC)

        ' DSTART_S3 takes G_ST3. An empty value makes L_GR230 skip its rows.
        DSTART_S3 = G_ST3


        ' Opening level 3 zeroes the amount and hours totals of levels 1 to 3.
        DSUM_S1_SOL = 0
        DSUM_S1_IST = 0

        DSUM_S2_SOL = 0
        DSUM_S2_IST = 0

        DSUM_S3_SOL = 0
        DSUM_S3_IST = 0

        DSTD_S1_SOL = 0
        DSTD_S1_IST = 0

        DSTD_S2_SOL = 0
        DSTD_S2_IST = 0

        DSTD_S3_SOL = 0
        DSTD_S3_IST = 0

    End Sub
    '-----------------------------------------------------------------------------
    Private Sub L_GR230()
        '-----------------------------------------------------------------------------
        Dim DREC As DataRow

        ' Closes level 3 only when DSTART_S3 is non-empty. It writes GRUPPE 230 and 230H rows from
        ' the level-3 accumulators.
        If DSTART_S3 = "" Then Exit Sub

        DREC = LLDRUCK.Tables("DATEN").NewRow
        DREC("Verbindung") = "Daten"
        DREC("GRUPPE") = "230"
        DREC("OZ") = DDROZ_S3
        DREC("Kurztext") = DTEXT_S3

        If DTEXT_S3.Length > 30 Then
            DREC("Kurztext_30") = DTEXT_S3.Substring(0, 30)
        Else
            DREC("Kurztext_30") = DTEXT_S3
        End If

        DREC("Sollbetrag") = DSUM_S3_SOL.ToString("###,###,##0.00")
        DREC("Istbetrag") = DSUM_S3_IST.ToString("###,###,##0.00")
        DREC("Soll-Ist_Betrag") = (DSUM_S3_IST - DSUM_S3_SOL).ToString("###,###,##0.00")
        If DSUM_S3_SOL <> 0 Then
            DREC("Soll-Ist_Betrag_Pro") =
                        Math.Round(((DSUM_S3_IST - DSUM_S3_SOL) * 100) / DSUM_S3_SOL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If
        LLDRUCK.Tables("DATEN").Rows.Add(DREC)

        ' These values are captured from the amount row before DREC is reused for the hours row.
        Dim parm1 As String = iBSStr(DDROZ_S3).Trim
        Dim parm2 As String = iBSStr(DREC("Kurztext_30")).Trim
        Dim parm3 As String = iBSStr(DREC("Sollbetrag")).Trim
        Dim parm4 As String = iBSStr(DREC("Istbetrag")).Trim
        Dim parm5 As String = iBSStr(DREC("Soll-Ist_Betrag")).Trim
        Dim parm6 As String = iBSStr(DREC("Soll-Ist_Betrag_Pro")).Trim

        DREC = LLDRUCK.Tables("DATEN").NewRow
        DREC("Verbindung") = "Daten"
        DREC("GRUPPE") = "230H"
        DREC("Sollstunden") = DSTD_S3_SOL.ToString("###,###,##0.00")
        DREC("Iststunden") = DSTD_S3_IST.ToString("###,###,##0.00")
        DREC("Soll-Ist_Stunden") = (DSTD_S3_IST - DSTD_S3_SOL).ToString("###,###,##0.00")
        If DSTD_S3_SOL <> 0 Then
            DREC("Soll-Ist_Stunden_Pro") =
                       Math.Round(((DSTD_S3_IST - DSTD_S3_SOL) * 100) / DSTD_S3_SOL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If
        LLDRUCK.Tables("DATEN").Rows.Add(DREC)

        ' All level-1 to level-3 accumulators are zeroed after both rows are written.
        DSTD_S1_SOL = 0
        DSTD_S1_IST = 0

        DSTD_S2_SOL = 0
        DSTD_S2_IST = 0

        DSTD_S3_SOL = 0
        DSTD_S3_IST = 0

        DSUM_S1_SOL = 0
        DSUM_S1_IST = 0

        DSUM_S2_SOL = 0
        DSUM_S2_IST = 0

        DSUM_S3_SOL = 0
        DSUM_S3_IST = 0

        ' *** Eintrag in Datentabelle STUSU
        Dim DRECST As DataRow

        DRECST = dtSTUSU.NewRow()

        DRECST("OZ__") = parm1
        DRECST("TEXT") = parm2
        DRECST("SOLL") = parm3
        DRECST("IST_") = parm4
        DRECST("S-IE") = parm5
        DRECST("S-IP") = parm6
        DRECST("SOLH") = DREC("SollStunden")
        DRECST("ISTH") = DREC("IstStunden")
        DRECST("S-IH") = DREC("Soll-Ist_Stunden")
        DRECST("S-I_") = DREC("Soll-Ist_Stunden_Pro")
        ' A STUF of "3" marks this dtSTUSU row as a level-3 summary.
        DRECST("STUF") = "3"
        dtSTUSU.Rows.Add(DRECST)

    End Sub
    '-----------------------------------------------------------------------------
    Private Sub L_GR140()
        '-----------------------------------------------------------------------------
        Dim KDTXT1 As String = ""
        Dim KDTXT2 As String = ""

        Dim DREC As DataRow

        ' Only G_ST5 and G_ST4 are passed here, so the OZ comes from the two top-level parts.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, "", "", "", "", "")

        L_OZEIN(G_DROZ, KDTXT1, KDTXT2, G_DROZ)

        If DollarStatus < 0 Then
            KDTXT1 = ""
            KDTXT2 = ""
        End If

        ' These values are kept for L_GR240, which writes them on its amount row.
        DDROZ_S4 = G_DROZ
        DTEXT_S4 = KDTXT1

        DREC = LLDRUCK.Tables("DATEN").NewRow
        DREC("Verbindung") = "Daten"
        DREC("GRUPPE") = "140"
        DREC("OZ") = G_DROZ
        DREC("Kurztext") = KDTXT1
        If KDTXT1.Length > 30 Then
            DREC("Kurztext_30") = KDTXT1.Substring(0, 30)
        Else
            DREC("Kurztext_30") = KDTXT1
        End If
        DREC("Langtext") = KDTXT2

        LLDRUCK.Tables("DATEN").Rows.Add(DREC)

        ' DSTART_S4 takes G_ST4. An empty value makes L_GR240 skip its rows.
        DSTART_S4 = G_ST4

        ' Opening level 4 zeroes the totals of all four levels, both amounts and hours.
        DSUM_S1_SOL = 0
        DSUM_S1_IST = 0

        DSUM_S2_SOL = 0
        DSUM_S2_IST = 0

        DSUM_S3_SOL = 0
        DSUM_S3_IST = 0

        DSUM_S4_SOL = 0
        DSUM_S4_IST = 0

        DSTD_S1_SOL = 0
        DSTD_S1_IST = 0

        DSTD_S2_SOL = 0
        DSTD_S2_IST = 0

        DSTD_S3_SOL = 0
        DSTD_S3_IST = 0

        DSTD_S4_SOL = 0
        DSTD_S4_IST = 0

    End Sub
    '-----------------------------------------------------------------------------
    Private Sub L_GR240()
        '-----------------------------------------------------------------------------
        Dim DREC As DataRow

        ' Closes level 4 only when DSTART_S4 is non-empty. It writes GRUPPE 240 and 240H rows from
        ' the level-4 accumulators.
        If DSTART_S4 = "" Then Exit Sub

        DREC = LLDRUCK.Tables("DATEN").NewRow
        DREC("Verbindung") = "Daten"
        DREC("GRUPPE") = "240"
        DREC("OZ") = DDROZ_S4
        DREC("Kurztext") = DTEXT_S4
        If DTEXT_S4.Length > 30 Then
            DREC("Kurztext_30") = DTEXT_S4.Substring(0, 30)
        Else
            DREC("Kurztext_30") = DTEXT_S4
        End If
        DREC("Sollbetrag") = DSUM_S4_SOL.ToString("###,###,##0.00")
        DREC("Istbetrag") = DSUM_S4_IST.ToString("###,###,##0.00")
        DREC("Soll-Ist_Betrag") = (DSUM_S4_IST - DSUM_S4_SOL).ToString("###,###,##0.00")
        If DSUM_S4_SOL <> 0 Then
            DREC("Soll-Ist_Betrag_Pro") =
                        Math.Round(((DSUM_S4_IST - DSUM_S4_SOL) * 100) / DSUM_S4_SOL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If
        LLDRUCK.Tables("DATEN").Rows.Add(DREC)

        ' These values are captured from the amount row before DREC points to the hours row.
        Dim parm1 As String = iBSStr(DDROZ_S4).Trim
        Dim parm2 As String = iBSStr(DREC("Kurztext_30")).Trim
        Dim parm3 As String = iBSStr(DREC("Sollbetrag")).Trim
        Dim parm4 As String = iBSStr(DREC("Istbetrag")).Trim
        Dim parm5 As String = iBSStr(DREC("Soll-Ist_Betrag")).Trim
        Dim parm6 As String = iBSStr(DREC("Soll-Ist_Betrag_Pro")).Trim


        DREC = LLDRUCK.Tables("DATEN").NewRow
        DREC("Verbindung") = "Daten"
        DREC("GRUPPE") = "240H"
        DREC("Sollstunden") = DSTD_S4_SOL.ToString("###,###,##0.00")
        DREC("Iststunden") = DSTD_S4_IST.ToString("###,###,##0.00")
        DREC("Soll-Ist_Stunden") = (DSTD_S4_IST - DSTD_S4_SOL).ToString("###,###,##0.00")
        If DSTD_S4_SOL <> 0 Then
            DREC("Soll-Ist_Stunden_Pro") =
                       Math.Round(((DSTD_S4_IST - DSTD_S4_SOL) * 100) / DSTD_S4_SOL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If
        LLDRUCK.Tables("DATEN").Rows.Add(DREC)


        ' Closing level 4 zeroes every amount and hours accumulator of levels 1 to 4.
        DSTD_S1_SOL = 0
        DSTD_S1_IST = 0

        DSTD_S2_SOL = 0
        DSTD_S2_IST = 0

        DSTD_S3_SOL = 0
        DSTD_S3_IST = 0

        DSTD_S4_SOL = 0
        DSTD_S4_IST = 0

        DSUM_S1_SOL = 0
        DSUM_S1_IST = 0

        DSUM_S2_SOL = 0
        DSUM_S2_IST = 0

        DSUM_S3_SOL = 0
        DSUM_S3_IST = 0

        DSUM_S4_SOL = 0
        DSUM_S4_IST = 0


        ' *** Eintrag in Datentabelle STUSU
        Dim DRECST As DataRow

        DRECST = dtSTUSU.NewRow()

        DRECST("OZ__") = parm1
        DRECST("TEXT") = parm2
        DRECST("SOLL") = parm3
        DRECST("IST_") = parm4
        DRECST("S-IE") = parm5
        DRECST("S-IP") = parm6
        DRECST("SOLH") = DREC("SollStunden")
        DRECST("ISTH") = DREC("IstStunden")
        DRECST("S-IH") = DREC("Soll-Ist_Stunden")
        DRECST("S-I_") = DREC("Soll-Ist_Stunden_Pro")
        ' A STUF of "4" marks this dtSTUSU row as a level-4 summary.
        DRECST("STUF") = "4"
        dtSTUSU.Rows.Add(DRECST)


    End Sub


End Class
