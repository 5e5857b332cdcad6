' Loads the calculation rows for the current position OZAktuell and shows them in the two-level
' grid TLEKT. L_ANZ_TL reads the KABTL header rows over the ODBC connection cnnPGMKAIBS. For each
' header it reads the KABEKT detail rows and prices each one from the cost-type table
' dtKABKOA_ALLE, using the header factors and the detail factors. The priced values are written as
' formatted text into a DataSet that holds a TL table and an EKT table linked by TNR. When
' tsm_VERDI is checked, runs of detail rows from the same catalog are merged into one sum row
' before the DataSet is bound. The method also updates the shared fields TL_KOX_G, ep_kalk_alt,
' dtKABTL, dtKABEKT and WieVorPos.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports combit.ListLabel27
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds both grid tables from scratch on every call and only binds them once all rows are
    ''' done, so an exception leaves the grid with no data source.
    ''' </summary>
    Private Sub L_ANZ_TL()
        L_SCHALTEN("ANZ")

        ' The position is recorded before any query, so it is set even when the method leaves
        ' early.
        POSITION_REF = OZAktuell

        ' Both commands are disposed in the outer Finally, which also runs on each Exit Sub path
        ' below.
        Dim cmdKABTL As New OdbcCommand
        Dim cmdEKT As New OdbcCommand

        Dim PLF As String = ""
        Dim kostenart_neu As String = ""
        Dim gerateart As String = ""

        Dim ML As Double
        Dim ep As Double
        Dim ZFK As Double
        Dim BFK As Double
        Dim STD_DOUBLE As Double
        Dim KOS_DOUBLE As Double

        Dim EP_FAK As Decimal

        Dim gesuh_ges As Double = 0
        Dim gesuk_ges As Double = 0

        Dim mit_fak As String = "T"
        Dim mit_lei As String = "T"

        Dim KA_BEZ As String = ""

        Dim tlnr As Integer = 0

        Dim STAMM_SORT As String = ""
        Dim kopf As String = ""
        Dim ME_TL As String = ""
        Dim RAF As String = ""
        Dim RAL As String = ""

        Dim TL_STD As Decimal = 0
        Dim TL_KOX As Decimal = 0
        Dim TL_ZFA As Decimal = 0
        Dim TL_KOS As Decimal = 0
        Dim FAK As Decimal = 0
        Dim LEI As Decimal = 0

        Dim TNR As String = ""
        Dim ART As String = ""
        Dim KATE As String = ""
        Dim SNR As String = ""
        Dim BEZ As String = ""
        Dim ME_EKT As String = ""
        Dim KBEZ As String = ""
        Dim KA_LK As String = ""
        Dim STD As String = ""
        Dim KOS As String = ""
        Dim EP_LEI As String = ""
        Dim KOX As String = ""
        Dim EP_F As String = ""
        Dim EP_S As String = ""
        Dim RAF_EKT As String = ""
        Dim RAL_EKT As String = ""
        Dim KATALOG As String = ""
        Dim KAT As String = ""
        Dim KNR As String = ""

        Dim KOF_I As Decimal = 0
        Dim STD_FAK As Decimal = 0
        Dim LEI_EKT As Decimal = 0


        ' '' neu Voll Übersichtlich

        Dim dsAuftrag As DataSet
        Dim dtTL As DataTable
        Dim dtEKT As DataTable


        Try
            Try

                ' TL holds one row per header and EKT one row per detail. Most numbers are stored
                ' as preformatted strings, and only FAK and LEI stay Decimal.
                dsAuftrag = New DataSet

                dtTL = New DataTable
                dtTL.TableName = "TL"

                dtTL.Columns.Add("TNR", GetType(Integer))
                dtTL.Columns.Add("SNR", GetType(String))
                dtTL.Columns.Add("BEZ", GetType(String))
                dtTL.Columns.Add("ME_", GetType(String))
                dtTL.Columns.Add("RAF", GetType(String))
                dtTL.Columns.Add("RAL", GetType(String))
                dtTL.Columns.Add("STD", GetType(String))
                dtTL.Columns.Add("KOX", GetType(String))
                dtTL.Columns.Add("ZUL", GetType(String))
                dtTL.Columns.Add("TEP", GetType(String))
                dtTL.Columns.Add("FAK", GetType(Decimal))
                dtTL.Columns.Add("LEI", GetType(Decimal))
                dtTL.Columns.Add("ENR", GetType(String))
                dtTL.Columns.Add("MAR", GetType(Boolean))
                dsAuftrag.Tables.Add(dtTL)

                dtEKT = New DataTable
                dtEKT.TableName = "EKT"
                dtEKT.Columns.Add("TNR", GetType(Integer))
                dtEKT.Columns.Add("ENR", GetType(Integer))
                dtEKT.Columns.Add("ART", GetType(String))
                dtEKT.Columns.Add("SNR", GetType(String))
                dtEKT.Columns.Add("BEZ", GetType(String))
                dtEKT.Columns.Add("ME_", GetType(String))
                dtEKT.Columns.Add("KA_", GetType(String))
                dtEKT.Columns.Add("STD", GetType(String))
                dtEKT.Columns.Add("KOS", GetType(String))
                dtEKT.Columns.Add("KOF", GetType(String))
                dtEKT.Columns.Add("RAF", GetType(String))
                dtEKT.Columns.Add("RAL", GetType(String))
                dtEKT.Columns.Add("STX", GetType(String))
                dtEKT.Columns.Add("KOX", GetType(String))
                dtEKT.Columns.Add("ZFA", GetType(String))
                dtEKT.Columns.Add("EP_", GetType(String))
                dtEKT.Columns.Add("FAK", GetType(Decimal))
                dtEKT.Columns.Add("LEI", GetType(Decimal))
                dtEKT.Columns.Add("KAT", GetType(String))
                dtEKT.Columns.Add("KNR", GetType(String))
                dsAuftrag.Tables.Add(dtEKT)

                ' The grid is unbound first, so a failed load or an empty position never shows the
                ' previous position's rows.
                TLEKT.DataSource = Nothing

                ' TL_KOX_G is rebuilt below as the running total of every detail row's KOX across
                ' all headers of this position.
                TL_KOX_G = 0

                Try

                    cmdKABTL.Parameters.Clear()
                    cmdKABTL.Connection = cnnPGMKAIBS
                    ' Placeholders are positional in ODBC, so the parameters must be added in the
                    ' same order as the question marks.
                    cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE " _
                                        & "FIRMA = ? AND " _
                                        & "PROJEKT = ? AND " _
                                        & "OZ = ? " _
                                        & "ORDER BY NR"
                    cmdKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmdKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmdKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                    cmdKABTL.CommandType = CommandType.Text
                    daKABTL.SelectCommand = cmdKABTL
                    ' dtKABTL is not declared in this method, so the loaded header rows stay
                    ' available to other code after it returns.
                    dtKABTL = New DataTable

                    ' With no header rows the grid is hidden and ep_kalk_alt is reset. WieVorPos
                    ' stays unchanged because Exit Sub skips its assignment at the end.
                    If daKABTL.Fill(dtKABTL) = 0 Then
                        TLEKT.Hide()
                        ep_kalk_alt = 0
                        TLEKT.DataSource = Nothing
                        Exit Sub
                    Else
                        TLEKT.Show()
                    End If

                    ' Exactly one dtTL row is added per loop pass, so dtTL.Rows(TL) below always
                    ' refers to the row just added for this header.
                    For TL = 0 To dtKABTL.Rows.Count - 1
                        tlnr = iBSInt(dtKABTL.Rows(TL)("NR"))
                        STAMM_SORT = iBSStr(dtKABTL.Rows(TL)("STAMM")).Trim
                        kopf = iBSStr(dtKABTL.Rows(TL)("BEZ")).Trim
                        ME_TL = iBSStr(dtKABTL.Rows(TL)("ME")).Trim
                        RAF = ""
                        RAL = ""
                        TL_STD = iBSDec(dtKABTL.Rows(TL)("STD"))
                        TL_KOS = iBSDec(dtKABTL.Rows(TL)("KOS"))
                        ' ep_kalk_alt is only reset in the empty case above. Otherwise each
                        ' header's KOS is added to whatever value it already holds.
                        ep_kalk_alt = ep_kalk_alt + TL_KOS

                        ' TL_KOX is zeroed before L_LESE_EKT, and whatever that call leaves in it
                        ' becomes the header's KOX column.
                        TL_KOX = 0
                        TL_ZFA = 0

                        ' '' 31.07.2025 Raffung
                        L_ANZ_XX(iBSStr(dtKABTL.Rows(TL)("RAF")).Trim, CDbl(iBSDec(dtKABTL.Rows(TL)("FAK") _
                           )), PLF)
                        ' L_ANZ_XX gets the stored RAF text and the header factor, and its result
                        ' is read back from PLF. RAL is handled the same way with LEI.
                        RAF = PLF

                        L_ANZ_XX(iBSStr(dtKABTL.Rows(TL)("RAL")).Trim, CDbl(iBSDec(dtKABTL.Rows(TL)("LEI") _
                               )), PLF)
                        RAL = PLF


                        ' A stored LEI of 0 becomes 1 because LEI is a divisor in EP_FAK below.
                        FAK = iBSDec(dtKABTL.Rows(TL)("FAK"))
                        LEI = iBSDec(dtKABTL.Rows(TL)("LEI"))
                        If LEI = 0 Then LEI = 1

                        ' '' Anders buts TL-Kopf
                        L_LESE_EKT(OZAktuell, tlnr, FAK, LEI, TL_KOX)

                        ' A factor text of "1" is blanked so that neutral factors show as empty
                        ' cells.
                        If RAF = "1" Then RAF = ""
                        If RAL = "1" Then RAL = ""
                        ' ZFA is the header cost minus the KOX total. For example, KOS 500.00 and
                        ' KOX 420.00 give ZFA 80.00.
                        TL_ZFA = TL_KOS - TL_KOX

                        ' ENR is passed as 0 into a String column and MAR starts as False. The
                        ' column order must match the dtTL definition above.
                        dtTL.Rows.Add(tlnr, STAMM_SORT, kopf, ME_TL, RAF, RAL, TL_STD.ToString("###,###,##0.000"), TL_KOX.ToString("###,###,##0.00"), TL_ZFA.ToString("###,###,##0.00"), TL_KOS.ToString("###,###,##0.00"), FAK, LEI, 0, False)

                        If TL_STD = 0 Then
                            dtTL.Rows(TL)("STD") = ""
                        End If


                        ' The detail query runs once per header with the same reused command, so
                        ' its parameters are cleared before they are added again.
                        cmdEKT.Parameters.Clear()
                        cmdEKT.Connection = cnnPGMKAIBS
                        cmdEKT.CommandText = "SELECT * FROM KABEKT WHERE " _
                                        & "FIRMA = ? AND " _
                                        & "PROJEKT = ? AND " _
                                        & "OZ = ? AND " _
                                        & "TL = ? " _
                                        & "ORDER BY NR ASC"

                        cmdEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        cmdEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                        cmdEKT.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSInt(dtKABTL.Rows(TL)("NR"))
                        cmdEKT.CommandType = CommandType.Text
                        daKABEKT.SelectCommand = cmdEKT
                        dtKABEKT = New DataTable

                        ' The gesuh, gesuk and gesup fields are zeroed only when the header has
                        ' detail rows.
                        If daKABEKT.Fill(dtKABEKT) > 0 Then
                            gesuh = 0
                            gesuk = 0
                            gesup = 0
                            KATALOG = iBSStr(dtKABEKT.Rows(0)("KATALOG")).Trim

                            For EK = 0 To dtKABEKT.Rows.Count - 1
                                KAT = iBSStr(dtKABEKT.Rows(EK)("KATALOG")).Trim
                                Dim kaalt As String = iBSStr(dtKABEKT.Rows(EK)("KA")).Trim
                                Dim kalk As Integer = 0

                                ' KAS210_LEKA resolves the row's cost-type code into kalk, which
                                ' is then used directly as a row index into dtKABKOA_ALLE.
                                KAS210.KAS210_LEKA(ka_gruppe, kaalt, kalk)

                                ' A negative DollarStatus means the cost type was not resolved.
                                ' The user is shown a message naming the header and detail
                                ' numbers, and pricing then continues with row 2 of dtKABKOA_ALLE.
                                If DollarStatus < 0 Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Die Kostenart '" & kaalt & "' ist nicht vorhanden!")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", "Teilleistung-Nr.: " & iBSInt(dtKABEKT.Rows(EK)("TL")))
                                    PutItemID(ASKText, "T3", "EKT-Nr.: " & iBSInt(dtKABEKT.Rows(EK)("NR")))
                                    PutItemID(ASKText, "T4", "")
                                    PutItemID(ASKText, "T5", "Bitte die Kostenart manuell anpassen!")
                                    PutItemID(ASKText, "B0", "OK")
                                    PutItemID(ASKText, "B1", "")
                                    PutItemID(ASKText, "B2", "")
                                    PutItemID(ASKText, "B3", "")
                                    PutItemID(ASKText, "B4", "")
                                    PutItemID(ASKText, "B5", "")
                                    PutItemID(ASKText, "BI", "F")
                                    ' DollarStatus is cleared before ASK so that the failure state
                                    ' does not carry into the next lookup.
                                    DollarStatus = 0
                                    ASK()
                                    kaalt = "2"
                                    kalk = 2
                                End If

                                ' The cost type's ART picks the pricing path below: "S" is priced
                                ' by hours, and any other value is priced by amount.
                                kostenart_neu = iBSStr(dtKABKOA_ALLE.Rows(kalk)("ART")).Trim

                                ML = iBSDec(dtKABKOA_ALLE.Rows(kalk)("ML"))
                                ZFK = iBSDec(dtKABKOA_ALLE.Rows(kalk)("ZFAK"))
                                BFK = iBSDec(dtKABKOA_ALLE.Rows(kalk)("BFAK"))

                                ' The base rate ep is ML × BFAK rounded to cents. For example, ML
                                ' 40 and BFAK 1.3 give 52.00.
                                ep = Math.Round(ML * BFK, 2, MidpointRounding.AwayFromZero)

                                STD_FAK = iBSDec(dtKABEKT.Rows(EK)("FAK"))

                                ' An empty KOF counts as factor 1, so it does not change EP_FAK.
                                If iBSStr(dtKABEKT.Rows(EK)("KOF")).Trim = "" Then
                                    KOF_I = 1
                                Else
                                    KOF_I = iBSDec(dtKABEKT.Rows(EK)("KOF"))
                                End If
                                LEI_EKT = iBSDec(dtKABEKT.Rows(EK)("LEI"))
                                If LEI_EKT = 0 Then LEI_EKT = 1

                                ' '' 29.06.2023 Rabatt nicht vom Feinsten
                                mit_fak = "T"
                                ' Cost types without MIT_FAK or MIT_LEI ignore the header's FAK or
                                ' LEI by treating it as 1 for this row only.
                                If iBSBool(dtKABKOA_ALLE.Rows(kalk)("MIT_FAK")) = False Then
                                    mit_fak = "F"
                                End If
                                mit_lei = "T"
                                If iBSBool(dtKABKOA_ALLE.Rows(kalk)("MIT_LEI")) = False Then
                                    mit_lei = "F"
                                End If
                                If mit_fak = "F" Then FAK = 1
                                If mit_lei = "F" Then LEI = 1

                                ' EP_FAK combines the header and detail factors. For example, FAK
                                ' 1.1, STD_FAK 1, KOF 1, LEI 2 and LEI_EKT 1 give 0.55, or 1.1
                                ' when MIT_LEI is off.
                                EP_FAK = Math.Round((FAK * STD_FAK * KOF_I) / (LEI * LEI_EKT), 6, MidpointRounding.AwayFromZero)

                                ' FAK and LEI are restored from the header, so the overrides above
                                ' never leak into the next detail row.
                                FAK = iBSDec(dtKABTL.Rows(TL)("FAK"))
                                LEI = iBSDec(dtKABTL.Rows(TL)("LEI"))
                                If LEI = 0 Then LEI = 1

                                TNR = iBSInt(dtKABEKT.Rows(EK)("NR")).ToString
                                ART = iBSStr(dtKABEKT.Rows(EK)("ART")).Trim
                                KATE = iBSStr(dtKABEKT.Rows(EK)("KATALOG")).Trim
                                SNR = iBSStr(dtKABEKT.Rows(EK)("STAMM")).Trim
                                BEZ = iBSStr(dtKABEKT.Rows(EK)("BEZ")).Trim
                                ME_EKT = iBSStr(dtKABEKT.Rows(EK)("ME")).Trim
                                KBEZ = iBSStr(dtKABEKT.Rows(EK)("KA")).Trim & "-" & iBSStr(dtKABKOA_ALLE.Rows(kalk)("KBEZ")).Trim
                                KA_LK = iBSStr(dtKABEKT.Rows(EK)("KA")).Trim

                                STD = ""
                                KOS = ""
                                EP_LEI = ""
                                KOX = ""
                                EP_F = ""
                                EP_S = ""

                                ' '' AB 01.10.2024 OHNE KA-Faktor und Leistung
                                If kostenart_neu = "S" Then
                                    ' Hour pricing works like this. With STD 2, ML 40, ZFAK 1.1,
                                    ' BFAK 1.3 and EP_FAK 1, KOX = 2×40×1.1 = 88.00 and EP_S =
                                    ' 2×52 = 104.00, while EP_F shows "52.00 €".
                                    STD_DOUBLE = iBSDec(dtKABEKT.Rows(EK)("STD"))
                                    STD = iBSDec(dtKABEKT.Rows(EK)("STD")).ToString("###,###,##0.0000")
                                    EP_LEI = Math.Round(STD_DOUBLE * EP_FAK, 4, MidpointRounding.AwayFromZero).ToString("###,###,##0.0000")
                                    KOX = Math.Round(STD_DOUBLE * ML * ZFK * EP_FAK, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                                    EP_F = ep.ToString("###0.00") & " €"
                                    EP_S = Math.Round(STD_DOUBLE * ep * EP_FAK, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                                    ' '' 30.01.2025
                                    If tsm_ZulageInEuro.Checked Then
                                        ' With tsm_ZulageInEuro checked, EP_F instead shows the
                                        ' difference EP_S − KOX, which is 16.00 in the example
                                        ' above.
                                        EP_F = Math.Round(iBSDec(EP_S) - iBSDec(KOX), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                                    End If

                                Else
                                    ' Amount pricing uses the stored KOS as the base, and STD
                                    ' stays empty for these rows.
                                    STD_DOUBLE = 0
                                    KOS_DOUBLE = iBSDec(dtKABEKT.Rows(EK)("KOS"))
                                    KOS = iBSDec(dtKABEKT.Rows(EK)("KOS")).ToString("###,###,##0.00")

                                    ' ''     KAFAK %%%%%%%%%%%%
                                    If tsm_KFAKTOR.Checked Then
                                        ' A KFAK other than 0 or 1 scales KOS up and BFAK down by
                                        ' the same factor, so EP_S stays about the same. For
                                        ' example, KOS 100 with BFAK 1.5 and KFAK 1.25 becomes KOS
                                        ' 125 with BFAK 1.2, and EP_S stays 150.00.
                                        If iBSDec(dtKABKOA_ALLE.Rows(kalk)("KFAK")) <> 1 And iBSDec(dtKABKOA_ALLE.Rows(kalk)("KFAK")) <> 0 Then
                                            KOS_DOUBLE = Math.Round(KOS_DOUBLE * iBSDec(dtKABKOA_ALLE.Rows(kalk)("KFAK")), 2, MidpointRounding.AwayFromZero)
                                            BFK = Math.Round(BFK / iBSDec(dtKABKOA_ALLE.Rows(kalk)("KFAK")), 6, MidpointRounding.AwayFromZero)
                                            KOS = KOS_DOUBLE.ToString("###,###,##0.00")
                                        End If
                                    End If

                                    ' KOX = KOS × ZFAK × EP_FAK, and EP_F shows the BFAK factor
                                    ' with six decimals.
                                    KOX = Math.Round(KOS_DOUBLE * ZFK * EP_FAK, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                                    EP_F = BFK.ToString("#0.000000")
                                    EP_S = Math.Round(KOS_DOUBLE * BFK * EP_FAK, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                                    ' '' 30.01.2025
                                    If tsm_ZulageInEuro.Checked Then
                                        EP_F = Math.Round(iBSDec(EP_S) - iBSDec(KOX), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                                    End If
                                End If

                                ' KOX is still the formatted string at this point, before the zero
                                ' blanking below, and it is converted back to a number implicitly
                                ' for the total.
                                TL_KOX_G = TL_KOX_G + KOX

                                ' KOF_I is re-read from the detail row and rounded to four
                                ' decimals through its text form. It then chooses how the KOF
                                ' column is shown.
                                KOF_I = CDec(iBSDec(dtKABEKT.Rows(EK)("KOF")).ToString("###,###,###,##0.0000"))
                                L_ANZ_XX(iBSStr(dtKABEKT.Rows(EK)("RAF")).Trim, CDbl(iBSDec(dtKABEKT.Rows(EK)("FAK") _
                   )), PLF)
                                RAF_EKT = PLF

                                L_ANZ_XX(iBSStr(dtKABEKT.Rows(EK)("RAL")).Trim, CDbl(iBSDec(dtKABEKT.Rows(EK)("LEI") _
                       )), PLF)
                                RAL_EKT = PLF

                                ' '' Bei Jaltelix meistens immer L-Kosten
                                If tsm_VERDI.Checked Then
                                    ' With tsm_VERDI_KA1 checked, detail rows that have hours lose
                                    ' their catalog, so the grouping below copies them unchanged
                                    ' instead of merging them.
                                    If tsm_VERDI_KA1.Checked And iBSDec(STD) <> 0 Then
                                        KATE = ""
                                    End If
                                End If

                                ' These checks compare against comma-decimal text, so they only
                                ' blank zeros produced where the current culture uses a comma as
                                ' decimal separator.
                                If STD = "0,0000" Then STD = ""
                                If KOS = "0,00" Then KOS = ""
                                If EP_LEI = "0,00" Then EP_LEI = ""
                                If KOX = "0,00" Then KOX = ""
                                If EP_F = "0,00" Then EP_F = ""
                                If EP_F = "0,000000" Then EP_F = ""
                                If EP_S = "0,00" Then EP_S = ""

                                ' KOF shows empty for factor 1, "0" for zero, and the factor value
                                ' in all other cases.
                                If KOF_I = 1 Then
                                    dtEKT.Rows.Add(tlnr, TNR, ART, SNR, BEZ, ME_EKT, KBEZ, STD, KOS, "", RAF_EKT, RAL_EKT, EP_LEI, KOX, EP_F, EP_S, STD_FAK, LEI_EKT, KATE, KA_LK)
                                ElseIf KOF_I = 0 Then
                                    dtEKT.Rows.Add(tlnr, TNR, ART, SNR, BEZ, ME_EKT, KBEZ, STD, KOS, "0", RAF_EKT, RAL_EKT, EP_LEI, KOX, EP_F, EP_S, STD_FAK, LEI_EKT, KATE, KA_LK)
                                Else
                                    dtEKT.Rows.Add(tlnr, TNR, ART, SNR, BEZ, ME_EKT, KBEZ, STD, KOS, KOF_I, RAF_EKT, RAL_EKT, EP_LEI, KOX, EP_F, EP_S, STD_FAK, LEI_EKT, KATE, KA_LK)
                                End If

                            Next


                        End If


                    Next


                Catch ex As System.Exception
                    ' Fehlermeldung receives the stack trace and the exception, and the grid stays
                    ' unbound because the DataSource is still Nothing.
                    Dim st As New StackTrace
                    Dim fm As New Fehlermeldung(st, ex)

                    Exit Sub
                End Try

                ' The grouping walks the EKT rows in header order and builds dtEKV, which has the
                ' same columns as EKT.
                If tsm_VERDI.Checked = True Then
                    Dim dtEKV As New DataTable
                    dtEKV.TableName = "EKV"
                    dtEKV.Columns.Add("TNR", GetType(Integer))
                    dtEKV.Columns.Add("ENR", GetType(Integer))
                    dtEKV.Columns.Add("ART", GetType(String))
                    dtEKV.Columns.Add("SNR", GetType(String))
                    dtEKV.Columns.Add("BEZ", GetType(String))
                    dtEKV.Columns.Add("ME_", GetType(String))
                    dtEKV.Columns.Add("KA_", GetType(String))
                    dtEKV.Columns.Add("STD", GetType(String))
                    dtEKV.Columns.Add("KOS", GetType(String))
                    dtEKV.Columns.Add("KOF", GetType(String))
                    dtEKV.Columns.Add("RAF", GetType(String))
                    dtEKV.Columns.Add("RAL", GetType(String))
                    dtEKV.Columns.Add("STX", GetType(String))
                    dtEKV.Columns.Add("KOX", GetType(String))
                    dtEKV.Columns.Add("ZFA", GetType(String))
                    dtEKV.Columns.Add("EP_", GetType(String))
                    dtEKV.Columns.Add("FAK", GetType(Decimal))
                    dtEKV.Columns.Add("LEI", GetType(Decimal))
                    dtEKV.Columns.Add("KAT", GetType(String))
                    dtEKV.Columns.Add("KNR", GetType(String))

                    Dim kat_alt As String = ""
                    ' dATM tracks the current header. kat_alt is cleared whenever the header
                    ' changes, so a catalog group never spans two headers.
                    Dim dATM As Integer = iBSInt(dsAuftrag.Tables("EKT").Rows(0)("TNR"))
                    For t = 0 To dsAuftrag.Tables("EKT").Rows.Count - 1
                        If dATM = iBSInt(dsAuftrag.Tables("EKT").Rows(t)("TNR")) Then
                        Else
                            dATM = iBSInt(dsAuftrag.Tables("EKT").Rows(t)("TNR"))
                            kat_alt = ""
                        End If
                        ' Rows without a catalog are copied as they are and also end any open
                        ' group.
                        If iBSStr(dsAuftrag.Tables("EKT").Rows(t)("KAT")).Trim = "" Then
                            Dim EKT As DataRow = dsAuftrag.Tables("EKT").Rows(t)
                            Dim EKV As DataRow = dtEKV.NewRow
                            For Each col As DataColumn In dsAuftrag.Tables("EKT").Columns

                                EKV(col.ColumnName) = EKT(col.ColumnName)
                            Next
                            dtEKV.Rows.Add(EKV)
                            kat_alt = ""

                        Else

                            ' A row with the same catalog as the previous row is folded into the
                            ' dtEKV rows of this header that carry that catalog, instead of being
                            ' added as a new row.
                            If iBSStr(dsAuftrag.Tables("EKT").Rows(t)("KAT")).Trim = kat_alt Then
                                For Each Zeile As DataRow In dtEKV.Rows
                                    ' The merged row becomes a "Σ Gerät" sum with neutral factors.
                                    ' Its SNR shows the catalog and its per-item columns are
                                    ' blanked.
                                    If Zeile("KAT") = kat_alt And iBSInt(Zeile("TNR")) = dATM Then
                                        Zeile("ART") = ""
                                        Zeile("ME_") = ""
                                        Zeile("KA_") = "Σ Gerät"

                                        Zeile("SNR") = kat_alt
                                        Zeile("KOF") = ""
                                        Zeile("STX") = ""
                                        Zeile("ZFA") = ""
                                        Zeile("KNR") = ""
                                        Zeile("FAK") = 1
                                        Zeile("LEI") = 1
                                        ' Sums are rebuilt from the formatted text. For example,
                                        ' KOS "100,00" plus "50,00" gives "150,00".
                                        Zeile("STD") = (iBSDec(Zeile("STD")) + iBSDec(dsAuftrag.Tables("EKT").Rows(t)("STD"))).ToString("###,###,##0.0000")
                                        If Zeile("STD") = "0,0000" Then Zeile("STD") = ""
                                        Zeile("KOS") = (iBSDec(Zeile("KOS")) + iBSDec(dsAuftrag.Tables("EKT").Rows(t)("KOS"))).ToString("###,###,##0.00")
                                        Zeile("KOX") = (iBSDec(Zeile("KOX")) + iBSDec(dsAuftrag.Tables("EKT").Rows(t)("KOX"))).ToString("###,###,##0.00")
                                        Zeile("EP_") = (iBSDec(Zeile("EP_")) + iBSDec(dsAuftrag.Tables("EKT").Rows(t)("EP_"))).ToString("###,###,##0.00")
                                        ' Only a merged row with ART "G" supplies the sum row's
                                        ' description and RAF and RAL texts.
                                        If iBSStr(dsAuftrag.Tables("EKT").Rows(t)("ART")).Trim = "G" Then
                                            Zeile("BEZ") = iBSStr(dsAuftrag.Tables("EKT").Rows(t)("BEZ")).Trim
                                            Zeile("RAF") = iBSStr(dsAuftrag.Tables("EKT").Rows(t)("RAF")).Trim
                                            Zeile("RAL") = iBSStr(dsAuftrag.Tables("EKT").Rows(t)("RAL")).Trim
                                        End If
                                    End If

                                Next
                            Else
                                ' The first row of a new catalog is copied in unchanged and opens
                                ' the group for the rows that follow.
                                kat_alt = iBSStr(dsAuftrag.Tables("EKT").Rows(t)("KAT")).Trim
                                Dim EKT As DataRow = dsAuftrag.Tables("EKT").Rows(t)
                                Dim EKV As DataRow = dtEKV.NewRow
                                For Each col As DataColumn In dsAuftrag.Tables("EKT").Columns
                                    EKV(col.ColumnName) = EKT(col.ColumnName)
                                Next
                                dtEKV.Rows.Add(EKV)
                            End If
                        End If
                    Next

                    ' '' Jetzt Ids aed-Records nach EKV wqegsichern
                    dsAuftrag.Tables("EKT").Clear()
                    ' The grouped rows are copied back into the existing EKT table rather than
                    ' swapping in a new table, because the relation below is built from that
                    ' table's columns.
                    For V = 0 To dtEKV.Rows.Count - 1
                        Dim EKV As DataRow = dsAuftrag.Tables("EKT").NewRow
                        Dim EKT As DataRow = dtEKV.Rows(V)
                        For Each col As DataColumn In dtEKV.Columns
                            EKV(col.ColumnName) = EKT(col.ColumnName)
                        Next
                        dsAuftrag.Tables("EKT").Rows.Add(EKV)
                    Next

                End If
                Dim rel As DataRelation
                Dim columnTL As DataColumn() = {dsAuftrag.Tables("TL").Columns("TNR")}
                Dim columnEKT As DataColumn() = {dsAuftrag.Tables("EKT").Columns("TNR")}

                ' By default the relation also adds constraints, so every EKT TNR must match a TL
                ' row and each TL TNR must be unique. Otherwise Add throws and the outer Catch
                ' reports the error.
                rel = New DataRelation("S1_S0", columnTL, columnEKT)
                dsAuftrag.Relations.Add(rel)

                Try
                    ' RAF and RAL are compared numerically here, so any text that iBSDec reads as
                    ' 1 is blanked. Errors in this clean-up are ignored and the grid is still
                    ' bound.
                    For Each row1 As DataRow In dsAuftrag.Tables("EKT").Rows
                        If iBSDec(row1("RAF")) = 1 Then row1("RAF") = ""
                        If iBSDec(row1("RAL")) = 1 Then row1("RAL") = ""
                    Next

                Catch ex As System.Exception

                End Try

                ' Binding the DataSet shows TL as parent rows and EKT as their children through
                ' the S1_S0 relation.
                TLEKT.DataSource = dsAuftrag
                ' EKTAnzeige decides whether all child rows start expanded, and both the toolbar
                ' button and the menu item are set to match.
                If EKTAnzeige = True Then
                    TLEKT.Rows.ExpandAll(True)
                    tsb_EXPAND_TL.CheckState = CheckState.Checked
                    tsm_EXPAND_TL.Checked = True

                Else
                    tsb_EXPAND_TL.CheckState = CheckState.Unchecked
                    tsm_EXPAND_TL.Checked = False

                End If

            Catch ex As System.Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex)

                Exit Sub
            End Try

        Finally
            ' Both commands are released here on every exit path, including the early exits and
            ' the error handlers.
            If cmdKABTL IsNot Nothing Then cmdKABTL.Dispose()
            If cmdEKT IsNot Nothing Then cmdEKT.Dispose()
        End Try

        ' WieVorPos is updated only when the load finishes normally, because each Exit Sub above
        ' skips this line.
        WieVorPos = OZAktuell

    End Sub
End Class
