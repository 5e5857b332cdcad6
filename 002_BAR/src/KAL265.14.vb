' Recalculates the cost-calculation header after a cell in the A2017 grid leaves edit mode. The
' handler first copies the edited value from a fixed row/column position of A2017 into the
' matching column of the first dtKOPF row. It then recomputes the wage chain and the five-part
' percentage totals for the Lohn, Stoff, Gerät, Sonst and Sub__ groups. Results go both to dtKOPF
' (mostly its first row, with totals mirrored into the second) and to fixed cells of A2017, so the
' grid's row layout and dtKOPF's column names must stay in step. Each stage runs in its own Try
' block, so a failure in one stage shows a message and the later stages still run on whatever
' dtKOPF already holds.
Imports Infragistics.Win.UltraWinGrid
Imports iBS
Imports GL
Imports Infragistics.Win

Partial Friend Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs once per finished edit in A2017. The stages below must keep this order, because the
    ''' later ones read the values the first stage has just stored in dtKOPF.
    ''' </summary>
    Private Sub A2017_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles A2017.AfterExitEditMode

        ' The change flag is raised before any Try block, so it stays set even when every
        ' calculation below fails.
        A2017_Änderung = True

        ' Only the row/column pairs listed below accept input. Any other position is blanked by
        ' the final Else, including the computed EUR cells of rows 1 to 5 and the group total
        ' rows.
        Try

            'mein 26.08.2019
            If A2017.ActiveRow.Index = 0 And A2017.ActiveCell.Column.ToString = "EUR" Then
                ' Row 0, column EUR holds the net base wage. The value passes through iBSDec and
                ' is stored as a two-decimal string with group separators, whose marks follow the
                ' current culture. Writing that string back to the cell normalises what the user
                ' sees.
                dtKOPF.Rows(0).Item("Lohn:Mittellohn Netto") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Lohn:Mittellohn Netto")
            ElseIf A2017.ActiveRow.Index = 1 And A2017.ActiveCell.Column.ToString = "PRO" Then
                ' Rows 1 and 2 take their input from column PRO, not EUR. Their EUR cells are
                ' outputs filled by the Lohn stage, so an edit to them falls through to the reset
                ' branch.
                dtKOPF.Rows(0).Item("Lohn:Sozialkostenanteil_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Lohn:Sozialkostenanteil_Pro")
            ElseIf A2017.ActiveRow.Index = 2 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Lohn:Lohnnebenkostenanteil_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Lohn:Lohnnebenkostenanteil_Pro")
            ElseIf A2017.ActiveRow.Index = 4 And A2017.ActiveCell.Column.ToString = "PRO" Then
                'Lohnzuschlag
                ASKText = ""
                ' Row 4 PRO is not stored; the user only gets a notice. The Lohn stage overwrites
                ' that cell with the sum of the Lohn percentages. ASKText is rebuilt from empty
                ' each time, and only T0, B0 and BI carry values while every other slot is set
                ' empty.
                PutItemID(ASKText, "T0", "Bitte den Lohnzuschlag über die Punkte 2.1...2.3.3 abhandeln!")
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
                PutItemID(ASKText, "BI", "I")
                ' DollarStatus is cleared just before ASK is called, as in every message block of
                ' this handler.
                DollarStatus = 0
                ASK()
            ElseIf A2017.ActiveRow.Index = 6 And A2017.ActiveCell.Column.ToString = "PRO" Then
                ' Rows 6 to 10 take the five Lohn percentage parts, and the Lohn stage sums
                ' exactly these five columns into Lohn:GES_Pro.
                dtKOPF.Rows(0).Item("Lohn:BGK_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Lohn:BGK_Pro")
            ElseIf A2017.ActiveRow.Index = 7 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Lohn:AGK_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Lohn:AGK_Pro")
            ElseIf A2017.ActiveRow.Index = 8 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Lohn:WUG_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                ' Column names here must match the names read back in the stages below. An unknown
                ' name makes DataRow.Item throw, which lands in this block's catch.
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Lohn:WUG_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 9 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Lohn:BWA_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Lohn:BWA_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 10 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Lohn:LWA_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Lohn:LWA_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 12 And A2017.ActiveCell.Column.ToString = "PRO" Then
                ' Rows 12-16, 18-22, 24-28 and 30-34 repeat the same five-column pattern for
                ' Stoff, Gerät, Sonst and Sub__. The row after each group (11, 17, 23, 29, 35)
                ' shows that group's total, which is written by its stage.
                dtKOPF.Rows(0).Item("Stoff:BGK_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Stoff:BGK_Pro")
            ElseIf A2017.ActiveRow.Index = 13 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Stoff:AGK_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Stoff:AGK_Pro")
            ElseIf A2017.ActiveRow.Index = 14 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Stoff:WUG_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Stoff:WUG_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 15 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Stoff:BWA_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Stoff:BWA_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 16 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Stoff:LWA_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Stoff:LWA_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 18 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Gerät:BGK_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Gerät:BGK_Pro")
            ElseIf A2017.ActiveRow.Index = 19 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Gerät:AGK_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Gerät:AGK_Pro")
            ElseIf A2017.ActiveRow.Index = 20 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Gerät:WUG_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Gerät:WUG_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 21 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Gerät:BWA_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Gerät:BWA_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 22 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Gerät:LWA_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Gerät:LWA_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 24 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Sonst:BGK_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Sonst:BGK_Pro")
            ElseIf A2017.ActiveRow.Index = 25 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Sonst:AGK_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Sonst:AGK_Pro")
            ElseIf A2017.ActiveRow.Index = 26 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Sonst:WUG_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Sonst:WUG_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 27 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Sonst:BWA_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Sonst:BWA_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 28 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Sonst:LWA_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Sonst:LWA_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 30 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Sub__:BGK_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Sub__:BGK_Pro")
            ElseIf A2017.ActiveRow.Index = 31 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Sub__:AGK_Pro") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Sub__:AGK_Pro")
            ElseIf A2017.ActiveRow.Index = 32 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Sub__:WUG_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Sub__:WUG_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 33 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Sub__:BWA_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Sub__:BWA_Pro_2017")
            ElseIf A2017.ActiveRow.Index = 34 And A2017.ActiveCell.Column.ToString = "PRO" Then
                dtKOPF.Rows(0).Item("Sub__:LWA_Pro_2017") = iBSDec(A2017.ActiveCell.Value).ToString("###,###,##0.00")
                A2017.ActiveCell.Value = dtKOPF.Rows(0).Item("Sub__:LWA_Pro_2017")
            Else
                ' 26.08.2017 Reset
                A2017.ActiveCell.Value = ""
            End If
            'mein 26.08.2019 ENDE

        Catch ex As Exception
            ' Reached for example when ActiveRow or ActiveCell is Nothing. After the message, the
            ' stages below still run on the unchanged dtKOPF values.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler 1 (Exception) bei der Berechnung des Mittellohnes!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' Fehlermeldung is built from a fresh StackTrace and the caught exception after the
            ' message has been shown; the object is not used further here.
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

        ' Lohn stage: builds the calculation wage (KL), the charge wage (VL) and the hour count
        ' from the values in the first dtKOPF row.
        Try

            ' Worked example: net 20.00, social share 80 % gives 16.00, ancillary share 10 % gives
            ' 2.00, so KL = 38.00.
            Dim decLohn_Mittellohn_Netto As Decimal = iBSDec(dtKOPF.Rows(0).Item("Lohn:Mittellohn Netto"))

            Dim decLohn_Sozialkostenanteil_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Lohn:Sozialkostenanteil_Pro"))
            ' Each euro share is rounded to cents with AwayFromZero, so 0.125 becomes 0.13 rather
            ' than the banker's 0.12. The sums below add these rounded values.
            Dim decLohn_Sozialkostenanteil_Eur As Decimal = Math.Round(decLohn_Mittellohn_Netto * decLohn_Sozialkostenanteil_Pro / 100, 2, MidpointRounding.AwayFromZero)

            Dim decLohn_Lohnnebenkostenanteil_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Lohn:Lohnnebenkostenanteil_Pro"))
            Dim decLohn_Lohnnebenkostenanteil_Eur As Decimal = Math.Round(decLohn_Mittellohn_Netto * decLohn_Lohnnebenkostenanteil_Pro / 100, 2, MidpointRounding.AwayFromZero)

            Dim decLohn_Kalkulationslohn_KL As Decimal = decLohn_Mittellohn_Netto + decLohn_Sozialkostenanteil_Eur + decLohn_Lohnnebenkostenanteil_Eur

            ' This first surcharge uses the percentage stored before this edit. Further down it is
            ' replaced by the fresh Lohn:GES_Pro and recomputed, so the surcharge and VL written
            ' next are provisional.
            Dim decLohn_ZuschlagAufKalkulationslohn_KL_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Lohn:ZuschlagAufKalkulationslohn_KL_Pro"))
            Dim decLohn_ZuschlagAufKalkulationslohn_KL_Eur As Decimal = Math.Round(decLohn_Kalkulationslohn_KL * decLohn_ZuschlagAufKalkulationslohn_KL_Pro / 100, 2, MidpointRounding.AwayFromZero)


            Dim decLohn_Verrechnungslohn_VL As Decimal = decLohn_Kalkulationslohn_KL + decLohn_ZuschlagAufKalkulationslohn_KL_Eur


            ' The net wage is stored again so it carries the same formatting as the other outputs,
            ' even when it was not the edited cell.
            dtKOPF.Rows(0).Item("Lohn:Mittellohn Netto") = decLohn_Mittellohn_Netto.ToString("###,###,##0.00")
            dtKOPF.Rows(0).Item("Lohn:Sozialkostenanteil_Eur") = decLohn_Sozialkostenanteil_Eur.ToString("###,###,##0.00")
            dtKOPF.Rows(0).Item("Lohn:Lohnnebenkostenanteil_Eur") = decLohn_Lohnnebenkostenanteil_Eur.ToString("###,###,##0.00")
            dtKOPF.Rows(0).Item("Lohn:Kalkulationslohn_KL") = decLohn_Kalkulationslohn_KL.ToString("###,###,##0.00")
            dtKOPF.Rows(0).Item("Lohn:ZuschlagAufKalkulationslohn_KL_Eur") = decLohn_ZuschlagAufKalkulationslohn_KL_Eur.ToString("###,###,##0.00")
            dtKOPF.Rows(0).Item("Lohn:Verrechnungslohn_VL") = decLohn_Verrechnungslohn_VL.ToString("###,###,##0.00")

            ' The EUR cells of rows 1 to 5 are outputs only, which is why the first stage resets
            ' edits to them.
            A2017.Rows(1).Cells("EUR").Value = decLohn_Sozialkostenanteil_Eur.ToString("###,###,##0.00")
            A2017.Rows(2).Cells("EUR").Value = decLohn_Lohnnebenkostenanteil_Eur.ToString("###,###,##0.00")
            A2017.Rows(3).Cells("EUR").Value = decLohn_Kalkulationslohn_KL.ToString("###,###,##0.00")
            A2017.Rows(4).Cells("EUR").Value = decLohn_ZuschlagAufKalkulationslohn_KL_Eur.ToString("###,###,##0.00")
            A2017.Rows(5).Cells("EUR").Value = decLohn_Verrechnungslohn_VL.ToString("###,###,##0.00")

            Dim decLohn_BGK_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Lohn:BGK_Pro"))
            Dim decLohn_AGK_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Lohn:AGK_Pro"))
            Dim decLohn_WUG_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Lohn:WUG_Pro_2017"))
            Dim decLohn_BWA_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Lohn:BWA_Pro_2017"))
            Dim decLohn_LWA_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Lohn:LWA_Pro_2017"))

            ' Lohn:GES_Pro is the plain sum of the five percentages, e.g. 5 + 4 + 3 + 2 + 1 =
            ' 15.00. It becomes the surcharge rate on KL, which is why row 4 PRO cannot be edited
            ' directly.
            dtKOPF.Rows(0).Item("Lohn:GES_Pro") = (decLohn_BGK_Pro + decLohn_AGK_Pro + decLohn_WUG_Pro_2017 + decLohn_BWA_Pro_2017 + decLohn_LWA_Pro_2017).ToString("###,###,##0.00")
            A2017.Rows(4).Cells("PRO").Value = iBSDec(dtKOPF.Rows(0).Item("Lohn:GES_Pro")).ToString("###,###,##0.00")

            ' Row 11 is the Lohn group total row and shows the same value as row 4 PRO.
            A2017.Rows(11).Cells("PRO").Value = iBSDec(dtKOPF.Rows(0).Item("Lohn:GES_Pro")).ToString("###,###,##0.00")
            ' Storing the total as the surcharge percentage makes the provisional computation of
            ' the next edit start from the same rate.
            dtKOPF.Rows(0).Item("Lohn:ZuschlagAufKalkulationslohn_KL_Pro") = iBSDec(dtKOPF.Rows(0).Item("Lohn:GES_Pro")).ToString("###,###,##0.00")

            ' Recomputed with the new total: with KL 38.00 and 15 %, the surcharge is 5.70 and VL
            ' is 43.70.
            decLohn_ZuschlagAufKalkulationslohn_KL_Eur = Math.Round(decLohn_Kalkulationslohn_KL * iBSDec(dtKOPF.Rows(0).Item("Lohn:GES_Pro")) / 100, 2, MidpointRounding.AwayFromZero)
            decLohn_Verrechnungslohn_VL = decLohn_Kalkulationslohn_KL + decLohn_ZuschlagAufKalkulationslohn_KL_Eur
            dtKOPF.Rows(0).Item("Lohn:Verrechnungslohn_VL") = decLohn_Verrechnungslohn_VL.ToString("###,###,##0.00")
            ' Row 1 of dtKOPF receives the same VL, because the hour count below reads its wage
            ' sum from that row.
            dtKOPF.Rows(1).Item("Lohn:Verrechnungslohn_VL") = decLohn_Verrechnungslohn_VL.ToString("###,###,##0.00")

            ' Rows 4 and 5 are rewritten because the values set a few lines earlier were based on
            ' the old surcharge rate.
            A2017.Rows(4).Cells("EUR").Value = decLohn_ZuschlagAufKalkulationslohn_KL_Eur.ToString("###,###,##0.00")
            A2017.Rows(5).Cells("EUR").Value = decLohn_Verrechnungslohn_VL.ToString("###,###,##0.00")
            dtKOPF.Rows(0).Item("Lohn:ZuschlagAufKalkulationslohn_KL_Eur") = decLohn_ZuschlagAufKalkulationslohn_KL_Eur.ToString("###,###,##0.00")

            ' Hours are the wage sum divided by VL: 4,370.00 / 43.70 = 100.00. A VL of zero raises
            ' a DivideByZeroException from Decimal division. By then the VL and surcharge values
            ' above are already stored, and the catch only reports the error.
            dtKOPF.Rows(1).Item("Gesamtsumme_Lohn_Std") = Math.Round(iBSDec(dtKOPF.Rows(1).Item("Gesamtsumme_Lohn_Eur")) / decLohn_Verrechnungslohn_VL, 2, MidpointRounding.AwayFromZero)

        Catch ex As Exception
            ' The messages of the catch blocks differ only in their T0 text; the slot layout is
            ' the same in each.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler (Exception) bei der Berechnung des Verrechnungslohnes!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

        Try

            ' Stoff stage: the same five-part sum as for Lohn, shown in group total row 17 and in
            ' summary row 37.
            Dim decStoff_BGK_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Stoff:BGK_Pro"))
            Dim decStoff_AGK_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Stoff:AGK_Pro"))
            Dim decStoff_WUG_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Stoff:WUG_Pro_2017"))
            Dim decStoff_BWA_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Stoff:BWA_Pro_2017"))
            Dim decStoff_LWA_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Stoff:LWA_Pro_2017"))

            dtKOPF.Rows(0).Item("Stoff:GES_Pro") = (decStoff_BGK_Pro + decStoff_AGK_Pro + decStoff_WUG_Pro_2017 + decStoff_BWA_Pro_2017 + decStoff_LWA_Pro_2017).ToString("###,###,##0.00")
            A2017.Rows(17).Cells("PRO").Value = iBSDec(dtKOPF.Rows(0).Item("Stoff:GES_Pro")).ToString("###,###,##0.00")

            ' The formatted total is copied as-is into both dtKOPF rows, and row 1 is the one the
            ' Ekt formula below reads.
            dtKOPF.Rows(0).Item("Gesamtsumme_Stoff_Pro") = dtKOPF.Rows(0).Item("Stoff:GES_Pro")
            dtKOPF.Rows(1).Item("Gesamtsumme_Stoff_Pro") = dtKOPF.Rows(0).Item("Stoff:GES_Pro")
            A2017.Rows(37).Cells("PRO").Value = iBSDec(dtKOPF.Rows(0).Item("Gesamtsumme_Stoff_Pro")).ToString("###,###,##0.00")

            ' Ekt takes the percentage back out of the Ang amount: 1,150.00 / (1 + 15 / 100) =
            ' 1,000.00. A total of -100 makes the divisor zero and lands in the catch; the Pro
            ' values are already stored by then.
            dtKOPF.Rows(1).Item("Gesamtsumme_Stoff_Ekt") = Math.Round(iBSDec(dtKOPF.Rows(1).Item("Gesamtsumme_Stoff_Ang")) / (1 + iBSDec(dtKOPF.Rows(1).Item("Gesamtsumme_Stoff_Pro")) / 100), 2, MidpointRounding.AwayFromZero)

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler (Exception) bei der Berechnung der Prozentsätze für Stoff!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try


        Try

            ' Gerät stage: mirrors Stoff, with group total row 23 and summary row 38.
            Dim decGeräte_BGK_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Gerät:BGK_Pro"))
            Dim decGeräte_AGK_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Gerät:AGK_Pro"))
            Dim decGeräte_WUG_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Gerät:WUG_Pro_2017"))
            Dim decGeräte_BWA_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Gerät:BWA_Pro_2017"))
            Dim decGeräte_LWA_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Gerät:LWA_Pro_2017"))

            dtKOPF.Rows(0).Item("Gerät:GES_Pro") = (decGeräte_BGK_Pro + decGeräte_AGK_Pro + decGeräte_WUG_Pro_2017 + decGeräte_BWA_Pro_2017 + decGeräte_LWA_Pro_2017).ToString("###,###,##0.00")
            A2017.Rows(23).Cells("PRO").Value = iBSDec(dtKOPF.Rows(0).Item("Gerät:GES_Pro")).ToString("###,###,##0.00")

            dtKOPF.Rows(0).Item("Gesamtsumme_Gerät_Pro") = dtKOPF.Rows(0).Item("Gerät:GES_Pro")
            dtKOPF.Rows(1).Item("Gesamtsumme_Gerät_Pro") = dtKOPF.Rows(0).Item("Gerät:GES_Pro")
            A2017.Rows(38).Cells("PRO").Value = iBSDec(dtKOPF.Rows(0).Item("Gesamtsumme_Gerät_Pro")).ToString("###,###,##0.00")

            ' The same reverse surcharge as for Stoff, using the Gerät total held in dtKOPF row 1.
            dtKOPF.Rows(1).Item("Gesamtsumme_Gerät_Ekt") = Math.Round(iBSDec(dtKOPF.Rows(1).Item("Gesamtsumme_Gerät_Ang")) / (1 + iBSDec(dtKOPF.Rows(1).Item("Gesamtsumme_Gerät_Pro")) / 100), 2, MidpointRounding.AwayFromZero)


        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler (Exception) bei der Berechnung der Prozentsätze für Geräte!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try


        Try

            ' Sonst stage: mirrors Stoff, with group total row 29 and summary row 39.
            Dim decSonst_BGK_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Sonst:BGK_Pro"))
            Dim decSonst_AGK_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Sonst:AGK_Pro"))
            Dim decSonst_WUG_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Sonst:WUG_Pro_2017"))
            Dim decSonst_BWA_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Sonst:BWA_Pro_2017"))
            Dim decSonst_LWA_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Sonst:LWA_Pro_2017"))

            dtKOPF.Rows(0).Item("Sonst:GES_Pro") = (decSonst_BGK_Pro + decSonst_AGK_Pro + decSonst_WUG_Pro_2017 + decSonst_BWA_Pro_2017 + decSonst_LWA_Pro_2017).ToString("###,###,##0.00")
            A2017.Rows(29).Cells("PRO").Value = iBSDec(dtKOPF.Rows(0).Item("Sonst:GES_Pro")).ToString("###,###,##0.00")

            dtKOPF.Rows(0).Item("Gesamtsumme_Sonst_Pro") = dtKOPF.Rows(0).Item("Sonst:GES_Pro")
            dtKOPF.Rows(1).Item("Gesamtsumme_Sonst_Pro") = dtKOPF.Rows(0).Item("Sonst:GES_Pro")
            A2017.Rows(39).Cells("PRO").Value = iBSDec(dtKOPF.Rows(0).Item("Gesamtsumme_Sonst_Pro")).ToString("###,###,##0.00")

            ' A failure here leaves the Sonst Pro values already stored and does not stop the
            ' Sub__ stage that follows.
            dtKOPF.Rows(1).Item("Gesamtsumme_Sonst_Ekt") = Math.Round(iBSDec(dtKOPF.Rows(1).Item("Gesamtsumme_Sonst_Ang")) / (1 + iBSDec(dtKOPF.Rows(1).Item("Gesamtsumme_Sonst_Pro")) / 100), 2, MidpointRounding.AwayFromZero)

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler (Exception) bei der Berechnung der Prozentsätze für Sonstiges!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try


        Try

            ' Sub__ stage: group total row 35 and summary row 40. Its column names have two
            ' underscores after Sub, so the summary columns such as Gesamtsumme_Sub___Pro carry
            ' three.
            Dim decSub___BGK_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Sub__:BGK_Pro"))
            Dim decSub___AGK_Pro As Decimal = iBSDec(dtKOPF.Rows(0).Item("Sub__:AGK_Pro"))
            Dim decSub___WUG_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Sub__:WUG_Pro_2017"))
            Dim decSub___BWA_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Sub__:BWA_Pro_2017"))
            Dim decSub___LWA_Pro_2017 As Decimal = iBSDec(dtKOPF.Rows(0).Item("Sub__:LWA_Pro_2017"))

            dtKOPF.Rows(0).Item("Sub__:GES_Pro") = (decSub___BGK_Pro + decSub___AGK_Pro + decSub___WUG_Pro_2017 + decSub___BWA_Pro_2017 + decSub___LWA_Pro_2017).ToString("###,###,##0.00")
            A2017.Rows(35).Cells("PRO").Value = iBSDec(dtKOPF.Rows(0).Item("Sub__:GES_Pro")).ToString("###,###,##0.00")

            dtKOPF.Rows(0).Item("Gesamtsumme_Sub___Pro") = dtKOPF.Rows(0).Item("Sub__:GES_Pro")
            dtKOPF.Rows(1).Item("Gesamtsumme_Sub___Pro") = dtKOPF.Rows(0).Item("Sub__:GES_Pro")
            A2017.Rows(40).Cells("PRO").Value = iBSDec(dtKOPF.Rows(0).Item("Gesamtsumme_Sub___Pro")).ToString("###,###,##0.00")

            ' This is the last computation of the handler, so an error here affects only the Sub__
            ' Ekt value; every earlier stage has already finished.
            dtKOPF.Rows(1).Item("Gesamtsumme_Sub___Ekt") = Math.Round(iBSDec(dtKOPF.Rows(1).Item("Gesamtsumme_Sub___Ang")) / (1 + iBSDec(dtKOPF.Rows(1).Item("Gesamtsumme_Sub___Pro")) / 100), 2, MidpointRounding.AwayFromZero)

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler (Exception) bei der Berechnung der Prozentsätze für Nachunternehmer!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub


End Class
