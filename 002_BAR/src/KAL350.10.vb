' Turns one position row into print rows for a List & Label report and adds its amounts to running
' totals. L_GR300 first settles the position's quantity, based on DD_ART and DD_MKZ. Whenever one
' of the level values G_ST5..G_ST1 differs from its start_s counterpart, it runs other L_GR
' routines first, re-running KAS113.KAS113_LSHIFT between them. It then derives the unit price
' (EP) and total price (GP), logs warnings to dtPROTO, and appends rows with GRUPPE codes to
' LLDRUCK's POSITION table. It depends on state shared across calls: SummeProzent is built up by
' earlier surcharge positions and used by later percent positions, so rows must arrive in document
' order.
Imports vb = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports System.Windows.Forms

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vorbelegen der Felder / Combo´s"


#End Region

#Region "Unterroutinen"

    Private Sub L_GR300(_drpos As DataRow)
        ' Rows with KZ_MAS_AUS "T" return before any counter, protocol entry, print row or total
        ' is touched.
        If GL.iBSStr(_drpos.Item("KZ_MAS_AUS")) = "T" Then
            Exit Sub
        End If
        Dim dEP As Decimal = 0
        Dim dGP As Decimal = 0
        Dim dMenge As Decimal = 0
        Dim dEP_Org As Decimal = 0

        Dim sKurztext As String
        Dim sLangtext As String
        Dim sLangtext_CPI As String = ""
        Dim sME As String
        Dim dGPVor As Decimal = 0
        Dim dGPNeu As Decimal = 0
        Dim sPA As String

        ' Percent positions ("%" exactly, or "pro"/"proz" in any case) take SummeProzent as their
        ' EP, but only when it is nonzero. With a zero sum they fall through to the normal
        ' quantity branch.
        If (GL.iBSStr(_drpos.Item("DIM")).Trim = "%" Or GL.iBSStr(_drpos.Item("DIM")).Trim.ToLower = "pro" Or GL.iBSStr(_drpos.Item("DIM")).Trim.ToLower = "proz") AndAlso SummeProzent <> 0 Then
            _drpos.Item("EP_FAK") = SummeProzent
            dMenge = GL.iBSDec(_drpos.Item("LV_MENGE"))
            Try
                ' Looks ahead one row in dtKABPOS. If the next row is also a percent position,
                ' SummeProzent is kept so it can serve as that row's base too; otherwise it is
                ' reset. On the last row the index is out of range, the empty Catch swallows the
                ' error, and SummeProzent stays as it is.
                If GL.iBSStr(dtKABPOS.Rows(AktuellePosition + 1).Item("DIM")).Trim = "%" Or GL.iBSStr(dtKABPOS.Rows(AktuellePosition + 1).Item("DIM")).Trim.ToLower = "pro" Or GL.iBSStr(dtKABPOS.Rows(AktuellePosition + 1).Item("DIM")).Trim.ToLower = "proz" Then
                Else
                    SummeProzent = 0
                End If
            Catch EX As Exception

            End Try
        Else
            ' In DD_ART "B" every position uses BlattMenge, and DD_MKZ is not consulted.
            If DD_ART.Value = "B" Then
                dMenge = BlattMenge
            Else
                If DD_MKZ.Value = "3" Then ' 3 = Listenmenge
                    ' dMenge is taken from L_KABMED. A zero quantity ends processing here unless
                    ' tsm_ME0 is checked.
                    L_KABMED(_drpos.Item("OZ"), dMenge, _drpos.Item("EP_FAK"), _drpos.Item("STD_VOR"))
                    If dMenge = 0 And Not tsm_ME0.Checked Then
                        Exit Sub
                    End If
                ElseIf DD_MKZ.Value = "8" Then ' 8 = Menge aus dem Kalkulator
                    ' A nonzero SF_MENGE on the row wins; L_MENGE_KTM is asked only when it is
                    ' zero.
                    If GL.iBSDec(_drpos.Item("SF_MENGE")) = 0 Then
                        L_MENGE_KTM(_drpos.Item("OZ"), dMenge)
                        If dMenge = 0 And Not tsm_ME0.Checked Then
                            Exit Sub
                        End If
                    Else
                        dMenge = GL.iBSDec(_drpos.Item("SF_MENGE"))
                    End If
                ElseIf DD_MKZ.Value = "9" Then ' 9 = LV-Meng
                    dMenge = GL.iBSDec(_drpos.Item("LV_MENGE"))
                ElseIf DD_MKZ.Value = "2" Then
                    ' Mode 2 calls L_KABMED first and then follows the mode 8 path. Unlike mode 8,
                    ' a zero quantity here stops processing regardless of tsm_ME0. Any other
                    ' DD_MKZ value leaves dMenge at 0.
                    L_KABMED(_drpos.Item("OZ"), dMenge, _drpos.Item("EP_FAK"), _drpos.Item("STD_VOR"))
                    If GL.iBSDec(_drpos.Item("SF_MENGE")) = 0 Then
                        L_MENGE_KTM(_drpos.Item("OZ"), dMenge)
                        If dMenge = 0 Then
                            Exit Sub
                        End If
                    Else
                        dMenge = GL.iBSDec(_drpos.Item("SF_MENGE"))
                    End If

                End If
            End If
        End If

        ' Both counters are raised for every position that got past the quantity checks, including
        ' one dropped later for a zero EP_FAK.
        poanz_merker = poanz_merker + 1
        AnzPos = AnzPos + 1

        sPA = ""

        ' The level checks run from 5 down to 1, and a change at a higher level also runs the
        ' routines the lower levels use. KAS113_LSHIFT is called again with this row's OZ before
        ' each of L_GR140, L_GR130, L_GR120 and L_GR110, so that call order has to be kept.
        If G_ST5 <> start_s5 Then
            L_GR210()
            L_GR220()
            L_GR230()
            L_GR240()
            L_GR250()
            L_GR150()
            KAS113.KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            L_GR140()
            KAS113.KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            L_GR130()
            KAS113.KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            L_GR120()
            KAS113.KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            L_GR110()
        End If

        ' Level 4 change: same pattern as level 5, without L_GR250, L_GR150 and the leading shift.
        If G_ST4 <> start_s4 Then
            L_GR210()
            L_GR220()
            L_GR230()
            L_GR240()
            L_GR140()
            KAS113.KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            L_GR130()
            KAS113.KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            L_GR120()
            KAS113.KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            L_GR110()
        End If

        ' Level 3 change: L_GR210 to L_GR230, then L_GR130, L_GR120 and L_GR110 with shifts
        ' between them.
        If G_ST3 <> start_s3 Then
            L_GR210()
            L_GR220()
            L_GR230()
            L_GR130()
            KAS113.KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            L_GR120()
            KAS113.KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            L_GR110()
        End If

        If G_ST2 <> start_s2 Then
            L_GR210()
            L_GR220()
            L_GR120()
            KAS113.KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            L_GR110()
        End If

        ' Level 1 change only runs L_GR210 and L_GR110, with no shift call between them.
        If G_ST1 <> start_s1 Then
            L_GR210()
            L_GR110()
        End If

        Try
            ' If the POSART lookup throws, the position prints with an empty POSART.
            L_LESE_PA(GL.iBSStr(_drpos.Item("POSART")).Trim, sPA)
        Catch ex As Exception
            sPA = ""
        End Try

        ' This shift runs for every position, whether or not any level changed. G_DROZ, used below
        ' in protocol texts and the OZ column, is read after it.
        KAS113.KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        sKurztext = GL.iBSStr(_drpos.Item("TEXT")).Trim
        ' With RTF_AKTIV the stored RTF_LANG is used. Only when it is empty (Nothing compares
        ' equal to "") is the plain LANG text put through RTB to get an RTF form. sLangtext_CPI
        ' stays "" when RTF_LANG has content.
        If RTF_AKTIV Then
            sLangtext = GL.iBSStr(_drpos.Item("RTF_LANG")).Trim
            If sLangtext = Nothing Then
                RTB.Text = GL.iBSStr(_drpos.Item("LANG")).Trim
                sLangtext = RTB.Rtf
                sLangtext_CPI = RTB.Text
            End If
        Else
            RTB.Text = GL.iBSStr(_drpos.Item("LANG")).Trim
            sLangtext = RTB.Rtf
            sLangtext_CPI = RTB.Text
        End If

        ' Unchecking CB_LT blanks both long text forms, so every print row gets empty LANGTEXT
        ' columns.
        If CB_LT.Checked = False Then
            sLangtext = ""
        End If

        If CB_LT.Checked = False Then
            sLangtext_CPI = ""
        End If

        sME = GL.iBSStr(_drpos.Item("DIM")).Trim
        dEP = GL.iBSDec(_drpos.Item("EP_FAK"))

        ' dEP can be raised by PROZENT further down; dEP_Org keeps the untouched EP_FAK for the
        ' EP_Org column and the 312 row.
        dEP_Org = GL.iBSDec(_drpos.Item("EP_FAK"))

        Try
            Dim dEP_VOR As Decimal = GL.iBSDec(_drpos.Item("EP_FAK"))
            Dim dEP_KAL As Decimal = GL.iBSDec(_drpos.Item("EP_KAL"))
            ' A nonzero EP_ZIEL replaces EP_KAL as the reference. No warning is logged when the
            ' reference is zero. Example: EP_FAK 12.50, EP_KAL 12.40, EP_ZIEL 0 logs a mismatch
            ' line.
            If GL.iBSDec(_drpos.Item("EP_ZIEL")) <> 0 Then
                dEP_KAL = GL.iBSDec(_drpos.Item("EP_ZIEL"))
            End If

            If dEP <> dEP_KAL And dEP_KAL <> 0 Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & "<-- Der EP (Faktura) dieser Position (=" & dEP_VOR.ToString("###,###,##0.00") & " €) ist ungleich dem kalkulierten bzw. Ziel-EP (=" & dEP_KAL.ToString("###,###,##0.00") & " €)!"
                dtPROTO.Rows.Add(drPROTO)
                AnzFeh = AnzFeh + 1
            End If
        Catch ex As Exception

        End Try

        Try
            ' A zero EP_FAK is always logged. With tsm_EP0 the position then leaves before any
            ' print row or total, though AnzPos was already counted. An exception here also ends
            ' the position silently.
            If GL.iBSDec(_drpos.Item("EP_FAK")) = 0 Then
                If tsm_EP0.Checked Then
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & "<-- Der EP (Faktura) dieser Position ist Null und wird nicht gedruckt!"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzFeh = AnzFeh + 1
                    Exit Sub
                Else
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & "<-- Der EP (Faktura) dieser Position ist Null!"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzFeh = AnzFeh + 1
                End If
            End If
        Catch ex As Exception
            Exit Sub
        End Try


        Dim dProzent As String = ""
        ' The surcharge is rounded to cents away from zero. Example: EP 10.00 with PROZENT 7.5
        ' gives 10.75. dProzent holds the formatted text, not a number.
        If GL.iBSDec(_drpos.Item("PROZENT")) <> 0 Then
            dEP = Math.Round(dEP + dEP * GL.iBSDec(_drpos.Item("PROZENT")) / 100, 2, MidpointRounding.AwayFromZero)
            dProzent = GL.iBSDec(_drpos.Item("PROZENT")).ToString("##0.00")
        End If

        ' Percent units divide by 100, and ktr_proz first scales the quantity, rounded to 3
        ' decimals. Example: EP 2000, quantity 3 % gives GP 60.00; with ktr_proz 50 it gives 2000
        ' × 1.5 / 100 = 30.00. This test applies even when SummeProzent was zero, so such a row's
        ' EP_FAK is divided by 100 too.
        If GL.iBSStr(_drpos.Item("DIM")).Trim = "%" Or GL.iBSStr(_drpos.Item("DIM")).Trim.ToLower = "pro" Or GL.iBSStr(_drpos.Item("DIM")).Trim.ToLower = "proz" Then
            If ktr_proz = 0 Then
                dGP = Math.Round(dEP * dMenge / 100, 2, MidpointRounding.AwayFromZero)
            Else
                dGP = Math.Round(dEP * Math.Round(((dMenge * ktr_proz) / 100), 3, MidpointRounding.AwayFromZero) / 100, 2, MidpointRounding.AwayFromZero)
            End If
        Else
            ' Normal units: EP 10.75, quantity 4 and ktr_proz 40 give a scaled quantity of 1.600
            ' and GP 17.20; without ktr_proz, GP is 43.00.
            If ktr_proz = 0 Then
                dGP = Math.Round(dEP * dMenge, 2, MidpointRounding.AwayFromZero)
            Else
                dGP = Math.Round(dEP * Math.Round(((dMenge * ktr_proz) / 100), 3, MidpointRounding.AwayFromZero), 2, MidpointRounding.AwayFromZero)
            End If
        End If

        ' Labour hours use the full dMenge, not the ktr_proz share, rounded per position before
        ' adding.
        Lohnstunden = Lohnstunden + Math.Round(GL.iBSDec(_drpos.Item("STD_VOR")) * dMenge, 2, MidpointRounding.AwayFromZero)

        ' Surcharge-flagged positions add their GP to SummeProzent, which a following percent
        ' position then uses as its EP.
        If GL.iBSBool(_drpos.Item("KZ_ZUSCHLAG")) Then
            SummeProzent = SummeProzent + dGP
        End If

        ' These warnings are logged only when verteiler_nr is 1. The negative-EP check sees the EP
        ' after the PROZENT surcharge.
        If verteiler_nr = 1 Then
            If dEP < 0 Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & "<-- EP ist kleiner Null!"
                dtPROTO.Rows.Add(drPROTO)
                AnzFeh = AnzFeh + 1
            End If

            If dMenge < 0 Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & "<-- Die Menge der Position ist kleiner Null!"
                dtPROTO.Rows.Add(drPROTO)
                AnzFeh = AnzFeh + 1
            End If

            Try
                ' The NEP, FIKTIV and NURTEXT flags are read from the first row of dtKABPOA, not
                ' from _drpos. If that table is empty, the exception is swallowed and nothing is
                ' logged. Each set flag adds GP to Summe_NEP again, so a row carrying two flags
                ' adds it twice.
                If GL.iBSBool(dtKABPOA.Rows(0).Item("NEP")) Then
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & "<-- Diese Position ist eine NEP Position (" & dGP.ToString("###,###,##0.00") & " €)!"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzFeh = AnzFeh + 1
                    Summe_NEP = Summe_NEP + dGP
                End If
            Catch ex As Exception

            End Try

            Try
                If GL.iBSBool(dtKABPOA.Rows(0).Item("FIKTIV")) Then
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & "<-- Diese Position ist eine Fikivposition (" & dGP.ToString("###,###,##0.00") & " €)!"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzFeh = AnzFeh + 1
                    Summe_NEP = Summe_NEP + dGP
                End If
            Catch ex As Exception

            End Try

            Try
                If GL.iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) Then
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & "<-- Diese Position ist eine Textposition (" & dGP.ToString("###,###,##0.00") & " €)!"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzFeh = AnzFeh + 1
                    Summe_NEP = Summe_NEP + dGP
                End If
            Catch ex As Exception

            End Try

        End If

        Dim drLD As DataRow

        ' Fills the Zuwachs columns of the first row, which becomes the GRUPPE 300 row in the
        ' loop. Example: dMenge 30, Zuwachs_Menge 5, EP 10, LV_MENGE 120 give MENGE_VOR 25, share
        ' 25.000 %, GP_VOR 250.00, GP_NEU 50.00 and GP_GES 300.00. dGPVor and dGPNeu feed the
        ' _vor/_neu totals.
        drLD = LLDRUCK.Tables("POSITION").NewRow
        If Zuwachs_Merker = True Then
            drLD.Item("MENGE_LV") = GL.iBSDec(_drpos.Item("LV_MENGE")).ToString("###,###,##0.000")
            drLD.Item("MENGE_VOR") = (dMenge - Zuwachs_Menge).ToString("###,###,##0.000")
            drLD.Item("MENGE_NEU") = Zuwachs_Menge.ToString("###,###,##0.000")

            If GL.iBSDec(_drpos.Item("LV_MENGE")) = 0 Then
                drLD.Item("MENGE_LV_FA_%") = ""
            Else
                drLD.Item("MENGE_LV_FA_%") = ((dMenge * 100) / GL.iBSDec(_drpos.Item("LV_MENGE"))).ToString("###,###,##0.000")
            End If

            ' GP_VOR is computed from the MENGE_VOR column just written, not from dMenge directly.
            drLD.Item("GP_VOR") = Math.Round(dEP * GL.iBSDec(drLD.Item("MENGE_VOR")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

            drLD.Item("GP_NEU") = Math.Round(dEP * Zuwachs_Menge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            drLD.Item("GP_GES") = (GL.iBSDec(drLD.Item("GP_VOR")) + GL.iBSDec(drLD.Item("GP_NEU"))).ToString("###,###,##0.00")
            dGPVor = GL.iBSDec(drLD.Item("GP_VOR"))
            dGPNeu = GL.iBSDec(drLD.Item("GP_NEU"))
        Else
            drLD.Item("MENGE_LV") = ""
            drLD.Item("MENGE_VOR") = ""
            drLD.Item("MENGE_NEU") = ""
            drLD.Item("MENGE_LV_FA_%") = ""
            drLD.Item("GP_VOR") = ""
            drLD.Item("GP_NEU") = ""
            ' Without Zuwachs, only GP_GES is set, as dMenge × dEP formatted without rounding,
            ' ktr_proz scaling or the percent division used for GP. The _vor/_neu parts are 0.
            drLD.Item("GP_GES") = (dMenge * dEP).ToString("###,###,##0.00")
            dGPVor = 0
            dGPNeu = 0
        End If

        ' iLoop 0 to 6 selects GRUPPE 300, 305, 310, 315, 320, 330 and 395, and iLoop 7 exits, so
        ' the bound of 100 is never reached. Only the 300 and 310 rows carry Zuwachs columns. The
        ' 395 row is created but never added, because the fill block skips iLoop 6.
        For iLoop As Integer = 0 To 100
            If iLoop = 0 Then
                drLD.Item("GRUPPE") = "300"
            ElseIf iLoop = 1 Then
                drLD = LLDRUCK.Tables("POSITION").NewRow
                drLD.Item("GRUPPE") = "305"
            ElseIf iLoop = 2 Then
                drLD = LLDRUCK.Tables("POSITION").NewRow
                drLD.Item("GRUPPE") = "310"
                If Zuwachs_Merker = True Then
                    drLD.Item("MENGE_LV") = GL.iBSDec(_drpos.Item("LV_MENGE")).ToString("###,###,##0.000")
                    drLD.Item("MENGE_VOR") = (dMenge - Zuwachs_Menge).ToString("###,###,##0.000")
                    drLD.Item("MENGE_NEU") = Zuwachs_Menge.ToString("###,###,##0.000")

                    If GL.iBSDec(_drpos.Item("LV_MENGE")) = 0 Then
                        drLD.Item("MENGE_LV_FA_%") = ""
                    Else
                        drLD.Item("MENGE_LV_FA_%") = ((dMenge * 100) / GL.iBSDec(_drpos.Item("LV_MENGE"))).ToString("###,###,##0.000")
                    End If

                    drLD.Item("GP_VOR") = Math.Round(dEP * GL.iBSDec(drLD.Item("MENGE_VOR")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                    drLD.Item("GP_NEU") = Math.Round(dEP * Zuwachs_Menge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    drLD.Item("GP_GES") = (GL.iBSDec(drLD.Item("GP_VOR")) + GL.iBSDec(drLD.Item("GP_NEU"))).ToString("###,###,##0.00")
                End If

            ElseIf iLoop = 3 Then
                drLD = LLDRUCK.Tables("POSITION").NewRow
                drLD.Item("GRUPPE") = "315"
            ElseIf iLoop = 4 Then
                drLD = LLDRUCK.Tables("POSITION").NewRow
                drLD.Item("GRUPPE") = "320"
            ElseIf iLoop = 5 Then
                drLD = LLDRUCK.Tables("POSITION").NewRow
                drLD.Item("GRUPPE") = "330"
            ElseIf iLoop = 6 Then
                drLD = LLDRUCK.Tables("POSITION").NewRow
                drLD.Item("GRUPPE") = "395"
            Else
                Exit For
            End If
            ' Columns common to every added row. A non-blank DRUCK_OZ replaces G_DROZ as the
            ' printed OZ.
            If iLoop <> 6 Then
                drLD.Item("Verbindung") = Verbindung
                drLD.Item("Verteiler") = verteiler_nr

                drLD.Item("OZ") = G_DROZ
                If GL.iBSStr(_drpos.Item("DRUCK_OZ")).Trim <> "" Then
                    drLD.Item("OZ") = GL.iBSStr(_drpos.Item("DRUCK_OZ")).Trim
                End If

                drLD.Item("KURZTEXT") = sKurztext
                drLD.Item("LANGTEXT") = sLangtext
                drLD.Item("LANGTEXT_CPI") = sLangtext_CPI

                If ktr_proz = 0 Then
                    ' FA_MENGE shows the ktr_proz share when one is set. Example: quantity 4 at 40
                    ' % prints 1.600.
                    drLD.Item("FA_MENGE") = dMenge.ToString("###,###,##0.000")
                Else
                    drLD.Item("FA_MENGE") = Math.Round(((dMenge * ktr_proz) / 100), 3, MidpointRounding.AwayFromZero).ToString("###,###,##0.000")
                End If
                drLD.Item("ME") = sME
                drLD.Item("EP") = dEP.ToString("###,###,##0.00")
                drLD.Item("GP") = dGP.ToString("###,###,##0.00")
                drLD.Item("GP_NUM") = dGP

                drLD.Item("POSART") = sPA
                drLD.Item("Prozent") = dProzent
                drLD.Item("EP_Org") = dEP_Org.ToString("###,###,##0.00")
                LLDRUCK.Tables("POSITION").Rows.Add(drLD)

                ' Right after the 310 row, the optional rows 311, 312, 313 and the 314 lines are
                ' added in that order. The 311 row repeats only the Zuwachs columns.
                If iLoop = 2 Then
                    If Zuwachs_Merker Then
                        drLD = LLDRUCK.Tables("POSITION").NewRow
                        drLD.Item("Verbindung") = Verbindung
                        drLD.Item("Verteiler") = verteiler_nr
                        drLD.Item("GRUPPE") = "311"
                        drLD.Item("Verbindung") = Verbindung
                        drLD.Item("MENGE_LV") = GL.iBSDec(_drpos.Item("LV_MENGE")).ToString("###,###,##0.000")
                        drLD.Item("MENGE_VOR") = (dMenge - Zuwachs_Menge).ToString("###,###,##0.000")
                        drLD.Item("MENGE_NEU") = Zuwachs_Menge.ToString("###,###,##0.000")

                        If GL.iBSDec(_drpos.Item("LV_MENGE")) = 0 Then
                            drLD.Item("MENGE_LV_FA_%") = ""
                        Else
                            drLD.Item("MENGE_LV_FA_%") = ((dMenge * 100) / GL.iBSDec(_drpos.Item("LV_MENGE"))).ToString("###,###,##0.000")
                        End If

                        drLD.Item("GP_VOR") = Math.Round(dEP * GL.iBSDec(drLD.Item("MENGE_VOR")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                        drLD.Item("GP_NEU") = Math.Round(dEP * Zuwachs_Menge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        drLD.Item("GP_GES") = (GL.iBSDec(drLD.Item("GP_VOR")) + GL.iBSDec(drLD.Item("GP_NEU"))).ToString("###,###,##0.00")
                        LLDRUCK.Tables("POSITION").Rows.Add(drLD)
                    End If

                    ' The 312 row appears only with tsm_DRUNA and a nonzero PROZENT. Its short
                    ' text states the percentage and the original EP, and sKurztext is restored
                    ' afterwards so later rows and the ZUGFeRD call get the position text.
                    If tsm_DRUNA.Checked And GL.iBSDec(_drpos.Item("PROZENT")) <> 0 Then
                        drLD = LLDRUCK.Tables("POSITION").NewRow
                        drLD.Item("Verbindung") = Verbindung
                        drLD.Item("Verteiler") = verteiler_nr

                        drLD.Item("GRUPPE") = "312"
                        drLD.Item("Verbindung") = Verbindung
                        drLD.Item("OZ") = G_DROZ
                        If GL.iBSStr(_drpos.Item("DRUCK_OZ")).Trim <> "" Then
                            drLD.Item("OZ") = GL.iBSStr(_drpos.Item("DRUCK_OZ")).Trim
                        End If
                        sKurztext = GL.iBSDec(_drpos.Item("PROZENT")).ToString("##0.0000") + " % auf 100 % EP = " + dEP_Org.ToString("###,###,##0.00") + " €"

                        drLD.Item("KURZTEXT") = sKurztext

                        drLD.Item("EP") = dEP_Org.ToString("###,###,##0.00")
                        drLD.Item("NL") = GL.iBSDec(_drpos.Item("PROZENT")).ToString("##0.0000")
                        LLDRUCK.Tables("POSITION").Rows.Add(drLD)
                        sKurztext = GL.iBSStr(_drpos.Item("TEXT")).Trim
                    End If

                    ' The 313 row states the total quantity and the ktr_proz share, e.g.
                    ' "Gesamtmenge=4,000 · davon 40,00 %". Its own KURZTEXT is written directly,
                    ' and sKurztext is reset after use.
                    If ktr_proz <> 0 Then
                        drLD = LLDRUCK.Tables("POSITION").NewRow
                        drLD.Item("Verbindung") = Verbindung
                        drLD.Item("Verteiler") = verteiler_nr

                        drLD.Item("GRUPPE") = "313"
                        drLD.Item("Verbindung") = Verbindung
                        drLD.Item("OZ") = G_DROZ
                        If GL.iBSStr(_drpos.Item("DRUCK_OZ")).Trim <> "" Then
                            drLD.Item("OZ") = GL.iBSStr(_drpos.Item("DRUCK_OZ")).Trim
                        End If

                        sKurztext = GL.iBSDec(_drpos.Item("PROZENT")).ToString("##0.0000") + " % auf 100 % EP = " + dEP_Org.ToString("###,###,##0.00") + " €"
                        drLD.Item("KURZTEXT") = "Gesamtmenge=" & dMenge.ToString("###,###,##0.000") & " · davon " & ktr_proz.ToString("#0.00") & " %"

                        LLDRUCK.Tables("POSITION").Rows.Add(drLD)
                        sKurztext = GL.iBSStr(_drpos.Item("TEXT")).Trim
                    End If
                End If

                If iLoop = 2 Then
                    ' Adds one 314 line per dtKABMED entry with this OZ and a BLATT between
                    ' H_BLVON and H_BLBIS. BLATT is compared as text, so sheet numbers only order
                    ' correctly if they have equal width.
                    If (CB_MRA.Checked = True) Then
                        Dim bSchreibe As Boolean = True
                        Dim sTerm As String = ""
                        Dim sErg As String = ""

                        For i As Integer = 0 To dtKABMED.Rows.Count - 1
                            If GL.iBSStr(dtKABMED.Rows(i).Item("BLATT")).Trim >= H_BLVON.Value And GL.iBSStr(dtKABMED.Rows(i).Item("BLATT")).Trim <= H_BLBIS.Value And GL.iBSStr(dtKABMED.Rows(i).Item("OZ")) = GL.iBSStr(_drpos.Item("OZ")) Then
                                sTerm = GL.iBSStr(dtKABMED.Rows(i).Item("TERM")).Trim
                                sErg = GL.iBSDec(dtKABMED.Rows(i).Item("ERG")).ToString("###,###,##0.000")
                                ' A zero result prints blank. This relies on the formatted text
                                ' using a comma decimal separator.
                                If sErg = "0,000" Then
                                    sErg = ""
                                End If
                                bSchreibe = True
                                ' "H" entries are never printed. "*" entries print only with
                                ' tsm_MRA_KOM, showing their KOM text and no result.
                                If GL.iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "H" Then
                                    bSchreibe = False
                                End If
                                If GL.iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "*" Then
                                    If tsm_MRA_KOM.Checked = True Then
                                        bSchreibe = True
                                        sTerm = GL.iBSStr(dtKABMED.Rows(i).Item("KOM")).Trim
                                        sErg = ""
                                    Else
                                        bSchreibe = False
                                    End If
                                End If

                                If bSchreibe = True Then
                                    drLD = LLDRUCK.Tables("POSITION").NewRow
                                    drLD.Item("Verbindung") = Verbindung
                                    drLD.Item("Verteiler") = verteiler_nr
                                    drLD.Item("GRUPPE") = "314"
                                    drLD.Item("Verbindung") = Verbindung
                                    drLD.Item("TERM") = sTerm
                                    drLD.Item("FA_MENGE") = sErg
                                    LLDRUCK.Tables("POSITION").Rows.Add(drLD)
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next
        ' Totals are updated only after all print rows are written. Every level total gp1..gp5 and
        ' gpn gets the same GP, and the _vor/_neu totals get the Zuwachs split, which is 0 without
        ' Zuwachs.
        gp1 = gp1 + dGP
        gp2 = gp2 + dGP
        gp3 = gp3 + dGP
        gp4 = gp4 + dGP
        gp5 = gp5 + dGP
        gpn = gpn + dGP
        gp1_vor = gp1_vor + dGPVor
        gp1_neu = gp1_neu + dGPNeu

        gp2_vor = gp2_vor + dGPVor
        gp2_neu = gp2_neu + dGPNeu

        gp3_vor = gp3_vor + dGPVor
        gp3_neu = gp3_neu + dGPNeu

        gp4_vor = gp4_vor + dGPVor
        gp4_neu = gp4_neu + dGPNeu
        gp5_vor = gp5_vor + dGPVor
        gp5_neu = gp5_neu + dGPNeu

        ' The e-invoice line receives the surcharged EP, the computed GP and the position's own
        ' short text.
        If CB_ZUG.Checked Or CB_XRECHNUNG.Checked Then
            L_ZUGFeRD_OZ(sME, dMenge, sKurztext, dEP, dGP)
        End If
    End Sub 'L_GR300

#End Region

End Class
