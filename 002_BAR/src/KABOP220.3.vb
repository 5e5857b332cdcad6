' Recalculates the price comparison for a project's positions, which are held in dtPOS, and shows
' the result in the OZANZ grid. L_RECHNEN first removes the TYP "S" summary rows left by an
' earlier run and zeroes the form-level totals. It then walks the positions in order, splits each
' row's OZ through KAS113_LSHIFT, and calls the L_GR routines whenever a level of that number
' differs from its start_s marker. For each row not of TYP "T" it derives the unit-price
' difference and the quantity amounts, and adds them into the per-level and grand totals. It then
' appends summary rows, rebinds the grid, formats and colours its cells, and writes two of the
' grand totals into the A_PROJEKT caption.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports CT
Imports CYLARIA.ENTW
Partial Friend Class KABOP220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Shares form fields with the L_GR routines and with KAS113_LSHIFT: the start_s markers, the
    ''' G_ fields and the gp totals. Old "S" rows are deleted and the totals zeroed at the start, so
    ''' a second run rebuilds the summary rows instead of adding another set beside the first.
    ''' </summary>
    Sub L_RECHNEN()

        ' Remembers which grid row was active so it can be re-activated after the grid is rebound
        ' at the end. With no active row, ActiveRow is Nothing and reading Index throws, so the
        ' position falls back to 0.
        Dim CURROW As Integer = 0
        Try
            CURROW = OZANZ.ActiveRow.Index
        Catch ex As Exception
            CURROW = 0
        End Try
        ' This caption only shows while the calculation runs. It is overwritten at the end by one
        ' built from KUBEZ1 plus the totals.
        A_PROJEKT.Text = PROJEKT_NR & " " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

        Dim index As Integer
        ' Runs backwards so that deleting a row cannot shift rows this loop has not reached yet.
        For index = dtPOS.Rows.Count - 1 To 0 Step -1
            Try
                If GLModule.iBSStr(dtPOS.Rows(index).Item("TYP")).Trim = "S" Then
                    dtPOS.Rows(index).Delete()
                End If
            Catch ex As Exception
                ' A failure on one row is handed to GL.Fehlermeldung, and the loop goes on with
                ' the next row.
                Dim neu As New GL.Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
            End Try
        Next
        ' The markers are cleared so that on the first position any non-empty level value compares
        ' as changed and triggers the group calls below.
        start_s5 = ""
        start_s4 = ""
        start_s3 = ""
        start_s2 = ""
        start_s1 = ""

        ' The gp1 to gp5 fields hold per-level sums and gpg the grand total. The lv and va
        ' suffixes follow the LVME and VAME quantities. Every sum is only added to in the loop
        ' below, so it must start at zero here, or the previous run's amounts would carry into
        ' this one.
        gp1_neg_uml_lv = 0 : gp2_neg_uml_lv = 0 : gp3_neg_uml_lv = 0 : gp4_neg_uml_lv = 0 : gp5_neg_uml_lv = 0 : gpg_neg_uml_lv = 0
        gp1_pos_uml_lv = 0 : gp2_pos_uml_lv = 0 : gp3_pos_uml_lv = 0 : gp4_pos_uml_lv = 0 : gp5_pos_uml_lv = 0 : gpg_pos_uml_lv = 0

        gp1_neg_uml_va = 0 : gp2_neg_uml_va = 0 : gp3_neg_uml_va = 0 : gp4_neg_uml_va = 0 : gp5_neg_uml_va = 0 : gpg_neg_uml_va = 0
        gp1_pos_uml_va = 0 : gp2_pos_uml_va = 0 : gp3_pos_uml_va = 0 : gp4_pos_uml_va = 0 : gp5_pos_uml_va = 0 : gpg_pos_uml_va = 0

        gp1_ang_dif_lv = 0 : gp2_ang_dif_lv = 0 : gp3_ang_dif_lv = 0 : gp4_ang_dif_lv = 0 : gp5_ang_dif_lv = 0 : gpg_ang_dif_lv = 0
        gp1_ang_dif_va = 0 : gp2_ang_dif_va = 0 : gp3_ang_dif_va = 0 : gp4_ang_dif_va = 0 : gp5_ang_dif_va = 0 : gpg_ang_dif_va = 0

        gp1_gp_kalk = 0 : gp2_gp_kalk = 0 : gp3_gp_kalk = 0 : gp4_gp_kalk = 0 : gp5_gp_kalk = 0 : gpg_gp_kalk = 0
        gp1_gp_ziel = 0 : gp2_gp_ziel = 0 : gp3_gp_ziel = 0 : gp4_gp_ziel = 0 : gp5_gp_ziel = 0 : gpg_gp_ziel = 0
        gp1_gp_va = 0 : gp2_gp_va = 0 : gp3_gp_va = 0 : gp4_gp_va = 0 : gp5_gp_va = 0 : gpg_gp_va = 0

        '###################################################################################################

        Dim t0 As Date = Now

        ' The bound of 99999 is not the real limit. The loop leaves through the Catch once index
        ' passes the last row, because reading a missing row throws. Any other exception inside a
        ' row also ends the loop, so that row and all later ones are neither computed nor summed.
        For index = 0 To 99999
            Try
                ' Fills the G_ fields from this row's OZ. The four checks below compare G_ST4 down
                ' to G_ST1 against start_s4 down to start_s1.
                KAS113.KAS113_LSHIFT(GLModule.iBSStr(dtPOS.Rows(index).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' Levels are checked from 4 down to 1, and each check runs on its own. A change at
                ' level 4 calls L_GR210 to L_GR240 with the row index, then L_GR140 down to
                ' L_GR110. A higher-level change therefore also runs the routines of every lower
                ' level.
                If G_ST4 = start_s4 Then
                Else
                    L_GR210(index) : L_GR220(index) : L_GR230(index) : L_GR240(index)
                    L_GR140()
                    ' The same OZ and G_ fields are passed to KAS113_LSHIFT again before each
                    ' following L_GR1xx call, so each of those calls runs right after a fresh
                    ' split of the current row's number.
                    Call KAS113.KAS113_LSHIFT(dtPOS.Rows(index).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR130()
                    Call KAS113.KAS113_LSHIFT(dtPOS.Rows(index).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR120()
                    Call KAS113.KAS113_LSHIFT(dtPOS.Rows(index).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR110()
                End If
                ' Same pattern one level lower: a change at level 3 runs the 210 to 230 routines
                ' and then L_GR130 down to L_GR110.
                If G_ST3 = start_s3 Then
                Else
                    L_GR210(index) : L_GR220(index) : L_GR230(index)
                    L_GR130()
                    Call KAS113.KAS113_LSHIFT(dtPOS.Rows(index).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR120()
                    Call KAS113.KAS113_LSHIFT(dtPOS.Rows(index).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR110()
                End If
                ' A change at level 2 runs L_GR210, L_GR220, L_GR120 and, after another split,
                ' L_GR110.
                If G_ST2 = start_s2 Then
                Else
                    L_GR210(index) : L_GR220(index)
                    L_GR120()
                    KAS113.KAS113_LSHIFT(GLModule.iBSStr(dtPOS.Rows(index).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    L_GR110()
                End If
                ' A change at level 1 runs only L_GR210 for the row and L_GR110.
                If G_ST1 = start_s1 Then
                Else
                    L_GR210(index)
                    L_GR110()
                End If
                ' Rows of TYP "T" still take part in the group checks above, but none of their
                ' cells is computed and they add nothing to any total.
                If GLModule.iBSStr(dtPOS.Rows(index).Item("TYP")).Trim = "T" Then
                Else
                    ' Computed cells are cleared first, so a value from an earlier run does not
                    ' survive when the branches below leave a column unset. ZIEL-KALK is
                    ' cleared when either unit price is 0, and every step below reads that value.
                    dtPOS.Rows(index).Item("UML_NEG_LV") = ""
                    dtPOS.Rows(index).Item("UML_NEG_LVN") = 0
                    dtPOS.Rows(index).Item("UML_NEG_VA") = ""
                    dtPOS.Rows(index).Item("UML_POS_LV") = ""
                    dtPOS.Rows(index).Item("UML_POS_LVN") = 0
                    dtPOS.Rows(index).Item("UML_POS_VA") = ""
                    dtPOS.Rows(index).Item("ANG_DIF_LV") = ""
                    dtPOS.Rows(index).Item("ANG_DIF_VA") = ""
                    dtPOS.Rows(index).Item("UML_POS_LV") = ""
                    dtPOS.Rows(index).Item("GP_KALK") = ""
                    dtPOS.Rows(index).Item("GP_ZIEL") = ""
                    dtPOS.Rows(index).Item("GP_VA") = ""
                    ' ZIEL-KALK is only set when both unit prices are non-zero. Example: EP_KALK
                    ' 10.00 and EP_ZIEL 12.50 give 2.50. It is stored as formatted text, and every
                    ' later step reads it back through GLModule.iBSDec.
                    If GLModule.iBSDec(dtPOS.Rows(index).Item("EP_KALK")) <> 0 And GLModule.iBSDec(dtPOS.Rows(index).Item("EP_ZIEL")) <> 0 Then
                        dtPOS.Rows(index).Item("ZIEL-KALK") = (GLModule.iBSDec(dtPOS.Rows(index).Item("EP_ZIEL")) - GLModule.iBSDec(dtPOS.Rows(index).Item("EP_KALK"))).ToString("###,###,##0.00")
                    Else
                        dtPOS.Rows(index).Item("ZIEL-KALK") = ""
                    End If
                    ' The sign of ZIEL-KALK picks which pair of columns is filled; the other pair
                    ' stays blank from the clearing above, and a zero difference fills neither.
                    ' Example: LVME 4, VAME 3, ZIEL-KALK 2.50 gives UML_POS_LV 10.00 and
                    ' UML_POS_VA 7.50. Rounding goes to two places, with halves rounded away from
                    ' zero.
                    If GLModule.iBSDec(dtPOS.Rows(index).Item("ZIEL-KALK")) < 0 Then
                        dtPOS.Rows(index).Item("UML_NEG_LV") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("LVME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("ZIEL-KALK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        dtPOS.Rows(index).Item("UML_NEG_VA") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("VAME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("ZIEL-KALK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                    ElseIf GLModule.iBSDec(dtPOS.Rows(index).Item("ZIEL-KALK")) > 0 Then
                        dtPOS.Rows(index).Item("UML_POS_LV") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("LVME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("ZIEL-KALK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        dtPOS.Rows(index).Item("UML_POS_VA") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("VAME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("ZIEL-KALK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    End If

                    ' ANG_DIF takes the same products whatever the sign, so for each row it
                    ' repeats the value written into either the NEG or the POS columns. In the
                    ' example it is 10.00 for LV and 7.50 for VA.
                    If GLModule.iBSDec(dtPOS.Rows(index).Item("ZIEL-KALK")) = 0 Then
                    Else
                        dtPOS.Rows(index).Item("ANG_DIF_LV") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("LVME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("ZIEL-KALK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        dtPOS.Rows(index).Item("ANG_DIF_VA") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("VAME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("ZIEL-KALK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                    End If

                    ' The test uses the raw difference of the two unit prices, but the product
                    ' uses the stored ZIEL-KALK. When both prices are set and VAME is non-zero,
                    ' this rewrites UML_POS_LV with the value it already holds, 10.00 in the
                    ' example.
                    If Not GLModule.iBSDec(dtPOS.Rows(index).Item("VAME")) = 0 Then
                        If (GLModule.iBSDec(dtPOS.Rows(index).Item("EP_ZIEL")) - GLModule.iBSDec(dtPOS.Rows(index).Item("EP_KALK"))) > 0 Then
                            dtPOS.Rows(index).Item("UML_POS_LV") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("LVME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("ZIEL-KALK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Else
                        End If
                    End If
                    ' The LV amount at the calculated price, e.g. 4 × 10.00 = 40.00.
                    dtPOS.Rows(index).Item("GP_KALK") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("LVME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("EP_KALK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                    ' Without a target price, both GP_ZIEL and GP_VA fall back to EP_KALK. For
                    ' example, LVME 4, VAME 3 and EP_KALK 10.00 give 40.00 and 30.00. With EP_ZIEL
                    ' 12.50 they are 50.00 and 37.50 instead.
                    If GLModule.iBSDec(dtPOS.Rows(index).Item("EP_ZIEL")) = 0 Then
                        dtPOS.Rows(index).Item("GP_ZIEL") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("LVME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("EP_KALK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        dtPOS.Rows(index).Item("GP_VA") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("VAME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("EP_KALK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    Else
                        dtPOS.Rows(index).Item("GP_ZIEL") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("LVME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("EP_ZIEL")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        dtPOS.Rows(index).Item("GP_VA") = Math.Round(GLModule.iBSDec(dtPOS.Rows(index).Item("VAME")) * GLModule.iBSDec(dtPOS.Rows(index).Item("EP_ZIEL")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    End If

                    ' A non-blank NEP overwrites all three total-price columns with the literal
                    ' "0,00". The UML and ANG_DIF columns keep their values and are still summed
                    ' below.
                    If GLModule.iBSStr(dtPOS.Rows(index).Item("NEP")).Trim = "" Then
                    Else
                        dtPOS.Rows(index).Item("GP_ZIEL") = "0,00" : dtPOS.Rows(index).Item("GP_KALK") = "0,00" : dtPOS.Rows(index).Item("GP_VA") = "0,00"
                    End If

                    ' ******   A B S C H L Ü S S E ***********************************************************************************
                    ' ******   LV Summe   Uml. (-)

                    gp1_neg_uml_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_NEG_LV"))
                    ' Each row amount is added to every level sum from gp1 to gp4 and to the grand
                    ' total. gp5 receives nothing from the Umlage columns, only from the ANG_DIF
                    ' and GP columns further down. All values are read back from the formatted
                    ' cell text.
                    gp2_neg_uml_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_NEG_LV"))
                    gp3_neg_uml_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_NEG_LV"))
                    gp4_neg_uml_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_NEG_LV"))
                    gpg_neg_uml_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_NEG_LV"))

                    ' ******   LV Summe   Uml. (+)

                    gp1_pos_uml_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_POS_LV"))
                    gp2_pos_uml_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_POS_LV"))
                    gp3_pos_uml_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_POS_LV"))
                    gp4_pos_uml_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_POS_LV"))
                    gpg_pos_uml_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_POS_LV"))

                    ' ******   VA Summe   Uml. (-)

                    gp1_neg_uml_va += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_NEG_VA"))
                    gp2_neg_uml_va += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_NEG_VA"))
                    gp3_neg_uml_va += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_NEG_VA"))
                    gp4_neg_uml_va += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_NEG_VA"))
                    gpg_neg_uml_va += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_NEG_VA"))

                    ' ******   VA Summe   Uml. (+)

                    gp1_pos_uml_va += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_POS_VA"))
                    gp2_pos_uml_va += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_POS_VA"))
                    gp3_pos_uml_va += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_POS_VA"))
                    gp4_pos_uml_va += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_POS_VA"))
                    gpg_pos_uml_va += GLModule.iBSDec(dtPOS.Rows(index).Item("UML_POS_VA"))


                    ' ******   LV Summe   Ang. - analog   

                    gp1_ang_dif_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_LV"))
                    gp2_ang_dif_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_LV"))
                    gp3_ang_dif_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_LV"))
                    gp4_ang_dif_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_LV"))
                    ' From here on gp5 is included, so these four sums run over five levels plus
                    ' the grand total.
                    gp5_ang_dif_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_LV"))
                    gpg_ang_dif_lv += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_LV"))

                    ' ******   VA Summe   Ang. - analog

                    gp1_ang_dif_va += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_VA"))
                    gp2_ang_dif_va += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_VA"))
                    gp3_ang_dif_va += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_VA"))
                    gp4_ang_dif_va += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_VA"))
                    gp5_ang_dif_va += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_VA"))
                    gpg_ang_dif_va += GLModule.iBSDec(dtPOS.Rows(index).Item("ANG_DIF_VA"))


                    ' ******   Gesamtpreis analog   L V  -  Kalk

                    gp1_gp_kalk += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_KALK"))
                    gp2_gp_kalk += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_KALK"))
                    gp3_gp_kalk += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_KALK"))
                    gp4_gp_kalk += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_KALK"))
                    gp5_gp_kalk += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_KALK"))
                    gpg_gp_kalk += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_KALK"))


                    ' ******   Gesamtpreis analog   L V  -  Ziel
                    '(Ziel-Einzelpreis) mit aktueller Menge

                    gp1_gp_ziel += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_ZIEL"))
                    gp2_gp_ziel += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_ZIEL"))
                    gp3_gp_ziel += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_ZIEL"))
                    gp4_gp_ziel += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_ZIEL"))
                    gp5_gp_ziel += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_ZIEL"))
                    gpg_gp_ziel += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_ZIEL"))


                    ' ******   Gesamtpreis analog   V A

                    gp1_gp_va += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_VA"))
                    gp2_gp_va += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_VA"))
                    gp3_gp_va += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_VA"))
                    gp4_gp_va += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_VA"))
                    gp5_gp_va += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_VA"))
                    gpg_gp_va += GLModule.iBSDec(dtPOS.Rows(index).Item("GP_VA"))

                    ' *************************************************


                End If
            Catch ex As Exception
                Exit For
            End Try

        Next
        ' Summary rows for levels 1 to 4 are appended after the last position, in that order. Each
        ' is added only when its start marker is non-empty after the loop. Level 5 gets no such
        ' row here, even though its sums are filled.
        If start_s1 = "" Then
        Else
            ' drPOS is a form field that is reused for each new row. Only TYP and the nine amount
            ' columns are set; every other column of the new row keeps the table's default.
            drPOS = dtPOS.NewRow
            drPOS("TYP") = "S"
            drPOS("UML_NEG_LV") = gp1_neg_uml_lv.ToString("###,###,##0.00")
            drPOS("UML_POS_LV") = gp1_pos_uml_lv.ToString("###,###,##0.00")
            drPOS("UML_NEG_VA") = gp1_neg_uml_va.ToString("###,###,##0.00")
            drPOS("UML_POS_VA") = gp1_pos_uml_va.ToString("###,###,##0.00")
            drPOS("ANG_DIF_LV") = gp1_ang_dif_lv.ToString("###,###,##0.00")
            drPOS("ANG_DIF_VA") = gp1_ang_dif_va.ToString("###,###,##0.00")
            drPOS("GP_KALK") = gp1_gp_kalk.ToString("###,###,##0.00")
            drPOS("GP_ZIEL") = gp1_gp_ziel.ToString("###,###,##0.00")
            drPOS("GP_VA") = gp1_gp_va.ToString("###,###,##0.00")
            dtPOS.Rows.Add(drPOS)
        End If
        If start_s2 = "" Then
        Else
            drPOS = dtPOS.NewRow
            drPOS("TYP") = "S"
            drPOS("UML_NEG_LV") = gp2_neg_uml_lv.ToString("###,###,##0.00")
            drPOS("UML_POS_LV") = gp2_pos_uml_lv.ToString("###,###,##0.00")
            drPOS("UML_NEG_VA") = gp2_neg_uml_va.ToString("###,###,##0.00")
            drPOS("UML_POS_VA") = gp2_pos_uml_va.ToString("###,###,##0.00")
            drPOS("ANG_DIF_LV") = gp2_ang_dif_lv.ToString("###,###,##0.00")
            drPOS("ANG_DIF_VA") = gp2_ang_dif_va.ToString("###,###,##0.00")
            drPOS("GP_KALK") = gp2_gp_kalk.ToString("###,###,##0.00")
            drPOS("GP_ZIEL") = gp2_gp_ziel.ToString("###,###,##0.00")
            drPOS("GP_VA") = gp2_gp_va.ToString("###,###,##0.00")
            dtPOS.Rows.Add(drPOS)
        End If
        If start_s3 = "" Then
        Else
            drPOS = dtPOS.NewRow
            drPOS("TYP") = "S"
            drPOS("UML_NEG_LV") = gp3_neg_uml_lv.ToString("###,###,##0.00")
            drPOS("UML_POS_LV") = gp3_pos_uml_lv.ToString("###,###,##0.00")
            drPOS("UML_NEG_VA") = gp3_neg_uml_va.ToString("###,###,##0.00")
            drPOS("UML_POS_VA") = gp3_pos_uml_va.ToString("###,###,##0.00")
            drPOS("ANG_DIF_LV") = gp3_ang_dif_lv.ToString("###,###,##0.00")
            drPOS("ANG_DIF_VA") = gp3_ang_dif_va.ToString("###,###,##0.00")
            drPOS("GP_KALK") = gp3_gp_kalk.ToString("###,###,##0.00")
            drPOS("GP_ZIEL") = gp3_gp_ziel.ToString("###,###,##0.00")
            drPOS("GP_VA") = gp3_gp_va.ToString("###,###,##0.00")
            dtPOS.Rows.Add(drPOS)
        End If

        If start_s4 = "" Then
        Else
            drPOS = dtPOS.NewRow
            drPOS("TYP") = "S"
            drPOS("UML_NEG_LV") = gp4_neg_uml_lv.ToString("###,###,##0.00")
            drPOS("UML_POS_LV") = gp4_pos_uml_lv.ToString("###,###,##0.00")
            drPOS("UML_NEG_VA") = gp4_neg_uml_va.ToString("###,###,##0.00")
            drPOS("UML_POS_VA") = gp4_pos_uml_va.ToString("###,###,##0.00")
            drPOS("ANG_DIF_LV") = gp4_ang_dif_lv.ToString("###,###,##0.00")
            drPOS("ANG_DIF_VA") = gp4_ang_dif_va.ToString("###,###,##0.00")
            drPOS("GP_KALK") = gp4_gp_kalk.ToString("###,###,##0.00")
            drPOS("GP_ZIEL") = gp4_gp_ziel.ToString("###,###,##0.00")
            drPOS("GP_VA") = gp4_gp_va.ToString("###,###,##0.00")
            dtPOS.Rows.Add(drPOS)
        End If

        ' The grand-total row is always appended, even when no position was summed, and it is the
        ' only new row with a KURZ label.
        drPOS = dtPOS.NewRow
        drPOS("TYP") = "S"
        drPOS("KURZ") = "***Gesamtsummen"
        drPOS("UML_NEG_LV") = gpg_neg_uml_lv.ToString("###,###,##0.00")
        drPOS("UML_POS_LV") = gpg_pos_uml_lv.ToString("###,###,##0.00")
        drPOS("UML_NEG_VA") = gpg_neg_uml_va.ToString("###,###,##0.00")
        drPOS("UML_POS_VA") = gpg_pos_uml_va.ToString("###,###,##0.00")
        drPOS("ANG_DIF_LV") = gpg_ang_dif_lv.ToString("###,###,##0.00")
        drPOS("ANG_DIF_VA") = gpg_ang_dif_va.ToString("###,###,##0.00")
        drPOS("GP_KALK") = gpg_gp_kalk.ToString("###,###,##0.00")
        drPOS("GP_ZIEL") = gpg_gp_ziel.ToString("###,###,##0.00")
        drPOS("GP_VA") = gpg_gp_va.ToString("###,###,##0.00")

        ' Besides the formatted text, the grand-total row stores the raw decimal sums in the
        ' matching N columns.
        drPOS("UML_NEG_LVN") = gpg_neg_uml_lv
        drPOS("UML_POS_LVN") = gpg_pos_uml_lv
        drPOS("UML_NEG_VAN") = gpg_neg_uml_va
        drPOS("UML_POS_VAN") = gpg_pos_uml_va
        drPOS("ANG_DIF_LVN") = gpg_ang_dif_lv
        drPOS("ANG_DIF_VAN") = gpg_ang_dif_va
        drPOS("GP_KALKN") = gpg_gp_kalk
        drPOS("GP_ZIELN") = gpg_gp_ziel
        drPOS("GP_VAN") = gpg_gp_va

        dtPOS.Rows.Add(drPOS)

        Dim t1 As Date = Now
        ' The data source is cleared before it is set again, so the grid drops its old binding and
        ' rebuilds its rows from dtPOS, including the rows added and deleted above.
        OZANZ.DataSource = Nothing
        OZANZ.DataSource = dtPOS
        '#####################################################################################################################################################################

        Dim index2 As Integer = 0
        ' This pass works on the grid cells rather than the table, after binding, to tidy the
        ' displayed values and set cell colours.
        For index2 = 0 To OZANZ.Rows.Count - 1
            ' On summary rows ZIEL-KALK is blanked and each amount is reformatted, so a missing
            ' value shows as a formatted number rather than an empty cell.
            If GLModule.iBSStr(OZANZ.Rows(index2).Cells("TYP").Value) = "S" Then
                OZANZ.Rows(index2).Cells("ZIEL-KALK").Value = ""
                OZANZ.Rows(index2).Cells("UML_NEG_LV").Value = GLModule.iBSDec(OZANZ.Rows(index2).Cells("UML_NEG_LV").Value).ToString("###,###,##0.00")
                OZANZ.Rows(index2).Cells("UML_POS_LV").Value = GLModule.iBSDec(OZANZ.Rows(index2).Cells("UML_POS_LV").Value).ToString("###,###,##0.00")
                OZANZ.Rows(index2).Cells("UML_NEG_VA").Value = GLModule.iBSDec(OZANZ.Rows(index2).Cells("UML_NEG_VA").Value).ToString("###,###,##0.00")
                OZANZ.Rows(index2).Cells("UML_POS_VA").Value = GLModule.iBSDec(OZANZ.Rows(index2).Cells("UML_POS_VA").Value).ToString("###,###,##0.00")
                OZANZ.Rows(index2).Cells("ANG_DIF_LV").Value = GLModule.iBSDec(OZANZ.Rows(index2).Cells("ANG_DIF_LV").Value).ToString("###,###,##0.00")
                OZANZ.Rows(index2).Cells("ANG_DIF_VA").Value = GLModule.iBSDec(OZANZ.Rows(index2).Cells("ANG_DIF_VA").Value).ToString("###,###,##0.00")
                OZANZ.Rows(index2).Cells("GP_KALK").Value = GLModule.iBSDec(OZANZ.Rows(index2).Cells("GP_KALK").Value).ToString("###,###,##0.00")
                OZANZ.Rows(index2).Cells("GP_ZIEL").Value = GLModule.iBSDec(OZANZ.Rows(index2).Cells("GP_ZIEL").Value).ToString("###,###,##0.00")
                OZANZ.Rows(index2).Cells("GP_VA").Value = GLModule.iBSDec(OZANZ.Rows(index2).Cells("GP_VA").Value).ToString("###,###,##0.00")
            Else
                ' On position rows every zero amount is shown blank. For example, a row whose two
                ' unit prices are equal shows nothing in ZIEL-KALK, the UML columns or ANG_DIF.
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("ZIEL-KALK").Value) = 0 Then
                    OZANZ.Rows(index2).Cells("ZIEL-KALK").Value = ""
                End If
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("UML_NEG_LV").Value) = 0 Then
                    OZANZ.Rows(index2).Cells("UML_NEG_LV").Value = ""
                End If
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("UML_POS_LV").Value) = 0 Then
                    OZANZ.Rows(index2).Cells("UML_POS_LV").Value = ""
                End If
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("UML_NEG_VA").Value) = 0 Then
                    OZANZ.Rows(index2).Cells("UML_NEG_VA").Value = ""
                End If
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("UML_POS_VA").Value) = 0 Then
                    OZANZ.Rows(index2).Cells("UML_POS_VA").Value = ""
                End If
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("ANG_DIF_LV").Value) = 0 Then
                    OZANZ.Rows(index2).Cells("ANG_DIF_LV").Value = ""
                End If
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("ANG_DIF_VA").Value) = 0 Then
                    OZANZ.Rows(index2).Cells("ANG_DIF_VA").Value = ""
                End If
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("GP_KALK").Value) = 0 Then
                    OZANZ.Rows(index2).Cells("GP_KALK").Value = ""
                End If
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("GP_ZIEL").Value) = 0 Then
                    OZANZ.Rows(index2).Cells("GP_ZIEL").Value = ""
                End If
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("GP_VA").Value) = 0 Then
                    OZANZ.Rows(index2).Cells("GP_VA").Value = ""
                End If
            End If
            ' Colouring is skipped for rows whose LVME reads as empty text.
            If GLModule.iBSStr(OZANZ.Rows(index2).Cells("LVME").Value) = "" Then
            Else
                ' The VAME cell turns pink when VAME is below LVME and green when it is above. For
                ' example, VAME 3 with LVME 4 is pink; equal quantities leave the colour
                ' unchanged.
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("VAME").Value) < GLModule.iBSDec(OZANZ.Rows(index2).Cells("LVME").Value) Then
                    OZANZ.Rows(index2).Cells("VAME").Appearance.BackColor = Color.LightPink
                ElseIf GLModule.iBSDec(OZANZ.Rows(index2).Cells("VAME").Value) > GLModule.iBSDec(OZANZ.Rows(index2).Cells("LVME").Value) Then
                    OZANZ.Rows(index2).Cells("VAME").Appearance.BackColor = Color.LightGreen
                End If
                ' The EP_ZIEL cell is coloured by the sign of the difference: pink when the target
                ' price lies below the calculated one, green when above.
                If GLModule.iBSDec(OZANZ.Rows(index2).Cells("ZIEL-KALK").Value) < 0 Then
                    OZANZ.Rows(index2).Cells("EP_ZIEL").Appearance.BackColor = Color.LightPink
                ElseIf GLModule.iBSDec(OZANZ.Rows(index2).Cells("ZIEL-KALK").Value) > 0 Then
                    OZANZ.Rows(index2).Cells("EP_ZIEL").Appearance.BackColor = Color.LightGreen
                End If
            End If
        Next
        A_PROJEKT.Text = PROJEKT_NR & " " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        ' Both caption figures add the negative and positive sums together. For example, an Umlage
        ' (-) of -30.00 and an Umlage (+) of 50.00 on VA give an Angebotsausgleich of 20.00.
        A_PROJEKT.Text = A_PROJEKT.Text & " [Angebotsausgleich = " & (gpg_neg_uml_va + gpg_pos_uml_va).ToString("###,###,##0.00")
        A_PROJEKT.Text = A_PROJEKT.Text & " • Angebotsvorteil LV = " & (gpg_neg_uml_lv + gpg_pos_uml_lv).ToString("###,###,##0.00") & "]"
        ' Activates the row after the one that was active before. If that index is past the end,
        ' the access throws and the previously active row is used instead.
        Try
            OZANZ.Rows(CURROW + 1).Activated = True
        Catch ex As Exception
            OZANZ.Rows(CURROW).Activated = True
        End Try
    End Sub

End Class
