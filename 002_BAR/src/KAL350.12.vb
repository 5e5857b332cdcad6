' Builds the printed position list for a multi-level numbering structure by adding rows to the
' "POSITION" table of LLDRUCK. L_GR130, L_GR140 and L_GR150 each start a level: they write a
' heading row and remember the level's number and short text in start_sN/start_tN. L_GR220 through
' L_GR250 each close a level: they write its subtotal from gpN, may add a discount or surcharge
' and a new subtotal, add the adjustment to every higher accumulator and gpn, log the subtotal in
' dtSTUS and reset the accumulators of that level and below. L_GRZUS runs last and replays dtSTUS
' as a summary ending in the grand total gpn. A heading routine must run before its closing
' routine, because the closing routine reads the start_sN/start_tN values and the stufeN_fehlt
' flag that the heading routine set.
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Closes level 2. No row is written when the level-2 heading failed, no level-2 heading was
    ''' seen, subtotals are switched off, or nothing was accumulated in gp2.
    ''' </summary>
    Private Sub L_GR220()
        If stufe2_fehlt Then Exit Sub
        If start_s2 = "" Then Exit Sub 'keine Gruppe 150/250 keine Zwischensumme
        If CB_SS.Checked = False Then Exit Sub
        If gp2 = 0 Then Exit Sub
        Dim mrow As DataRow = LLDRUCK.Tables("POSITION").NewRow

        mrow("Verbindung") = Verbindung
        mrow("Verteiler") = verteiler_nr

        ' Prefixes the level-2 number with every non-empty higher level, writing the result back
        ' into start_s2 so the dtSTUS row below gets the same value; e.g. start_s3 "01" and
        ' start_s2 "02" with start_s4 and start_s5 empty give "01.02".
        If start_s5 <> "" Then
            start_s2 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2
        ElseIf start_s4 <> "" Then
            start_s2 = start_s4 & "." & start_s3 & "." & start_s2
        ElseIf start_s3 <> "" Then
            start_s2 = start_s3 & "." & start_s2
        End If
        mrow("GRUPPE") = "220"
        mrow("OZ") = start_s2
        mrow("KURZTEXT") = start_t2
        ' The amount is stored as text with two decimals and group separators taken from the
        ' current culture, e.g. 12345.6 becomes "12,345.60" under an English culture.
        mrow("GP") = gp2.ToString("###,###,##0.00")

        mrow("GP_VOR") = gp2_vor.ToString("###,###,##0.00")
        mrow("GP_NEU") = gp2_neu.ToString("###,###,##0.00")

        If gp2 = 0 Then mrow("GP") = ""
        ' The row is already in the table, but mrow still refers to it, so the OZ replacement a
        ' few lines down changes the stored row.
        LLDRUCK.Tables("POSITION").Rows.Add(mrow)

        Dim dr_ozn As String = ""
        ' If dr_ozn is non-empty after this call, it replaces OZ both on the subtotal row and on
        ' the dtSTUS row.
        L_DRUCK_OZ(start_s2, "2", dr_ozn)
        'OZ kopf fuellen
        If dr_ozn <> "" Then
            mrow("OZ") = dr_ozn
        End If

        Dim NL_text As String = "Nachlass"
        ' The sign of the level rate picks the label: a positive rate prints as "Zulage", a
        ' negative one as "Nachlass", and a zero rate writes no adjustment rows.
        If NLStuf2 > 0 Then
            NL_text = "Zulage"
        End If

        'NL = Gp * NL Stufe2 / 100
        Dim NLzgp As Decimal = 0

        If NLStuf2 = 0 Then
        Else
            ' Example: gp2 1000.00 with NLStuf2 -2.5 gives -25.00, so the new subtotal is 975.00.
            ' Midpoints round away from zero, so a half cent rounds up in absolute value.
            NLzgp = System.Math.Round(gp2 * NLStuf2 / 100, 2, MidpointRounding.AwayFromZero)

            mrow = LLDRUCK.Tables("POSITION").NewRow
            mrow("Verbindung") = Verbindung
            mrow("Verteiler") = verteiler_nr
            mrow("GRUPPE") = "222"
            mrow("OZ") = ""
            mrow("KURZTEXT") = NL_text
            mrow("NL") = NLStuf2.ToString("##0.0000") & " %"
            mrow("GP") = NLzgp.ToString("###,###,##0.00")
            If gp2 = 0 Then mrow("GP") = ""
            LLDRUCK.Tables("POSITION").Rows.Add(mrow)
            ' The same adjustment is added to gp3, gp4, gp5 and gpn, so every enclosing subtotal
            ' and the grand total include it without recomputing.
            gp2 = System.Math.Round(gp2 + NLzgp, 2, MidpointRounding.AwayFromZero)
            'Hochrechnen
            gp3 = System.Math.Round(gp3 + NLzgp, 2, MidpointRounding.AwayFromZero)
            gp4 = System.Math.Round(gp4 + NLzgp, 2, MidpointRounding.AwayFromZero)
            gp5 = System.Math.Round(gp5 + NLzgp, 2, MidpointRounding.AwayFromZero)
            gpn = System.Math.Round(gpn + NLzgp, 2, MidpointRounding.AwayFromZero)

            mrow = LLDRUCK.Tables("POSITION").NewRow
            mrow("Verbindung") = Verbindung
            mrow("Verteiler") = verteiler_nr
            mrow("GRUPPE") = "223"
            mrow("OZ") = ""
            mrow("KURZTEXT") = "Neue Zwischensumme"
            mrow("GP") = gp2.ToString("###,###,##0.00")
            If gp2 = 0 Then mrow("GP") = ""
            LLDRUCK.Tables("POSITION").Rows.Add(mrow)

        End If

        ' Records the closed level for L_GRZUS. GP here is the amount after any adjustment, and ST
        ' "2" marks the level.
        Dim mrowstus As DataRow
        mrowstus = dtSTUS.NewRow
        mrowstus("OZ") = start_s2
        If dr_ozn <> "" Then
            mrowstus("OZ") = dr_ozn
        End If
        mrowstus("KT") = start_t2
        mrowstus("GP") = gp2.ToString("###,###,##0.00")
        mrowstus("ST") = "2"
        mrowstus("GP_VOR") = gp2_vor.ToString("###,###,##0.00")
        mrowstus("GP_NEU") = gp2_neu.ToString("###,###,##0.00")
        ' Clears the old and new amounts of this level and of every lower level so the next
        ' level-2 group starts empty.
        gp2_vor = 0
        gp1_vor = 0
        gp2_neu = 0
        gp1_neu = 0
        dtSTUS.Rows.Add(mrowstus)
        ' Clearing poanz_merker re-enables the tsm_JSTU separator in the next heading routine.
        poanz_merker = 0
        gp1 = 0
        gp2 = 0
    End Sub

    ''' <summary>
    ''' Opens a level-3 heading and resets the accumulators of level 3 and below.
    ''' </summary>
    Private Sub L_GR130()


        Dim calT2 As String = ""
        Dim calT3 As String = ""
        If CB_SS.Checked = False Then Exit Sub
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, "", "", "", "")
        ' calT2 and calT3 are read afterwards as the short and long text of the heading.
        L_OZEIN(G_DROZ, calT2, calT3, G_DROZ)
        ' A negative DollarStatus sets stufe3_fehlt, which makes L_GR230 skip this level's
        ' subtotal, and no heading row is written.
        If DollarStatus < 0 Then
            stufe3_fehlt = True
            Exit Sub
        End If
        stufe3_fehlt = False
        ' With tsm_HSTU set, a 999 row is emitted when no level 4 is in use and there is more than
        ' one position. poanz_merker then stops the tsm_JSTU branch from adding a second 999 row.
        If tsm_HSTU.Checked Then
            If G_OZST4 = 0 And AnzPos > 1 Then
                L_GR999()
                poanz_merker = 1
                gp3 = 0
                gp2 = 0
                gp1 = 0
            End If
        End If
        If poanz_merker = 0 Then
            If tsm_JSTU.Checked Then
                L_GR999()
            End If
        End If
        ' The accumulators are cleared on every path, not only after the separator.
        gp3 = 0
        gp2 = 0
        gp1 = 0
        Dim mrow As DataRow = LLDRUCK.Tables("POSITION").NewRow
        mrow("Verbindung") = Verbindung
        mrow("Verteiler") = verteiler_nr
        mrow("GRUPPE") = "130"
        mrow("OZ") = G_DROZ
        mrow("KURZTEXT") = calT2
        mrow("LANGTEXT") = calT3
        ' The long text is blanked on the row rather than omitted, so the column stays present.
        If CB_LT.Checked = False Then mrow("LANGTEXT") = ""
        ' Saved for L_GR230, which prints these as the subtotal's number and text.
        start_s3 = G_ST3
        start_t3 = calT2
        LLDRUCK.Tables("POSITION").Rows.Add(mrow)
    End Sub

    ''' <summary>
    ''' Closes level 3 in the same way as L_GR220, prefixing only levels 5 and 4, and adds any
    ''' adjustment to gp4, gp5 and gpn.
    ''' </summary>
    Private Sub L_GR230()
        If stufe3_fehlt Then Exit Sub
        If start_s3 = "" Then Exit Sub
        If CB_SS.Checked = False Then Exit Sub
        If gp3 = 0 Then Exit Sub

        Dim mrow As DataRow = LLDRUCK.Tables("POSITION").NewRow
        mrow("Verbindung") = Verbindung
        mrow("Verteiler") = verteiler_nr

        If start_s5 <> "" Then
            start_s3 = start_s5 & "." & start_s4 & "." & start_s3
        ElseIf start_s4 <> "" Then
            start_s3 = start_s4 & "." & start_s3
        End If
        mrow("GRUPPE") = "230"
        mrow("OZ") = start_s3
        mrow("KURZTEXT") = start_t3
        mrow("GP") = gp3.ToString("###,###,##0.00")

        mrow("GP_VOR") = gp3_vor.ToString("###,###,##0.00")
        mrow("GP_NEU") = gp3_neu.ToString("###,###,##0.00")

        If gp3 = 0 Then mrow("GP") = ""
        LLDRUCK.Tables("POSITION").Rows.Add(mrow)

        Dim dr_ozn As String = ""
        L_DRUCK_OZ(start_s3, "3", dr_ozn)
        'OZ kopf fuellen
        If dr_ozn <> "" Then
            mrow("OZ") = dr_ozn
        End If
        'Nachlas_Zulage
        Dim NL_text As String = "Nachlass"
        If NLStuf3 > 0 Then
            NL_text = "Zulage"


        End If

        Dim NLzgp As Decimal = 0
        ' A zero NLStuf3 skips both the adjustment row and the new subtotal row.
        If NLStuf3 = 0 Then
        Else
            'NL = Gp * NL Stufe3 / 100
            NLzgp = System.Math.Round(gp3 * NLStuf3 / 100, 2, MidpointRounding.AwayFromZero)
            mrow = LLDRUCK.Tables("POSITION").NewRow
            mrow("Verbindung") = Verbindung
            mrow("Verteiler") = verteiler_nr
            mrow("GRUPPE") = "222"
            mrow("OZ") = ""
            mrow("KURZTEXT") = NL_text
            mrow("NL") = NLStuf3.ToString("##0.0000") & " %"
            mrow("GP") = NLzgp.ToString("###,###,##0.00")
            If gp3 = 0 Then mrow("GP") = ""
            LLDRUCK.Tables("POSITION").Rows.Add(mrow)
            gp3 = System.Math.Round(gp3 + NLzgp, 2, MidpointRounding.AwayFromZero)
            'Hochrechnen
            gp4 = System.Math.Round(gp4 + NLzgp, 2, MidpointRounding.AwayFromZero)
            gp5 = System.Math.Round(gp5 + NLzgp, 2, MidpointRounding.AwayFromZero)
            gpn = System.Math.Round(gpn + NLzgp, 2, MidpointRounding.AwayFromZero)

            mrow = LLDRUCK.Tables("POSITION").NewRow
            mrow("Verbindung") = Verbindung
            mrow("Verteiler") = verteiler_nr
            mrow("GRUPPE") = "223"
            mrow("OZ") = ""
            mrow("KURZTEXT") = "Neue Zwischensumme"
            mrow("GP") = gp3.ToString("###,###,##0.00")
            If gp3 = 0 Then mrow("GP") = ""
            LLDRUCK.Tables("POSITION").Rows.Add(mrow)
        End If
        Dim mrowstus As DataRow
        mrowstus = dtSTUS.NewRow
        mrowstus("OZ") = start_s3
        If dr_ozn <> "" Then
            mrowstus("OZ") = dr_ozn
        End If
        mrowstus("KT") = start_t3
        mrowstus("GP") = gp3.ToString("###,###,##0.00")
        mrowstus("ST") = "3"
        mrowstus("GP_VOR") = gp3_vor.ToString("###,###,##0.00")
        mrowstus("GP_NEU") = gp3_neu.ToString("###,###,##0.00")
        ' Resets levels 1 to 3, leaving higher levels accumulating.
        gp3_vor = 0
        gp2_vor = 0
        gp1_vor = 0

        gp3_neu = 0
        gp2_neu = 0
        gp1_neu = 0
        dtSTUS.Rows.Add(mrowstus)
        poanz_merker = 0
        gp1 = 0
        gp2 = 0
        gp3 = 0
    End Sub

    ''' <summary>
    ''' Opens a level-4 heading. The separator condition checks G_OZST5, the only level above 4.
    ''' </summary>
    Private Sub L_GR140()


        Dim calT2 As String = ""
        Dim calT3 As String = ""
        If CB_SS.Checked = False Then Exit Sub
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, "", "", "", "", "")
        L_OZEIN(G_DROZ, calT2, calT3, G_DROZ)

        ' A negative DollarStatus sets stufe4_fehlt so that L_GR240 writes nothing for this level.
        If DollarStatus < 0 Then
            stufe4_fehlt = True
            Exit Sub
        End If
        stufe4_fehlt = False

        If tsm_HSTU.Checked Then
            If G_OZST5 = 0 And AnzPos > 1 Then
                L_GR999()
                poanz_merker = 1
                gp4 = 0
                gp3 = 0
                gp2 = 0
                gp1 = 0
            End If
        End If
        If poanz_merker = 0 Then
            If tsm_JSTU.Checked Then
                L_GR999()
            End If
        End If
        gp4 = 0
        gp3 = 0
        gp2 = 0
        gp1 = 0
        Dim mrow As DataRow = LLDRUCK.Tables("POSITION").NewRow
        mrow("Verbindung") = Verbindung
        mrow("Verteiler") = verteiler_nr
        mrow("GRUPPE") = "140"
        mrow("OZ") = G_DROZ
        mrow("KURZTEXT") = calT2
        mrow("LANGTEXT") = calT3
        If CB_LT.Checked = False Then mrow("LANGTEXT") = ""
        ' start_s4 holds only this level's part; L_GR240 prefixes level 5 later.
        start_s4 = G_ST4
        start_t4 = calT2
        LLDRUCK.Tables("POSITION").Rows.Add(mrow)
    End Sub

    ''' <summary>
    ''' Closes level 4. Unlike levels 2 and 3, L_DRUCK_OZ is not called, so both the printed row and
    ''' dtSTUS keep the composed start_s4.
    ''' </summary>
    Private Sub L_GR240()
        If stufe4_fehlt Then Exit Sub
        If start_s4 = "" Then Exit Sub
        If CB_SS.Checked = False Then Exit Sub
        If gp4 = 0 Then Exit Sub

        Dim mrow As DataRow = LLDRUCK.Tables("POSITION").NewRow
        mrow("Verbindung") = Verbindung
        mrow("Verteiler") = verteiler_nr

        If start_s5 <> "" Then
            start_s4 = start_s5 & "." & start_s4
        End If
        mrow("GRUPPE") = "240"
        mrow("OZ") = start_s4
        mrow("KURZTEXT") = start_t4
        mrow("GP") = gp4.ToString("###,###,##0.00")

        mrow("GP_VOR") = gp4_vor.ToString("###,###,##0.00")
        mrow("GP_NEU") = gp4_neu.ToString("###,###,##0.00")

        If gp4 = 0 Then mrow("GP") = ""
        LLDRUCK.Tables("POSITION").Rows.Add(mrow)

        'Nachlas_Zulage
        Dim NL_text As String = "Nachlass"
        If NLStuf4 > 0 Then
            NL_text = "Zulage"


        End If

        Dim NLzgp As Decimal = 0
        If NLStuf4 = 0 Then
        Else
            'NL = Gp * NL Stufe4 / 100
            NLzgp = System.Math.Round(gp4 * NLStuf4 / 100, 2, MidpointRounding.AwayFromZero)
            mrow = LLDRUCK.Tables("POSITION").NewRow
            mrow("Verbindung") = Verbindung
            mrow("Verteiler") = verteiler_nr
            mrow("GRUPPE") = "222"
            mrow("OZ") = ""
            mrow("KURZTEXT") = NL_text
            mrow("NL") = NLStuf4.ToString("##0.0000") & " %"
            mrow("GP") = NLzgp.ToString("###,###,##0.00")
            If gp4 = 0 Then mrow("GP") = ""
            LLDRUCK.Tables("POSITION").Rows.Add(mrow)
            gp4 = System.Math.Round(gp4 + NLzgp, 2, MidpointRounding.AwayFromZero)
            'Hochrechnen
            gp5 = System.Math.Round(gp5 + NLzgp, 2, MidpointRounding.AwayFromZero)
            gpn = System.Math.Round(gpn + NLzgp, 2, MidpointRounding.AwayFromZero)

            mrow = LLDRUCK.Tables("POSITION").NewRow
            mrow("Verbindung") = Verbindung
            mrow("Verteiler") = verteiler_nr
            mrow("GRUPPE") = "223"
            mrow("OZ") = ""
            mrow("KURZTEXT") = "Neue Zwischensumme"
            mrow("GP") = gp4.ToString("###,###,##0.00")
            If gp4 = 0 Then mrow("GP") = ""
            LLDRUCK.Tables("POSITION").Rows.Add(mrow)
        End If

        Dim mrowstus As DataRow
        mrowstus = dtSTUS.NewRow
        mrowstus("OZ") = start_s4
        mrowstus("KT") = start_t4
        mrowstus("GP") = gp4.ToString("###,###,##0.00")
        mrowstus("ST") = "4"
        mrowstus("GP_VOR") = gp4_vor.ToString("###,###,##0.00")
        mrowstus("GP_NEU") = gp4_neu.ToString("###,###,##0.00")
        gp4_vor = 0
        gp3_vor = 0
        gp2_vor = 0
        gp1_vor = 0
        gp4_neu = 0
        gp3_neu = 0
        gp2_neu = 0
        gp1_neu = 0
        dtSTUS.Rows.Add(mrowstus)
        poanz_merker = 0
        gp1 = 0
        gp2 = 0
        gp3 = 0
        gp4 = 0
    End Sub

    ''' <summary>
    ''' Opens the top level. With no higher level to check, tsm_HSTU emits a separator whenever more
    ''' than one position exists.
    ''' </summary>
    Private Sub L_GR150()
        Dim calT2 As String = ""
        Dim calT3 As String = ""
        If CB_SS.Checked = False Then Exit Sub
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, "", "", "", "", "", "")
        L_OZEIN(G_DROZ, calT2, calT3, G_DROZ)
        ' A negative DollarStatus sets stufe5_fehlt so that L_GR250 writes nothing for this level.
        If DollarStatus < 0 Then
            stufe5_fehlt = True
            Exit Sub
        End If
        stufe5_fehlt = False
        If tsm_HSTU.Checked Then
            If AnzPos > 1 Then
                L_GR999()
                poanz_merker = 1
                gp5 = 0
                gp4 = 0
                gp3 = 0
                gp2 = 0
                gp1 = 0
            End If
        End If
        If poanz_merker = 0 Then
            If tsm_JSTU.Checked Then
                L_GR999()
            End If
        End If
        gp5 = 0
        gp4 = 0
        gp3 = 0
        gp2 = 0
        gp1 = 0
        Dim mrow As DataRow = LLDRUCK.Tables("POSITION").NewRow
        mrow("Verbindung") = Verbindung
        mrow("Verteiler") = verteiler_nr
        mrow("GRUPPE") = "150"
        mrow("OZ") = G_DROZ
        mrow("KURZTEXT") = calT2
        mrow("LANGTEXT") = calT3
        If CB_LT.Checked = False Then mrow("LANGTEXT") = ""
        ' start_s5 is read by every lower closing routine as the leading part of the composed
        ' number.
        start_s5 = G_ST5
        start_t5 = calT2
        LLDRUCK.Tables("POSITION").Rows.Add(mrow)
    End Sub

    ''' <summary>
    ''' Closes the top level. No discount or surcharge step exists here, so gp5 is printed as
    ''' accumulated.
    ''' </summary>
    Private Sub L_GR250()
        If stufe5_fehlt Then Exit Sub
        If start_s5 = "" Then Exit Sub
        If CB_SS.Checked = False Then Exit Sub
        If gp5 = 0 Then Exit Sub

        Dim mrow As DataRow = LLDRUCK.Tables("POSITION").NewRow
        mrow("Verbindung") = Verbindung
        mrow("Verteiler") = verteiler_nr

        mrow("GRUPPE") = "250"
        mrow("OZ") = start_s5
        mrow("KURZTEXT") = start_t5
        mrow("GP") = gp5.ToString("###,###,##0.00")

        mrow("GP_VOR") = gp5_vor.ToString("###,###,##0.00")
        mrow("GP_NEU") = gp5_neu.ToString("###,###,##0.00")

        If gp5 = 0 Then mrow("GP") = ""
        LLDRUCK.Tables("POSITION").Rows.Add(mrow)


        ' The row with ST "5" is added after all lower-level rows of the same group, because those
        ' levels were closed earlier.
        Dim mrowstus As DataRow
        mrowstus = dtSTUS.NewRow
        mrowstus("OZ") = start_s5
        mrowstus("KT") = start_t5
        mrowstus("GP") = gp5.ToString("###,###,##0.00")
        mrowstus("ST") = "5"

        mrowstus("GP_VOR") = gp5_vor.ToString("###,###,##0.00")
        mrowstus("GP_NEU") = gp5_neu.ToString("###,###,##0.00")
        ' Resets every level's old and new amounts and accumulators, since the top level encloses
        ' all of them.
        gp5_vor = 0
        gp4_vor = 0
        gp3_vor = 0
        gp2_vor = 0
        gp1_vor = 0
        gp5_neu = 0
        gp4_neu = 0
        gp3_neu = 0
        gp2_neu = 0
        gp1_neu = 0
        dtSTUS.Rows.Add(mrowstus)
        poanz_merker = 0
        gp1 = 0
        gp2 = 0
        gp3 = 0
        gp4 = 0
        gp5 = 0
    End Sub

    ''' <summary>
    ''' Writes a row that carries only the link fields and group "999". Callers use it as a
    ''' separator between groups.
    ''' </summary>
    Private Sub L_GR999()
        Dim mrow As DataRow
        mrow = LLDRUCK.Tables("POSITION").NewRow
        mrow("Verbindung") = Verbindung
        mrow("Verteiler") = verteiler_nr
        mrow("GRUPPE") = "999"
        LLDRUCK.Tables("POSITION").Rows.Add(mrow)
    End Sub

    ''' <summary>
    ''' Writes the summary block. It is skipped for type "G" or flat-rate invoices, when subtotals
    ''' are off, when level 1 is unused, or when no level was closed.
    ''' </summary>
    Private Sub L_GRZUS()

        If (DD_ART.Value = "G" Or PauschalRechnung = True) Then Exit Sub

        If CB_SS.Checked = False Then Exit Sub
        If G_OZST1 = 0 Then Exit Sub
        If dtSTUS.Rows.Count = 0 Then Exit Sub

        If tsm_ZUS.Checked Then
            L_GR999()
        End If


        Dim mrow As DataRow = LLDRUCK.Tables("POSITION").NewRow

        mrow("Verbindung") = Verbindung
        mrow("Verteiler") = verteiler_nr
        mrow("GRUPPE") = "400"
        mrow("OZ") = ""
        mrow("KURZTEXT") = "Zusammenstellung:"
        ' The heading row gets an explicit blank GP only when gpn is zero.
        If gpn = 0 Then mrow("GP") = ""
        LLDRUCK.Tables("POSITION").Rows.Add(mrow)

        ' Picks the highest numbered level in use; e.g. G_OZST3 > 0 with levels 4 and 5 unused
        ' gives 3.
        Dim gpz As Integer = 0
        'letzte GP
        If G_OZST5 > 0 Then
            gpz = 5
        ElseIf G_OZST4 > 0 Then
            gpz = 4
        ElseIf G_OZST3 > 0 Then
            gpz = 3
        ElseIf G_OZST2 > 0 Then
            gpz = 2
        ElseIf G_OZST1 > 0 Then
            gpz = 1
        End If

        If gpz > 0 Then
            ' dtSTUS is replayed in the order the levels were closed. Rows on level gpz become
            ' group 410 and all others group 420, so the print can style the highest level
            ' differently.
            For Each rowstus As DataRow In dtSTUS.Rows

                Dim mrowz As DataRow


                mrowz = LLDRUCK.Tables("POSITION").NewRow
                mrowz("Verbindung") = Verbindung
                mrowz("Verteiler") = verteiler_nr
                If iBSInt(rowstus("ST")) = gpz Then
                    mrowz("GRUPPE") = "410"
                Else
                    mrowz("GRUPPE") = "420"
                End If

                mrowz("OZ") = rowstus("OZ")
                mrowz("KURZTEXT") = rowstus("KT")
                ' GP is copied as the text already formatted when the level was closed, not
                ' recomputed.
                mrowz("GP") = rowstus("GP")


                ' Stufenebene carries the level number so each summary line can be laid out by its
                ' depth.
                mrowz("Stufenebene") = rowstus("ST")

                LLDRUCK.Tables("POSITION").Rows.Add(mrowz)
            Next
        End If

        mrow = LLDRUCK.Tables("POSITION").NewRow

        mrow("Verbindung") = Verbindung
        mrow("Verteiler") = verteiler_nr
        mrow("GRUPPE") = "430"
        mrow("OZ") = ""
        mrow("KURZTEXT") = "Gesamtsumme"
        ' gpn is the running grand total and already includes every propagated discount or
        ' surcharge.
        mrow("GP") = gpn.ToString("###,###,##0.00")
        If gpn = 0 Then mrow("GP") = ""
        LLDRUCK.Tables("POSITION").Rows.Add(mrow)
    End Sub
End Class
