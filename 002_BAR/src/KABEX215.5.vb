' Builds the two-level grid TLEKT for one OZ. It reads the TL rows from KABTL for the current
' BAR_Global.PR_FIRMA and PROJEKT_REF, and for each TL it reads that TL's KABEKT rows. Each EKT
' row gets a share, hours, cost and price derived from its cost type row in
' BAR_Global.dtKABKOA_ALLE. The result is bound as a DataSet whose TL parent table and EKT child
' table are related on TNR. State is shared with the rest of the class through dtKABTL/dtKABEKT,
' the running totals gesuh/gesuk/gesup and TL_KOX_G, and the menu toggles tsm_VERDI (group EKT
' rows into sum rows) and tsm_KOA (suppress the missing cost type message).
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Rebuilds the grid from scratch on every call, so the result reflects only the OZ passed in.
    ''' Both ODBC commands are disposed in the Finally block, which also runs on each Exit Sub path.
    ''' </summary>
    Private Sub L_ZEIGE_TL(ByRef OZ As String)

        ' Reused for the single TL query; its parameters are cleared before they are added again.
        Dim cmdFIND As New Odbc.OdbcCommand
        ' Reused once per TL row, so its parameters are cleared and re-added inside the loop.
        Dim cmdEKT_FIND As New Odbc.OdbcCommand

        Dim RAU As String = ""
        Dim ART As String = ""
        Dim ZFA As String = ""

        Dim ML As Double
        Dim ARA As Double
        Dim ZFAK As Double
        Dim BFAK As Double

        Dim ANG As Decimal

        ' RAF_WERT, RAL_WERT, ZFA and SZ/ST defaults are the neutral starting values; SZ_MIT_FAK
        ' and ST_MIT_LEI are set again for every EKT row.
        Dim RAF_WERT As Double = 0
        Dim RAL_WERT As Double = 0

        Dim SZ_MIT_FAK As String = "T"
        Dim ST_MIT_LEI As String = "T"
        Dim ANG_TXT As String = ""

        Dim TL_NR As Integer = 0

        Dim TL_STAMM_TXT As String = ""
        Dim TL_BEZ_TXT As String = ""
        Dim TL_ME_TXT As String = ""
        Dim TL_RAF_TXT As String = ""
        Dim TL_RAL_TXT As String = ""

        Dim RAR As Decimal
        Dim EVK As Decimal
        Dim KOX_TL As Decimal
        Dim FAK As Decimal
        Dim LEI As Decimal

        Dim EKT_NR_TXT As String = ""
        Dim EKT_ART_TXT As String = ""
        Dim EKT_KAT_TXT As String = ""
        Dim EKT_STAMM_TXT As String = ""
        Dim EKT_BEZ_TXT As String = ""
        Dim EKT_ME_TXT As String = ""
        Dim EKT_KA_TXT As String = ""
        Dim EKT_KL_TXT As String = ""
        Dim EKT_STD_TXT As String = ""
        Dim EKT_KOS_TXT As String = ""
        Dim EKT_STX_TXT As String = ""
        Dim EKT_KOX_TXT As String = ""
        Dim EKT_EP_TXT As String = ""
        Dim EKT_ZFA_TXT As String = ""
        Dim EKT_RAF_TXT As String = ""
        Dim EKT_RAL_TXT As String = ""
        Dim TL_STAMM_EKT_TXT As String = ""
        Dim EKT_GRUPPE_TXT As String = ""
        Dim GE_BEZ_TXT As String = ""

        ' Per-EKT factors. EKT_LEI is forced to 1 when it is zero, so it can be used as a divisor.
        Dim EKT_KOF As Decimal = 0
        Dim EKT_FAK As Decimal = 0
        Dim EKT_LEI As Decimal = 0

        Try

            Dim ds As New DataSet
            Dim SR1 As DataRelation
            Dim KeySpalten1() As DataColumn
            Dim KeySpalten2() As DataColumn

            '**** Vorgabe der Felder in Erstabelle
            Dim dtTL = New DataTable
            ' The table names "TL" and "EKT" are looked up by name when the relation is built at
            ' the end, so they must stay in step with the ds.Tables(...) calls there.
            dtTL.TableName = "TL"        '--- Tabellenname (Pflicht!)
            ' The TL table's column order must match the positional Rows.Add call in the TL loop;
            ' for example, EVK lands in KOX and KOX_TL lands in TEP.
            dtTL.Columns.Add("TNR", GetType(Integer))
            dtTL.Columns.Add("MAR", GetType(Boolean))
            dtTL.Columns.Add("SNR", GetType(String))
            dtTL.Columns.Add("BEZ", GetType(String))
            dtTL.Columns.Add("ME_", GetType(String))
            dtTL.Columns.Add("RAF", GetType(String))
            dtTL.Columns.Add("RAL", GetType(String))
            dtTL.Columns.Add("STD", GetType(String))
            dtTL.Columns.Add("KOX", GetType(String))
            dtTL.Columns.Add("TEP", GetType(String))
            dtTL.Columns.Add("FAK", GetType(Decimal))
            dtTL.Columns.Add("LEI", GetType(Decimal))
            dtTL.Columns.Add("ENR", GetType(String))

            ds.Tables.Add(dtTL)

            '**** 2. Tabelle
            Dim dtEKT = New DataTable
            dtEKT.TableName = "EKT"
            ' TNR is the child key for the TL-to-EKT relation. Every EKT row, including sum rows,
            ' is added with the current TL_NR, so it always has a parent row.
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
            ' Rows are added positionally: ZFA ("Zuschlag") takes EKT_EP_TXT, the rate or factor,
            ' and EP_ ("Preis €") takes EKT_ZFA_TXT, the price amount (KABEX215.7 captions).
            dtEKT.Columns.Add("ZFA", GetType(String))
            dtEKT.Columns.Add("EP_", GetType(String))
            dtEKT.Columns.Add("FAK", GetType(Decimal))
            dtEKT.Columns.Add("LEI", GetType(Decimal))
            dtEKT.Columns.Add("KAT", GetType(String))
            dtEKT.Columns.Add("KNR", GetType(String))
            ds.Tables.Add(dtEKT)

            ' Unbinds the grid first. If the query finds no TL rows or an error occurs, the grid
            ' stays empty instead of showing the previous OZ.
            TLEKT.DataSource = Nothing

            ' Resets the class-level total that is built up across all EKT rows of this call.
            TL_KOX_G = 0

            Try

                '**** SUCHEN Arbeitsgänge
                cmdFIND.Parameters.Clear()
                cmdFIND.Connection = cnnPGMKAIBS
                ' ORDER BY NR fixes the order of the TL rows. The dtTL row index then equals
                ' ZEILE, which the STD blanking below relies on.
                cmdFIND.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"

                cmdFIND.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdFIND.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_REF
                cmdFIND.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                cmdFIND.CommandType = CommandType.Text

                '----- nur temp
                daKABTL.SelectCommand = cmdFIND
                ' The shared table is cleared and then replaced by a new one, so Fill builds its
                ' columns from this query alone.
                dtKABTL.Clear()
                dtKABTL = New DataTable
                daKABTL.Fill(dtKABTL)
                '----- nur temp

                If dtKABTL.Rows.Count = 0 Then
                    ' With no TL rows the method leaves before the Show/Hide swap, so OZANZ stays
                    ' visible and TLEKT unbound.
                    TLEKT.DataSource = Nothing
                    Exit Sub
                End If

                ' The TL grid replaces the OZ list and fills the form. This only happens once at
                ' least one TL row exists.
                TLEKT.Show()
                OZANZ.Hide()
                TLEKT.Dock = DockStyle.Fill

                For ZEILE = 0 To dtKABTL.Rows.Count - 1

                    TL_NR = GL.iBSInt(dtKABTL.Rows(ZEILE).Item("NR"))
                    TL_STAMM_TXT = GL.iBSStr(dtKABTL.Rows(ZEILE).Item("STAMM")).Trim
                    TL_BEZ_TXT = GL.iBSStr(dtKABTL.Rows(ZEILE).Item("BEZ")).Trim
                    TL_ME_TXT = GL.iBSStr(dtKABTL.Rows(ZEILE).Item("ME")).Trim
                    TL_RAF_TXT = ""
                    TL_RAL_TXT = ""

                    ' RAR is the TL's hours (STD) and KOX_TL its cost (KOS). EVK starts at 0 for
                    ' every TL before it is passed to L_LESE_EKT.
                    RAR = GL.iBSDec(dtKABTL.Rows(ZEILE).Item("STD"))
                    KOX_TL = GL.iBSDec(dtKABTL.Rows(ZEILE).Item("KOS"))
                    EVK = 0

                    '***** Richtoutput Rüstaufwand
                    L_ANZ_XX(GL.iBSStr(dtKABTL.Rows(ZEILE).Item("RAF")).Trim, GL.iBSDec(dtKABTL.Rows(ZEILE).Item("FAK")), RAU)
                    TL_RAF_TXT = RAU

                    '***** Richtoutput Rüstzeit
                    L_ANZ_XX(GL.iBSStr(dtKABTL.Rows(ZEILE).Item("RAL")).Trim, GL.iBSDec(dtKABTL.Rows(ZEILE).Item("LEI")), RAU)
                    TL_RAL_TXT = RAU

                    '***** Eventuell Aufteilung nach EKT's von TL
                    FAK = GL.iBSDec(dtKABTL.Rows(ZEILE).Item("FAK"))
                    LEI = GL.iBSDec(dtKABTL.Rows(ZEILE).Item("LEI"))
                    If LEI = 0 Then LEI = 1

                    '***** Eventuell Teileplus aus EKT in TL nehmen

                    L_LESE_EKT(OZ, TL_NR, FAK, LEI, EVK)

                    ' The values are added by position. STD keeps 3 decimals, KOX gets EVK and TEP
                    ' gets KOX_TL, both with 2 decimals; ENR is filled with 0.
                    dtTL.Rows.Add(TL_NR, False, TL_STAMM_TXT, TL_BEZ_TXT, TL_ME_TXT, TL_RAF_TXT, TL_RAL_TXT, RAR.ToString("###,###,##0.000"), EVK.ToString("###,###,##0.00"), KOX_TL.ToString("###,###,##0.00"), FAK, LEI, 0)

                    ' A zero hours value is shown as an empty cell instead of "0.000". Rows(ZEILE)
                    ' addresses the row just added because dtTL gets exactly one row per loop
                    ' pass.
                    If RAR = 0 Then
                        dtTL.Rows(ZEILE).Item("STD") = ""
                    End If


                    '*****EKT's von TL suchen
                    cmdEKT_FIND.Parameters.Clear()
                    cmdEKT_FIND.Connection = cnnPGMKAIBS
                    ' Loads only the EKT rows belonging to this TL (TL = NR), ordered by NR, so
                    ' rows of the same KATALOG group arrive in database order for the grouping
                    ' below.
                    cmdEKT_FIND.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR ASC"

                    cmdEKT_FIND.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmdEKT_FIND.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_REF
                    cmdEKT_FIND.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    cmdEKT_FIND.Parameters.Add("TL", Odbc.OdbcType.Int).Value = GL.iBSInt(dtKABTL.Rows(ZEILE).Item("NR"))
                    cmdEKT_FIND.CommandType = CommandType.Text

                    '----- nur temp
                    daKABEKT.SelectCommand = cmdEKT_FIND
                    dtKABEKT.Clear()
                    dtKABEKT = New DataTable
                    daKABEKT.Fill(dtKABEKT)
                    '----- nur temp

                    If dtKABEKT.Rows.Count > 0 Then

                        ' The group totals start fresh for each TL that has EKT rows. The group
                        ' key is seeded from the first EKT row, so that row never triggers a flush
                        ' of an earlier group.
                        gesuh = 0
                        gesuk = 0
                        gesup = 0
                        TL_STAMM_EKT_TXT = GL.iBSStr(dtKABEKT.Rows(0).Item("KATALOG")).Trim


                        '****** LOOP: Eintragen der EKT's in 2. Ebene

                        For ZEILE_EKT = 0 To dtKABEKT.Rows.Count - 1

                            EKT_GRUPPE_TXT = GL.iBSStr(dtKABEKT.Rows(ZEILE_EKT).Item("KATALOG")).Trim
                            Dim KA_KNR As String = GL.iBSStr(dtKABEKT.Rows(ZEILE_EKT).Item("KA")).Trim

                            Dim KA_ZEILE As Integer = 0
                            ' Looks up the cost type KA in ka_gruppe. Failure is signalled through
                            ' BAR_Global.DollarStatus, and KA_ZEILE is then used as the row index
                            ' into BAR_Global.dtKABKOA_ALLE.
                            KAS210.KAS210_LEKA(ka_gruppe, KA_KNR, KA_ZEILE)

                            ' When the cost type is missing, a message is shown unless tsm_KOA is
                            ' checked. The row then falls back to row index 2 of dtKABKOA_ALLE,
                            ' which requires that table to have at least three rows; otherwise the
                            ' inner Catch reports the error and the method exits.
                            If BAR_Global.DollarStatus < 0 Then '--- Kostenart ist nicht gefunden
                                If tsm_KOA.Checked = False Then
                                    BAR_Global.ASKText = ""
                                    ' Builds the ASK dialog text in BAR_Global.ASKText: message
                                    ' line T0, button B0 "OK", and every other text and button
                                    ' slot blank. DollarStatus is reset to 0 before BAR_Subs.ASK()
                                    ' is called.
                                    PutItemID(BAR_Global.ASKText, "T0", "Die Kostenart '" & KA_KNR & "' ist nicht vorhanden!")
                                    PutItemID(BAR_Global.ASKText, "T1", "")
                                    PutItemID(BAR_Global.ASKText, "T2", "")
                                    PutItemID(BAR_Global.ASKText, "T3", "")
                                    PutItemID(BAR_Global.ASKText, "T4", "")
                                    PutItemID(BAR_Global.ASKText, "T5", "")
                                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                                    PutItemID(BAR_Global.ASKText, "B1", "")
                                    PutItemID(BAR_Global.ASKText, "B2", "")
                                    PutItemID(BAR_Global.ASKText, "B3", "")
                                    PutItemID(BAR_Global.ASKText, "B4", "")
                                    PutItemID(BAR_Global.ASKText, "B5", "")
                                    PutItemID(BAR_Global.ASKText, "BI", "F")
                                    BAR_Global.DollarStatus = 0
                                    BAR_Subs.ASK()
                                End If
                                KA_KNR = "2"
                                KA_ZEILE = 2
                            End If

                            ' Cost type values: ART selects hour-based ("S") or amount-based
                            ' calculation. ML, ZFAK and BFAK are the rates and factors used below.
                            ART = GL.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(KA_ZEILE).Item("ART")).Trim
                            ML = System.Convert.ToDouble(GL.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(KA_ZEILE).Item("ML")))
                            ZFAK = System.Convert.ToDouble(GL.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(KA_ZEILE).Item("ZFAK")))
                            BFAK = System.Convert.ToDouble(GL.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(KA_ZEILE).Item("BFAK")))

                            ' The ARA rate is ML*BFAK computed in Decimal and rounded to 2 places
                            ' away from zero, e.g. 47.5*1.15 = 54.625 -> 54.63, and only then
                            ' converted to Double.
                            ARA = System.Convert.ToDouble(Math.Round(GL.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(KA_ZEILE).Item("ML")) * GL.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(KA_ZEILE).Item("BFAK")), 2, MidpointRounding.AwayFromZero))

                            EKT_FAK = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("FAK"))
                            EKT_KOF = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("KOF"))
                            EKT_LEI = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("LEI"))
                            If EKT_LEI = 0 Then EKT_LEI = 1

                            '***** Benutzen TL FAK und LEI für Anteilrechnung
                            SZ_MIT_FAK = "T"
                            ' A cost type without MIT_FAK ignores quantity factors. Both the EKT's
                            ' and the TL's FAK are set to 1, and the TL's FAK is restored from
                            ' dtKABTL after the share is computed.
                            If GL.iBSBool(BAR_Global.dtKABKOA_ALLE.Rows(KA_ZEILE).Item("MIT_FAK")) = False Then SZ_MIT_FAK = "F"
                            If SZ_MIT_FAK = "F" Then EKT_FAK = 1 : FAK = 1

                            ST_MIT_LEI = "T"
                            ' The same rule applies to the divisors: without MIT_LEI, both EKT_LEI
                            ' and the TL's LEI become 1 for this row only.
                            If GL.iBSBool(BAR_Global.dtKABKOA_ALLE.Rows(KA_ZEILE).Item("MIT_LEI")) = False Then ST_MIT_LEI = "F"
                            If ST_MIT_LEI = "F" Then EKT_LEI = 1 : LEI = 1

                            '***** Formel ---->
                            '***** Anteil von TL übertragen auf EP: Anteil = (Mengenteil*Fakt*Koffakt)/(Zahler*koflei)

                            ANG = Math.Round(FAK * EKT_FAK * EKT_KOF / (LEI * EKT_LEI), 6, MidpointRounding.AwayFromZero)

                            '****** Anzeige Anteil
                            FAK = GL.iBSDec(dtKABTL.Rows(ZEILE).Item("FAK"))
                            LEI = GL.iBSDec(dtKABTL.Rows(ZEILE).Item("LEI"))
                            If LEI = 0 Then LEI = 1


                            EKT_NR_TXT = GL.iBSInt(dtKABEKT.Rows(ZEILE_EKT).Item("NR")).ToString
                            EKT_ART_TXT = GL.iBSStr(dtKABEKT.Rows(ZEILE_EKT).Item("ART")).Trim
                            EKT_KAT_TXT = GL.iBSStr(dtKABEKT.Rows(ZEILE_EKT).Item("KATALOG")).Trim
                            EKT_STAMM_TXT = GL.iBSStr(dtKABEKT.Rows(ZEILE_EKT).Item("STAMM")).Trim
                            EKT_BEZ_TXT = GL.iBSStr(dtKABEKT.Rows(ZEILE_EKT).Item("BEZ")).Trim
                            EKT_ME_TXT = GL.iBSStr(dtKABEKT.Rows(ZEILE_EKT).Item("ME")).Trim
                            ' The shown cost type code comes from the EKT row, while the KBEZ
                            ' description comes from KA_ZEILE. After a fallback, that description
                            ' is the one from row 2.
                            EKT_KA_TXT = GL.iBSStr(dtKABEKT.Rows(ZEILE_EKT).Item("KA")).Trim & "-" & GL.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(KA_ZEILE).Item("KBEZ")).Trim
                            EKT_KL_TXT = GL.iBSStr(dtKABEKT.Rows(ZEILE_EKT).Item("KA")).Trim
                            EKT_STD_TXT = ""
                            EKT_KOS_TXT = ""
                            EKT_STX_TXT = ""
                            EKT_KOX_TXT = ""
                            EKT_EP_TXT = ""
                            EKT_ZFA_TXT = ""

                            ' For hour-based cost types, with STD 2, ANG 0.75, ML 50, ZFAK 1.1 and
                            ' ARA 60: STX = 1.5000, KOX = 2*50*1.1*0.75 = 82.50, rate text "60.00
                            ' €", and the price = 2*60*0.75 = 90.00.
                            If ART = "S" Then
                                Dim STD_EKT As Decimal = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("STD"))
                                EKT_STD_TXT = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("STD")).ToString("###,###,##0.0000")
                                EKT_STX_TXT = Math.Round(STD_EKT * ANG, 4, MidpointRounding.AwayFromZero).ToString("###,###,##0.0000")
                                EKT_KOX_TXT = Math.Round(System.Convert.ToDouble(STD_EKT) * ML * ZFAK * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                                EKT_EP_TXT = ARA.ToString("###0.00") & " €"
                                EKT_ZFA_TXT = Math.Round(System.Convert.ToDouble(STD_EKT) * ARA * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            Else
                                ' For amount-based cost types, with KOS 100, ZFAK 1.1, BFAK 1.2
                                ' and ANG 0.75: KOX = 82.50, the rate text is BFAK with 6
                                ' decimals, and the price = 100*1.2*0.75 = 90.00.
                                Dim KOX_EKT As Decimal = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("KOS"))
                                EKT_KOS_TXT = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("KOS")).ToString("###,###,##0.00")
                                EKT_KOX_TXT = Math.Round(System.Convert.ToDouble(KOX_EKT) * ZFAK * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                                EKT_EP_TXT = BFAK.ToString("#0.000000")
                                EKT_ZFA_TXT = Math.Round(System.Convert.ToDouble(KOX_EKT) * BFAK * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            End If

                            TL_KOX_G = TL_KOX_G + EKT_KOX_TXT

                            EKT_KOF = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("KOF")).ToString("###,###,###,##0.0000")

                            ' L_ANZ_XX builds the EKT's RAF/RAL texts from the EKT's own stored
                            ' FAK and LEI, not from the adjusted values used for the share.
                            L_ANZ_XX(GL.iBSStr(dtKABEKT.Rows(ZEILE_EKT).Item("RAF")).Trim, GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("FAK")), RAU)
                            EKT_RAF_TXT = RAU

                            L_ANZ_XX(GL.iBSStr(dtKABEKT.Rows(ZEILE_EKT).Item("RAL")).Trim, GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("LEI")), RAU)
                            EKT_RAL_TXT = RAU


                            ' With tsm_VERDI checked, consecutive EKT rows sharing a non-empty
                            ' KATALOG are folded into one sum row. Rows without a KATALOG are
                            ' still listed individually.
                            If tsm_VERDI.Checked = True Then

                                ' Neither the current group nor this row has a KATALOG, so a plain
                                ' detail row is added. The KOF cell stays blank when KOF is 0 or 1
                                ' and shows the value otherwise.
                                If TL_STAMM_EKT_TXT = "" And EKT_GRUPPE_TXT = "" Then
                                    If EKT_KOF = 0 Or EKT_KOF = 1 Then
                                        dtEKT.Rows.Add(TL_NR, EKT_NR_TXT, EKT_ART_TXT, EKT_STAMM_TXT, EKT_BEZ_TXT, EKT_ME_TXT, EKT_KA_TXT, EKT_STD_TXT, EKT_KOS_TXT, "", EKT_RAF_TXT, EKT_RAL_TXT, EKT_STX_TXT, EKT_KOX_TXT, EKT_EP_TXT, EKT_ZFA_TXT, EKT_FAK, EKT_LEI, EKT_KAT_TXT, EKT_KL_TXT)
                                    Else
                                        dtEKT.Rows.Add(TL_NR, EKT_NR_TXT, EKT_ART_TXT, EKT_STAMM_TXT, EKT_BEZ_TXT, EKT_ME_TXT, EKT_KA_TXT, EKT_STD_TXT, EKT_KOS_TXT, EKT_KOF, EKT_RAF_TXT, EKT_RAL_TXT, EKT_STX_TXT, EKT_KOX_TXT, EKT_EP_TXT, EKT_ZFA_TXT, EKT_FAK, EKT_LEI, EKT_KAT_TXT, EKT_KL_TXT)
                                    End If
                                Else
                                    ' Same group as before: this row's hours, cost and price are
                                    ' added to the running totals with the same formulas and
                                    ' rounding as the detail values, and no row is shown for it.
                                    If TL_STAMM_EKT_TXT = EKT_GRUPPE_TXT Then
                                        If ART = "S" Then
                                            Dim STD_SUM As Decimal = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("STD"))
                                            gesuh = gesuh + STD_SUM
                                            gesuk = gesuk + Math.Round(System.Convert.ToDouble(STD_SUM) * ML * ZFAK * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero)
                                            gesup = gesup + Math.Round(System.Convert.ToDouble(STD_SUM) * ARA * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero)
                                        Else
                                            Dim KOS_SUM As Decimal = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("KOS"))
                                            gesuk = gesuk + Math.Round(System.Convert.ToDouble(KOS_SUM) * ZFAK * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero)
                                            gesup = gesup + Math.Round(System.Convert.ToDouble(KOS_SUM) * BFAK * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero)
                                        End If
                                    Else
                                        ' The group changes. A sum row for the previous group is
                                        ' emitted if that group had a key, then the totals reset
                                        ' and the new row's KATALOG becomes the current group.
                                        L_LESE_GE(TL_STAMM_EKT_TXT, GE_BEZ_TXT)
                                        If TL_STAMM_EKT_TXT <> "" Then
                                            Try
                                                ' The sum row has ENR 0, the group key in SNR and
                                                ' its description from L_LESE_GE. gesuh goes in STD,
                                                ' gesuk in both KOS and KOX, and gesup in the price
                                                ' column. RAF, RAL, FAK, LEI, KAT and KNR are taken
                                                ' from the EKT row that ended the group.
                                                dtEKT.Rows.Add(TL_NR, 0, "", TL_STAMM_EKT_TXT, GE_BEZ_TXT, "", "", gesuh.ToString("###,###,###,##0.0000"), gesuk.ToString("###,###,###,##0.00"), "", EKT_RAF_TXT, EKT_RAL_TXT, "", gesuk.ToString("###,###,###,##0.00"), "", gesup.ToString("###,###,###,##0.00"), EKT_FAK, EKT_LEI, EKT_KAT_TXT, EKT_KL_TXT)
                                            Catch ex As Exception
                                            End Try
                                            gesuh = 0
                                            gesuk = 0
                                            gesup = 0
                                        End If
                                        TL_STAMM_EKT_TXT = EKT_GRUPPE_TXT
                                        ' The new group has no KATALOG, so this row is shown as a
                                        ' detail row; otherwise it opens the new group's totals
                                        ' below.
                                        If TL_STAMM_EKT_TXT = "" Then
                                            If EKT_KOF = 0 Or EKT_KOF = 1 Then
                                                dtEKT.Rows.Add(TL_NR, EKT_NR_TXT, EKT_ART_TXT, EKT_STAMM_TXT, EKT_BEZ_TXT, EKT_ME_TXT, EKT_KA_TXT, EKT_STD_TXT, EKT_KOS_TXT, "", EKT_RAF_TXT, EKT_RAL_TXT, EKT_STX_TXT, EKT_KOX_TXT, EKT_EP_TXT, EKT_ZFA_TXT, EKT_FAK, EKT_LEI, EKT_KAT_TXT, EKT_KL_TXT)
                                            Else
                                                dtEKT.Rows.Add(TL_NR, EKT_NR_TXT, EKT_ART_TXT, EKT_STAMM_TXT, EKT_BEZ_TXT, EKT_ME_TXT, EKT_KA_TXT, EKT_STD_TXT, EKT_KOS_TXT, EKT_KOF, EKT_RAF_TXT, EKT_RAL_TXT, EKT_STX_TXT, EKT_KOX_TXT, EKT_EP_TXT, EKT_ZFA_TXT, EKT_FAK, EKT_LEI, EKT_KAT_TXT, EKT_KL_TXT)
                                            End If
                                        ElseIf ART = "S" Then
                                            Dim STD_NEU As Decimal = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("STD"))
                                            gesuh = gesuh + STD_NEU
                                            gesuk = gesuk + Math.Round(System.Convert.ToDouble(STD_NEU) * ML * ZFAK * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero)
                                            gesup = gesup + Math.Round(System.Convert.ToDouble(STD_NEU) * ARA * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero)
                                        Else
                                            Dim KOS_NEU As Decimal = GL.iBSDec(dtKABEKT.Rows(ZEILE_EKT).Item("KOS"))
                                            gesuk = gesuk + Math.Round(System.Convert.ToDouble(KOS_NEU) * ZFAK * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero)
                                            gesup = gesup + Math.Round(System.Convert.ToDouble(KOS_NEU) * BFAK * System.Convert.ToDouble(ANG), 2, MidpointRounding.AwayFromZero)
                                        End If
                                    End If
                                End If
                            Else
                                ' Without grouping, every EKT row becomes a detail row, with the
                                ' same rule for blanking KOF values of 0 or 1.
                                If EKT_KOF = 0 Or EKT_KOF = 1 Then
                                    dtEKT.Rows.Add(TL_NR, EKT_NR_TXT, EKT_ART_TXT, EKT_STAMM_TXT, EKT_BEZ_TXT, EKT_ME_TXT, EKT_KA_TXT, EKT_STD_TXT, EKT_KOS_TXT, "", EKT_RAF_TXT, EKT_RAL_TXT, EKT_STX_TXT, EKT_KOX_TXT, EKT_EP_TXT, EKT_ZFA_TXT, EKT_FAK, EKT_LEI, EKT_KAT_TXT, EKT_KL_TXT)
                                Else
                                    dtEKT.Rows.Add(TL_NR, EKT_NR_TXT, EKT_ART_TXT, EKT_STAMM_TXT, EKT_BEZ_TXT, EKT_ME_TXT, EKT_KA_TXT, EKT_STD_TXT, EKT_KOS_TXT, EKT_KOF, EKT_RAF_TXT, EKT_RAL_TXT, EKT_STX_TXT, EKT_KOX_TXT, EKT_EP_TXT, EKT_ZFA_TXT, EKT_FAK, EKT_LEI, EKT_KAT_TXT, EKT_KL_TXT)
                                End If
                            End If

                        Next

                    End If

                    ' Flushes the last group of this TL. Only a non-zero price total triggers the
                    ' sum row, and the totals are reset so they do not carry into the next TL.
                    If tsm_VERDI.Checked = True Then
                        If gesup <> 0 Then
                            L_LESE_GE(TL_STAMM_EKT_TXT, GE_BEZ_TXT)
                            Try
                                dtEKT.Rows.Add(TL_NR, 0, "", TL_STAMM_EKT_TXT, GE_BEZ_TXT, "", "", gesuh.ToString("###,###,###,##0.0000"), gesuk.ToString("###,###,###,##0.00"), "", EKT_RAF_TXT, EKT_RAL_TXT, "", gesuk.ToString("###,###,###,##0.00"), "", gesup.ToString("###,###,###,##0.00"), EKT_FAK, EKT_LEI, EKT_KAT_TXT, EKT_KL_TXT)
                            Catch ex As Exception
                            End Try
                            gesuh = 0
                            gesuk = 0
                            gesup = 0
                        End If
                    End If

                Next

            Catch ex As Exception
                ' The inner error handler reports through GL.Fehlermeldung and leaves before the
                ' DataSet is bound, so the grid stays unbound.
                Dim ST As New System.Diagnostics.StackTrace
                Dim MyF As New GL.Fehlermeldung(ST, ex, False, "")
                Exit Sub
            End Try

            ' After all TLs, a sum row is added under the last TL_NR if the shared totals are
            ' still non-zero.
            If tsm_VERDI.Checked = True Then
                If gesup <> 0 Then
                    L_LESE_GE(TL_STAMM_EKT_TXT, GE_BEZ_TXT)
                    Try
                        dtEKT.Rows.Add(TL_NR, 0, "", TL_STAMM_EKT_TXT, GE_BEZ_TXT, "", "", gesuh.ToString("###,###,###,##0.0000"), gesuk.ToString("###,###,###,##0.00"), "", EKT_RAF_TXT, EKT_RAL_TXT, "", gesuk.ToString("###,###,###,##0.00"), "", gesup.ToString("###,###,###,##0.00"), EKT_FAK, EKT_LEI, EKT_KAT_TXT, EKT_KL_TXT)
                    Catch ex As Exception
                    End Try
                End If
            End If

            ' Links the TL.TNR parent column to the EKT.TNR child column. Adding the relation also
            ' requires the TNR values in TL to be unique; duplicate NR values in KABTL make
            ' Relations.Add throw into the outer handler.
            KeySpalten1 = New DataColumn() {ds.Tables("TL").Columns("TNR")}
            KeySpalten2 = New DataColumn() {ds.Tables("EKT").Columns("TNR")}
            SR1 = New DataRelation("S1_S0", KeySpalten1, KeySpalten2)
            ds.Relations.Add(SR1)
            ' The grid is bound only after both tables and the relation are complete.
            TLEKT.DataSource = ds

            ' The ekt_anzeige field decides whether all child rows start expanded, and the expand
            ' toolbar button is kept in step with that state.
            If ekt_anzeige = True Then
                TLEKT.Rows.ExpandAll(True)
                tsb_EXPAND.CheckState = CheckState.Checked
            Else
                tsb_EXPAND.CheckState = CheckState.Unchecked
            End If

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace
            Dim MyF As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            ' Runs on normal completion and on every Exit Sub, so both commands are always
            ' disposed.
            If Not cmdFIND Is Nothing Then cmdFIND.Dispose()
            If Not cmdEKT_FIND Is Nothing Then cmdEKT_FIND.Dispose()
        End Try

    End Sub

End Class
