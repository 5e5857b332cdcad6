' Builds the print data for one position of a price comparison, plus an optional
' semicolon-separated export record. L_GR110 reads the position from KABPOS, works out its unit
' price and quantity, adds a group "110" row to the POSITION table of LLDRUCK, adds its total to
' ggw, gpn and gps, and starts the export record in roEX. It then calls L_GR120. L_GR120 reads the
' bidder prices from KABGOZ for the same company, project, trade and position. It adds one row per
' bidder listed in dtBI to the same print table and accumulates totals into dtBI, dtST and gib.
' Both depend on form state (checkboxes, cnnPGMKAIBS, PR_FIRMA, PROJEKT_NR), and roEX must be
' started by L_GR110 before L_GR120 extends it and stores it in dtEX.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports GL
Partial Public Class KAL285
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '1.1 Deklarationen

#Region "Listendruck-Hilfsprogramme"

    'Listendruck G110
    Private Sub L_GR110(ByVal _oz As String, ByVal _gw As String)
        ' Prints the header row of a position. _oz is the position number and _gw the trade used
        ' for the KABGOZ lookups here and in L_GR120. It returns without printing if the position
        ' cannot be read or does not exist.
        Dim mySCRIPT As OdbcCommand
        mySCRIPT = New OdbcCommand

        Dim ep_str As Decimal
        Dim ep_kal As Decimal

        Dim einheit As String
        Dim text_string As String
        Dim lv_menge_string As Decimal

        ' With CB_EP0 checked, a position whose bidder EP values sum to zero is skipped entirely,
        ' so neither this method nor L_GR120 prints anything for it. A failing query is only
        ' reported through Fehlermeldung, and the position is then printed as usual.
        If CB_EP0.Checked Then
            Using my_SCRIPT_min As OdbcCommand = New OdbcCommand
                Try
                    my_SCRIPT_min.Connection = cnnPGMKAIBS
                    my_SCRIPT_min.CommandText = "SELECT SUM (EP) FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND OZ = ?"
                    my_SCRIPT_min.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    my_SCRIPT_min.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    my_SCRIPT_min.Parameters.Add("GEWERK", OdbcType.Char).Value = _gw
                    my_SCRIPT_min.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                    my_SCRIPT_min.CommandType = CommandType.Text

                    Dim _mep As Decimal = iBSDec(my_SCRIPT_min.ExecuteScalar())
                    If _mep = 0 Then
                        Exit Sub
                    End If

Abfrage_mep:
                Catch ex As Exception
                    Dim StackTrace1 As New Diagnostics.StackTrace
                    Dim ex1 As New Fehlermeldung(StackTrace1, ex, False, "")
                End Try
            End Using
        End If

        Using mySCRIPT
            Try
                mySCRIPT.Parameters.Clear()
                mySCRIPT.Connection = cnnPGMKAIBS
                mySCRIPT.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                mySCRIPT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                mySCRIPT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                mySCRIPT.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                mySCRIPT.CommandType = CommandType.Text

                ' The result goes into the form-level dtKABPOS, and only its first row is used
                ' below.
                daKABPOS.SelectCommand = mySCRIPT
                dtKABPOS = New DataTable
                dtKABPOS.Clear()
                daKABPOS.Fill(dtKABPOS)

                If dtKABPOS.Rows.Count = 0 Then
                    Exit Sub
                End If

            Catch ex As Exception
                Dim StackTrace1 As New Diagnostics.StackTrace
                Dim ex1 As New Fehlermeldung(StackTrace1, ex, False, "")
                Exit Sub
            End Try
        End Using

        ep_str = 0
        ep_kal = 0
        einheit = ""
        ' The einheit filled here is overwritten from the DIM column further down, so the printed
        ' unit always comes from KABPOS.
        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim, einheit)
        ' Splits _oz into the G_ level fields; G_DROZ becomes the printed position number unless
        ' DRUCK_OZ overrides it.
        Call KAS113.KAS113_LSHIFT(_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        text_string = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim
        ' Semicolons are replaced because the export record in roEX uses the semicolon as its
        ' field separator.
        text_string = text_string.Replace(";", ",")

        lv_menge_string = 0

        ' If neither quantity source is selected, the quantity stays 0, which makes GP and every
        ' total for this position zero.
        If tsm_MH_LV.Checked Then
            lv_menge_string = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE"))
        Else
            If tsm_MH_VA.Checked Then
                lv_menge_string = iBSDec(dtKABPOS.Rows(0).Item("VA_MENGE"))
            End If
        End If

        einheit = iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim

        ' A target price in EP_ZIEL takes precedence; EP_KAL is used only when the target is zero.
        If iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")) = 0 Then

            ep_str = iBSDec(dtKABPOS.Rows(0).Item("EP_KAL"))

        Else

            ep_str = iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL"))

        End If

        ' In plain EP mode ep_str is kept as read. Wage, material or a calculator selected in
        ' DD_KA hand the position and ep_str to L_EP.
        If CB_EP_EP.Checked = True Then 'EP
        ElseIf CB_EP_LO.Checked = True Then 'Lohn
            Call L_EP(_oz, ep_str)
        ElseIf CB_EP_MA.Checked = True Then 'Material
            Call L_EP(_oz, ep_str)
        ElseIf DD_KA.Value <> "" Then 'Kalkulatoren
            Call L_EP(_oz, ep_str)
        End If

        ' Aufbau der Langtexte
        Dim DRUCK_ROW As DataRow
        DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow

        DRUCK_ROW.Item("GRUPPE") = "110"
        DRUCK_ROW.Item("Verbindung") = Verbindung

        DRUCK_ROW.Item("OZ") = G_DROZ
        If iBSStr(dtKABPOS.Rows(0).Item("DRUCK_OZ")).Trim <> "" Then
            DRUCK_ROW.Item("OZ") = iBSStr(dtKABPOS.Rows(0).Item("DRUCK_OZ")).Trim
        End If

        DRUCK_ROW.Item("KURZTEXT") = text_string
        DRUCK_ROW.Item("LV_MENGE") = lv_menge_string.ToString("###,###,##0.000")

        If tsm_MH_LV.Checked Then
            DRUCK_ROW.Item("Mengenherkunft") = "LV-Menge"
        ElseIf tsm_MH_VA.Checked Then
            DRUCK_ROW.Item("Mengenherkunft") = "VA-Menge"
        End If

        DRUCK_ROW.Item("ME") = einheit

        DRUCK_ROW.Item("EP") = ep_str.ToString("###,###,##0.00")

        ' GP is rounded to cents away from zero. For example, EP 12.50 times quantity 3.333 is
        ' 41.6625, which prints as 41.66.
        DRUCK_ROW.Item("GP") = Math.Round(ep_str * lv_menge_string, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

        ' Hiding prices also zeroes ep_str, so the running sums below receive nothing for this
        ' position.
        If CB_EP_OH.Checked = True Then
            DRUCK_ROW.Item("EP") = ""
            DRUCK_ROW.Item("GP") = ""
            ep_str = 0
        End If

        ' The first row of dtKABPOA decides whether this is an NEP position. Unless CB_NEP
        ' includes them, such positions get GP 0, add nothing to the sums and pass quantity 0 to
        ' L_GR120, so every bidder total for them is zero as well.
        If iBSBool(dtKABPOA.Rows(0).Item("NEP")) And Not CB_NEP.Checked Then
            DRUCK_ROW.Item("GP") = 0
            lv_menge_string = 0
            DRUCK_ROW.Item("POSART") = "***NEP"
        Else
            ' The same rounded GP is added to each of the three running totals.
            ggw = ggw + Math.Round(ep_str * lv_menge_string, 2, MidpointRounding.AwayFromZero)
            gpn = gpn + Math.Round(ep_str * lv_menge_string, 2, MidpointRounding.AwayFromZero)
            gps = gps + Math.Round(ep_str * lv_menge_string, 2, MidpointRounding.AwayFromZero)
            DRUCK_ROW.Item("POSART") = ""
        End If

        ' In every other case the type's BEZEICHNUNG is put in parentheses in front of the short
        ' text.
        If iBSInt(dtKABPOA.Rows(0).Item("NUMMER")) = 1 Or iBSStr(dtKABPOA.Rows(0).Item("KURZ")) = "N" Then
            'Bei Positionsart 1 bzw. Nachtrag nur den Kurztext
            DRUCK_ROW.Item("KURZTEXT_mit_Positionsart") = DRUCK_ROW.Item("KURZTEXT")
        Else
            DRUCK_ROW.Item("KURZTEXT_mit_Positionsart") = "(" & iBSStr(dtKABPOA.Rows(0).Item("BEZEICHNUNG")).Trim & ") " & DRUCK_ROW.Item("KURZTEXT")
        End If

        LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)


        ' For the export the price is chosen again according to the EP option; with prices hidden
        ' the record carries 0.00 rather than an empty field.
        If CB_EXL.Checked Then

            If CB_EP_EP.Checked = True Then 'EP
            ElseIf CB_EP_LO.Checked = True Then 'Lohn
                Call L_EP(_oz, ep_str)
            ElseIf CB_EP_MA.Checked = True Then 'Material
                Call L_EP(_oz, ep_str)
            ElseIf CB_EP_OH.Checked = True Then
                ep_str = 0
            End If

            Dim Lv As String
            Dim sc As String

            Lv = Chr(34)
            sc = Chr(59)

            ' Starts the export record with type "P", position number, quoted short text,
            ' formatted quantity, unit, NEP marker and EP. L_GR120 appends each bidder price and
            ' finally the lowest net price.
            roEX = "P" & sc & G_DROZ & sc & Lv & text_string & Lv & sc & DRUCK_ROW.Item("LV_MENGE") & sc & DRUCK_ROW.Item("ME") & sc & DRUCK_ROW.Item("POSART") & sc & ep_str.ToString("###,###,##0.00")

        End If

        ' The possibly zeroed quantity is passed on, so bidder totals follow the same NEP rule.
        Call L_GR120(_oz, _gw, lv_menge_string)

        Exit Sub
    End Sub

    'Listendruck G120
    Private Sub L_GR120(ByVal _oz As String, ByVal _gw As String, ByVal _lv As Decimal)
        ' Prints the bidder rows of a position. _lv is the quantity that turns each bidder's net
        ' unit price into a total.
        Dim mySCRIPT As OdbcCommand
        mySCRIPT = New OdbcCommand

        ' These are sentinels: ep_min starts at this large value and ep_max at its negative.
        ' Equality with them later means no bidder had a nonzero price.
        Dim ep_min As Decimal = 14100654.07D
        Dim ind_min As Integer = 0
        Dim ep_max As Decimal = -14100654.07D
        Dim ep_sum As Decimal = 0
        Dim ind_sum As Integer = 0

        ' The first pass reads every bidder price (SUB > 0) to find the lowest net, the highest
        ' gross and the average gross price. With no rows nothing is printed, and roEX is never
        ' stored in dtEX.
        Using mySCRIPT
            Try
                mySCRIPT.Parameters.Clear()
                mySCRIPT.Connection = cnnPGMKAIBS
                mySCRIPT.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND OZ = ? AND SUB > ? ORDER BY SUB"
                mySCRIPT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                mySCRIPT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                mySCRIPT.Parameters.Add("GEWERK", OdbcType.Char).Value = _gw
                mySCRIPT.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                mySCRIPT.Parameters.Add("SUB", OdbcType.Int).Value = 0
                mySCRIPT.CommandType = CommandType.Text

                daKABGO1.SelectCommand = mySCRIPT
                dtKABGO1 = New DataTable
                daKABGO1.Fill(dtKABGO1)

                If dtKABGO1.Rows.Count = 0 Then
                    Exit Sub
                End If

            Catch ex As Exception
                ' Shows a one-button error dialog through ASK and ends without printing any bidder
                ' rows.
                ASKText = ""
                PutItemID(ASKText, "T0", "Execption im SQL Script [KABGOZ] [Zeile ~442]!")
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

                Call ASK()

                Exit Sub
            End Try
        End Using

        ' Zero prices are left out of the statistics but still exported. For example, EP 10.00
        ' with NL_P 5 gives a net of 9.50, and EP 12.00 without discount stays 12.00. That makes
        ' the minimum 9.50, the maximum 12.00 (gross, not net) and the average 11.00.
        For bi_position As Integer = 0 To dtKABGO1.Rows.Count - 1
            'Ermittlung der Mindestsumme und Höchstsumme
            If iBSDec(dtKABGO1.Rows(bi_position).Item("EP")) = 0 Then
            Else
                'Mindestsumme
                If Math.Round(iBSDec(dtKABGO1.Rows(bi_position).Item("EP")) - (iBSDec(dtKABGO1.Rows(bi_position).Item("EP")) * iBSDec(dtKABGO1.Rows(bi_position).Item("NL_P")) / 100), 2, MidpointRounding.AwayFromZero) < ep_min Then
                    ep_min = Math.Round(iBSDec(dtKABGO1.Rows(bi_position).Item("EP")) - (iBSDec(dtKABGO1.Rows(bi_position).Item("EP")) * iBSDec(dtKABGO1.Rows(bi_position).Item("NL_P")) / 100), 2, MidpointRounding.AwayFromZero)
                End If
                'Höchstsumme
                If iBSDec(dtKABGO1.Rows(bi_position).Item("EP")) > ep_max Then
                    ep_max = iBSDec(dtKABGO1.Rows(bi_position).Item("EP"))
                End If
                'Summe 
                ep_sum = ep_sum + iBSDec(dtKABGO1.Rows(bi_position).Item("EP"))
                'Index
                ind_sum = ind_sum + 1
            End If
            If CB_EXL.Checked Then
                roEX = roEX & ";" & iBSDec(dtKABGO1.Rows(bi_position).Item("EP")).ToString("###,###,##0.00")
            End If

        Next
        'Durchschnitt
        If ind_sum > 0 Then
            ' The average covers only the nonzero gross prices; if all prices are zero, ep_sum
            ' stays 0.
            ep_sum = Math.Round(ep_sum / ind_sum, 2, MidpointRounding.AwayFromZero)
        End If

        ' The second pass walks the bidders in dtBI by ascending SUM, so the print order follows
        ' that column rather than SUB.
        Dim DV_BI As DataView
        DV_BI = New DataView(dtBI)
        DV_BI.Sort = "SUM ASC"

        Dim iNR_SUB As Integer = 0
        Dim GP_Name1_SUB As String = ""
        Dim ep_bi_sum As Decimal = 0
        Dim ep_sub As Decimal = 0
        Dim ep_sub_nl As Decimal = 0
        Dim ep_sub_nl1 As Decimal = 0
        Dim ep_sub_gp As Decimal = 0
        Dim ep_sub_gp_BI As Decimal = 0

        Dim GP_Fehler As String = ""

        Dim _gruppe As String = ""
        Dim _komment As String = ""

        For BI_Gesamt As Integer = 0 To DV_BI.Count - 1

            Dim DR_BI As DataRowView = DV_BI.Item(BI_Gesamt)

            iNR_SUB = iBSInt(DR_BI.Row.Item("INR"))
            GP_Name1_SUB = iBSStr(DR_BI.Row.Item("BEZ")).Trim
            ep_bi_sum = iBSDec(DR_BI.Row.Item("SUM"))

            GP_Fehler = ""

            ' Loads this bidder's row (SUB = INR). A missing row or an EP of zero marks the price
            ' as missing.
            Using mySCRIPT
                Try
                    mySCRIPT.Parameters.Clear()
                    mySCRIPT.Connection = cnnPGMKAIBS
                    mySCRIPT.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND OZ = ? AND SUB = ?"
                    mySCRIPT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    mySCRIPT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    mySCRIPT.Parameters.Add("GEWERK", OdbcType.Char).Value = _gw
                    mySCRIPT.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                    mySCRIPT.Parameters.Add("SUB", OdbcType.Int).Value = iNR_SUB
                    mySCRIPT.CommandType = CommandType.Text

                    daKABGO1.SelectCommand = mySCRIPT
                    dtKABGO1 = New DataTable
                    daKABGO1.Fill(dtKABGO1)

                    If dtKABGO1.Rows.Count = 0 Then
                        GP_Fehler = "***Preis fehlt"
                    End If

                    If dtKABGO1.Rows.Count > 0 Then
                        If iBSDec(dtKABGO1.Rows(0).Item("EP")) = 0 Then
                            GP_Fehler = "***Preis fehlt"
                        Else
                        End If
                    End If

                Catch ex As Exception
                    ' The empty table makes the code below treat this bidder as having no price
                    ' and no comment, and the loop goes on with the next bidder.
                    GP_Fehler = "***Preis fehlt"
                    dtKABGO1 = New DataTable
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Execption im SQL Script [KABGOZ] [Zeile ~505]!")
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

                    Call ASK()
                End Try
            End Using

            If dtKABGO1.Rows.Count = 0 Then
                _komment = ""
            Else
                _komment = iBSStr(dtKABGO1.Rows(0).Item("KOM"))
            End If

Preise:

            ' For a priced bidder, the net price is EP less NL_P percent, rounded to cents.
            ' ep_sub_gp stays 0, so the FSU total ignores this bidder.
            If GP_Fehler = "" Then
                ep_sub = iBSDec(dtKABGO1.Rows(0).Item("EP"))
                ep_sub_nl1 = iBSDec(dtKABGO1.Rows(0).Item("NL_P"))
                ep_sub = Math.Round(ep_sub - (ep_sub * ep_sub_nl1 / 100), 2, MidpointRounding.AwayFromZero)
                ep_sub_nl = Math.Round(iBSDec(dtKABGO1.Rows(0).Item("EP")) - (iBSDec(dtKABGO1.Rows(0).Item("EP")) * ep_sub_nl1 / 100), 2, MidpointRounding.AwayFromZero)  '= iSUM - (iSUM * iNL/100)
                ep_sub_gp_BI = Math.Round(ep_sub_nl * _lv, 2, MidpointRounding.AwayFromZero)
                ep_sub_gp = 0
                ' A bidder whose net price equals the lowest gets group 122. With ties, only the
                ' first such bidder adds to gib.
                If ep_sub = ep_min Then
                    _gruppe = "122"
                    If ind_min = 0 Then
                        ind_min = 1
                        gib = gib + ep_sub_gp_BI
                    End If
                Else
                    _gruppe = "120"
                End If
            Else
                ' A missing price is replaced according to the chosen option: lowest net, highest
                ' gross, zero or average gross, with an untouched sentinel falling back to 0. The
                ' bidder's own discount is then applied if a row exists, and the substituted total
                ' also goes into ep_sub_gp.
                _gruppe = "125"
                If CB_NIE.Checked Then
                    If ep_min = 14100654.07D Then
                        ep_sub = 0
                    Else
                        ep_sub = ep_min
                    End If
                ElseIf CB_HOE.Checked Then
                    If ep_max = -14100654.07D Then
                        ep_sub = 0
                    Else
                        ep_sub = ep_max
                    End If
                ElseIf CB_NER.Checked Then
                    ep_sub = 0
                ElseIf CB_MIT.Checked Then
                    ep_sub = ep_sum
                End If

                If dtKABGO1.Rows.Count = 0 Then
                    ep_sub_nl1 = 0
                Else
                    ep_sub_nl1 = iBSDec(dtKABGO1.Rows(0).Item("NL_P"))
                End If

                ep_sub_nl = Math.Round(ep_sub - (ep_sub * ep_sub_nl1 / 100), 2, MidpointRounding.AwayFromZero)
                ep_sub_gp_BI = Math.Round(ep_sub_nl * _lv, 2, MidpointRounding.AwayFromZero)
                ep_sub_gp = ep_sub_gp_BI
            End If

Uebergabe:
            'Beim BI-Summenpreis wird kein "***Preis fehlt" gedruckt  beim FSU aber schon
            For bi1 As Integer = 0 To 1000
                Try
                    If iBSInt(dtBI.Rows(bi1).Item("INR")) = iNR_SUB Then
                        If GP_Fehler = "" Then
                            dtBI.Rows(bi1).Item("ANZ") = dtBI.Rows(bi1).Item("ANZ") + 1
                        End If
                        dtBI.Rows(bi1).Item("GEW") = dtBI.Rows(bi1).Item("GEW") + ep_sub_gp_BI
                        dtBI.Rows(bi1).Item("GES") = dtBI.Rows(bi1).Item("GES") + ep_sub_gp_BI
                        dtBI.Rows(bi1).Item("FSU") = dtBI.Rows(bi1).Item("FSU") + ep_sub_gp
                        Exit For
                    End If
                Catch ex As Exception
                    Exit For
                End Try
            Next

            ' Adds the total to the dtST row for this bidder and st_sta. If none matches, the scan
            ' runs past the end, and the Catch calls L_LESE_AD and then adds a new row with
            ' xx_name1.
            For st As Integer = 0 To 1000
                Try
                    If iBSInt(dtST.Rows(st).Item("INR")) = iNR_SUB And dtST.Rows(st).Item("SNR") = st_sta Then
                        dtST.Rows(st).Item("SUM") = dtST.Rows(st).Item("SUM") + ep_sub_gp_BI
                        Exit For
                    End If
                Catch ex As Exception
                    Call L_LESE_AD(iNR_SUB, "XX")
                    dtST.Rows.Add(iNR_SUB, xx_name1, st_sta, "", ep_sub_gp_BI, 0)
                    Exit For
                End Try
            Next

            Dim DRUCK_ROW As DataRow
            DRUCK_ROW = LLDRUCK.Tables("POSITION").NewRow

            DRUCK_ROW.Item("GRUPPE") = _gruppe
            DRUCK_ROW.Item("Verbindung") = Verbindung

            DRUCK_ROW.Item("Bieter_Name1") = GP_Name1_SUB
            Try
                ' Shows the bidder's own gross EP, or 0,00 when there is no row.
                DRUCK_ROW.Item("Bieter_EP1") = iBSDec(dtKABGO1.Rows(0).Item("EP")).ToString("###,###,##0.00")
            Catch ex As Exception
                DRUCK_ROW.Item("Bieter_EP1") = "0,00"
            End Try
            DRUCK_ROW.Item("Bieter_EP2") = ep_sub_nl.ToString("###,###,##0.00")
            ' The discount is printed as a negative value and left blank when it is zero.
            DRUCK_ROW.Item("Bieter_Nachlass") = "-" & ep_sub_nl1.ToString("###,###,##0.00")
            If ep_sub_nl1 = 0 Then DRUCK_ROW.Item("Bieter_Nachlass") = ""
            DRUCK_ROW.Item("Bieter_GP") = ep_sub_gp_BI.ToString("###,###,##0.00")
            DRUCK_ROW.Item("Bieter_Kommentar") = _komment

            'Prozentuale Abweichung:
            If ep_sub = ep_min Then
                ' The bidder at the lowest price shows 0 %. Others show how far their net price
                ' lies above the lowest: a minimum of 9.50 and a net of 12.00 give 26.32, printed
                ' as "26 %". Without a positive minimum the column stays empty.
                DRUCK_ROW.Item("Bieter_Prozent") = "0 %"
            Else
                'Das ander Angebote
                If ep_min > 0 And ep_min <> 14100654.07D Then
                    DRUCK_ROW.Item("Bieter_Prozent") = Math.Round(((ep_sub_nl - ep_min) * 100 / ep_min), 2, MidpointRounding.AwayFromZero).ToString("##0") & " %"
                End If
            End If

            LLDRUCK.Tables("POSITION").Rows.Add(DRUCK_ROW)

        Next

        If CB_EXL.Checked Then
            ' Closes the export record with the lowest net price, or 0.00 when no bidder had a
            ' price, and stores it as one row in dtEX.
            dtEX.Rows.Add(roEX & ";" & iBSDec(If(ep_min = 14100654.07D, 0D, ep_min)).ToString("###,###,##0.00"))
        End If

        Exit Sub

    End Sub


#End Region

End Class
