' Builds one row of the EKANZ grid from a device record in KASGER that is referenced by a row of
' dtKASEKT. L_ANZ_KASGER loads the record into the class-level dtKASGER table. It then calls the
' cost helpers in sequence, passing one running amount and one hours value by reference.
' L_ANZ_KASGER_LON assigns the amount, and L_ANZ_KASGER_AFA and L_ANZ_KASGER_REP add to it. Each
' helper reads row 0 of dtKASGER, looks up a cost type into dtKASKOA through L_LESE_KASKOA, and
' scales by KOF, FAK and LEI of the same dtKASEKT row. The results go into grid row ekt_i and into
' the running totals tlsum_e and tlsum_h.
Imports System.Data.Odbc

Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _snr is the device number to look up, and _i is the index of the dtKASEKT row that supplies
    ''' article, catalogue, description and the KOF, FAK and LEI factors. A grid row is written and
    ''' ekt_i advances only when the lookup succeeds without an exception.
    ''' </summary>
    Private Sub L_ANZ_KASGER(_snr As String, _i As Integer)
        Dim cmdDB As OdbcCommand = New OdbcCommand
        Dim _lo_std As Decimal, _lo_gsu As Decimal

        Try
            cmdDB.Connection = cnnPGMKAIBS
            ' Firm GE_FIRMA and catalogue uk_ge narrow the search, so the same device number can
            ' exist under other catalogues. The helpers below use only the first returned row.
            cmdDB.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            cmdDB.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ge
            cmdDB.Parameters.Add("NUMMER", OdbcType.Char).Value = _snr
            cmdDB.CommandType = CommandType.Text
            daKASGER.SelectCommand = cmdDB

            ' A fresh table replaces the one from the previous device, because every helper reads
            ' dtKASGER.Rows(0) and must see this device's values.
            dtKASGER = New DataTable
            dtKASGER.Clear()
            daKASGER.Fill(dtKASGER)

            If dtKASGER.Rows.Count = 0 Then

                ' In print mode the missing device is only signalled through DollarStatus = -1,
                ' with no dialog. Interactively a message is shown and the status is left at 0. In
                ' both cases no grid row is added.
                If DruckenAktiv = True Then
                    DollarStatus = -1
                    Exit Sub
                Else
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Gerät '" & _snr & "' ist nicht vorhanden!")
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
            End If
        Catch ex As Exception
            ' Any database failure is reported and the method returns before the cost helpers run,
            ' so neither a grid row nor the totals change.
            Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmdDB IsNot Nothing Then cmdDB.Dispose()
        End Try

        ' Both values start at zero. If the labour data is empty (no LO_GRU and no LO_STD), they
        ' stay at zero before the other helpers add their share.
        _lo_std = 0
        _lo_gsu = 0
        ' L_ANZ_KASGER_LON must run first, because it assigns _lo_gsu outright instead of adding
        ' to it. Calling it later would discard the amounts already added.
        Call L_ANZ_KASGER_LON(_i, _lo_gsu, _lo_std)

        Call L_ANZ_KASGER_AFA(_i, _lo_gsu)

        Call L_ANZ_KASGER_REP(_i, _lo_gsu)

        Call L_ANZ_KASGER_ZIN(_i, _lo_gsu)
        Call L_ANZ_KASGER_VER(_i, _lo_gsu)
        Call L_ANZ_KASGER_REI(_i, _lo_gsu)
        Call L_ANZ_KASGER_STE(_i, _lo_gsu)


        Call L_ANZ_KASGER_BST(_i, _lo_gsu)

        ' Loads the article record for this row into dtKASSDA, whose first row supplies the KA_
        ' column below.
        Call L_LESE_KASSDA(iBSStr(dtKASEKT.Rows(_i).Item("ART")).Trim)

        ' All cells go to grid row ekt_i, a class-level counter. It is independent of _i, because
        ' devices that are not found produce no row.
        EKANZ.Rows(ekt_i).Cells("ART").Value = iBSStr(dtKASEKT.Rows(_i).Item("ART")).Trim
        EKANZ.Rows(ekt_i).Cells("SNR").Value = _snr
        EKANZ.Rows(ekt_i).Cells("KAT").Value = iBSStr(dtKASEKT.Rows(_i).Item("KATALOG")).Trim
        EKANZ.Rows(ekt_i).Cells("BEZ").Value = iBSStr(dtKASEKT.Rows(_i).Item("BEZ")).Trim
        EKANZ.Rows(ekt_i).Cells("ME_").Value = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
        EKANZ.Rows(ekt_i).Cells("KA_").Value = iBSStr(dtKASSDA.Rows(0).Item("BEZ")).Trim

        ' EIN, KOF and BFA are left blank for device rows.
        EKANZ.Rows(ekt_i).Cells("EIN").Value = ""
        EKANZ.Rows(ekt_i).Cells("KOF").Value = ""

        EKANZ.Rows(ekt_i).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(_i).Item("RAF")).Trim
        EKANZ.Rows(ekt_i).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(_i).Item("FAK"))
        EKANZ.Rows(ekt_i).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(_i).Item("RAL")).Trim
        EKANZ.Rows(ekt_i).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(_i).Item("LEI"))

        ' STD shows the hours chosen by the labour helper: LO_STD from the device, or STD from the
        ' wage table when LO_GRU is set. EP_ shows the summed amount.
        EKANZ.Rows(ekt_i).Cells("STD").Value = _lo_std
        EKANZ.Rows(ekt_i).Cells("EP_").Value = _lo_gsu

        EKANZ.Rows(ekt_i).Cells("BFA").Value = ""

        ' Running totals over all device rows. ekt_i advances only here, after the row is
        ' complete.
        tlsum_e += _lo_gsu
        tlsum_h += _lo_std
        ekt_i += 1

    End Sub


    ''' <summary>
    ''' Sets _gsu to the labour amount and _std to the hours for the device in dtKASGER. If a lookup
    ''' fails after _std is read, _std keeps that value while _gsu is not assigned.
    ''' </summary>
    Private Sub L_ANZ_KASGER_LON(_i As Integer, ByRef _gsu As Decimal, ByRef _std As Decimal)
        Dim kst_lo As String
        Dim snr As String
        Dim bez As String
        Dim me_ As String
        Dim ka_ As String
        Dim lo As Decimal
        Dim kof As Decimal

        Dim kst As String
        Dim mfa As String
        Dim mlr As String
        Dim bas As Decimal
        Dim gsu As Decimal
        Dim mlz As Decimal
        Dim fak As Decimal
        Dim lei As Decimal

        ' LO_GRU optionally points to a KASLON wage group. LO_STD is the device's own hour value
        ' and serves as the default.
        kst_lo = iBSStr(dtKASGER.Rows(0).Item("LO_GRU")).Trim
        _std = iBSDec(dtKASGER.Rows(0).Item("LO_STD"))

        ' A device with neither a wage group nor hours carries no labour cost, so both outputs
        ' keep their previous values and _std is already 0.
        If kst_lo = "" And _std = 0 Then
            Exit Sub
        End If

        snr = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
        me_ = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
        ka_ = iBSStr(dtKASGER.Rows(0).Item("LO_KA")).Trim

        ' Without a wage group, the device's own LO_STD hours and LO_KA cost type are used.
        If kst_lo = "" Then
            bez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim & " : Lohn"
        Else
            Dim cmdDB As OdbcCommand = New OdbcCommand
            Try
                cmdDB.Connection = cnnPGMKAIBS
                ' The wage group is looked up under firm LO_FIRMA and catalogue uk_lo, which can
                ' differ from the device's firm and catalogue.
                cmdDB.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
                cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = LO_FIRMA
                cmdDB.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_lo
                cmdDB.Parameters.Add("NUMMER", OdbcType.Char).Value = kst_lo
                cmdDB.CommandType = CommandType.Text
                daKASLON.SelectCommand = cmdDB

                dtKASLON = New DataTable
                dtKASLON.Clear()
                daKASLON.Fill(dtKASLON)

                ' An unknown wage group is reported and labour is skipped, so _gsu keeps its prior
                ' value, which is 0 when called from L_ANZ_KASGER.
                If dtKASLON.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Lohnsatz '" & kst_lo & "' im Gerät '" & snr & "' ist nicht vorhanden!")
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

                ' When a wage group exists, its STD hours and KA cost type replace the device's
                ' LO_STD and LO_KA.
                bez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim & ": " & iBSStr(dtKASLON.Rows(0).Item("BEZ")).Trim
                _std = iBSDec(dtKASLON.Rows(0).Item("STD"))
                ka_ = iBSStr(dtKASLON.Rows(0).Item("KA")).Trim

            Catch ex As Exception
                Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                If cmdDB IsNot Nothing Then cmdDB.Dispose()
            End Try
        End If

        ' L_LESE_KASKOA fills dtKASKOA and signals a missing cost type through a negative
        ' DollarStatus. The status is cleared to 0 after the message.
        Call L_LESE_KASKOA(ka_)

        If DollarStatus < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & ka_ & "' im Gerät '" & snr & "' ist nicht vorhanden!")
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

        ' KOF is taken from the dtKASEKT row and multiplies every cost component.
        kof = iBSDec(dtKASEKT.Rows(_i).Item("KOF"))

        kst = iBSStr(dtKASKOA.Rows(0).Item("ART")).Trim
        ' MIT_FAK and MIT_LEI on the cost type decide whether the row's FAK and LEI factors apply.
        ' When a flag is false, that factor is replaced by 1.
        mfa = "T" : If iBSBool(dtKASKOA.Rows(0).Item("MIT_FAK")) = False Then mfa = "F"
        mlr = "T" : If iBSBool(dtKASKOA.Rows(0).Item("MIT_LEI")) = False Then mlr = "F"
        bas = iBSDec(dtKASKOA.Rows(0).Item("BFAK"))
        mlz = iBSDec(dtKASKOA.Rows(0).Item("ML"))

        ' The rate is ML times BFAK, rounded to cents; for example ML 20 and BFAK 1.5 give 30.00.
        lo = Math.Round(mlz * bas, 2, MidpointRounding.AwayFromZero)

        fak = iBSDec(dtKASEKT.Rows(_i).Item("FAK"))
        If mfa = "F" Then fak = 1

        lei = iBSDec(dtKASEKT.Rows(_i).Item("LEI"))
        If mlr = "F" Then lei = 1
        ' A zero LEI would divide by zero in the formula below, so it is treated as 1, the same as
        ' when LEI does not apply.
        If lei = 0 Then
            lei = 1
        End If

        ' Example: 2 hours at 30.00 with FAK 1.1, KOF 3 and LEI 2 gives 2 × 30 × 1.1 × 3 / 2 =
        ' 99.00.
        gsu = Math.Round(_std * lo * fak * kof / lei, 2, MidpointRounding.AwayFromZero)

        _gsu = gsu

    End Sub


    ''' <summary>
    ''' Adds the AFA component of the device to _gsu. It uses the device's AFA amount and KA_AFA
    ''' cost type, and unlike labour does not use the cost type's ML value.
    ''' </summary>
    Private Sub L_ANZ_KASGER_AFA(_i As Integer, ByRef _gsu As Decimal)
        Dim kst_afa As String
        Dim snr As String
        Dim bez As String
        Dim me_ As String
        Dim afa As Decimal
        Dim std_mon As Decimal
        Dim kof As Decimal

        Dim kst As String
        Dim mfa As String
        Dim mlz As String
        Dim bas As Decimal
        Dim fak As Decimal
        Dim lei As Decimal

        kst_afa = iBSStr(dtKASGER.Rows(0).Item("KA_AFA")).Trim
        afa = iBSDec(dtKASGER.Rows(0).Item("AFA"))

        ' Without both a cost type and an amount, there is nothing to add and _gsu stays
        ' unchanged.
        If kst_afa = "" And afa = 0 Then
            Exit Sub
        End If

        snr = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
        bez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim & " : Afa"
        me_ = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
        afa = iBSDec(dtKASGER.Rows(0).Item("AFA"))

        std_mon = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))

        ' A FAKTOR_AFA of zero means no scaling. Any other value multiplies AFA, rounded to cents;
        ' for example 1200 × 1.5 = 1800.00.
        If iBSDec(dtKASGER.Rows(0).Item("FAKTOR_AFA")) = 0 Then
        Else
            afa = Math.Round(afa * iBSDec(dtKASGER.Rows(0).Item("FAKTOR_AFA")), 2, MidpointRounding.AwayFromZero)
        End If

        ' dtKASKOA now holds this cost type, replacing the one loaded by the labour helper.
        Call L_LESE_KASKOA(kst_afa)

        If DollarStatus < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & kst_afa & "' im Gerät [AFA] '" & snr & "' ist nicht vorhanden!")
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

        kof = iBSDec(dtKASEKT.Rows(_i).Item("KOF"))

        kst = iBSStr(dtKASKOA.Rows(0).Item("ART")).Trim
        mfa = "T" : If iBSBool(dtKASKOA.Rows(0).Item("MIT_FAK")) = False Then mfa = "F"
        ' Here mlz only stores the MIT_LEI flag as "T" or "F".
        mlz = "T" : If iBSBool(dtKASKOA.Rows(0).Item("MIT_LEI")) = False Then mlz = "F"
        bas = iBSDec(dtKASKOA.Rows(0).Item("BFAK"))

        fak = iBSDec(dtKASEKT.Rows(_i).Item("FAK"))
        If mfa = "F" Then fak = 1

        lei = iBSDec(dtKASEKT.Rows(_i).Item("LEI"))
        If mlz = "F" Then lei = 1
        If lei = 0 Then
            lei = 1
        End If

        ' When STD_MON is positive, the amount is spread per hour before scaling: 1800 / 160 =
        ' 11.25. With zero or negative STD_MON, the full amount is used.
        If std_mon > 0 Then
            afa = Math.Round(afa / std_mon, 2, MidpointRounding.AwayFromZero)
        End If

        ' Example: 11.25 with BFAK 1, FAK 1, KOF 2 and LEI 1 adds 22.50. The result is rounded to
        ' cents before it is added.
        Dim d As Decimal = Math.Round(afa * bas * fak * kof / lei, 2, MidpointRounding.AwayFromZero)
        _gsu += d

    End Sub


    ''' <summary>
    ''' Adds the REP component to _gsu in the same way as AFA, using REP, FAKTOR_REP and cost type
    ''' KA_REP.
    ''' </summary>
    Private Sub L_ANZ_KASGER_REP(_i As Integer, ByRef _gsu As Decimal)
        Dim kst_rep As String
        Dim snr As String
        Dim bez As String
        Dim me_ As String
        Dim rep As Decimal
        Dim std_mon As Decimal
        Dim kof As Decimal

        Dim kst As String
        Dim mfa As String
        Dim mlz As String
        Dim bas As Decimal
        Dim fak As Decimal
        Dim lei As Decimal

        kst_rep = iBSStr(dtKASGER.Rows(0).Item("KA_REP")).Trim
        rep = iBSDec(dtKASGER.Rows(0).Item("REP"))

        ' A device with neither a repair cost type nor an amount is skipped and _gsu stays
        ' unchanged.
        If kst_rep = "" And rep = 0 Then
            Exit Sub
        End If

        snr = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
        bez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim & " : Rep"
        me_ = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
        std_mon = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))

        ' As with AFA, a zero factor leaves REP unchanged, and any other factor multiplies it with
        ' rounding to cents.
        If iBSDec(dtKASGER.Rows(0).Item("FAKTOR_REP")) = 0 Then
        Else
            rep = Math.Round(rep * iBSDec(dtKASGER.Rows(0).Item("FAKTOR_REP")), 2, MidpointRounding.AwayFromZero)
        End If

        ' A missing cost type is reported with a [REP] tag, which tells it apart from the AFA
        ' message for the same device.
        Call L_LESE_KASKOA(kst_rep)

        If DollarStatus < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & kst_rep & "' im Gerät [REP] '" & snr & "' ist nicht vorhanden!")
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

        kof = iBSDec(dtKASEKT.Rows(_i).Item("KOF"))

        kst = iBSStr(dtKASKOA.Rows(0).Item("ART")).Trim
        mfa = "T" : If iBSBool(dtKASKOA.Rows(0).Item("MIT_FAK")) = False Then mfa = "F"
        mlz = "T" : If iBSBool(dtKASKOA.Rows(0).Item("MIT_LEI")) = False Then mlz = "F"
        bas = iBSDec(dtKASKOA.Rows(0).Item("BFAK"))

        fak = iBSDec(dtKASEKT.Rows(_i).Item("FAK"))
        If mfa = "F" Then fak = 1

        lei = iBSDec(dtKASEKT.Rows(_i).Item("LEI"))
        If mlz = "F" Then lei = 1
        If lei = 0 Then
            lei = 1
        End If

        ' Example: REP 800 with STD_MON 100 becomes 8.00 per hour.
        If std_mon > 0 Then
            rep = Math.Round(rep / std_mon, 2, MidpointRounding.AwayFromZero)
        End If

        ' Continuing the example with BFAK 1.2, KOF 5 and FAK and LEI at 1: 8 × 1.2 × 5 = 48.00 is
        ' added to the running amount.
        Dim d As Decimal = Math.Round(rep * bas * fak * kof / lei, 2, MidpointRounding.AwayFromZero)
        _gsu += d

    End Sub

End Class
