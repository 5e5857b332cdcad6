' Turns one position row into print rows of the POSITION table in LLDRUCK, working out its
' quantity, unit price and total on the way and logging each notable case as a TEXT row in dtPROTO
' while AnzahlHinweise counts up. The steps run in a fixed order: skip checks, short and long
' text, optional bidder row, quantity, price from EP_ZIEL or EP_KAL with KZ_ZFREI, H_FAK,
' SCHUETTELN and PROZENT, the POSART rules, warnings, the print groups and finally the running
' sums. State is shared through form fields: the counters, SummeZulage with MerkerZulage across
' consecutive KZ_ZUSCHLAG positions, Summe_NEP, gp1 to gp5, gpg and ZwiSum, plus G_DROZ and G_IND
' set at the start. dtKABPOA is expected to hold the current POSART in its first row before the
' price stage. When _ep_fak is set, or a percentage position is met, values are written back into
' _drpos and saved through daKABPOS.Update.
Imports System.Math
Imports GL
Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' _drpos is changed in place whenever prices are written back, and _ep_fak decides whether
    ''' EP_FAK is stored and saved. Each early Exit Sub comes before the print loop, so it leaves no
    ''' print rows and adds nothing to the running sums.
    ''' </summary>
    Private Sub L_GR300(_drpos As DataRow, _ep_fak As Boolean)
        Dim Start As Integer = 0
        Dim EpKalk As Decimal = 0
        Dim EpZiel As Decimal = 0
        Dim Uebertrag1 As Decimal = 0
        Dim MengeFA As Decimal = 0
        Dim Text1 As String
        Dim RTF As String
        Dim dim1 As String
        Dim Pos_Art As String = ""
        Dim Grafik As String = ""
        Dim Grafik_Grad As Integer = 0
        Dim lang_CPI As String = ""


        ' Both counters go up before any skip check, and only the ht skip below takes anzpo back
        ' down, so anzpo leaves out ht-skipped rows while poanz_merker still counts them.
        poanz_merker = poanz_merker + 1
        anzpo = anzpo + 1

        Dim posart As String = GL.iBSStr(_drpos("POSART")).Trim
        Dim PosArtGefunden As Boolean = False

        '------Sonderfall Hinweistext nicht mit drucken--------------------------
        L_LESE_PA(posart, Pos_Art, PosArtGefunden)
        ' The row's OZ is handed to KAS113_LSHIFT together with the G_ fields; G_IND and G_DROZ
        ' are read from here on for the skip check, the log texts and the printed OZ.
        KAS113.KAS113_LSHIFT(_drpos("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        Try
            ' A position whose G_IND is exactly two characters starting with ht, in any case, is
            ' dropped when CB_HT is unchecked; an error in the check, such as a null G_IND, is
            ' swallowed and the position is processed normally.
            If GL.iBSStr(G_IND.Length).Trim = 2 Then
                If G_IND.ToLower.Substring(0, 2) = "ht" And CB_HT.Checked = False Then

                    'Buchst.(5),Laufende Nummer(4),Zwischensumme(3),Gesamtsumme(2),Dez. Stufe(1),POS.Ziffer(0),pos.Buchstabe(0)
                    anzpo = anzpo - 1
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & "<-- Diese (Hinweistext) Position (Index=ht) wird überlesen!"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise = AnzahlHinweise + 1
                    Exit Sub
                End If
            End If
        Catch ex As Exception

        End Try
        '----------------------------------------------------------------------------------------

        Grafik = GL.iBSStr(_drpos("GRAFIK")).Trim
        ' GRAFIK and GRAFIK_GRAD are only used for group 317 in the print loop.
        Grafik_Grad = GL.iBSInt(_drpos("GRAFIK_GRAD"))
        '------rtf_lang oder lang--------------------------------------------------------------
        Text1 = GL.iBSStr(_drpos("TEXT")).Trim
        ' With RTF_AKTIV and a non-empty RTF_LANG, the RTF is loaded into RTB and its plain text
        ' becomes lang_CPI; otherwise the plain LANG text goes into RTB and RTB produces the RTF,
        ' so RTB serves only as a converter between the two forms.
        If RTF_AKTIV Then
            RTF = GL.iBSStr(_drpos("RTF_LANG")).Trim
            ' In Visual Basic an empty string compares equal to Nothing, so an empty RTF_LANG also
            ' takes this branch.
            If RTF = Nothing Then
                RTB.Text = GL.iBSStr(_drpos("LANG")).Trim
                RTF = RTB.Rtf
                lang_CPI = RTB.Text
            Else
                ' If RTF_LANG cannot be loaded the error is swallowed: RTF keeps the raw column
                ' value and lang_CPI stays empty, which also means no bidder row is written below.
                Try
                    RTB.Rtf = RTF
                    lang_CPI = RTB.Text
                Catch ex As Exception
                End Try
            End If
        Else
            RTB.Text = GL.iBSStr(_drpos("LANG")).Trim
            RTF = RTB.Rtf
            lang_CPI = RTB.Text
        End If
        '-----Bieter---------------------------------------------------
        If CB_BIETER.Checked Then
            ' lang_CPI is split at each ♦; part 0, the text before the first mark, is ignored and
            ' parts 1 to 5 go to Z1 to Z5. Example: a text split into x, a and b gives Z1 = a and
            ' Z2 = b, then reading part 3 throws and the catch adds the row because KungsDat is
            ' still True.
            Dim KungsDat As Boolean = False
            Dim dr As DataRow = dtBIETER.NewRow
            Try
                Dim StrTeile() As String = lang_CPI.Split("♦")
                If StrTeile(1) <> "" Then
                    KungsDat = True
                    dr("OZ") = G_DROZ
                    dr("KT") = Text1

                    dr("Z1") = StrTeile(1)
                    If StrTeile(2) <> "" Then dr("Z2") = StrTeile(2)
                    If StrTeile(3) <> "" Then dr("Z3") = StrTeile(3)
                    If StrTeile(4) <> "" Then dr("Z4") = StrTeile(4)
                    If StrTeile(5) <> "" Then dr("Z5") = StrTeile(5)
                    ' KungsDat is cleared just before the normal add, so a failing add is not
                    ' tried a second time in the catch.
                    KungsDat = False
                    dtBIETER.Rows.Add(dr)
                End If
            Catch ex As Exception
                ' With no ♦ in the text, reading part 1 throws while KungsDat is still False, so
                ' no bidder row is written.
                If KungsDat Then dtBIETER.Rows.Add(dr)
            End Try
        End If
        '----------------------------------------------------------------------------------------
        If CB_KT.Checked = False Then
            ' The bidder row above has already taken Text1, so clearing the short text here does
            ' not affect it.
            Text1 = ""
        End If
        If CB_LT.Checked = False Then
            ' With CB_LT unchecked the long text is still printed for positions whose KZLT is T;
            ' all others lose both RTF and the plain long text.
            If GL.iBSStr(_drpos("KZLT")).Trim = "T" Then
            Else
                RTF = ""
                lang_CPI = ""
            End If
        End If

        '-----MHKZ mit Mengenübername bei 070/071 überschreiben?-----
        ' wenn HMH_MG<>"" dann überschreibt die überlesene LV-Menge die Positionsmenge
        If tsm_MH_LV.Checked Then
            ' The quantity source is picked by tsm_MH_LV, then tsm_MH_VA, then tsm_MH_FA; if none
            ' is checked MengeFA stays 0. In LV mode an OZANZ grid row whose DROZ matches G_DROZ
            ' overrides LV_MENGE with its LVM_ cell.
            MengeFA = GL.iBSDec(_drpos("LV_MENGE"))
            If Anzahl_LVM > 0 Then
                For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                    Try
                        If zeile.Cells("DROZ").Value = G_DROZ Then
                            MengeFA = GL.iBSDec(zeile.Cells("LVM_").Value)
                            Exit For
                        End If
                    Catch ex As Exception
                        ' The first grid error ends the search and keeps whatever MengeFA holds at
                        ' that point.
                        Exit For
                    End Try
                Next
            End If
        Else
            If tsm_MH_VA.Checked Then
                MengeFA = GL.iBSDec(_drpos("VA_MENGE"))
            Else
                If tsm_MH_FA.Checked Then
                    ' MengeFA is handed to L_KABMED with the OZ, and the value it holds afterwards
                    ' is used as the quantity.
                    L_KABMED(_drpos("OZ"), MengeFA)
                End If
            End If
        End If

        '-----Menge mit 0 überlesen--------------------------------------------------------
        If MengeFA = 0 Then
            ' With tsm_LV0 checked a zero-quantity position is logged, counted in AnzahlLV0 and
            ' not printed; unchecked, it goes on and is warned about in the later block instead.
            If tsm_LV0.Checked Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & "<-- Die Menge der Position ist gleich Null!"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlHinweise = AnzahlHinweise + 1
                AnzahlLV0 = AnzahlLV0 + 1
                Exit Sub
            End If
        End If
        '----------------------------------------------------------------------------------------
        dim1 = GL.iBSStr(_drpos("DIM")).Trim

        ' A non-zero EP_ZIEL wins over EP_KAL, and EpZiel keeps it for L_GR350. Example: EP_KAL
        ' 10.00 and EP_ZIEL 12.00 give EpKalk 12.00 and EpZiel 12.00; with tsm_EP_KALK checked
        ' EpKalk drops back to 10.00 while EpZiel stays 12.00.
        If GL.iBSDec(_drpos("EP_ZIEL")) = 0 Then
            EpKalk = GL.iBSDec(_drpos("EP_KAL"))
            EpZiel = 0
        Else
            EpKalk = GL.iBSDec(_drpos("EP_ZIEL"))
            EpZiel = GL.iBSDec(_drpos("EP_ZIEL"))
        End If
        '------------------------------------------------------------
        If tsm_EP_KALK.Checked Then
            'kalkulierten EP nehmen
            EpKalk = GL.iBSDec(_drpos("EP_KAL"))
        End If

        '-----Zuschlagsfreie Position-----
        If GL.iBSStr(_drpos("KZ_ZFREI")).Trim = "T" Then
            ' For KZ_ZFREI positions L_EP_OZ gets EpKalk and the OZ and yields EPOZ; any
            ' difference is logged with both prices and their gap, and EPOZ replaces EpKalk.
            Dim EPOZ As Decimal = 0
            L_EP_OZ(EpKalk, EPOZ, _drpos("OZ"))
            If EpKalk <> EPOZ Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & "-->Zuschlagsfreie Position: EP mit: " & EpKalk.ToString("###,###,##0.00") & " | EP ohne: " & EPOZ.ToString("###,###,##0.00") & " | Differenz: " & (EpKalk - EPOZ).ToString("###,###,##0.00")
                dtPROTO.Rows.Add(drPROTO)
                AnzahlHinweise = AnzahlHinweise + 1
                EpKalk = EPOZ
            End If
        End If
        ' An H_FAK of 0 or 1 leaves the price as is. Otherwise the price is scaled and rounded to
        ' cents away from zero, e.g. 12.34 × 1.05 = 12.957, stored as 12.96.
        If GL.iBSDec(H_FAK.Value) = 0 Or GL.iBSDec(H_FAK.Value) = 1 Then
        Else
            EpKalk = Round(EpKalk * GL.iBSDec(H_FAK.Value), 2, MidpointRounding.AwayFromZero)
            ' With _ep_fak the factored price is saved as EP_FAK at once; if the save fails, a
            ' GL.Fehlermeldung is created with the exception and the call ends before any
            ' printing.
            If _ep_fak Then
                _drpos("EP_FAK") = EpKalk
                Try
                    daKABPOS.Update(dtKABPOS)
                Catch ex As Exception
                    Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False)
                    Exit Sub
                Finally
                End Try

            End If
        End If
        ' SCHUETTELN multiplies after H_FAK, so both apply: 10.00 × 1.05 = 10.50, then × 0.98 =
        ' 10.29. A value of 0 or 1 leaves the price unchanged.
        If CB_SCHUETTELN.Checked Then
            If GL.iBSDec(_drpos("SCHUETTELN")) = 0 Or GL.iBSDec(_drpos("SCHUETTELN")) = 1 Then
            Else
                EpKalk = Round(EpKalk * GL.iBSDec(_drpos("SCHUETTELN")), 2, MidpointRounding.AwayFromZero)
            End If
        End If
        ' For IstKeinAuftrag the EP_FAK written above is replaced by the price after SCHUETTELN
        ' and saved again.
        If IstKeinAuftrag And _ep_fak Then
            _drpos("EP_FAK") = EpKalk
            Try
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally
            End Try

        End If
        ' With CB_EP unchecked the price is 0 from here on, so the total is 0 too; the later
        ' tsm_EP0 skip does not apply, because it requires CB_EP.
        If CB_EP.Checked = False Then
            EpKalk = 0
        End If

        '------------------------------------------------------------
        Dim EpUebertrag As Decimal = EpKalk
        If GL.iBSDec(_drpos("PROZENT")) = 0 Then
        Else
            ' PROZENT is a signed percentage added to the price and rounded to cents: 100.00 with
            ' PROZENT -3 gives 100 + (-300 / 100) = 97.00.
            EpKalk = Round(EpKalk + ((EpKalk * GL.iBSDec(_drpos("PROZENT"))) / 100), 2, MidpointRounding.AwayFromZero)
        End If
        ' All dtKABPOA reads here sit in one Try: if its first row is missing, the catch below
        ' logs that the POSART is absent and computes the total as price × quantity.
        Try
            '-----Sonderfall Hinweise ---------------------------------------------------------------------------------
            If GL.iBSBool(dtKABPOA.Rows(0).Item("FIKTIV")) Then Exit Sub
            ' NURTEXT positions carry no price or total. G_DROZ becomes ... when tst_Textposition
            ' is empty, is kept when it reads oz, and is otherwise set to its text; since G_DROZ
            ' is a form field, the change shows in this position's log texts and printed OZ.
            If GL.iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) Then
                Uebertrag1 = 0 : EpKalk = 0
                If tst_Textposition.Text = "" Then
                    G_DROZ = "..."
                Else
                    If tst_Textposition.Text.ToLower = "oz" Then
                    Else
                        G_DROZ = tst_Textposition.Text
                    End If
                End If
            Else
                ' NEP positions add their rounded price × quantity to Summe_NEP instead of to the
                ' total; ENTFAELLT positions get a total of 0; all other kinds get price ×
                ' quantity rounded to cents.
                If GL.iBSBool(dtKABPOA.Rows(0).Item("NEP")) Then
                    Uebertrag1 = 0 : Summe_NEP = Summe_NEP + Round(EpKalk * MengeFA, 2, MidpointRounding.AwayFromZero)
                Else
                    If GL.iBSBool(dtKABPOA.Rows(0).Item("ENTFAELLT")) Then
                        Uebertrag1 = 0
                    Else
                        Uebertrag1 = Round(EpKalk * MengeFA, 2, MidpointRounding.AwayFromZero)
                    End If
                End If
            End If

            ' Consecutive KZ_ZUSCHLAG positions add up in SummeZulage. MerkerZulage True starts a
            ' new run, so this position's total replaces the sum; each further one adds to it
            ' until a percentage position uses the sum and sets MerkerZulage again.
            If GL.iBSBool(_drpos("KZ_ZUSCHLAG")) = True Then
                If MerkerZulage = True Then
                    SummeZulage = Uebertrag1
                    MerkerZulage = False
                Else
                    SummeZulage = SummeZulage + Uebertrag1
                End If

                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & "<-- Zulagenposition =" & SummeZulage.ToString("###,###,##0.00") & "€/" & Uebertrag1.ToString("###,###,##0.00") & "€"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlHinweise = AnzahlHinweise + 1

            End If

            ' A DIM of %, pro or proz marks a percentage position: its price becomes SummeZulage
            ' and MengeFA is read as a percent. Example: SummeZulage 250.00 and MengeFA 10 give
            ' 250.00 × 10 / 100 = 25.00. With no preceding sum, the position's own price is the
            ' base.
            If GL.iBSStr(dim1).Trim = "%" Or GL.iBSStr(dim1).Trim.ToLower = "pro" Or GL.iBSStr(dim1).Trim.ToLower = "proz" Then
                If SummeZulage = 0 Then
                    SummeZulage = EpKalk
                End If
                EpKalk = SummeZulage
                Uebertrag1 = Round((EpKalk * MengeFA) / 100, 2, MidpointRounding.AwayFromZero)
                If GL.iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) Then Uebertrag1 = 0
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & "<-- Zulagenprozentposition = " & EpKalk.ToString("###,###,##0.00") & " € x " & MengeFA.ToString("##0.00") & " % = " & Uebertrag1.ToString("###,###,##0.00") & " €"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlHinweise = AnzahlHinweise + 1
                '---neuer EP in der Zulagenprozentposition----------------------------------------------------------------------
                'Dieser EP kann nachher vollgestrickt werden (Schuetteln/Faktor/...)

                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & "<-- Neuer Ziel-EP =" & EpKalk.ToString("###,###,##0.00") & "€/EP (kalk.)=0,00!"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlHinweise = AnzahlHinweise + 1
                ' The base and total are written back as EP_ZIEL and GP_KAL, with EP_KAL set to 0,
                ' and saved, so a later pass picks this base up as a non-zero EP_ZIEL.
                _drpos("EP_ZIEL") = EpKalk
                _drpos("GP_KAL") = Uebertrag1
                _drpos("EP_KAL") = 0
                MerkerZulage = True
                Try
                    daKABPOS.Update(dtKABPOS)
                Catch ex As Exception

                    ' If the save fails, a message is built in ASKText with text in T0 and T1 and
                    ' only B0 captioned, DollarStatus is reset and ASK is called; processing then
                    ' continues with the values already computed.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Betragsüberlauf in der Prozentposition: " & G_DROZ)
                    PutItemID(ASKText, "T1", "Der Wert wird zu groß und kann nicht gespeichert werden!")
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
                Finally
                End Try
            End If
        Catch ex As Exception
            ' Reached on any error in the block, notably an empty dtKABPOA; the rest of the block
            ' is skipped and the total falls back to price × quantity.
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = G_DROZ & "<-- Die Positionsart der Position ist nicht vorhanden! Der Gesamtpreis wird berechnet."
            dtPROTO.Rows.Add(drPROTO)
            AnzahlHinweise = AnzahlHinweise + 1
            Uebertrag1 = Round(EpKalk * MengeFA, 2, MidpointRounding.AwayFromZero)
        End Try
        ' With tsm_EP0 and CB_EP checked, a zero price ends the call unprinted and counts in
        ' AnzahlEP0. A percentage position whose SummeZulage and own price were both 0 also ends
        ' here, after its write-back.
        If EpKalk = 0 And CB_EP.Checked Then
            If tsm_EP0.Checked Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & "<-- Der EP ist gleich Null!"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlHinweise = AnzahlHinweise + 1
                AnzahlEP0 = AnzahlEP0 + 1
                Exit Sub
            End If
        End If
        ' These warnings are logged only for positions that are not NURTEXT, and a missing
        ' dtKABPOA row skips them silently. The zero-quantity warning is reachable only with
        ' tsm_LV0 unchecked, since otherwise such positions ended earlier.
        Try
            If GL.iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) Then
            Else
                If EpKalk < 0 Then
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & "<-- Der EP ist kleiner Null (" & EpKalk.ToString("###,###,##0.00") & ")!"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise = AnzahlHinweise + 1
                End If
                If EpKalk = 0 Then
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & "<-- Der EP ist gleich Null!"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise = AnzahlHinweise + 1
                End If
                If MengeFA = 0 Then
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & "<-- Die Menge der Position ist gleich Null!"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise = AnzahlHinweise + 1
                End If
                If MengeFA < 0 Then
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & "<-- Die Menge der Position ist kleiner Null" & MengeFA.ToString("###,###,##0.000") & ")!"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise = AnzahlHinweise + 1
                End If

                ' The overwrite warning compares the stored columns, not EpKalk, and needs both to
                ' be non-zero and different; a percentage position that has just set EP_KAL to 0
                ' does not trigger it.
                If GL.iBSDec(_drpos("EP_ZIEL")) <> 0 And GL.iBSDec(_drpos("EP_KAL")) <> 0 Then
                    If GL.iBSDec(_drpos("EP_KAL")) <> GL.iBSDec(_drpos("EP_ZIEL")) Then
                        If tsm_WARNEN_01.Checked Then
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = G_DROZ & "<-- Der Ziel-EP =" & GL.iBSDec(_drpos("EP_ZIEL")).ToString("###,###,##0.00") & " überschreibt den kalk. EP =" & GL.iBSDec(_drpos("EP_KAL")).ToString("###,###,##0.00")
                            dtPROTO.Rows.Add(drPROTO)
                            AnzahlHinweise = AnzahlHinweise + 1
                        End If
                    End If
                End If

                If GL.iBSDec(_drpos("PROZENT")) <> 0 Then
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & "<-- Prozentzulage/Nachlaß =" & GL.iBSDec(_drpos("PROZENT")).ToString("##0.0000") & " %"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise = AnzahlHinweise + 1
                End If

            End If
        Catch ex As Exception
        End Try

        ' L_GR999 runs before any row of this position is added.
        If GL.iBSBool(_drpos("NEUE_SEITE")) Then
            L_GR999()
        End If
        ' The loop body runs for i = 0 to 7 and leaves at i = 8; each step except 6 adds one main
        ' row, giving groups 300, 305, 310, 315 or 317, 320, 330 and 395. Step 0 uses the row
        ' created here, and the others create their own.
        Dim dr1 As DataRow = LLDRUCK.Tables("POSITION").NewRow

        For i As Integer = 0 To 100
            If i = 0 Then
                dr1("GRUPPE") = "300"
            ElseIf i = 1 Then
                dr1 = LLDRUCK.Tables("POSITION").NewRow
                dr1("GRUPPE") = "305"
            ElseIf i = 2 Then
                dr1 = LLDRUCK.Tables("POSITION").NewRow
                dr1("GRUPPE") = "310"

            ElseIf i = 3 Then
                dr1 = LLDRUCK.Tables("POSITION").NewRow
                dr1("GRUPPE") = "315"
                Try
                    If Grafik <> "" Then
                        ' A non-empty GRAFIK turns group 315 into 317 and carries the graphic and
                        ' its angle.
                        dr1("GRUPPE") = "317"
                        dr1("Grafik") = Grafik
                        dr1("Grafik_Grad") = Grafik_Grad
                    End If
                Catch ex As Exception
                End Try
            ElseIf i = 4 Then
                dr1 = LLDRUCK.Tables("POSITION").NewRow
                dr1("GRUPPE") = "320"
            ElseIf i = 5 Then
                dr1 = LLDRUCK.Tables("POSITION").NewRow
                dr1("GRUPPE") = "330"
            ElseIf i = 6 Then
                '----BAUHERR-Gruppe 350-355 ----------------------------
                Dim bh1 As String = BAUHERR.Text
                ' Step 6 adds no row itself: L_GR350 is called with OZ, GRUPPE, PROZENT,
                ' SCHUETTELN (forced to 1 when CB_SCHUETTELN is off), EpKalk and EpZiel when
                ' CB_EPAUF is checked, or when CB_EPEFB is checked and KZ_WIEVOR is set.
                ' BAUHERR.Text is saved first and restored after, so changes made to it during the
                ' call do not last.
                If CB_EPAUF.Checked Then
                    Dim gruppe_53 As String = GL.iBSStr(_drpos("GRUPPE").trim)
                    Dim pauschal_prozent As Decimal = GL.iBSDec(_drpos("PROZENT"))
                    Dim pauschal_schuetteln As Decimal = GL.iBSDec(_drpos("SCHUETTELN"))
                    If CB_SCHUETTELN.Checked = False Then pauschal_schuetteln = 1

                    L_GR350(_drpos("OZ"), gruppe_53, pauschal_prozent, pauschal_schuetteln, EpKalk, EpZiel)

                Else
                    If CB_EPEFB.Checked = True And GL.iBSBool(_drpos("KZ_WIEVOR")) Then
                        Dim gruppe_53 As String = GL.iBSStr(_drpos("GRUPPE").trim)
                        Dim pauschal_prozent As Decimal = GL.iBSDec(_drpos("PROZENT"))
                        Dim pauschal_schuetteln As Decimal = GL.iBSDec(_drpos("SCHUETTELN"))
                        If CB_SCHUETTELN.Checked = False Then pauschal_schuetteln = 1

                        L_GR350(_drpos("OZ"), gruppe_53, pauschal_prozent, pauschal_schuetteln, EpKalk, EpZiel)
                    End If
                End If
                BAUHERR.Text = bh1
                '-------------------------------------------------------
            ElseIf i = 7 Then
                dr1 = LLDRUCK.Tables("POSITION").NewRow
                dr1("GRUPPE") = "395"
            Else
                Exit For
            End If

            ' The rules below run in order, each overwriting what earlier ones put in EP, GP or
            ' LV_MENGE, so the later ones win.
            If i <> 6 Then
                dr1("Verbindung") = Verbindung
                dr1("OZ") = G_DROZ

                ' A non-empty DRUCK_OZ is printed in place of G_DROZ.
                If GL.iBSStr(_drpos("DRUCK_OZ")).Trim <> "" Then
                    dr1("OZ") = GL.iBSStr(_drpos("DRUCK_OZ")).Trim
                End If

                dr1("KURZTEXT") = Text1
                dr1("LANGTEXT") = RTF
                dr1("LANGTEXT_CPI") = lang_CPI
                dr1("ME") = dim1
                ' LV_MENGE is only filled when one of the three quantity modes is checked;
                ' otherwise it stays unset.
                If tsm_MH_LV.Checked Then
                    dr1("LV_MENGE") = MengeFA.ToString("###,###,##0.000")
                Else
                    If tsm_MH_VA.Checked Then
                        dr1("LV_MENGE") = MengeFA.ToString("###,###,##0.000")
                    Else
                        If tsm_MH_FA.Checked Then
                            dr1("LV_MENGE") = MengeFA.ToString("###,###,##0.000")
                        End If
                    End If
                End If
                dr1("EP") = EpKalk.ToString("###,###,##0.00")
                dr1("GP") = Uebertrag1.ToString("###,###,##0.00")

                '-----------------------------------------------------------
                Try
                    ' ht positions only get this far when CB_HT is checked; their EP and GP are
                    ' blanked here, and LV_MENGE as well in the repeated check further down.
                    If GL.iBSStr(G_IND.Length).Trim = 2 Then
                        'Buchst.(5),Laufende Nummer(4),Zwischensumme(3),Gesamtsumme(2),Dez. Stufe(1),POS.Ziffer(0),pos.Buchstabe(0)
                        If G_IND.ToLower.Substring(0, 2) = "ht" Then
                            dr1("EP") = ""
                            dr1("GP") = ""

                        End If
                    End If
                Catch ex As Exception
                End Try


                Try
                    dr1("POSART_KZ_TEXT_JN") = "N"
                    ' NEP positions print the DRNEP text in GP, or, when that text holds [*] or
                    ' (*), the bracketed price × quantity, e.g. 5.00 × 3 as [15.00]. NURTEXT
                    ' positions print no quantity or prices and are flagged J in
                    ' POSART_KZ_TEXT_JN, while other positions get N.
                    If GL.iBSBool(dtKABPOA.Rows(0).Item("NEP")) Then
                        dr1("GP") = GL.iBSStr(dtKABPOA.Rows(0).Item("DRNEP")).Trim
                        ' komplette NEP Summen ausdrucken [*]
                        If GL.iBSStr(dtKABPOA.Rows(0).Item("DRNEP")).ToLower.IndexOf("[*]") >= 0 Or GL.iBSStr(dtKABPOA.Rows(0).Item("DRNEP")).ToLower.IndexOf("(*)") >= 0 Then
                            dr1("GP") = "[" & GL.iBSDec(Round(EpKalk * MengeFA, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & "]"
                        End If
                    Else
                        If GL.iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) Then
                            dr1("EP") = ""
                            dr1("GP") = ""
                            dr1("LV_MENGE") = ""
                            dr1("POSART_KZ_TEXT_JN") = "J"
                        End If
                    End If


                Catch ex As Exception
                End Try

                dr1("POSART") = Pos_Art

                ' With CB_EP unchecked or DD_ART A, EP and GP get underscore lines instead of
                ' amounts, except that GP stays empty for NEP and both stay empty for NURTEXT.
                If CB_EP.Checked = False Or DD_ART.Value = "A" Then
                    dr1("EP") = "____________________"
                    dr1("GP") = "____________________"
                    Try
                        If GL.iBSBool(dtKABPOA.Rows(0).Item("NEP")) Then
                            dr1("GP") = ""
                        End If
                        If GL.iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) Then
                            dr1("EP") = ""
                            dr1("GP") = ""
                        End If
                    Catch ex As Exception
                    End Try
                End If
                ' Leistungszahl bei Pauschalpositionen nicht ausdrucken
                If GL.iBSDec(PAUSU.Value) > 0 Then
                    ' This also removes the underscore lines set above.
                    dr1("EP") = ""
                    dr1("GP") = ""
                End If
                ' CB_SS hides EP and GP for the position regardless of the rules before it.
                If CB_SS.Checked Then
                    dr1("EP") = ""
                    dr1("GP") = ""
                End If
                '-----------------------------------------------------------
                Try
                    ' Repeated after the other rules so that ht positions end with no quantity or
                    ' prices, whatever the NEP, DD_ART or CB_EP rules wrote.
                    If GL.iBSStr(G_IND.Length).Trim = 2 Then
                        'Buchst.(5),Laufende Nummer(4),Zwischensumme(3),Gesamtsumme(2),Dez. Stufe(1),POS.Ziffer(0),pos.Buchstabe(0)
                        If G_IND.ToLower.Substring(0, 2) = "ht" Then
                            dr1("LV_MENGE") = ""
                            dr1("EP") = ""
                            dr1("GP") = ""
                        End If
                    End If
                Catch ex As Exception
                End Try


                Try
                    ' When quantity, EP and GP all read as zero, the three columns are emptied
                    ' instead of printing zeros.
                    If GL.iBSDec(dr1("LV_MENGE")) = 0 And GL.iBSDec(dr1("EP")) = 0 And GL.iBSDec(dr1("GP")) = 0 Then
                        dr1("LV_MENGE") = ""
                        dr1("EP") = ""
                        dr1("GP") = ""
                    End If
                Catch ex As Exception
                End Try

                ' The row is added before the extra rows below; dr1 is then pointed at new rows,
                ' which leaves the added row unchanged.
                LLDRUCK.Tables("POSITION").Rows.Add(dr1)

                '-- EP in worte-------------------------------------------------------------------------------------------------------------------
                If i = 2 Or i = 5 Then
                    Try
                        ' After groups 310 and 330, with EPiWo set and a non-zero price, row 311
                        ' or 331 spells out the price character by character: it is formatted with
                        ' two decimals and no grouping, each digit or comma becomes a word, and
                        ' the words are joined with hyphens, so with a comma separator 12.50
                        ' becomes [Eins-Zwei-Komma-Fünf-Null]. A negative price starts with Minus.
                        If EPiWo And EpKalk <> 0 Then
                            ' EP in Worte umwandeln
                            If GL.iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) Then
                            Else
                                Dim epwo As String = EpKalk.ToString("######0.00")
                                Dim wort As String = "["
                                Dim z_wort As String = ""
                                If EpKalk < 0 Then wort = "[Minus"
                                Dim z1 As Integer = 0
                                Do While z1 < epwo.Length
                                    Try
                                        If epwo.Substring(z1, 1) = "1" Then
                                            z_wort = "Eins"
                                        ElseIf epwo.Substring(z1, 1) = "2" Then
                                            z_wort = "Zwei"
                                        ElseIf epwo.Substring(z1, 1) = "3" Then
                                            z_wort = "Drei"
                                        ElseIf epwo.Substring(z1, 1) = "4" Then
                                            z_wort = "Vier"
                                        ElseIf epwo.Substring(z1, 1) = "5" Then
                                            z_wort = "Fünf"
                                        ElseIf epwo.Substring(z1, 1) = "6" Then
                                            z_wort = "Sechs"
                                        ElseIf epwo.Substring(z1, 1) = "7" Then
                                            z_wort = "Sieben"
                                        ElseIf epwo.Substring(z1, 1) = "8" Then
                                            z_wort = "Acht"
                                        ElseIf epwo.Substring(z1, 1) = "9" Then
                                            z_wort = "Neun"
                                        ElseIf epwo.Substring(z1, 1) = "0" Then
                                            z_wort = "Null"
                                        ElseIf epwo.Substring(z1, 1) = "," Then
                                            z_wort = "Komma"
                                        End If
                                        If z1 = 0 Then
                                            If EpKalk < 0 Then
                                                wort = wort & "-" & z_wort
                                            Else
                                                wort = wort & z_wort
                                            End If

                                        Else
                                            wort = wort & "-" & z_wort
                                        End If
                                        z1 = z1 + 1
                                    Catch ex As Exception
                                        Exit Do
                                    End Try
                                Loop

                                wort = wort & "]"
                                dr1 = LLDRUCK.Tables("POSITION").NewRow
                                If i = 2 Then
                                    dr1("GRUPPE") = "311"
                                Else
                                    dr1("GRUPPE") = "331"
                                End If
                                dr1("Verbindung") = Verbindung

                                dr1("EP_in_Worten") = wort
                                LLDRUCK.Tables("POSITION").Rows.Add(dr1)
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
                '-----Prozentsatz-------------------------------------------------------------------------------------------------
                If i = 2 Or i = 5 Then
                    ' Rows 312 and 332 show the percentage and the EP before it. Afterwards Text1
                    ' is reloaded from TEXT, or emptied when short texts are off, for the
                    ' remaining groups.
                    If tsm_DRUNA.Checked Then
                        If GL.iBSDec(_drpos("PROZENT")) <> 0 Then
                            dr1 = LLDRUCK.Tables("POSITION").NewRow
                            If i = 2 Then
                                dr1("GRUPPE") = "312"
                            Else
                                dr1("GRUPPE") = "332"
                            End If
                            dr1("Verbindung") = Verbindung

                            dr1("OZ") = G_DROZ
                            If GL.iBSStr(_drpos("DRUCK_OZ")).Trim <> "" Then
                                dr1("OZ") = GL.iBSStr(_drpos("DRUCK_OZ")).Trim
                            End If

                            ' With PROZENT -3 and a base of 100.00 the short text reads -3.0000 %
                            ' auf 100 % EP = 100.00 €; EP carries the base and NL the percentage.
                            Text1 = GL.iBSDec(_drpos("PROZENT")).ToString("##0.0000") & " %" & " auf 100 % EP = " & EpUebertrag.ToString("###,###,##0.00") & " €"
                            dr1("KURZTEXT") = Text1
                            dr1("EP") = EpUebertrag.ToString("###,###,##0.00")
                            dr1("NL") = GL.iBSDec(_drpos("PROZENT")).ToString("##0.0000")
                            LLDRUCK.Tables("POSITION").Rows.Add(dr1)
                            If CB_KT.Checked Then Text1 = GL.iBSStr(_drpos("TEXT")).Trim Else Text1 = ""
                        End If
                    End If
                End If

            End If

        Next

        ' The position total is added to gp1 to gp5, gpg and ZwiSum at once; NEP, ENTFAELLT and
        ' NURTEXT positions add 0.
        gp1 = gp1 + Uebertrag1
        gp2 = gp2 + Uebertrag1
        gp3 = gp3 + Uebertrag1
        gp4 = gp4 + Uebertrag1
        gp5 = gp5 + Uebertrag1
        gpg = gpg + Uebertrag1
        ZwiSum = ZwiSum + Uebertrag1
        ' A KZ_ZWISU position closes a subtotal: if ZwiSum is not 0, a 260 row labelled
        ' Zwischensumme is printed and ZwiSum restarts at 0; with ZwiSum at 0, nothing is printed.
        If GL.iBSStr(_drpos("KZ_ZWISU")).Trim = "T" And ZwiSum <> 0 Then
            Dim dR2 As DataRow = LLDRUCK.Tables("POSITION").NewRow
            dR2("Verbindung") = Verbindung
            dR2("GRUPPE") = "260"
            dR2("OZ") = ""
            dR2("KURZTEXT") = "Zwischensumme"
            dR2("GP") = ZwiSum.ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(dR2)
            ZwiSum = 0
        End If

    End Sub

End Class
