' Recalculates the component rows of the current position in the TLEIN grid, then the position's
' per-unit and total hours and amount, and keeps the project totals PR_GES_H and PR_GES_B in step.
' For positions not flagged NEP, the position's old totals are first subtracted from the project
' totals, using the unit sums as they stood before recalculation. Each row's nine quantity cells
' KA1 to KA9 are then priced against the class-level k1 to k9 rates and flags, and written back
' into the row's output cells. The new unit sums are scaled by LV_MENGE and added back to the
' project totals. A change in the unit amount marks the form as unsaved.
Imports System.Runtime.InteropServices
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABTK215
    Inherits iBSForm

    Public Sub L_RECHNEN()
        ' Returns before anything is read or written when ErfassungsArt is "E", so grid cells,
        ' labels and all totals stay as they were.
        If ErfassungsArt = "E" Then Exit Sub

        Dim KostStr As String = ""
        Dim Std_o_this As Decimal = 0
        Dim Std_u_this As Decimal = 0
        Dim Eps_o_this As Decimal = 0
        Dim Eps_u_this As Decimal = 0
        Dim faktor_ As Decimal = 0
        Dim belet_ As Decimal = 0
        Dim lt_menge_ As Decimal = 0
        Dim ltk_basismenge As Decimal
        Dim ltk_faktor As Decimal
        Dim Kost_Summe As Decimal = 0

        ' Snapshot of the unit amount before recalculation; the comparison at the end of the
        ' method uses it to decide whether the form becomes unsaved.
        Dim oz_ein_h_alt As Object = OZ_EIN_H
        Dim oz_ein_b_alt As Object = OZ_EIN_B

        Dim POS_NEP As Boolean = False
        ' If the NEP cell of the active PART row cannot be read, for example because there is no
        ' active row, a message is shown. POS_NEP then stays False, so the position is calculated
        ' like a regular one.
        Try
            If iBSBool(PART.ActiveRow.Cells("NEP").Value) Then POS_NEP = True
        Catch ex As Exception
            ASKText = ""
            ' ASKText is assembled item by item: T0 to T5 are text lines, B0 to B5 are buttons,
            ' with only T0 and B0 filled. BI is "W" here and "F" in the other two messages. ASK
            ' then shows the result.
            PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart nicht definiert!")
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
        End Try

        ' The empty Then branch skips the subtraction for NEP positions. For all others, the old
        ' position totals are taken out of PR_GES_H and PR_GES_B before OZ_EIN_H and OZ_EIN_B are
        ' reset. The block after the loop adds the new totals back, so the project totals change
        ' only by the difference. Without this step the position would be counted twice.
        If POS_NEP = True Then
        Else

            Try
                ' When the stored EP_ZIEL is zero, the total amount comes from the unit sum
                ' OZ_EIN_B; otherwise it comes from the EP_ZIEL field. Example: OZ_EIN_B 12.50 and
                ' LV_MENGE 4 give OZ_GES_B 50.00.
                If iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")) = 0 Then
                    OZ_GES_B = Math.Round(OZ_EIN_B * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                Else
                    OZ_GES_B = Math.Round(EP_ZIEL.Value * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                End If

                OZ_GES_H = Math.Round(OZ_EIN_H * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                PR_GES_H = PR_GES_H - OZ_GES_H
                PR_GES_B = PR_GES_B - OZ_GES_B
            Catch ex As Exception
                ' Any failure here, such as dtKABPOS having no rows, ends the method after the
                ' message, before the unit sums are reset or any grid row is touched.
                ASKText = ""
                PutItemID(ASKText, "T0", "Es ist momentan keine gültige Position eingestellt!")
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
                Exit Sub
            End Try
        End If

        ' The unit sums and the row counter restart at zero, because the loop only adds to them.
        OZ_EIN_H = 0
        OZ_EIN_B = 0 : TL_ANZ = 0

        Try


            ' Each row first has its five output cells blanked. KostStr then concatenates the SNR,
            ' BEZ and KA1 to KA9 cells. If any of this throws, KostStr is set to empty, so the row
            ' is treated as blank.
            For Each zeilen As UltraGridRow In TLEIN.Rows

                Try
                    zeilen.Cells("STD").Value = "" : zeilen.Cells("KOX").Value = "" : zeilen.Cells("EP_").Value = "" : zeilen.Cells("EPS").Value = "" : zeilen.Cells("ZUL").Value = ""
                    KostStr = zeilen.Cells("SNR").Value & zeilen.Cells("BEZ").Value & zeilen.Cells("KA1").Value & zeilen.Cells("KA2").Value & zeilen.Cells("KA3").Value & zeilen.Cells("KA4").Value & zeilen.Cells("KA5").Value & zeilen.Cells("KA6").Value & zeilen.Cells("KA7").Value & zeilen.Cells("KA8").Value & zeilen.Cells("KA9").Value
                Catch ex As Exception
                    KostStr = "" : Exit Try
                End Try

                ' A blank row is neither counted in TL_ANZ nor added to the sums, but its output
                ' cells have already been cleared.
                If KostStr = "" Then Continue For

                TL_ANZ = TL_ANZ + 1
                ' Std_u_this is not reset here because every branch of the KA1 block assigns it.
                Std_o_this = 0 : Eps_u_this = 0 : Eps_o_this = 0 : Kost_Summe = 0

                faktor_ = iBSDec(zeilen.Cells("FAK").Value)
                belet_ = iBSDec(zeilen.Cells("LEI").Value)
                ' A zero FAK or LEI counts as 1, so the divisions below cannot fail. Example: FAK
                ' 2 and LEI 4 give quot_ 0.5, ltk_faktor 0.25 and fa_quot_lt_k 2; fa_quot_lt_k is
                ' always just faktor_ rounded to 10 places.
                If faktor_ = 0 Then faktor_ = 1
                If belet_ = 0 Then belet_ = 1
                Dim quot_ As Decimal = Math.Round(faktor_ / belet_, 10, MidpointRounding.AwayFromZero)
                ltk_faktor = Math.Round(1 / belet_, 10, MidpointRounding.AwayFromZero)

                Dim fa_quot_lt_k As Decimal = Math.Round(faktor_ / 1, 10, MidpointRounding.AwayFromZero)

                lt_menge_ = iBSDec(zeilen.Cells("KA1").Value)
                Dim ka1_e_ges As Decimal
                Dim ka1_t_ges As Decimal

                ' The k1_mfa and k1_mls flags choose the multiplier. Both "T" use FAK/LEI, only
                ' mfa uses FAK, only mls uses 1/LEI, and neither leaves the quantity unscaled.
                ' Example with both set: KA1 8, k1_mln 30, k1_mlb 45, quot_ 0.5 give ka1_e_ges
                ' 120.00, ka1_t_ges 180.00 and Std_u_this 4.0000.
                If k1_mfa = "T" And k1_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k1_mln * quot_, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k1_mlb * quot_, 2, MidpointRounding.AwayFromZero)
                    Std_u_this = Math.Round(lt_menge_ * quot_, 4, MidpointRounding.AwayFromZero)
                ElseIf k1_mfa = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k1_mln * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k1_mlb * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                    Std_u_this = Math.Round(lt_menge_ * fa_quot_lt_k, 4, MidpointRounding.AwayFromZero)
                ElseIf k1_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k1_mln * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k1_mlb * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                    Std_u_this = Math.Round((lt_menge_ * ltk_faktor), 4, MidpointRounding.AwayFromZero)
                Else
                    ka1_e_ges = Math.Round(lt_menge_ * k1_mln, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k1_mlb, 2, MidpointRounding.AwayFromZero)
                    Std_u_this = Math.Round(lt_menge_, 4, MidpointRounding.AwayFromZero)
                End If

                ' Only the KA1 block feeds the STD and EPS cells. Its results also start the two
                ' running sums that the other eight cost blocks extend.
                Std_o_this = Std_u_this : Eps_u_this = ka1_t_ges
                Kost_Summe = Kost_Summe + ka1_e_ges : Eps_o_this = Eps_o_this + ka1_t_ges

                ' KA2 to KA9 repeat the same four-way choice, each with its own kN_mfa and kN_mls
                ' flags and kN_zfa and kN_zuf rates. They do not touch the STD values, and
                ' ka1_e_ges and ka1_t_ges are reused as scratch values for each block.
                lt_menge_ = iBSDec(zeilen.Cells("KA2").Value)

                If k2_mfa = "T" And k2_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k2_zfa * quot_, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k2_zuf * quot_, 2, MidpointRounding.AwayFromZero)
                ElseIf k2_mfa = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k2_zfa * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k2_zuf * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                ElseIf k2_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k2_zfa * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k2_zuf * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                Else
                    ka1_e_ges = Math.Round(lt_menge_ * k2_zfa, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k2_zuf, 2, MidpointRounding.AwayFromZero)
                End If

                ' Each part is rounded to two places before it is added, so the row sums are sums
                ' of rounded parts rather than a rounded sum.
                Kost_Summe = Kost_Summe + ka1_e_ges : Eps_o_this = Eps_o_this + ka1_t_ges

                lt_menge_ = iBSDec(zeilen.Cells("KA3").Value)

                If k3_mfa = "T" And k3_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k3_zfa * quot_, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k3_zuf * quot_, 2, MidpointRounding.AwayFromZero)
                ElseIf k3_mfa = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k3_zfa * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k3_zuf * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                ElseIf k3_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k3_zfa * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k3_zuf * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                Else
                    ka1_e_ges = Math.Round(lt_menge_ * k3_zfa, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k3_zuf, 2, MidpointRounding.AwayFromZero)
                End If

                Kost_Summe = Kost_Summe + ka1_e_ges : Eps_o_this = Eps_o_this + ka1_t_ges

                lt_menge_ = iBSDec(zeilen.Cells("KA4").Value)

                If k4_mfa = "T" And k4_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k4_zfa * quot_, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k4_zuf * quot_, 2, MidpointRounding.AwayFromZero)
                ElseIf k4_mfa = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k4_zfa * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k4_zuf * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                ElseIf k4_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k4_zfa * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k4_zuf * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                Else
                    ka1_e_ges = Math.Round(lt_menge_ * k4_zfa, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k4_zuf, 2, MidpointRounding.AwayFromZero)
                End If

                Kost_Summe = Kost_Summe + ka1_e_ges : Eps_o_this = Eps_o_this + ka1_t_ges

                lt_menge_ = iBSDec(zeilen.Cells("KA5").Value)

                If k5_mfa = "T" And k5_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k5_zfa * quot_, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k5_zuf * quot_, 2, MidpointRounding.AwayFromZero)
                ElseIf k5_mfa = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k5_zfa * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k5_zuf * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                ElseIf k5_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k5_zfa * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k5_zuf * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                Else
                    ka1_e_ges = Math.Round(lt_menge_ * k5_zfa, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k5_zuf, 2, MidpointRounding.AwayFromZero)
                End If

                Kost_Summe = Kost_Summe + ka1_e_ges : Eps_o_this = Eps_o_this + ka1_t_ges

                lt_menge_ = iBSDec(zeilen.Cells("KA6").Value)

                If k6_mfa = "T" And k6_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k6_zfa * quot_, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k6_zuf * quot_, 2, MidpointRounding.AwayFromZero)
                ElseIf k6_mfa = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k6_zfa * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k6_zuf * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                ElseIf k6_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k6_zfa * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k6_zuf * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                Else
                    ka1_e_ges = Math.Round(lt_menge_ * k6_zfa, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k6_zuf, 2, MidpointRounding.AwayFromZero)
                End If

                Kost_Summe = Kost_Summe + ka1_e_ges : Eps_o_this = Eps_o_this + ka1_t_ges

                lt_menge_ = iBSDec(zeilen.Cells("KA7").Value)

                If k7_mfa = "T" And k7_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k7_zfa * quot_, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k7_zuf * quot_, 2, MidpointRounding.AwayFromZero)
                ElseIf k7_mfa = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k7_zfa * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k7_zuf * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                ElseIf k7_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k7_zfa * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k7_zuf * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                Else
                    ka1_e_ges = Math.Round(lt_menge_ * k7_zfa, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k7_zuf, 2, MidpointRounding.AwayFromZero)
                End If

                Kost_Summe = Kost_Summe + ka1_e_ges : Eps_o_this = Eps_o_this + ka1_t_ges

                lt_menge_ = iBSDec(zeilen.Cells("KA8").Value)

                If k8_mfa = "T" And k8_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k8_zfa * quot_, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k8_zuf * quot_, 2, MidpointRounding.AwayFromZero)
                ElseIf k8_mfa = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k8_zfa * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k8_zuf * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                ElseIf k8_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k8_zfa * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k8_zuf * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                Else
                    ka1_e_ges = Math.Round(lt_menge_ * k8_zfa, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k8_zuf, 2, MidpointRounding.AwayFromZero)
                End If

                Kost_Summe = Kost_Summe + ka1_e_ges : Eps_o_this = Eps_o_this + ka1_t_ges

                lt_menge_ = iBSDec(zeilen.Cells("KA9").Value)

                If k9_mfa = "T" And k9_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k9_zfa * quot_, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k9_zuf * quot_, 2, MidpointRounding.AwayFromZero)
                ElseIf k9_mfa = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k9_zfa * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k9_zuf * fa_quot_lt_k, 2, MidpointRounding.AwayFromZero)
                ElseIf k9_mls = "T" Then
                    ka1_e_ges = Math.Round(lt_menge_ * k9_zfa * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k9_zuf * ltk_faktor, 2, MidpointRounding.AwayFromZero)
                Else
                    ka1_e_ges = Math.Round(lt_menge_ * k9_zfa, 2, MidpointRounding.AwayFromZero)
                    ka1_t_ges = Math.Round(lt_menge_ * k9_zuf, 2, MidpointRounding.AwayFromZero)
                End If

                Kost_Summe = Kost_Summe + ka1_e_ges : Eps_o_this = Eps_o_this + ka1_t_ges

                ' When the KA1 hours come out as zero, for instance because KA1 is empty, STD and
                ' EPS stay blank instead of showing zeros.
                If Std_o_this = 0 Then
                    zeilen.Cells("STD").Value = "" : zeilen.Cells("EPS").Value = ""
                Else
                    ' STD keeps four decimals while every other cell shows two. The format inserts
                    ' the current culture's group separator and always shows at least one integer
                    ' digit.
                    zeilen.Cells("STD").Value = Std_o_this.ToString("###,###,###,##0.0000")
                    zeilen.Cells("EPS").Value = Eps_u_this.ToString("###,###,###,##0.00")
                End If

                ' KOX holds the sum of the nine ka1_e_ges values, EP_ holds the sum of the
                ' ka1_t_ges values, and ZUL is their difference. With the KA1 example alone, KOX
                ' is 120.00, EP_ is 180.00 and ZUL is 60.00.
                zeilen.Cells("KOX").Value = Kost_Summe.ToString("###,###,###,##0.00")
                zeilen.Cells("ZUL").Value = iBSDec(Eps_o_this - Kost_Summe).ToString("###,###,###,##0.00")
                zeilen.Cells("EP_").Value = Eps_o_this.ToString("###,###,###,##0.00")

                ' The four-decimal hours value feeds the unit hour sum, which is only rounded to
                ' two places for display.
                OZ_EIN_H = OZ_EIN_H + Std_o_this
                OZ_EIN_B = OZ_EIN_B + Eps_o_this

            Next

        Catch ex As Exception
            ' An exception in the loop outside the inner Try is reported through Fehlermeldung,
            ' and the method ends before the labels, position totals and project totals are
            ' written.
            Dim st As New System.Diagnostics.StackTrace
            Dim fehl As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' EIN_H and EIN_B show the new unit sums with two decimals and a fixed unit suffix.
        EIN_H.Value = OZ_EIN_H.ToString("###,###,###,##0.00") + " h"
        EIN_B.Value = OZ_EIN_B.ToString("###,###,###,##0.00") + " €"

        Try
            ' NEP positions skip this block, so GES_H, GES_B and the project totals keep their
            ' values.
            If POS_NEP = True Then
                Exit Try
            Else
                ' The same formulas as before the loop, now applied to the new unit sums, are
                ' added back to the project totals. Example: an old OZ_GES_B of 50.00 was
                ' subtracted, and a new unit amount of 15.00 with LV_MENGE 4 adds 60.00, so
                ' PR_GES_B rises by 10.00 in all.
                If iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")) = 0 Then
                    OZ_GES_B = Math.Round(OZ_EIN_B * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                Else
                    OZ_GES_B = Math.Round(iBSDec(EP_ZIEL.Value) * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                End If

                OZ_GES_H = Math.Round(OZ_EIN_H * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                PR_GES_H = PR_GES_H + OZ_GES_H
                PR_GES_B = PR_GES_B + OZ_GES_B

                GES_H.Value = OZ_GES_H.ToString("###,###,###,##0.00") + " h"
                GES_B.Value = OZ_GES_B.ToString("###,###,###,##0.00") + " €"
            End If

        Catch ex As Exception

            ASKText = ""
            ' This message appears when the position data cannot be read while computing the new
            ' totals. The unit labels have already been updated at that point.
            PutItemID(ASKText, "T0", "Die Positionsart dieser Position ist nicht vorhanden!")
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

        End Try
        ' Only a change in the unit amount marks the form as unsaved, by assigning LEPO to
        ' NochNichtGespeichert; a change in hours alone does not.
        If oz_ein_b_alt <> OZ_EIN_B Then
            NochNichtGespeichert = LEPO
        End If
    End Sub

End Class
