Option Explicit On
Imports combit.ListLabel27
Imports GL.GLModule

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Closes a level-3 group: a 230 subtotal row, then a percentage row (232) and a new-subtotal
    ''' row (233) when NLStufe3 is nonzero, then a dtSTUSU entry and a reset of the lower totals.
    ''' </summary>
    Private Sub L_GR230()
        ' Nothing is written when structure sums are off, when level 3 was flagged as missing, or
        ' when no level-3 group is open.
        If CB_STUSU.Checked = False Then Exit Sub
        If stufe3_fehlt = True Then Exit Sub
        If start_s3 = "" Then Exit Sub

        ' A zero total clears the lower totals and the counter, and the row is kept only when
        ' DD_ART is "A" and CB_EP is checked. Otherwise the method returns before any dtSTUSU
        ' entry is made, and USStufe3 stays set.
        If gp3 = 0 Then
            gp1 = 0 : gp2 = 0
            poanz_merker = 0
            If DD_ART.Value = "A" And CB_EP.Checked = True Then
            Else
                Exit Sub
            End If
        End If

        Dim DRNEU As DataRow = LLDRUCK.Tables("POSITION").NewRow
        DRNEU("Verbindung") = Verbindung

        ' Prefixes the higher level numbers, e.g. start_s5 "01", start_s4 "02" and start_s3 "03"
        ' give "01.02.03". start_s3 itself is overwritten, so the dtSTUSU entry below also gets
        ' the composed number.
        If start_s5 <> "" Then
            start_s3 = start_s5 & "." & start_s4 & "." & start_s3
        ElseIf start_s4 <> "" Then
            start_s3 = start_s4 & "." & start_s3
        End If

        DRNEU("GRUPPE") = "230"
        DRNEU("OZ") = start_s3
        DRNEU("KURZTEXT") = start_t3
        DRNEU("GP") = gp3.ToString("###,###,##0.00")

        '======================================================================
        '== Sonderprüfung: OZ in Startliste zurückgenommen ?               ====
        '======================================================================
        Dim SOZNEU As String = "" : L_DRUCK_OZ(start_s3, "3", SOZNEU)
        ' L_DRUCK_OZ may return a replacement number in SOZNEU. It replaces the printed OZ here
        ' and the dtSTUSU OZ further down.
        If SOZNEU <> "" Then DRNEU("OZ") = SOZNEU

        '======================================================================
        '== BELEGFELD GP SCHWARZ ???                                       ====
        '======================================================================
        If iBSDec(PAUSU.Value) > 0 Then gp3 = 0
        ' A positive PAUSU zeroes gp3 on the line above, so the amount is blanked here. That zero
        ' also makes the percentage amount computed below come out as 0.
        If gp3 = 0 Then
            DRNEU("GP") = ""
        End If

        '======================================================================
        '== EINTRAG AUFNEHMEN                                              ====
        '======================================================================
        LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)

        '======================================================================
        '== STATUS UMSATZSTEUER PRÜFEN                                     ====
        '======================================================================
        Dim ust_bez As String = "Nachlass"
        ' The label follows the sign of the percentage: a negative value stays "Nachlass" and a
        ' positive one becomes "Zulage". With USStufe3 set, the percentage is forced to 19 and the
        ' label becomes "Umsatzsteuer", because both statements after Then belong to the
        ' single-line If.
        If NLStufe3 > 0 Then ust_bez = "Zulage"
        If USStufe3 = True Then NLStufe3 = 19 : ust_bez = "Umsatzsteuer"
        Dim NLSU3 As Decimal = 0
        If NLStufe3 = 0 Then
        Else
            ' Example: gp3 = 1000.00 with NLStufe3 = -3 gives NLSU3 = -30.00, and with 19 it gives
            ' 190.00. Halves round away from zero, so 0.125 becomes 0.13.
            NLSU3 = Math.Round(gp3 * NLStufe3 / 100, 2, MidpointRounding.AwayFromZero)

            DRNEU = LLDRUCK.Tables("POSITION").NewRow
            DRNEU("Verbindung") = Verbindung

            DRNEU("GRUPPE") = "232"
            DRNEU("OZ") = ""
            DRNEU("KURZTEXT") = ust_bez
            ' The percentage is shown with two decimals followed by " %".
            DRNEU("NL") = NLStufe3.ToString("##0.00") & " %"
            DRNEU("GP") = NLSU3.ToString("###,###,##0.00")

            '==  Extra-Sonderausgabe  ==================================
            If gp3 = 0 Then DRNEU("GP") = ""
            ' With CB_EP unchecked, the underscore placeholders replace both fields and override
            ' the blank set for a zero total.
            If CB_EP.Checked = False Then DRNEU("NL") = "__________" : DRNEU("GP") = "____________________"

            LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)

            ' The amount flows into every still-open level total and into the grand total, so the
            ' level-4, level-5 and grand totals include it. Each sum is rounded to cents.
            gp3 = Math.Round(gp3 + NLSU3, 2, MidpointRounding.AwayFromZero)
            gp4 = Math.Round(gp4 + NLSU3, 2, MidpointRounding.AwayFromZero)
            gp5 = Math.Round(gp5 + NLSU3, 2, MidpointRounding.AwayFromZero)
            gpg = Math.Round(gpg + NLSU3, 2, MidpointRounding.AwayFromZero)

            ' ZwiSum is accumulated without rounding.
            ZwiSum = ZwiSum + NLSU3
            DRNEU = LLDRUCK.Tables("POSITION").NewRow
            DRNEU("Verbindung") = Verbindung

            DRNEU("GRUPPE") = "233"
            DRNEU("OZ") = ""
            DRNEU("KURZTEXT") = "Neue Zwischensumme"

            ' The new-subtotal row shows gp3 after the amount was added, e.g. 1000.00 + 190.00 =
            ' 1190.00.
            DRNEU("GP") = gp3.ToString("###,###,##0.00")

            '==  Extra-Sonderausgabe  ==================================
            If gp3 = 0 Then DRNEU("GP") = ""
            If CB_EP.Checked = False Then DRNEU("GP") = "____________________"

            LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)
        End If

        '######################################################################
        '### STRUKTURZEILEN-INFO SPEICHERN (STUSU), GP RESET BZW. KORREKTUR ###
        '######################################################################
        If USStufe3 = True Then
            ' VAT is printed but then taken out of all totals again. In the example, 1190.00 is
            ' printed, but 1000.00 goes into dtSTUSU and the higher levels. ZwiSum is not reduced.
            gp3 = gp3 - NLSU3
            gp4 = gp4 - NLSU3
            gp5 = gp5 - NLSU3
            gpg = gpg - NLSU3
        End If

        ' Records the level-3 group (number, text, formatted total, level "3") for the summary
        ' printed by L_GRGES.
        DRNEU = dtSTUSU.NewRow
        DRNEU("OZ") = start_s3
        If SOZNEU <> "" Then DRNEU("OZ") = SOZNEU
        DRNEU("KT") = start_t3
        DRNEU("GP") = gp3.ToString("###,###,##0.00")
        DRNEU("ST") = "3"
        dtSTUSU.Rows.Add(DRNEU)

        '##########################################################
        '### STRUKTURZEILEN-INFO SPEICHERN (STUSU), GP RESET PI ###
        '##########################################################
        poanz_merker = 0
        ' Only the totals up to level 3 are cleared, because gp4 and gp5 keep accumulating for
        ' their still-open groups.
        gp1 = 0 : gp2 = 0 : gp3 = 0
        USStufe3 = False

    End Sub

    ''' <summary>
    ''' Opens a level-4 group. It builds the full number, looks up its texts and writes a 140 header
    ''' row, after optional 999 separator rows and a reset of the totals up to level 4.
    ''' </summary>
    Private Sub L_GR140()
        If CB_STUSU.Checked = False Then Exit Sub

        ' An empty level-4 part clears the stored number and text, so L_GR240 later returns
        ' without writing anything.
        If G_ST4 = "" Then start_s4 = "" : start_t4 = "" : Exit Sub

        Dim T1 As String = "", L1 As String = ""
        ' G_DROZ is built by KAS113_RSHIFT from the level-5 and level-4 parts. L_OZEIN then
        ' supplies the short text T1 and the long text L1, and sets DollarStatus, where a negative
        ' value means the number was not found.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, "", "", "", "", "")
        L_OZEIN(G_DROZ, T1, L1, G_DROZ)

        '/-- Fehler aufgetreten (Stufe-4-OZ nicht in Struktur) ----------------------------
        If DollarStatus < 0 Then
            ' The warning entry, the hint count and stufe4_fehlt are set only when the warning
            ' option is checked. With the option off, the missing level is passed over silently.
            If tsm_WARNEN_02.Checked = True Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ + "<-- Stufe 4 ist nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlHinweise = AnzahlHinweise + 1
                stufe4_fehlt = True
            End If
        Else
            ' With tsm_HSTU checked and G_OZST5 = 0, a 999 row is written and poanz_merker is set
            ' to 1. That value keeps the tsm_JSTU branch below from writing a second 999 row.
            If tsm_HSTU.Checked = True Then
                If G_OZST5 = 0 Then
                    L_GR999() : gp4 = 0 : gp3 = 0 : gp2 = 0 : gp1 = 0 : poanz_merker = 1
                End If
            End If
            If poanz_merker = 0 Then
                If tsm_JSTU.Checked = True Then
                    L_GR999()
                End If
            End If

            ' The new level-4 group starts from zero. gp5 and gpg are not touched here.
            gp4 = 0 : gp3 = 0 : gp2 = 0 : gp1 = 0

            '/-- Setze Werte für neue Stufe-4-Position -----------------------------------
            Dim DRNEU As DataRow = LLDRUCK.Tables("POSITION").NewRow
            DRNEU("Verbindung") = Verbindung

            DRNEU("GRUPPE") = "140"
            DRNEU("OZ") = G_DROZ
            DRNEU("KURZTEXT") = T1
            DRNEU("LANGTEXT") = L1
            ' The RichTextBox converts the RTF long text to plain text for LANGTEXT_CPI. If L1
            ' cannot be loaded, the exception is swallowed and that column stays unset.
            Try
                RTB.Rtf = L1
                DRNEU("LANGTEXT_CPI") = RTB.Text
            Catch ex As Exception
            End Try

            ' Stored for L_GR240, which prints this number and text in the closing row.
            start_s4 = G_ST4
            start_t4 = T1

            '-- Aufnehmen ----------------------------------------------------------------
            LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)

        End If

    End Sub

    ''' <summary>
    ''' Closes a level-4 group in the same way as L_GR230, using groups 240/242/243 and the level-4
    ''' fields. It has no L_DRUCK_OZ replacement step.
    ''' </summary>
    Private Sub L_GR240()
        If CB_STUSU.Checked = False Then Exit Sub
        If stufe4_fehlt = True Then Exit Sub
        If start_s4 = "" Then Exit Sub

        If gp4 = 0 Then
            gp3 = 0 : gp2 = 0 : gp1 = 0
            poanz_merker = 0
            If DD_ART.Value = "A" And CB_EP.Checked = True Then
            Else
                Exit Sub
            End If
        End If

        Dim DRNEU As DataRow = LLDRUCK.Tables("POSITION").NewRow
        DRNEU("Verbindung") = Verbindung

        ' Only the level-5 number is prefixed, e.g. "01" and "02" give "01.02". start_s4 is
        ' overwritten, and the dtSTUSU entry uses the composed value.
        If start_s5 <> "" Then
            start_s4 = start_s5 & "." & start_s4
        End If

        DRNEU("GRUPPE") = "240"
        DRNEU("OZ") = start_s4
        DRNEU("KURZTEXT") = start_t4
        DRNEU("GP") = gp4.ToString("###,###,##0.00")

        '======================================================================
        '== BELEGFELD GP SCHWARZ ???                                       ====
        '======================================================================
        If iBSDec(PAUSU.Value) > 0 Then gp4 = 0
        ' As at level 3, a positive PAUSU has just zeroed gp4, which blanks this amount and makes
        ' any percentage amount below 0.
        If gp4 = 0 Then
            DRNEU("GP") = ""
        End If

        '======================================================================
        '== EINTRAG AUFNEHMEN                                              ====
        '======================================================================
        LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)

        '======================================================================
        '== STATUS UMSATZSTEUER PRÜFEN                                     ====
        '======================================================================
        Dim ust_bez As String = "Nachlass"
        If NLStufe4 > 0 Then ust_bez = "Zulage"
        ' USStufe4 forces 19 percent and the VAT label, with the same sign rule for
        ' Nachlass/Zulage as level 3.
        If USStufe4 = True Then NLStufe4 = 19 : ust_bez = "Umsatzsteuer"
        Dim NLSU4 As Decimal = 0.0
        If NLStufe4 = 0 Then
        Else
            ' Example: gp4 = 2500.00 with 19 percent gives 475.00.
            NLSU4 = Math.Round(gp4 * NLStufe4 / 100, 2, MidpointRounding.AwayFromZero)

            DRNEU = LLDRUCK.Tables("POSITION").NewRow
            DRNEU("Verbindung") = Verbindung

            DRNEU("GRUPPE") = "242"
            DRNEU("OZ") = ""
            DRNEU("KURZTEXT") = ust_bez
            DRNEU("NL") = NLStufe4.ToString("##0.00") & " %"
            DRNEU("GP") = NLSU4.ToString("###,###,##0.00")

            '==  Extra-Sonderausgabe  ==================================
            If gp4 = 0 Then DRNEU("GP") = ""
            If CB_EP.Checked = False Then DRNEU("NL") = "__________" : DRNEU("GP") = "____________________"

            LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)

            ' gp3 is not updated because the level-3 group is already closed. Only the level-4,
            ' level-5 and grand totals receive the amount.
            gp4 = Math.Round(gp4 + NLSU4, 2, MidpointRounding.AwayFromZero)
            gp5 = Math.Round(gp5 + NLSU4, 2, MidpointRounding.AwayFromZero)
            gpg = Math.Round(gpg + NLSU4, 2, MidpointRounding.AwayFromZero)

            ZwiSum = ZwiSum + NLSU4
            DRNEU = LLDRUCK.Tables("POSITION").NewRow
            DRNEU("Verbindung") = Verbindung

            DRNEU("GRUPPE") = "243"
            DRNEU("OZ") = ""
            DRNEU("KURZTEXT") = "Neue Zwischensumme"
            DRNEU("GP") = gp4.ToString("###,###,##0.00")

            '==  Extra-Sonderausgabe  ==================================
            If gp4 = 0 Then DRNEU("GP") = ""
            If CB_EP.Checked = False Then DRNEU("GP") = "____________________"

            LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)
        End If


        '######################################################################
        '### STRUKTURZEILEN-INFO SPEICHERN (STUSU), GP RESET BZW. KORREKTUR ###
        '######################################################################
        If USStufe4 = True Then
            ' The VAT amount is printed but removed again from the level-4, level-5 and grand
            ' totals, so dtSTUSU keeps the net value.
            gp4 = gp4 - NLSU4
            gp5 = gp5 - NLSU4
            gpg = gpg - NLSU4
        End If

        DRNEU = dtSTUSU.NewRow
        DRNEU("OZ") = start_s4
        DRNEU("KT") = start_t4
        DRNEU("GP") = gp4.ToString("###,###,##0.00")
        DRNEU("ST") = "4"
        dtSTUSU.Rows.Add(DRNEU)

        '##########################################################
        '### STRUKTURZEILEN-INFO SPEICHERN (STUSU), GP RESET PI ###
        '##########################################################
        poanz_merker = 0
        ' Clears every total up to level 4. gp5 and gpg carry on for the enclosing level-5 group.
        gp1 = 0 : gp2 = 0 : gp3 = 0 : gp4 = 0
        USStufe4 = False

    End Sub

    ''' <summary>
    ''' Opens a level-5 group with a 150 header row, following the same steps as L_GR140 but with
    ''' only the level-5 part.
    ''' </summary>
    Private Sub L_GR150()
        If CB_STUSU.Checked = False Then Exit Sub

        ' An empty level-5 part clears the stored number and text, so L_GR250 later returns early.
        If G_ST5 = "" Then start_s5 = "" : start_t5 = "" : Exit Sub

        Dim T1 As String = "", L1 As String = ""
        ' Only G_ST5 is passed, so the looked-up number covers the top level alone.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, "", "", "", "", "", "")
        L_OZEIN(G_DROZ, T1, L1, G_DROZ)
        '/-- Fehler aufgetreten (Stufe-5-OZ nicht in Struktur) ----------------------------
        If DollarStatus < 0 Then
            ' As at level 4, stufe5_fehlt and the warning are set only when the warning option is
            ' checked.
            If tsm_WARNEN_02.Checked = True Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ + "<-- Stufe 5 ist nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlHinweise = AnzahlHinweise + 1
                stufe5_fehlt = True
            End If
        Else
            '/-- Startliste Szenario -- Keine Position vorhanden , Gruppe 999 hinzufügen !!! -------------
            If tsm_HSTU.Checked = True Then
                ' Unlike level 4, the 999 row here does not depend on G_OZST5. poanz_merker = 1
                ' then suppresses the second 999 row from the tsm_JSTU branch.
                L_GR999()                      '-- Gruppe 999
                'WENN DIE OZ NICHT ÜBERSPRUNGEN WERDEN SOLL FOLGENDE Z. AUSKOMMENTIEREN
                gp5 = 0 : gp4 = 0 : gp3 = 0 : gp2 = 0 : gp1 = 0 : poanz_merker = 1
            End If
            '/-- Postenliste Szenario --- Position vorhanden , Gruppe 999 hinzufügen !!! -----------------
            If poanz_merker = 0 Then
                ' tsm_JSTU adds the separator only when tsm_HSTU did not already write one.
                If tsm_JSTU.Checked = True Then
                    L_GR999()
                End If
            End If

            ' All level totals restart at zero for the new top-level group. gpg keeps
            ' accumulating.
            gp5 = 0 : gp4 = 0 : gp3 = 0 : gp2 = 0 : gp1 = 0

            '/-- Setze Werte für neue Stufe-5-Position -----------------------------------
            Dim DRNEU As DataRow = LLDRUCK.Tables("POSITION").NewRow
            DRNEU("Verbindung") = Verbindung

            DRNEU("GRUPPE") = "150"
            DRNEU("OZ") = G_DROZ
            DRNEU("KURZTEXT") = T1
            DRNEU("LANGTEXT") = L1
            Try
                RTB.Rtf = L1
                DRNEU("LANGTEXT_CPI") = RTB.Text
            Catch ex As Exception
            End Try

            ' Stored for L_GR250's closing row.
            start_s5 = G_ST5
            start_t5 = T1

            '-- Aufnehmen ----------------------------------------------------------------
            LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)

        End If


    End Sub

    ''' <summary>
    ''' Closes a level-5 group with a 250 subtotal row. When NLStufe5 is nonzero, it also writes a
    ''' 252 row and a 253 new-subtotal row. There is no VAT branch, the label is always "Nachlass"
    ''' whatever the sign, and nothing is taken back out afterwards.
    ''' </summary>
    Private Sub L_GR250()
        If CB_STUSU.Checked = False Then Exit Sub
        If stufe5_fehlt = True Then Exit Sub
        If start_s5 = "" Then Exit Sub

        ' A zero level-5 total is printed only for DD_ART "A" with CB_EP checked. Otherwise no row
        ' and no dtSTUSU entry are made.
        If gp5 = 0 Then
            gp4 = 0 : gp3 = 0 : gp2 = 0 : gp1 = 0
            poanz_merker = 0
            If DD_ART.Value = "A" And CB_EP.Checked = True Then
            Else
                Exit Sub
            End If
        End If


        Dim DRNEU As DataRow = LLDRUCK.Tables("POSITION").NewRow
        DRNEU("Verbindung") = Verbindung

        DRNEU("GRUPPE") = "250"
        DRNEU("OZ") = start_s5
        DRNEU("KURZTEXT") = start_t5
        DRNEU("GP") = gp5.ToString("###,###,##0.00")

        '======================================================================
        '== BELEGFELD GP SCHWARZ ???                                       ====
        '======================================================================
        If iBSDec(PAUSU.Value) > 0 Then gp5 = 0
        ' A positive PAUSU zeroes gp5 just above, so the amount is blank and any percentage amount
        ' below is 0.
        If gp5 = 0 Then
            DRNEU("GP") = ""
        End If

        '======================================================================
        '== EINTRAG AUFNEHMEN                                              ====
        '======================================================================
        LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)

        '======================================================================
        '== STATUS NACHLASS PRÜFEN                                         ====
        '======================================================================
        If NLStufe5 = 0 Then
        Else
            ' Example: gp5 = 800.00 with NLStufe5 = -5 gives -40.00, and the new subtotal becomes
            ' 760.00.
            Dim NLSU5 As Decimal = Math.Round(gp5 * NLStufe5 / 100, 2, MidpointRounding.AwayFromZero)

            DRNEU = LLDRUCK.Tables("POSITION").NewRow
            DRNEU("Verbindung") = Verbindung

            DRNEU("GRUPPE") = "252"
            DRNEU("OZ") = ""
            DRNEU("KURZTEXT") = "Nachlass"
            DRNEU("NL") = NLStufe5.ToString("##0.00") & " %"
            DRNEU("GP") = NLSU5.ToString("###,###,##0.00")

            '==  Extra-Sonderausgabe  ==================================
            If gp5 = 0 Then DRNEU("GP") = ""
            If CB_EP.Checked = False Then DRNEU("NL") = "__________" : DRNEU("GP") = "____________________"

            LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)

            ' Only gp5 and gpg receive the amount, because all lower levels are already closed.
            gp5 = Math.Round(gp5 + NLSU5, 2, MidpointRounding.AwayFromZero)
            gpg = Math.Round(gpg + NLSU5, 2, MidpointRounding.AwayFromZero)

            ZwiSum = ZwiSum + NLSU5
            DRNEU = LLDRUCK.Tables("POSITION").NewRow
            DRNEU("Verbindung") = Verbindung

            DRNEU("GRUPPE") = "253"
            DRNEU("OZ") = ""
            DRNEU("KURZTEXT") = "Neue Zwischensumme"
            DRNEU("GP") = gp5.ToString("###,###,##0.00")

            '==  Extra-Sonderausgabe  ==================================
            If gp5 = 0 Then DRNEU("GP") = ""
            If CB_EP.Checked = False Then DRNEU("GP") = "____________________"
            LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)
        End If

        '######################################################################
        '### STRUKTURZEILEN-INFO SPEICHERN (STUSU)                          ###
        '######################################################################
        Dim DRNEU2 As DataRow = dtSTUSU.NewRow
        ' Records the level-5 group with level "5". Its total includes the percentage amount.
        DRNEU2("OZ") = start_s5
        DRNEU2("KT") = start_t5
        DRNEU2("GP") = gp5.ToString("###,###,##0.00")
        DRNEU2("ST") = "5"

        dtSTUSU.Rows.Add(DRNEU2)

        '##########################################################
        '### STRUKTURZEILEN-INFO SPEICHERN (STUSU), GP RESET PI ###
        '##########################################################
        poanz_merker = 0
        ' Clears every level total. gpg is left for L_GRGES.
        gp1 = 0 : gp2 = 0 : gp3 = 0 : gp4 = 0 : gp5 = 0
        USStufe5 = False

    End Sub

    ''' <summary>
    ''' Writes a 999 separator row that carries only Verbindung and the group. All other columns
    ''' keep their defaults.
    ''' </summary>
    Private Sub L_GR999()
        Dim DRNEU As DataRow = LLDRUCK.Tables("POSITION").NewRow
        DRNEU("Verbindung") = Verbindung

        DRNEU("GRUPPE") = "999"

        LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)
    End Sub

    ''' <summary>
    ''' Finishes the print data. It writes a 999 row, a 400 header and one row per dtSTUSU entry
    ''' when structure sums are on and a level is in use. It then writes the 430 net-total row,
    ''' calls L_GRNAL and adds the five placeholder rows.
    ''' </summary>
    Private Sub L_GRGES()
        If CB_STUSU.Checked = False Then

        End If

        ' Picks the deepest level in use by testing G_OZST5 down to G_OZST1. For example, G_OZST5
        ' = 0 and G_OZST4 = 2 give 4, and 0 remains when none is positive.
        Dim stufe As Integer = 0
        If G_OZST5 > 0 Then
            stufe = 5
        ElseIf G_OZST4 > 0 Then
            stufe = 4
        ElseIf G_OZST3 > 0 Then
            stufe = 3
        ElseIf G_OZST2 > 0 Then
            stufe = 2
        ElseIf G_OZST1 > 0 Then
            stufe = 1
        End If

        '/======================================================================
        '/== STUSU DRUCKEN                                                  ====
        '/======================================================================
        If CB_STUSU.Checked = True Then
            ' The summary starts only when a level is in use: first a 999 row, then the 400 header
            ' row.
            If stufe > 0 Then L_GR999()

            If stufe > 0 Then
                Dim DRNEU2 As DataRow
                DRNEU2 = LLDRUCK.Tables("POSITION").NewRow
                DRNEU2("Verbindung") = Verbindung

                DRNEU2("GRUPPE") = "400"
                LLDRUCK.Tables("POSITION").Rows.Add(DRNEU2)

                For Each row As DataRow In dtSTUSU.Rows
                    DRNEU2 = LLDRUCK.Tables("POSITION").NewRow
                    DRNEU2("Verbindung") = Verbindung

                    ' Entries are copied in the order the groups were closed. Entries for the
                    ' deepest level get group 410, and all other levels get 420.
                    If iBSInt(row.Item("ST")) = stufe Then
                        DRNEU2("GRUPPE") = "410"
                    Else
                        DRNEU2("GRUPPE") = "420"
                    End If

                    DRNEU2("OZ") = row.Item("OZ")
                    DRNEU2("KURZTEXT") = row.Item("KT")
                    ' The GP overrides below apply in order: a zero grand total blanks the amount,
                    ' CB_EP unchecked writes underscores, and a positive PAUSU blanks it again, so
                    ' PAUSU takes precedence.
                    DRNEU2("GP") = row.Item("GP")
                    '======================================================================
                    '== BELEGFELD GP Keine Summe in Stufe wenn Gesamt 0,0              ====
                    '======================================================================
                    If gpg = 0 Then DRNEU2("GP") = ""

                    '======================================================================
                    '== BELEGFELDER BLANKO ???                                         ====
                    '======================================================================
                    If CB_EP.Checked = False Then DRNEU2("GP") = "____________________"

                    '======================================================================
                    '== BELEGFELD GP SCHWARZ ???                                       ====
                    '======================================================================
                    If iBSDec(PAUSU.Value) > 0 Then DRNEU2("GP") = ""

                    '=====================================================================
                    '=== HIER NEP SUMMEN (Einzelteile pro Stufe) EINFÜGEN
                    '=====================================================================
                    If iBSStr(row.Item("NS")).Trim = "" Then
                        ' An empty or whitespace-only NS is written as a single space.
                        DRNEU2("NEP_Summe") = " "
                    Else
                        DRNEU2("NEP_Summe") = row.Item("NS")
                    End If
                    ' Passes on the level number from ST so each summary row keeps its depth.
                    DRNEU2("Stufenebene") = (row.Item("ST"))

                    LLDRUCK.Tables("POSITION").Rows.Add(DRNEU2)
                Next
            End If

        End If

        ' A positive PAUSU replaces the computed grand total, so the net total and gpn_onl show
        ' that value instead.
        If iBSDec(PAUSU.Value) > 0 Then
            gpg = iBSDec(PAUSU.Value)
        End If
        gpn_onl = gpg

        '/======================================================================
        '/== SUMMEN DRUCKEN                                                 ====
        '/======================================================================
        Dim DRNEU As DataRow = LLDRUCK.Tables("POSITION").NewRow
        DRNEU("Verbindung") = Verbindung

        DRNEU("GRUPPE") = "430"
        DRNEU("OZ") = ""
        DRNEU("KURZTEXT") = "Angebotssumme Netto"
        DRNEU("GP") = gpg.ToString("###,###,##0.00")
        ' A zero total prints blank. Underscores are used only when CB_EP is unchecked and no
        ' PAUSU is set, e.g. gpg 0, CB_EP off and PAUSU 0 give the underscore line.
        If gpg = 0 Then DRNEU("GP") = ""
        If CB_EP.Checked = False And iBSDec(PAUSU.Value) = 0 Then DRNEU("GP") = "____________________"
        LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)

        '==  Ablauf Berechnungen für Zuschläge  ==================================
        gpn_org = gpg


        '/======================================================================
        '/== ANSPRECHPARTNER DRUCKEN                                        ====
        '/======================================================================
        L_GRNAL()


        '/======================================================================
        '/== HINWEIS-PLATZHALTER DRUCKEN                                    ====
        '/======================================================================
        DRNEU = LLDRUCK.Tables("POSITION").NewRow
        ' Each of the five placeholder rows (460, 470, 480, 485, 490) carries the same H_ENDE
        ' content, as RTF when RTF_AKTIV is set and as plain text otherwise. They differ only in
        ' their group code.
        DRNEU("Verbindung") = Verbindung

        DRNEU("GRUPPE") = "460"
        DRNEU("OZ") = ""
        If RTF_AKTIV = True Then
            DRNEU("LANGTEXT") = H_ENDE.Rtf
        Else
            DRNEU("LANGTEXT") = H_ENDE.Text
        End If
        DRNEU("GP") = ""
        LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)


        '== REGELPLATZHALTER DRUCKEN ========================================================
        DRNEU = LLDRUCK.Tables("POSITION").NewRow
        DRNEU("Verbindung") = Verbindung

        DRNEU("GRUPPE") = "470"
        DRNEU("OZ") = ""
        If RTF_AKTIV = True Then
            DRNEU("LANGTEXT") = H_ENDE.Rtf
        Else
            DRNEU("LANGTEXT") = H_ENDE.Text
        End If
        DRNEU("GP") = ""
        LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)

        '== USER--PLATZHALTER DRUCKEN =======================================================
        DRNEU = LLDRUCK.Tables("POSITION").NewRow
        DRNEU("Verbindung") = Verbindung

        DRNEU("GRUPPE") = "480"
        DRNEU("OZ") = ""
        If RTF_AKTIV = True Then
            DRNEU("LANGTEXT") = H_ENDE.Rtf
        Else
            DRNEU("LANGTEXT") = H_ENDE.Text
        End If
        DRNEU("GP") = ""
        LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)


        '== GDS-PLATZHALTER DRUCKEN =======================================================
        DRNEU = LLDRUCK.Tables("POSITION").NewRow
        DRNEU("Verbindung") = Verbindung

        DRNEU("GRUPPE") = "485"
        DRNEU("OZ") = ""
        If RTF_AKTIV = True Then
            DRNEU("LANGTEXT") = H_ENDE.Rtf
        Else
            DRNEU("LANGTEXT") = H_ENDE.Text
        End If
        DRNEU("GP") = ""
        LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)


        '== TRÄGER-PLATZHALTER DRUCKEN ======================================================
        DRNEU = LLDRUCK.Tables("POSITION").NewRow
        DRNEU("Verbindung") = Verbindung

        ' Rows are added in call order, so this placeholder is always the last row written by
        ' L_GRGES.
        DRNEU("GRUPPE") = "490"
        DRNEU("OZ") = ""
        If RTF_AKTIV = True Then
            DRNEU("LANGTEXT") = H_ENDE.Rtf
        Else
            DRNEU("LANGTEXT") = H_ENDE.Text
        End If
        DRNEU("GP") = ""
        LLDRUCK.Tables("POSITION").Rows.Add(DRNEU)

    End Sub


End Class
