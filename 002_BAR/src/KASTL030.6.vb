' Turns material records from table KASMAT into rows of the EKANZ grid. L_ANZ_KASMAT rebuilds a
' row from an entry at index _i in dtKASEKT, prices it and adds the price to tlsum_e, writing at
' the shared index ekt_i. L_LESE_KASMAT fills grid row _i for a newly entered material with
' default factors. Both use dtKASMAT, daKASMAT and cnnPGMKAIBS, and both call L_LESE_KASKOA, which
' must fill dtKASKOA and report failure by setting DollarStatus below zero. The cost-type flags
' and BFAK are only read from dtKASKOA after that call has succeeded.
Imports GL
Imports BAR_Global
Imports BAR_Subs
Imports System.Data.Odbc

Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"

#End Region
#Region "Lesen SNR Stammdaten"
    ''' <summary>
    ''' Writes grid row ekt_i from entry _i of dtKASEKT, using the material's price and the cost
    ''' type's factors, then moves ekt_i on by one. The caller must make sure dtKASEKT row _i and
    ''' EKANZ row ekt_i exist. On every early exit, ekt_i and tlsum_e stay unchanged.
    ''' </summary>
    Private Sub L_ANZ_KASMAT(ByVal _snr As String, ByVal _i As Integer)
        Dim kakat_e As String
        Dim kaka_e As String
        Dim kastd_e As String
        Dim kalei_e As String
        Dim kafak_e As String
        Dim kafak_ok As String
        Dim kalei_ok As String
        Dim kabfaktor_e As Decimal
        Dim kakof As Decimal
        Dim kalei As Decimal
        Dim kafak As Decimal
        Dim kabfak As Decimal
        Dim kaeinh As Decimal
        Dim kaepreis As Decimal
        Dim kaep_e As Decimal

        Using cmdKASMAT As New Odbc.OdbcCommand
            Try
                cmdKASMAT.Connection = cnnPGMKAIBS
                ' Only Rows(0) is read later, so if several records match, the first one in NUMMER
                ' order is used.
                cmdKASMAT.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
                cmdKASMAT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                cmdKASMAT.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
                cmdKASMAT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _snr
                cmdKASMAT.CommandType = CommandType.Text
                daKASMAT.SelectCommand = cmdKASMAT
                ' Each call gets a fresh table, so Rows(0) always belongs to this query and never
                ' to an earlier material.
                dtKASMAT = New DataTable
                dtKASMAT.Clear()
                daKASMAT.Fill(dtKASMAT)
                If dtKASMAT.Rows.Count = 0 Then
                    ' While printing, a missing material is reported to the caller only through
                    ' DollarStatus = -1, with no dialog. When not printing, the dialog path leaves
                    ' DollarStatus at 0.
                    If DruckenAktiv = True Then
                        DollarStatus = -1
                        Exit Sub
                    End If

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Material '" & _snr & "' ist nicht vorhanden!")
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

            Catch ex As Exception
                ' A database error is reported through Fehlermeldung and the row is skipped.
                ' DollarStatus is not set here.
                Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
                Exit Sub
            End Try
        End Using
        ' ART and STAMM come from the stored entry, while the cost type KA comes from the material
        ' record itself.
        kaka_e = iBSStr(dtKASEKT.Rows(_i).Item("ART")).Trim()
        kastd_e = iBSStr(dtKASEKT.Rows(_i).Item("STAMM")).Trim()
        kakat_e = iBSStr(dtKASMAT.Rows(0).Item("KA")).Trim()
        ' This call must fill dtKASKOA before MIT_FAK, MIT_LEI and BFAK are read below. A negative
        ' DollarStatus means the cost type is missing, and after the dialog the routine exits with
        ' DollarStatus reset to 0.
        L_LESE_KASKOA(kakat_e)
        If DollarStatus < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & kakat_e & "' im Material '" & _snr & "' ist nicht vorhanden!")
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


        kakof = iBSDec(dtKASEKT.Rows(_i).Item("KOF"))
        kalei_e = "T"
        If iBSBool(dtKASKOA.Rows(0).Item("MIT_FAK")) = False Then
            kalei_e = "F"
        End If
        kalei_ok = "T"
        If iBSBool(dtKASKOA.Rows(0).Item("MIT_LEI")) = False Then
            kalei_ok = "F"
        End If

        ' When the cost type has MIT_FAK off, the stored factor is ignored and 1 is used in the
        ' price. The FAK cell further down still shows the stored value.
        kafak = iBSDec(dtKASEKT.Rows(_i).Item("FAK"))
        If kalei_e = "F" Then
            kafak = 1
        End If
        ' The same applies to LEI under MIT_LEI: the price uses 1, but the LEI cell shows the
        ' stored value.
        kalei = iBSDec(dtKASEKT.Rows(_i).Item("LEI"))
        If kalei_ok = "F" Then
            kalei = 1
        End If

        kabfaktor_e = iBSDec(dtKASKOA.Rows(0).Item("BFAK"))

        ' MEI values 1, 2 and 3 divide KPREIS by 10, 100 and 1000. Any other value, including 0,
        ' keeps KPREIS as it is. Each step rounds to 2 decimals away from zero. Example: KPREIS
        ' 1234.50 with MEI 2 gives 12.345, which rounds to 12.35.
        If iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 1 Then
            kaeinh = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero)
        ElseIf iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 2 Then
            kaeinh = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero)
        ElseIf iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 3 Then
            kaeinh = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero)
        Else
            kaeinh = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero)
        End If
        ' The percentage discount is applied first. Continuing the example with RAB_PRO 10: 12.35
        ' - 1.235 = 11.115, which rounds to 11.12.
        If iBSDec(dtKASMAT.Rows(0).Item("RAB_PRO")) <> 0 Then
            kaeinh = Math.Round(kaeinh - (kaeinh * iBSDec(dtKASMAT.Rows(0).Item("RAB_PRO")) / 100), 2, MidpointRounding.AwayFromZero)
        End If
        ' The fixed amount is subtracted after the percentage. With RAB_DM 0.50, the unit price
        ' becomes 10.62.
        If iBSDec(dtKASMAT.Rows(0).Item("RAB_DM")) <> 0 Then
            kaeinh = Math.Round(kaeinh - iBSDec(dtKASMAT.Rows(0).Item("RAB_DM")), 2, MidpointRounding.AwayFromZero)
        End If

        ' This guards the division below, since a stored LEI of 0 would otherwise divide by zero.
        If kalei = 0 Then
            kalei = 1
        End If
        ' Example: 10.62 × BFAK 1.2 × FAK 2 × KOF 1 / LEI 4 = 6.372, which rounds to 6.37. A KOF
        ' of 0 makes the price 0.
        kaep_e = Math.Round(kaeinh * kabfaktor_e * kafak * kakof / kalei, 2, MidpointRounding.AwayFromZero)
        ' tlsum_e is only ever added to here, so the caller has to reset it before a run of rows.
        tlsum_e += kaep_e

        EKANZ.Rows(ekt_i).Cells("ART").Value = kaka_e
        EKANZ.Rows(ekt_i).Cells("SNR").Value = iBSStr(dtKASEKT.Rows(_i).Item("STAMM")).Trim()
        EKANZ.Rows(ekt_i).Cells("KAT").Value = iBSStr(dtKASEKT.Rows(_i).Item("KATALOG")).Trim()
        EKANZ.Rows(ekt_i).Cells("BEZ").Value = iBSStr(dtKASEKT.Rows(_i).Item("BEZ")).Trim()
        EKANZ.Rows(ekt_i).Cells("ME_").Value = iBSStr(dtKASEKT.Rows(_i).Item("ME")).Trim()
        EKANZ.Rows(ekt_i).Cells("KA_").Value = kakat_e
        EKANZ.Rows(ekt_i).Cells("EIN").Value = kaeinh.ToString("###,###,##0.00")
        EKANZ.Rows(ekt_i).Cells("KOF").Value = kakof.ToString("#0.0000")
        ' A coefficient of 0 or 1 is shown as an empty cell rather than as a number.
        If kakof = 0 Or kakof = 1 Then
            EKANZ.Rows(ekt_i).Cells("KOF").Value = ""
        End If
        EKANZ.Rows(ekt_i).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(_i).Item("RAF")).Trim()
        EKANZ.Rows(ekt_i).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(_i).Item("FAK"))
        EKANZ.Rows(ekt_i).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(_i).Item("RAL")).Trim()
        EKANZ.Rows(ekt_i).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(_i).Item("LEI"))
        EKANZ.Rows(ekt_i).Cells("STD").Value = 0
        EKANZ.Rows(ekt_i).Cells("BFA").Value = kabfaktor_e.ToString("#0.000000")
        EKANZ.Rows(ekt_i).Cells("EP_").Value = kaep_e.ToString("###,###,##0.00")

        ' Only a fully written row moves the shared row index forward.
        ekt_i = ekt_i + 1
    End Sub
#End Region
#Region "Lesen SNR Stammdaten"
    ''' <summary>
    ''' Looks up material _snr for grid row _i and fills that row with the material's description,
    ''' unit, cost type and unit price. Factors start at 1 and STD and EP_ at 0. Unlike
    ''' L_ANZ_KASMAT, it neither adds to tlsum_e nor moves ekt_i.
    ''' </summary>
    Private Sub L_LESE_KASMAT(ByVal _snr As String, ByVal _i As Integer)
        ' The reset lets the caller tell success from a missing material, which sets -1 below.
        DollarStatus = 0
        Dim kamat_e As String
        Dim kakat_e As String
        Dim kaka_e As String
        Dim kastd_e As String
        Dim kalei_e As String
        Dim kafak_e As String
        Dim kafak_ok As String
        Dim kalei_ok As String
        Dim kabfaktor_e As Decimal
        Dim kalei As Decimal
        Dim kafak As Decimal
        Dim kabfak As Decimal
        Dim kaeinh As Decimal
        Dim kaepreis As Decimal
        Dim kaep_e As Decimal

        Using cmdKASMAT As New Odbc.OdbcCommand
            Try
                cmdKASMAT.Connection = cnnPGMKAIBS
                cmdKASMAT.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
                cmdKASMAT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                cmdKASMAT.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
                cmdKASMAT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _snr
                cmdKASMAT.CommandType = CommandType.Text
                daKASMAT.SelectCommand = cmdKASMAT
                dtKASMAT = New DataTable
                dtKASMAT.Clear()
                daKASMAT.Fill(dtKASMAT)
                If dtKASMAT.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Material '" & _snr & "' ist nicht vorhanden!")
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
                    ' This is set after ASK so that the caller sees -1 once the dialog closes.
                    DollarStatus = -1
                    Exit Sub
                End If

            Catch ex As Exception
                ' After a database error, DollarStatus keeps the 0 set on entry.
                Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
                Exit Sub
            End Try
        End Using
        ' ART is taken from the grid's active row, not from row _i, so the caller has to have row
        ' _i active.
        kaka_e = iBSStr(EKANZ.ActiveRow.Cells("ART").Value).Trim()
        kakat_e = iBSStr(dtKASMAT.Rows(0).Item("KA")).Trim()
        ' A material with no cost type of its own falls back to SDA_KA.
        If kakat_e = "" Then
            kakat_e = SDA_KA
        End If
        ' When the cost type is missing, the dialog below points to setting it in SDA_KA, and the
        ' routine exits with DollarStatus 0.
        L_LESE_KASKOA(kakat_e)
        If DollarStatus < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & kakat_e & "' im Material '" & _snr & "' ist nicht vorhanden!")
            PutItemID(ASKText, "T1", "Sie können auch die Kostenart für Material in der Stammdatenart z.B. 'M' hinterlegen!")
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

        kamat_e = 1
        kalei = kamat_e
        kalei_e = "T"
        If iBSBool(dtKASKOA.Rows(0).Item("MIT_FAK")) = False Then
            kalei_e = "F"
        End If
        kalei_ok = "T"
        If iBSBool(dtKASKOA.Rows(0).Item("MIT_LEI")) = False Then
            kalei_ok = "F"
        End If
        kafak = "1"
        kafak_ok = "1"

        ' Same price derivation as in L_ANZ_KASMAT: the MEI divisor, then the percentage discount,
        ' then the fixed discount, each rounded to 2 decimals away from zero.
        kabfaktor_e = iBSDec(dtKASKOA.Rows(0).Item("BFAK"))
        If iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 1 Then
            kaeinh = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero)
        ElseIf iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 2 Then
            kaeinh = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero)
        ElseIf iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 3 Then
            kaeinh = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero)
        Else
            kaeinh = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero)
        End If
        If iBSDec(dtKASMAT.Rows(0).Item("RAB_PRO")) <> 0 Then
            kaeinh = Math.Round(kaeinh - (kaeinh * iBSDec(dtKASMAT.Rows(0).Item("RAB_PRO")) / 100), 2, MidpointRounding.AwayFromZero)
        End If
        If iBSDec(dtKASMAT.Rows(0).Item("RAB_DM")) <> 0 Then
            kaeinh = Math.Round(kaeinh - iBSDec(dtKASMAT.Rows(0).Item("RAB_DM")), 2, MidpointRounding.AwayFromZero)
        End If
        kaep_e = Math.Round(kaeinh * kabfaktor_e, 2, MidpointRounding.AwayFromZero)
        EKANZ.Rows(_i).Cells("ART").Value = kaka_e
        EKANZ.Rows(_i).Cells("SNR").Value = _snr
        ' A material entered here has no catalog, so KAT is cleared and BEZ and ME come from the
        ' material record instead.
        EKANZ.Rows(_i).Cells("KAT").Value = ""
        EKANZ.Rows(_i).Cells("BEZ").Value = iBSStr(dtKASMAT.Rows(0).Item("KBEZ")).Trim()
        EKANZ.Rows(_i).Cells("ME_").Value = iBSStr(dtKASMAT.Rows(0).Item("ME")).Trim()
        EKANZ.Rows(_i).Cells("KA_").Value = kakat_e
        EKANZ.Rows(_i).Cells("EIN").Value = kaeinh.ToString("###,###,##0.00")
        EKANZ.Rows(_i).Cells("KOF").Value = ""
        EKANZ.Rows(_i).Cells("RAF").Value = ""
        ' New rows start with FAK and LEI at 1, STD at 0 and the price cell EP_ at 0. RAF, RAL,
        ' KOF and BFA are empty.
        EKANZ.Rows(_i).Cells("FAK").Value = 1
        EKANZ.Rows(_i).Cells("RAL").Value = ""
        EKANZ.Rows(_i).Cells("LEI").Value = 1
        EKANZ.Rows(_i).Cells("STD").Value = 0
        EKANZ.Rows(_i).Cells("BFA").Value = ""
        EKANZ.Rows(_i).Cells("EP_").Value = 0

    End Sub
#End Region
End Class
