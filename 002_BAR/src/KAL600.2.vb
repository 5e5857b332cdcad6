' Recalculates a wage-rate form in six blocks, top to bottom: labour groups give an average wage,
' which is then raised by a wage increase, hourly surcharges, social costs, per-hour overheads
' with a profit share, and percentage costs. Each block reads the text fields written by earlier
' blocks, so the order of the steps is what makes the result correct. When tsm_UML is checked and
' StartMerker is False, the final rate is written to this project's KABKOA rows of type "S"
' through daKABKOA and dtKABKOA, using cnnPGMKAIBS, PR_FIRMA and PROJEKT_NR.
Imports System.Data.Odbc
Imports iBSWindowsControls2
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Partial Public Class KAL600
    Inherits iBSForm

#Region "Load, Berechnen"

    ''' <summary>
    ''' Does all of the form's arithmetic and saves the result. Every amount is rounded to two
    ''' places, away from zero, and stored as "###0.00" text. For example, 3 × 18.455 = 55.365 is
    ''' stored as 55.37.
    ''' </summary>
    Public Sub L_RECHNEN()
        ' Lohngruppenblock
        B1_A3_GES.Value = Math.Round(iBSDec(B1_A3_ANZ.Value) * iBSDec(B1_A3_LON.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B1_L6_GES.Value = Math.Round(iBSDec(B1_L6_ANZ.Value) * iBSDec(B1_L6_LON.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B1_L5_GES.Value = Math.Round(iBSDec(B1_L5_ANZ.Value) * iBSDec(B1_L5_LON.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B1_L4_GES.Value = Math.Round(iBSDec(B1_L4_ANZ.Value) * iBSDec(B1_L4_LON.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B1_L3_GES.Value = Math.Round(iBSDec(B1_L3_ANZ.Value) * iBSDec(B1_L3_LON.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B1_L2_GES.Value = Math.Round(iBSDec(B1_L2_ANZ.Value) * iBSDec(B1_L2_LON.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B1_L1_GES.Value = Math.Round(iBSDec(B1_L1_ANZ.Value) * iBSDec(B1_L1_LON.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        ' The A3 row's amount goes into the total below, but its count is not added here. This
        ' raises the average wage without adding to the headcount.
        B1_SU_ANZ.Value = iBSInt(B1_L6_ANZ.Value) + iBSInt(B1_L5_ANZ.Value) + iBSInt(B1_L4_ANZ.Value) + iBSInt(B1_L3_ANZ.Value) + iBSInt(B1_L2_ANZ.Value) + iBSInt(B1_L1_ANZ.Value)
        B1_SU_GES.Value = iBSDec(B1_A3_GES.Value) + iBSDec(B1_L6_GES.Value) + iBSDec(B1_L5_GES.Value) + iBSDec(B1_L4_GES.Value) + iBSDec(B1_L3_GES.Value) + iBSDec(B1_L2_GES.Value) + iBSDec(B1_L1_GES.Value)
        ' Mittellohn
        If iBSDec(B1_SU_ANZ.Value) = 0 Then
            ' With a headcount of zero, the total is used as the average, so there is no division
            ' by zero.
            B1_GML.Value = iBSDec(B1_SU_GES.Value).ToString("###0.00")
        Else
            ' Average wage = total / headcount; for example, 180.00 / 8 = 22.50.
            B1_GML.Value = Math.Round(iBSDec(B1_SU_GES.Value) / iBSDec(B1_SU_ANZ.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        End If

        ' Block2 Lohnerhöhung
        If iBSDec(B2_BZ.Value) = 0 Then
            B2_SU_ERH.Value = 0
        Else
            ' Increase = (BZN / BZ) × (LE / 100) × average wage. For example, BZN 6, BZ 12, LE 4
            ' and an average of 20.00 give 0.5 × 0.04 × 20 = 0.40.
            B2_SU_ERH.Value = Math.Round(((((iBSDec(B2_BZN.Value)) / (iBSDec(B2_BZ.Value))) * (iBSDec(B2_LE.Value) / (100))) * (iBSDec(B1_GML.Value))), 2, MidpointRounding.AwayFromZero)
        End If
        B2_GML.Value = Math.Round(iBSDec(B1_GML.Value) + iBSDec(B2_SU_ERH.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")

        ' Block3 Lohnzusatzkosten
        B3_SU_USTD.Value = Math.Round(((((iBSDec(B2_GML.Value) * iBSDec(B3_USTD.Value)) / 100) * 25) / 100), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        ' Each surcharge is the raised wage × hours percentage × a fixed rate: 25 for USTD, 20 for
        ' NSTD, 75 for SSTD and 100 for FSTD. For example, 20.00 with USTD 10 gives 20 × 10/100 ×
        ' 25/100 = 0.50.
        B3_SU_NSTD.Value = Math.Round(((((iBSDec(B2_GML.Value) * iBSDec(B3_NSTD.Value)) / 100) * 20) / 100), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B3_SU_SSTD.Value = Math.Round(((((iBSDec(B2_GML.Value) * iBSDec(B3_SSTD.Value)) / 100) * 75) / 100), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B3_SU_FSTD.Value = Math.Round(((((iBSDec(B2_GML.Value) * iBSDec(B3_FSTD.Value)) / 100) * 100) / 100), 2, MidpointRounding.AwayFromZero).ToString("###0.00")

        ' The allowances are taken over as entered, with no rounding or scaling.
        B3_SU_EZUL.Value = B3_EZUL.Value
        B3_SU_LZUL.Value = B3_LZUL.Value
        B3_SU_SZUL.Value = B3_SZUL.Value
        B3_SU_VZUL.Value = B3_VZUL.Value
        B3_SU_GES.Value = iBSDec(B3_SU_USTD.Value) + iBSDec(B3_SU_NSTD.Value) + iBSDec(B3_SU_SSTD.Value) + iBSDec(B3_SU_FSTD.Value) + iBSDec(B3_SU_EZUL.Value) + iBSDec(B3_SU_LZUL.Value) + iBSDec(B3_SU_SZUL.Value) + iBSDec(B3_SU_VZUL.Value)
        ' The surcharge total is rounded through two-decimal text before it is added to the raised
        ' wage.
        B3_GML.Value = CDbl(iBSDec(B2_GML.Value)) + CDbl(iBSDec(B3_SU_GES.Value).ToString("###0.00"))

        ' Block 4 Sozial Zusatzkosten
        B4_SU_SOZ.Value = Math.Round((iBSDec(B3_GML.Value) * iBSDec(B4_SOZ.Value)), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        ' B4_SOZ is used as a direct factor, not divided by 100, so 25.00 with a factor of 0.80
        ' gives a social cost of 20.00.
        B4_GML.Value = CDbl(iBSDec(B3_GML.Value)) + CDbl(iBSDec(B4_SU_SOZ.Value).ToString("###0.00"))

        ' Block 5 Kosten nicht direkt produkt Bezogen
        B5_AUS_ANZ.Value = (iBSInt(B1_SU_ANZ.Value)).ToString("##0")
        ' Every overhead item takes the block-1 headcount as its quantity, so each item is charged
        ' per worker.
        B5_REG_ANZ.Value = (iBSInt(B1_SU_ANZ.Value)).ToString("##0")
        B5_RZV_ANZ.Value = (iBSInt(B1_SU_ANZ.Value)).ToString("##0")
        B5_FKO_ANZ.Value = (iBSInt(B1_SU_ANZ.Value)).ToString("##0")
        B5_VPF_ANZ.Value = (iBSInt(B1_SU_ANZ.Value)).ToString("##0")
        B5_AUS_SUM.Value = Math.Round(iBSDec(B5_AUS_ANZ.Value) * iBSDec(B5_AUS_AKT.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B5_REG_SUM.Value = Math.Round(iBSDec(B5_REG_ANZ.Value) * iBSDec(B5_REG_AKT.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B5_RZV_SUM.Value = Math.Round(iBSDec(B5_RZV_ANZ.Value) * iBSDec(B5_RZV_AKT.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B5_FKO_SUM.Value = Math.Round(iBSDec(B5_FKO_ANZ.Value) * iBSDec(B5_FKO_AKT.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B5_VPF_SUM.Value = Math.Round(iBSDec(B5_VPF_ANZ.Value) * iBSDec(B5_VPF_AKT.Value), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B5_NKO_SUM.Value = iBSDec(B5_AUS_SUM.Value) + iBSDec(B5_REG_SUM.Value) + iBSDec(B5_RZV_SUM.Value) + iBSDec(B5_FKO_SUM.Value) + iBSDec(B5_VPF_SUM.Value)
        ' With no hours, both the hours and the per-hour overhead are cleared. With a headcount of
        ' zero, only the per-hour overhead is cleared.
        If iBSInt(B5_STD.Value) = 0 Then
            B5_STD.Value = ""
            B5_NKO.Value = ""
        ElseIf iBSInt(B5_AUS_ANZ.Value) = 0 Then
            B5_NKO.Value = ""
        Else
            ' Per-hour overhead = overhead total / (hours × headcount); for example, 2400.00 /
            ' (160 × 5) = 3.00.
            B5_NKO.Value = Math.Round(iBSDec(B5_NKO_SUM.Value) / (iBSInt(B5_STD.Value) * iBSInt(B5_AUS_ANZ.Value)), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        End If
        B5_ZWI.Value = iBSDec(B4_GML.Value) + iBSDec(B5_NKO.Value)
        ' The profit percentage is applied to the subtotal of wage plus per-hour overhead.
        B5_PRO_SUM.Value = Math.Round(((iBSDec(B5_PRO.Value) * iBSDec(B5_ZWI.Value) / 100)), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B5_GML.Value = iBSDec(B4_GML.Value) + iBSDec(B5_NKO.Value) + iBSDec(B5_PRO_SUM.Value)

        ' Block 6 Kosten gem Wertgang
        B6_KGW_SUM.Value = Math.Round(((iBSDec(B3_GML.Value) * iBSDec(B6_KGW_PRO.Value) / 100)), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        ' These percentages are based on B3_GML (the wage plus surcharges), not on the block-5
        ' total.
        B6_NNF_SUM.Value = Math.Round(((iBSDec(B3_GML.Value) * iBSDec(B6_NNF_PRO.Value) / 100)), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B6_SON_SUM.Value = Math.Round(((iBSDec(B3_GML.Value) * iBSDec(B6_SON_PRO.Value) / 100)), 2, MidpointRounding.AwayFromZero).ToString("###0.00")
        B6_SUM_GES.Value = iBSDec(B6_KGW_SUM.Value) + iBSDec(B6_NNF_SUM.Value) + iBSDec(B6_SON_SUM.Value)

        ' B6_GML is the final hourly rate, and it is the value saved below.
        B6_GML.Value = iBSDec(B5_GML.Value) + iBSDec(B6_SUM_GES.Value)

        ' Kostenart-Stundensätze aktualisieren
        If Not tsm_UML.Checked Or StartMerker = True Then Exit Sub

        ' The saving step is reached only when the menu option is checked and StartMerker is
        ' False.
        Dim cm As New OdbcCommand
        Try
            cm.Connection = cnnPGMKAIBS
            cm.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND ART = ?"
            cm.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cm.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cm.Parameters.Add("ART", OdbcType.Char).Value = "S"
            cm.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cm
            ' A new table is made on each call, so rows from an earlier call do not remain.
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim MyST As New StackTrace()
            Dim Fehler As New Fehlermeldung(MyST, ex, False, "")
            ' After a load error, the method reports it through Fehlermeldung and ends without
            ' changing any rows.
            Exit Sub
        Finally
            If Not (cm Is Nothing) Then cm.Dispose()
        End Try
        ' When the project has no matching rows, a one-button "OK" message says that the average
        ' wage cannot be saved. DollarStatus is reset before ASK is shown.
        If dtKABKOA.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Lohnkostenart im Projekt vorhanden!")
            PutItemID(ASKText, "T1", "Der Mittellohn kann nicht gespeichert werden!")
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
            Exit Sub
        End If
        Dim i As Int32
        For i = 0 To dtKABKOA.Rows.Count - 1
            ' Each row's factors are set to 1, and its ML is set to the final rate.
            dtKABKOA.Rows(i).Item("BFAK") = 1
            dtKABKOA.Rows(i).Item("KFAK") = 1
            dtKABKOA.Rows(i).Item("ZFAK") = 1
            dtKABKOA.Rows(i).Item("BGK") = 1
            dtKABKOA.Rows(i).Item("AGK") = 1
            dtKABKOA.Rows(i).Item("WUG") = 1
            dtKABKOA.Rows(i).Item("ML") = iBSDec(B6_GML.Value)
            Try
                ' Update writes the changed rows of the whole table. After a failure the loop
                ' stops, and the remaining rows are left unchanged.
                daKABKOA.Update(dtKABKOA)
            Catch ex As Exception
                Dim MyST As New StackTrace()
                Dim Fehler As New Fehlermeldung(MyST, ex, False, "")
                Exit For
            End Try
        Next
    End Sub

#End Region

End Class
