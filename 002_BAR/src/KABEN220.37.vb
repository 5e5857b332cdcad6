' Fills the next empty row of the EKEIN cost grid with cost lines taken from the equipment row in
' dtKASGER, and routes the material tree selection. L_HOLE_GE_STE and L_HOLE_GE_BS share one path:
' read row 0 of dtKASGER, find the cost type's row in dtKABKOA_ALLE through KAS210.KAS210_LEKA,
' then derive a total rate with ZFAK and a unit price with BFAK, each rounded to two decimals away
' from zero. They then fill the first grid row whose KA_ or EP_ cell is empty and call
' L_SCHALTEN("EIN"). dtKASGER must already hold the equipment row before either method is called.
' Errors show an ASK dialog built with PutItemID, and exceptions go to Fehlermeldung.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Builds one grid line from the STEUER amount of the equipment row. _raf and _ral are written
    ''' to the grid as given, while _fak and _lei are converted with iBSDec. If no grid row is
    ''' empty, nothing is written and no message is shown.
    ''' </summary>
    Private Sub L_HOLE_GE_STE(_raf As String, _ral As String, _fak As String, _lei As String)
        Dim ka_nr As String
        Dim ka_text As String
        Dim ka_mge As String
        Dim ka_kostenart As String

        ' ***** Gerätestammdatei lesen und die Kostenart in die Kalkulation stellen!
        ka_kostenart = iBSStr(dtKASGER.Rows(0).Item("KA_STEUER")).Trim
        ' If KA_STEUER is empty or STEUER is zero, the method returns quietly without a message or
        ' a grid write.
        Dim ka_std_steuer As Decimal = iBSDec(dtKASGER.Rows(0).Item("STEUER"))

        ' ***** keine Steuer (Hauptkosten) vorhanden
        If ka_kostenart = "" Or ka_std_steuer = 0 Then
            Exit Sub
        End If

        Dim ka_std_mon As Decimal = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))
        Dim ka_std_faktor As Decimal = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_STEUER"))

        ' With SDARechenart "V", STD_MON is forced to zero, so the per-month division below is
        ' skipped and the full factored amount is kept.
        If SDARechenart = "V" Then
            ka_std_mon = 0
        End If
        ' A zero FAKTOR_STEUER is treated as 1, so a missing factor leaves the cost unchanged
        ' instead of zeroing it.
        If ka_std_faktor = 0 Then
            ka_std_faktor = 1D
        End If

        ' ***** Kosten
        ka_std_steuer = System.Math.Round(ka_std_steuer * ka_std_faktor, 2, MidpointRounding.AwayFromZero)

        ' ***** Mengen
        If ka_std_mon > 0 Then
            ' Example: STEUER 120.00 with FAKTOR_STEUER 1.5 gives 180.00. With STD_MON 12, this
            ' becomes 15.00.
            ka_std_steuer = System.Math.Round(ka_std_steuer / ka_std_mon, 2, MidpointRounding.AwayFromZero)
        End If

        ka_nr = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
        ka_text = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim & " : " & "Steuer"
        ka_mge = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim

        Dim ka_zeile As Integer
        ' KAS210_LEKA reports a missing cost type through DollarStatus < 0 and otherwise gives
        ' ka_zeile, the row index used in dtKABKOA_ALLE below.
        KAS210.KAS210_LEKA(ka_gruppe, ka_kostenart, ka_zeile)
        If DollarStatus < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & ka_kostenart & "' ist nicht vorhanden!")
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
            ' DollarStatus is reset to 0 before ASK and left at 0, so the caller does not see this
            ' failure through DollarStatus.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If
        Dim ka_art As String
        ka_art = iBSStr(dtKABKOA_ALLE.Rows(ka_zeile).Item("ART")).Trim
        Dim ka_ml As Decimal = iBSDec(dtKABKOA_ALLE.Rows(ka_zeile).Item("ML"))
        Dim ka_zfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(ka_zeile).Item("ZFAK"))
        Dim ka_bfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(ka_zeile).Item("BFAK"))

        Dim ka_kox As Decimal = System.Math.Round(ka_ml * ka_bfak, 2, MidpointRounding.AwayFromZero)

        ' Example: a base of 15.00 with ZFAK 1.2 gives KOX 18.00, and with BFAK 1.1 gives EP_
        ' 16.50.
        Dim ka_gkox As Decimal = System.Math.Round(ka_std_steuer * ka_zfak, 2, MidpointRounding.AwayFromZero)
        Dim ka_ep As Decimal = System.Math.Round(ka_std_steuer * ka_bfak, 2, MidpointRounding.AwayFromZero)

        ' With Korrekturfaktor zero, both rates become 0 while KOS still shows the base amount.
        ' The row is then also marked with KOF "0" and MAR False.
        If Korrekturfaktor = 0 Then
            ka_ep = 0
            ka_gkox = 0
        End If

        Try
            With EKEIN
                For Each dRow As UltraGridRow In .Rows
                    ' The first row with an empty KA_ or EP_ cell is taken, and Exit For makes
                    ' sure only one row is filled per call.
                    If dRow.Cells("KA_").Value = "" Or dRow.Cells("EP_").Value = "" Then ' leeren Zeile nehmen!

                        dRow.Cells("ART").Value = art_g
                        dRow.Cells("SNR").Value = ka_nr
                        dRow.Cells("BEZ").Value = ka_text.Trim
                        dRow.Cells("ME_").Value = ka_mge.Trim
                        dRow.Cells("KA_").Value = ka_kostenart.Trim
                        ' In this line type, ZFA shows BFAK with six decimals and KOF stays blank
                        ' unless Korrekturfaktor is zero.
                        dRow.Cells("ZFA").Value = ka_bfak.ToString("##0.000000")
                        dRow.Cells("KOF").Value = ""
                        dRow.Cells("KOS").Value = ka_std_steuer.ToString("###,###,##0.00")
                        dRow.Cells("KOX").Value = ka_gkox.ToString("###,###,##0.00")
                        dRow.Cells("EP_").Value = ka_ep.ToString("###,###,##0.00")

                        dRow.Cells("KAT").Value = ge_nr
                        dRow.Cells("RAF").Value = _raf
                        dRow.Cells("RAL").Value = _ral
                        dRow.Cells("FAK").Value = iBSDec(_fak)
                        dRow.Cells("LEI").Value = iBSDec(_lei)

                        If Korrekturfaktor = 0 Then
                            dRow.Cells("KOF").Value = "0"
                            dRow.Cells("MAR").Value = False
                        End If

                        ' After the row is written, if the first TLEIN row still has NR_ 0, it
                        ' takes the value of TLAktuell after KAS210_TL_HNR(OZAktuell, TLAktuell).
                        L_SCHALTEN("EIN")
                        If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
                            KAS210.KAS210_TL_HNR(OZAktuell, TLAktuell)
                            TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
                        End If

                        ' Focus goes back to the grid after the new line is written.
                        .Focus()

                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            ' The exception is only reported to Fehlermeldung and not rethrown. Cells written
            ' before the failure keep their values.
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Builds the operating-material line for the equipment. The price comes from the equipment row
    ''' itself when MA_GRU is empty; otherwise it comes from the KASMAT record with that number.
    ''' Unlike L_HOLE_GE_STE, the whole line is skipped when SDARechenart is "V".
    ''' </summary>
    Private Sub L_HOLE_GE_BS(_raf As String, _ral As String, _fak As String, _lei As String)

        If SDARechenart = "V" Then
            Exit Sub
        End If

        Dim ma_nr As String
        Dim ma_text As String
        Dim ma_mge As String
        Dim ma_kostenart As String

        Dim ma_preis As Decimal

        ' ***** Gerätestammdatei lesen und die Kostenart in die Kalkulation stellen!
        Dim ger_ma_gru As String = iBSStr(dtKASGER.Rows(0).Item("MA_GRU")).Trim
        Dim ger_ma As Decimal = iBSDec(dtKASGER.Rows(0).Item("MA"))

        ' With no material number and a zero MA price, there is nothing to price, so the method
        ' returns without a message.
        If ger_ma_gru = "" And ger_ma = 0 Then
            Exit Sub
        End If

        ' Without MA_GRU, the equipment's own MA price and MA_KA cost type are used, and no MEI
        ' scaling applies.
        If ger_ma_gru = "" Then
            ma_nr = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
            ma_text = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim & " : " & "Betriebsstoff"
            ma_mge = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
            ma_kostenart = iBSStr(dtKASGER.Rows(0).Item("MA_KA")).Trim
            ma_preis = iBSDec(dtKASGER.Rows(0).Item("MA"))
        Else
            Dim cmdKASMAT As OdbcCommand = New OdbcCommand

            Try
                cmdKASMAT.Connection = cnnPGMKAIBS
                cmdKASMAT.CommandText = "SELECT * FROM KASMAT WHERE " _
                                      & "FIRMA = ? AND " _
                                      & "KATALOG = ? AND " _
                                      & "NUMMER = ? " _
                                      & "ORDER BY NUMMER ASC"

                ' ODBC binds "?" placeholders by position, so the parameters must be added in the
                ' same order as FIRMA, KATALOG and NUMMER appear in the SQL.
                cmdKASMAT.Parameters.Add("FIRMA", OdbcType.Int).Value = MA_FIRMA
                cmdKASMAT.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ma
                cmdKASMAT.Parameters.Add("NUMMER", OdbcType.Char).Value = ger_ma_gru

                cmdKASMAT.CommandType = CommandType.Text
                daKASMAT.SelectCommand = cmdKASMAT
                dtKASMAT = New DataTable
                dtKASMAT.Clear()
                daKASMAT.Fill(dtKASMAT)
                ' For an unknown material, DollarStatus is set to -1 after ASK, so the caller can
                ' see the failure, unlike the cost-type checks that leave it at 0.
                If dtKASMAT.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Materialnummer '" & ger_ma_gru & "' existiert nicht!")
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
                    DollarStatus = -1
                    Exit Sub
                Else
                    ma_nr = iBSStr(dtKASMAT.Rows(0).Item("NUMMER")).Trim
                    ma_text = iBSStr(dtKASMAT.Rows(0).Item("KBEZ")).Trim
                    ma_mge = iBSStr(dtKASMAT.Rows(0).Item("ME")).Trim
                    ma_kostenart = iBSStr(dtKASMAT.Rows(0).Item("KA")).Trim
                    ' MEI scales KPREIS down by one power of ten per step. Example: KPREIS 250.00
                    ' with MEI 2 gives 2.50, and any MEI other than 1, 2 or 3 keeps KPREIS as it
                    ' is.
                    If iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 1 Then
                        ma_preis = System.Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero)
                    ElseIf iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 2 Then
                        ma_preis = System.Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero)
                    ElseIf iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 3 Then
                        ma_preis = System.Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero)
                    Else
                        ma_preis = iBSDec(dtKASMAT.Rows(0).Item("KPREIS"))
                    End If
                End If
            Catch ex As Exception
                ' On a query error, no line is written. The Finally block still disposes the
                ' command before the method leaves.
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                ' -----------------------------------------------------------------------------------
                If (Not (cmdKASMAT Is Nothing)) Then

                    cmdKASMAT.Dispose()

                End If
                ' -----------------------------------------------------------------------------------
            End Try
        End If

        Dim ka_zeile As Integer
        ' The same cost-type lookup and failure handling as in L_HOLE_GE_STE, now keyed by the
        ' material's cost type.
        KAS210.KAS210_LEKA(ka_gruppe, ma_kostenart, ka_zeile)
        If DollarStatus < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & ma_kostenart & "' ist nicht vorhanden!")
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
        End If
        Dim ka_art As String
        ka_art = iBSStr(dtKABKOA_ALLE.Rows(ka_zeile).Item("ART")).Trim
        Dim ka_ml As Decimal = iBSDec(dtKABKOA_ALLE.Rows(ka_zeile).Item("ML"))
        Dim ka_zfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(ka_zeile).Item("ZFAK"))
        Dim ka_bfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(ka_zeile).Item("BFAK"))

        Dim ka_kox As Decimal = System.Math.Round(ka_ml * ka_bfak, 2, MidpointRounding.AwayFromZero)

        Dim gkostensatz, kostensatz As Decimal

        ' These are the rates without equipment data. They stay in force when any of LSTG,
        ' VERBRAUCH or SCHMIFA is not positive.
        gkostensatz = System.Math.Round(ma_preis * ka_zfak, 2, MidpointRounding.AwayFromZero) ' GKOS
        kostensatz = System.Math.Round(ma_preis * ka_bfak, 2, MidpointRounding.AwayFromZero) ' EP

        ' ***** gkos und kos um die Daten aus Gerätstammdatei ergänzen ( aufrunden auf 4.Stelle! )

        Dim ger_kapa_kf_ges As Decimal = 1
        Dim ger_lstg As Decimal = iBSDec(dtKASGER.Rows(0).Item("LSTG"))
        Dim ger_verbr As Decimal = iBSDec(dtKASGER.Rows(0).Item("VERBRAUCH"))
        Dim ger_schmifa As Decimal = iBSDec(dtKASGER.Rows(0).Item("SCHMIFA"))
        ' The combined factor requires all three values to be positive. It is rounded to four
        ' decimals, and both rates are then recomputed from it. Example: LSTG 100, VERBRAUCH 0.15
        ' and SCHMIFA 1.1 give 16.5000, so a price of 2.50 with ZFAK 1 gives KOX 41.25.
        If ger_lstg > 0 And ger_verbr > 0 And ger_schmifa > 0 Then
            ger_kapa_kf_ges = System.Math.Round(ger_lstg * ger_verbr * ger_schmifa, 4, MidpointRounding.AwayFromZero)
            gkostensatz = System.Math.Round(ma_preis * ger_kapa_kf_ges * ka_zfak, 2, MidpointRounding.AwayFromZero) ' GKOS
            kostensatz = System.Math.Round(ma_preis * ger_kapa_kf_ges * ka_bfak, 2, MidpointRounding.AwayFromZero) ' EP
        End If

        ' Korrekturfaktor zero clears both rates after the equipment factor has been applied, so
        ' it overrides every price path.
        If Korrekturfaktor = 0 Then
            gkostensatz = 0
            kostensatz = 0
        End If

        ' In this branch nothing is written to the grid. The raw KPREIS is multiplied by the three
        ' equipment values, without the MEI division, the cost-type factors or the
        ' Korrekturfaktor. The result is kept in Altetro_gkos. It reads dtKASMAT row 0, which this
        ' method fills only when MA_GRU is set.
        If AppVar.BEZ_FIRMA.ToLower.IndexOf("altetro") >= 0 Then
            ma_preis = iBSDec(dtKASMAT.Rows(0).Item("KPREIS"))
            If ger_lstg > 0 And ger_verbr > 0 And ger_schmifa > 0 Then
                ma_preis = System.Math.Round(ma_preis * ger_lstg * ger_verbr * ger_schmifa, 2, MidpointRounding.AwayFromZero)
            End If
            Altetro_gkos = ma_preis
        Else

            Try
                With EKEIN
                    For Each dRow As UltraGridRow In .Rows
                        ' The row is chosen as in L_HOLE_GE_STE: the first row with an empty KA_
                        ' or EP_ cell, and at most one per call.
                        If dRow.Cells("KA_").Value = "" Or dRow.Cells("EP_").Value = "" Then ' leeren Zeile nehmen!

                            dRow.Cells("ART").Value = art_m
                            dRow.Cells("SNR").Value = ma_nr
                            dRow.Cells("BEZ").Value = ma_text.Trim
                            dRow.Cells("ME_").Value = ma_mge.Trim
                            dRow.Cells("KA_").Value = ma_kostenart.Trim
                            ' Here ZFA shows ML times BFAK with two decimals and a euro sign. KOF
                            ' shows the combined equipment factor, which is 1.0000 when it was not
                            ' applied.
                            dRow.Cells("ZFA").Value = ka_kox.ToString("##0.00") & " €"
                            dRow.Cells("KOF").Value = ger_kapa_kf_ges.ToString("###,###,##0.0000")
                            ' KOS shows the price after MEI scaling but before the equipment
                            ' factor, so KOX and EP_ can differ from KOS times the factors in ZFA.
                            dRow.Cells("KOS").Value = ma_preis.ToString("###,###,##0.00")
                            dRow.Cells("KOX").Value = gkostensatz.ToString("###,###,##0.00")
                            dRow.Cells("EP_").Value = kostensatz.ToString("###,###,##0.00")

                            dRow.Cells("KAT").Value = ge_nr
                            dRow.Cells("RAF").Value = _raf
                            dRow.Cells("RAL").Value = _ral
                            dRow.Cells("FAK").Value = iBSDec(_fak)
                            dRow.Cells("LEI").Value = iBSDec(_lei)

                            If Korrekturfaktor = 0 Then
                                dRow.Cells("KOF").Value = "0"
                                dRow.Cells("MAR").Value = False
                            End If

                            ' The same follow-up as in L_HOLE_GE_STE: L_SCHALTEN("EIN"), then a
                            ' TLEIN number is assigned if NR_ is still 0.
                            L_SCHALTEN("EIN")
                            If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
                                KAS210.KAS210_TL_HNR(OZAktuell, TLAktuell)
                                TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
                            End If

                            .Focus()

                            Exit For
                        End If
                    Next
                End With
            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Routes the material selection. When magru is True, only L_MA_GRU runs. Otherwise L_MA_EIN
    ''' runs, and if matre is set afterwards, the deepest non-zero level among mast1 to mast5
    ''' decides which step follows.
    ''' </summary>
    Sub L_MA_TREE()
        If magru = True Then 'Betriebsstoff
            L_MA_GRU()
        Else ' Material
            ' A zero first level clears matre before L_MA_EIN runs.
            If mast1 = 0 Then
                matre = False
            End If
            L_MA_EIN()
            If matre Then
                ' Levels five and four are checked first. Either one shows a warning dialog (BI
                ' "W") and returns without calling any L_MA_TREE method.
                If mast5 > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die MA Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
                    Exit Sub
                ElseIf mast4 > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die MA Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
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
                    Exit Sub
                ElseIf mast3 > 0 Then
                    ' Three, two or one filled levels call the matching L_MA_TREE method with
                    ' exactly those level values. When all levels are zero, nothing more is
                    ' called.
                    L_MA_TREE3(mast1, mast2, mast3)
                ElseIf mast2 > 0 Then
                    L_MA_TREE2(mast1, mast2)
                ElseIf mast1 > 0 Then
                    L_MA_TREE1(mast1)
                End If
            End If
        End If
    End Sub
End Class
