' Expands one cost-element row of a parts list into a display row of TLTAB and adds its values to
' running totals. The row's own factors are combined with the shared tl_fak into gs_fak. A
' cost-type lookup through KAS210_LEKA then supplies ML, BFAK, the type name and a summary
' category from dtKABKOA_ALLE. A row is added and k0_pos…k9_pos are updated only while tsb_EKT
' reads "EKT ausblenden".
Imports GL

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_AUS_TLEKT(ByRef _er As DataRow)
        Dim staw As String, staa As String, stxw As String, mea As String
        Dim raf As String, ral As String, kota As String, kotc As String, kotk As String
        Dim kotf As String, kots As String, kasum As String
        Dim dk As Decimal, wpr As Decimal, werk1 As Decimal
        Dim i As Integer

        ' ek_fak = FAK·KOF/LEI to six places, with LEI 0 treated as 1 so the division cannot fail;
        ' e.g. FAK 2, KOF 1, LEI 4 gives 0.5, and with tl_fak 3, gs_fak becomes 1.5.
        ek_kof = iBSDec(_er.Item("KOF"))
        ek_lei = iBSDec(_er.Item("LEI"))
        If ek_lei = 0 Then ek_lei = 1
        ek_fak = Math.Round(((iBSDec(_er.Item("FAK")) * ek_kof) / ek_lei), 6, MidpointRounding.AwayFromZero)

        gs_fak = Math.Round(tl_fak * ek_fak, 6, MidpointRounding.AwayFromZero)
        ' Every text and number is reset so that a failed lookup or an unmatched branch leaves
        ' blanks and zeros.
        kota = "" : staa = "" : staw = "" : mea = "" : raf = ""
        ral = "" : stxw = "" : kotk = "" : kotf = "" : kotc = "" : kots = "" : kasum = ""
        werk1 = 0 : wpr = 0 : i = 0

        ' The row index of the cost type is returned in i, and DollarStatus 0 is taken as a
        ' successful lookup before any row of dtKABKOA_ALLE is read.
        KAS210.KAS210_LEKA("A", iBSStr(_er.Item("KA")).Trim, i)
        If DollarStatus = 0 Then
            kasum = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KA_SUM")).Trim
            ' Type "S" prices by STD·ML·BFAK·gs_fak; e.g. STD 10, ML 2, BFAK 0.5, gs_fak 1.5 gives
            ' kotf "1.00", werk1 15.00, wpr 15.0000 and kotc 15.
            If iBSStr(dtKABKOA_ALLE.Rows(i).Item("ART")).Trim = "S" Then
                dk = Math.Round(iBSDec(dtKABKOA_ALLE.Rows(i).Item("ML")) * iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")), 2, MidpointRounding.AwayFromZero)
                kotf = dk.ToString("##0.00")
                kota = "[" & (Math.Round(iBSDec(_er.Item("STD")) * iBSDec(dtKABKOA_ALLE.Rows(i).Item("ML")) * iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")) * gs_fak, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & "]"
                werk1 = Math.Round(iBSDec(_er.Item("STD")) * iBSDec(dtKABKOA_ALLE.Rows(i).Item("ML")) * iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")) * gs_fak, 2, MidpointRounding.AwayFromZero)
                wpr = Math.Round(iBSDec(_er.Item("STD")) * gs_fak, 4, MidpointRounding.AwayFromZero)
                dk = iBSDec(_er.Item("STD"))
                kots = dk.ToString("###,###,##0.0000")
                kotc = CStr(Math.Round(wpr * iBSDec(dtKABKOA_ALLE.Rows(i).Item("ML")) * iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")), 2, MidpointRounding.AwayFromZero))
            Else
                ' Other types price by KOS·BFAK·gs_fak, and wpr stays 0, so category 1 adds
                ' nothing to k0_pos here.
                dk = iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK"))
                kotf = dk.ToString("#0.000000")
                dk = iBSDec(_er.Item("KOS"))
                kotc = dk.ToString("###,###,##0.00")
                kota = "[" & (Math.Round(iBSDec(_er.Item("KOS")) * iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")) * gs_fak, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & "]"
                werk1 = Math.Round(iBSDec(_er.Item("KOS")) * iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")) * gs_fak, 2, MidpointRounding.AwayFromZero)
            End If
            kotk = iBSStr(_er.Item("KA")).Trim & ":" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim & "[" & kotf & "]"
        Else
            kotk = iBSStr(_er.Item("KA")).Trim & ":fehlt"
        End If
        ' The KOF factor is shown only when it differs from 1.
        If ek_kof = 1 Then
        Else
            kotk = kotk & "[Kof=" & ek_kof.ToString("###,###,##0.0000") & "]"
        End If

        staa = iBSStr(_er.Item("STAMM")).Trim
        staw = iBSStr(_er.Item("BEZ")).Trim
        mea = iBSStr(_er.Item("ME")).Trim
        ' L_RAFRAL gets the raw FAK and LEI, not the defaulted ek_lei.
        raf = iBSStr(_er.Item("RAF")).Trim : dk = iBSDec(_er.Item("FAK")) : L_RAFRAL(raf, dk)
        ral = iBSStr(_er.Item("RAL")).Trim : dk = iBSDec(_er.Item("LEI")) : L_RAFRAL(ral, dk)
        ' The label is "·TL.NR·BEZ" without a master number, otherwise "·TL-NR·STAMM·BEZ".
        If staa = "" Then
            staw = "·" & iBSInt(_er.Item("TL")) & "." & iBSInt(_er.Item("NR")) & "·" & staw
        Else
            staw = "·" & iBSInt(_er.Item("TL")) & "-" & iBSInt(_er.Item("NR")) & "·" & staa & "·" & staw
        End If


        If tsb_EKT.Text = "EKT ausblenden" Then
            ' In each test KA is checked before kasum, but the first matching category wins, so KA
            ' "3" with kasum "1" is filed as category 1; if neither value is 1 to 9, no row is
            ' added and no total changes.
            If iBSStr(_er.Item("KA")).Trim = "1" Or kasum = "1" Then
                TLTAB.Rows.Add("E", "", "", mea, staw, kots, kotc, "", "", "", "", "", "", "", "", raf, ral, kota, "", kotk)
                k0_pos = k0_pos + wpr
                k1_pos = k1_pos + werk1
            ElseIf iBSStr(_er.Item("KA")).Trim = "2" Or kasum = "2" Then
                TLTAB.Rows.Add("E", "", "", mea, staw, "", "", kotc, "", "", "", "", "", "", "", raf, ral, kota, "", kotk)
                k2_pos = k2_pos + werk1
            ElseIf iBSStr(_er.Item("KA")).Trim = "3" Or kasum = "3" Then
                TLTAB.Rows.Add("E", "", "", mea, staw, "", "", "", kotc, "", "", "", "", "", "", raf, ral, kota, "", kotk)
                k3_pos = k3_pos + werk1
            ElseIf iBSStr(_er.Item("KA")).Trim = "4" Or kasum = "4" Then
                TLTAB.Rows.Add("E", "", "", mea, staw, "", "", "", "", kotc, "", "", "", "", "", raf, ral, kota, "", kotk)
                k4_pos = k4_pos + werk1
            ElseIf iBSStr(_er.Item("KA")).Trim = "5" Or kasum = "5" Then
                TLTAB.Rows.Add("E", "", "", mea, staw, "", "", "", "", "", kotc, "", "", "", "", raf, ral, kota, "", kotk)
                k5_pos = k5_pos + werk1
            ElseIf iBSStr(_er.Item("KA")).Trim = "6" Or kasum = "6" Then
                ' Categories 6 to 9 place kotc in the seventh column and also in their own column,
                ' twelve to fifteen.
                TLTAB.Rows.Add("E", "", "", mea, staw, "", kotc, "", "", "", "", kotc, "", "", "", raf, ral, kota, "", kotk)
                k6_pos = k6_pos + werk1
            ElseIf iBSStr(_er.Item("KA")).Trim = "7" Or kasum = "7" Then
                TLTAB.Rows.Add("E", "", "", mea, staw, "", kotc, "", "", "", "", "", kotc, "", "", raf, ral, kota, "", kotk)
                k7_pos = k7_pos + werk1
            ElseIf iBSStr(_er.Item("KA")).Trim = "8" Or kasum = "8" Then
                TLTAB.Rows.Add("E", "", "", mea, staw, "", kotc, "", "", "", "", "", "", kotc, "", raf, ral, kota, "", kotk)
                k8_pos = k8_pos + werk1
            ElseIf iBSStr(_er.Item("KA")).Trim = "9" Or kasum = "9" Then
                TLTAB.Rows.Add("E", "", "", mea, staw, "", kotc, "", "", "", "", "", "", "", kotc, raf, ral, kota, "", kotk)
                k9_pos = k9_pos + werk1
            End If
        End If
    End Sub

End Class
