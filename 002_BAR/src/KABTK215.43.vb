' Works out hourly cost shares for the device record held in row 0 of dtKASGER and adds them to
' the accumulators KA1 to KA9 when StammTLAktiv is set. The wage and material amounts come either
' from the device row itself or, when a base number is filled in, from the KASLON or KASMAT master
' table. That lookup goes over ODBC on cnnPGMKAIBS, keyed by company, catalogue and number. The
' other amounts (AFA, REP, STEUER, ZINS, VERSI, REIFEN) are multiplied by a factor that defaults
' to 1, divided by an hours column when that column is positive, and rounded to two places away
' from zero. Each method leaves its result in a shared ge_ field and needs dtKASGER to hold at
' least one row.
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Standard-Lohn"

    ''' <summary>Standard Lohn holen</summary>
    Private Sub L_HOLE_GE_LO()

        ' Sets ge_std from LO_STD or from the KASLON STD column and adds only that rate to KA1.
        ' gk_std and gb_std are filled for other code to read.
        Dim SQL As String

        ' Clearing these first means an early exit leaves them empty instead of holding values
        ' from an earlier device.
        gk_std = ""
        gb_std = ""
        ge_gru = iBSStr(dtKASGER.Rows(0).Item("LO_GRU")).Trim
        ge_std = iBSDec(dtKASGER.Rows(0).Item("LO_STD"))

        ' A device with neither a base number nor a rate contributes nothing, and ge_std stays 0.
        If ge_gru = "" And ge_std = 0 Then
            Exit Sub
        End If

        If ge_gru = "" Then
            ge_std = iBSDec(dtKASGER.Rows(0).Item("LO_STD"))
            gk_std = iBSDec(dtKASGER.Rows(0).Item("LO_KA"))
        Else
            ' die Lohngrundnummer aus KASLON (Lohn Stamm) holen
            Using cmdCOM As New Odbc.OdbcCommand

                Try
                    cmdCOM.Connection = cnnPGMKAIBS

                    ' The placeholders are positional (ODBC "?"), so the three Parameters.Add
                    ' calls below must stay in the order FIRMA, KATALOG, NUMMER.
                    SQL = "SELECT * "
                    SQL = SQL & "FROM KASLON "
                    SQL = SQL & "WHERE FIRMA = ? AND "
                    SQL = SQL & "KATALOG = ? AND "
                    SQL = SQL & "NUMMER = ? "
                    SQL = SQL & "ORDER BY NUMMER ASC"
                    cmdCOM.CommandText = SQL

                    cmdCOM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
                    cmdCOM.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_lo
                    cmdCOM.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = ge_gru
                    cmdCOM.CommandType = CommandType.Text
                    daKASLON.SelectCommand = cmdCOM

                    ' A fresh table on each call keeps rows from an earlier lookup from being read
                    ' as this one's result.
                    dtKASLON = New DataTable
                    dtKASLON.Clear()
                    daKASLON.Fill(dtKASLON)

                    ' For an unknown number the user sees a message with a single OK button.
                    ' DollarStatus is 0 while ASK runs and -1 afterwards. The method returns
                    ' before KA1 changes, although ge_std still holds the device row's LO_STD.
                    If dtKASLON.Rows.Count = 0 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Lohnnummer '" & ge_gru & "' existiert nicht!")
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

                        DollarStatus = -1

                        Exit Sub

                    End If

                    ' Only the first returned row is used if several rows share the number.
                    ge_std = iBSDec(dtKASLON.Rows(0).Item("STD"))
                    gk_std = iBSDec(dtKASLON.Rows(0).Item("KA"))
                    gb_std = iBSStr(dtKASLON.Rows(0).Item("BEZ")).Trim

                Catch ex As Exception

                    ' Any failure in the lookup is reported through Fehlermeldung and skips the
                    ' KA1 update.
                    Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")

                    Exit Sub

                End Try

            End Using

        End If

        ' The wage rate always goes to KA1; the KA column read above does not choose the
        ' accumulator here.
        If StammTLAktiv Then

            KA1 = KA1 + ge_std

        End If

    End Sub

#End Region

#Region "AfA"

    ''' <summary>
    ''' Unlike the wage method, this needs both a cost-type code and a nonzero AFA amount; if either
    ''' is missing, it exits.
    ''' </summary>
    Private Sub L_HOLE_GE_AFA()

        gk_ger = iBSStr(dtKASGER.Rows(0).Item("KA_AFA")).Trim
        ge_afa = iBSDec(dtKASGER.Rows(0).Item("AFA"))

        If gk_ger = "" Or ge_afa = 0 Then
            Exit Sub
        End If

        Dim ge_std_mon As Decimal

        ge_std_mon = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))

        Dim ge_faktor_afa As Decimal

        ge_faktor_afa = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_AFA"))

        ' A factor of 0, as an empty column reads, is treated as 1 so the amount passes through
        ' unscaled.
        If ge_faktor_afa = 0 Then ge_faktor_afa = 1

        ' Example: AFA 1200 with FAKTOR_AFA 1.5 gives 1800.00, and with STD_MON 150 that becomes
        ' 12.00. Rounding is applied after each step.
        ge_afa = Math.Round(ge_afa * ge_faktor_afa, 2, MidpointRounding.AwayFromZero)

        ' If STD_MON is 0 or negative, the scaled total is used as is, with no division.
        If ge_std_mon > 0 Then
            ge_afa = Math.Round(ge_afa / ge_std_mon, 2, MidpointRounding.AwayFromZero)
        End If

        If StammTLAktiv Then

            ' Codes outside 2 to 9, including "1", are computed into ge_afa but not added to any
            ' accumulator.
            Select Case gk_ger
                Case "2"
                    KA2 = KA2 + ge_afa
                Case "3"
                    KA3 = KA3 + ge_afa
                Case "4"
                    KA4 = KA4 + ge_afa
                Case "5"
                    KA5 = KA5 + ge_afa
                Case "6"
                    KA6 = KA6 + ge_afa
                Case "7"
                    KA7 = KA7 + ge_afa
                Case "8"
                    KA8 = KA8 + ge_afa
                Case "9"
                    KA9 = KA9 + ge_afa
            End Select

        End If

    End Sub

#End Region

#Region "Reparatur"

    ''' <summary>
    ''' Same pattern as the AFA method, using KA_REP, REP and FAKTOR_REP, with the result in ge_rep.
    ''' </summary>
    Private Sub L_HOLE_GE_REP()

        Dim kaRep As String
        Dim ge_std_mon As Decimal
        Dim ge_faktor_rep As Decimal

        kaRep = iBSStr(dtKASGER.Rows(0).Item("KA_REP")).Trim
        ge_rep = iBSDec(dtKASGER.Rows(0).Item("REP"))

        If kaRep = "" Or ge_rep = 0 Then
            Exit Sub
        End If

        ge_std_mon = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))
        ge_faktor_rep = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_REP"))
        ' An empty factor reads as 0 and is replaced by 1.
        If ge_faktor_rep = 0 Then ge_faktor_rep = 1

        ge_rep = Math.Round(ge_rep * ge_faktor_rep, 2, MidpointRounding.AwayFromZero)

        ' Example: REP 600, factor 1, STD_MON 160 gives 3.75.
        If ge_std_mon > 0 Then
            ge_rep = Math.Round(ge_rep / ge_std_mon, 2, MidpointRounding.AwayFromZero)
        End If

        ge_rep = Math.Round(ge_rep, 2, MidpointRounding.AwayFromZero)

        If StammTLAktiv Then

            ' Only codes "2" to "9" route the amount; any other code leaves the totals unchanged.
            Select Case kaRep
                Case "2"
                    KA2 = KA2 + ge_rep
                Case "3"
                    KA3 = KA3 + ge_rep
                Case "4"
                    KA4 = KA4 + ge_rep
                Case "5"
                    KA5 = KA5 + ge_rep
                Case "6"
                    KA6 = KA6 + ge_rep
                Case "7"
                    KA7 = KA7 + ge_rep
                Case "8"
                    KA8 = KA8 + ge_rep
                Case "9"
                    KA9 = KA9 + ge_rep
            End Select

        End If

    End Sub

#End Region

#Region "Steuer"

    ''' <summary>
    ''' Same scaling and routing as the AFA method, for the STEUER column and its FAKTOR_STEUER and
    ''' KA_STEUER code, with the result in ge_ste.
    ''' </summary>
    Private Sub L_HOLE_GE_STE()

        Dim kaSteuer As String
        Dim ge_std_mon As Decimal
        Dim ge_faktor_steuer As Decimal

        kaSteuer = iBSStr(dtKASGER.Rows(0).Item("KA_STEUER")).Trim
        ge_ste = iBSDec(dtKASGER.Rows(0).Item("STEUER"))

        If kaSteuer = "" Or ge_ste = 0 Then
            Exit Sub
        End If

        ge_std_mon = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))
        ge_faktor_steuer = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_STEUER"))
        If ge_faktor_steuer = 0 Then ge_faktor_steuer = 1

        ge_ste = Math.Round(ge_ste * ge_faktor_steuer, 2, MidpointRounding.AwayFromZero)

        ' With STD_MON 0 the scaled tax amount is left undivided.
        If ge_std_mon > 0 Then
            ge_ste = Math.Round(ge_ste / ge_std_mon, 2, MidpointRounding.AwayFromZero)
        End If

        If StammTLAktiv Then

            Select Case kaSteuer
                Case "2"
                    KA2 = KA2 + ge_ste
                Case "3"
                    KA3 = KA3 + ge_ste
                Case "4"
                    KA4 = KA4 + ge_ste
                Case "5"
                    KA5 = KA5 + ge_ste
                Case "6"
                    KA6 = KA6 + ge_ste
                Case "7"
                    KA7 = KA7 + ge_ste
                Case "8"
                    KA8 = KA8 + ge_ste
                Case "9"
                    KA9 = KA9 + ge_ste
            End Select

        End If

    End Sub
    ''' <summary>
    ''' Same scaling and routing for ZINS with FAKTOR_ZINS and KA_ZINS, leaving the result in
    ''' ge_zin.
    ''' </summary>
    Private Sub L_HOLE_GE_ZIN()

        Dim kaZins As String
        Dim ge_std_mon As Decimal
        Dim ge_faktor_zinse As Decimal

        kaZins = iBSStr(dtKASGER.Rows(0).Item("KA_ZINS")).Trim
        ge_zin = iBSDec(dtKASGER.Rows(0).Item("ZINS"))

        If kaZins = "" Or ge_zin = 0 Then
            Exit Sub
        End If

        ge_std_mon = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))
        ge_faktor_zinse = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_ZINS"))
        If ge_faktor_zinse = 0 Then ge_faktor_zinse = 1

        ge_zin = Math.Round(ge_zin * ge_faktor_zinse, 2, MidpointRounding.AwayFromZero)

        ' Example: ZINS 480, factor 0 (treated as 1), STD_MON 120 gives 4.00.
        If ge_std_mon > 0 Then
            ge_zin = Math.Round(ge_zin / ge_std_mon, 2, MidpointRounding.AwayFromZero)
        End If

        If StammTLAktiv Then

            Select Case kaZins
                Case "2"
                    KA2 = KA2 + ge_zin
                Case "3"
                    KA3 = KA3 + ge_zin
                Case "4"
                    KA4 = KA4 + ge_zin
                Case "5"
                    KA5 = KA5 + ge_zin
                Case "6"
                    KA6 = KA6 + ge_zin
                Case "7"
                    KA7 = KA7 + ge_zin
                Case "8"
                    KA8 = KA8 + ge_zin
                Case "9"
                    KA9 = KA9 + ge_zin
            End Select

        End If

    End Sub
    ''' <summary>
    ''' Same scaling and routing for VERSI with FAKTOR_VERSI and KA_VERSI, leaving the result in
    ''' ge_vsi.
    ''' </summary>
    Private Sub L_HOLE_GE_VER()

        Dim kaVersi As String
        Dim ge_std_mon As Decimal
        Dim ge_faktor_versi As Decimal

        kaVersi = iBSStr(dtKASGER.Rows(0).Item("KA_VERSI")).Trim
        ge_vsi = iBSDec(dtKASGER.Rows(0).Item("VERSI"))

        If kaVersi = "" Or ge_vsi = 0 Then
            Exit Sub
        End If

        ge_std_mon = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))
        ge_faktor_versi = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_VERSI"))
        If ge_faktor_versi = 0 Then ge_faktor_versi = 1

        ge_vsi = Math.Round(ge_vsi * ge_faktor_versi, 2, MidpointRounding.AwayFromZero)

        ' With no positive STD_MON the scaled insurance amount is added undivided.
        If ge_std_mon > 0 Then
            ge_vsi = Math.Round(ge_vsi / ge_std_mon, 2, MidpointRounding.AwayFromZero)
        End If

        If StammTLAktiv Then

            Select Case kaVersi
                Case "2"
                    KA2 = KA2 + ge_vsi
                Case "3"
                    KA3 = KA3 + ge_vsi
                Case "4"
                    KA4 = KA4 + ge_vsi
                Case "5"
                    KA5 = KA5 + ge_vsi
                Case "6"
                    KA6 = KA6 + ge_vsi
                Case "7"
                    KA7 = KA7 + ge_vsi
                Case "8"
                    KA8 = KA8 + ge_vsi
                Case "9"
                    KA9 = KA9 + ge_vsi
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Differs from the other period amounts by dividing by STD_REIFEN instead of STD_MON.
    ''' </summary>
    Private Sub L_HOLE_GE_REI()

        Dim kaReifen As String
        Dim ge_std_reifen As Decimal
        Dim ge_faktor_reifen As Decimal

        kaReifen = iBSStr(dtKASGER.Rows(0).Item("KA_REIFEN")).Trim
        ge_rei = iBSDec(dtKASGER.Rows(0).Item("REIFEN"))

        If kaReifen = "" Or ge_rei = 0 Then
            Exit Sub
        End If

        ge_std_reifen = iBSDec(dtKASGER.Rows(0).Item("STD_REIFEN"))
        ge_faktor_reifen = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_REIFEN"))
        If ge_faktor_reifen = 0 Then ge_faktor_reifen = 1

        ge_rei = Math.Round(ge_rei * ge_faktor_reifen, 2, MidpointRounding.AwayFromZero)

        ' Example: REIFEN 900, FAKTOR_REIFEN 1, STD_REIFEN 3000 gives 0.30.
        If ge_std_reifen > 0 Then
            ge_rei = Math.Round(ge_rei / ge_std_reifen, 2, MidpointRounding.AwayFromZero)
        End If

        If StammTLAktiv Then

            Select Case kaReifen
                Case "2"
                    KA2 = KA2 + ge_rei
                Case "3"
                    KA3 = KA3 + ge_rei
                Case "4"
                    KA4 = KA4 + ge_rei
                Case "5"
                    KA5 = KA5 + ge_rei
                Case "6"
                    KA6 = KA6 + ge_rei
                Case "7"
                    KA7 = KA7 + ge_rei
                Case "8"
                    KA8 = KA8 + ge_rei
                Case "9"
                    KA9 = KA9 + ge_rei
            End Select

        End If

    End Sub

#End Region

#Region "Betriebsstoffe"

    ''' <summary>Betriebsstoffe holen</summary>
    Private Sub L_HOLE_GE_BS()

        ' Sets ge_bst and gk_bst for the material cost and adds ge_bst to the accumulator named by
        ' the material's own KA code.
        Dim SQL As String

        ' ge_gru is shared with the wage method, so after this call it holds MA_GRU instead of
        ' LO_GRU.
        ge_gru = iBSStr(dtKASGER.Rows(0).Item("MA_GRU")).Trim
        ge_bst = iBSDec(dtKASGER.Rows(0).Item("MA"))

        ' Exits only when both the base number and the amount are empty; a nonzero MA alone is
        ' enough to go on.
        If ge_gru = "" And ge_bst = 0 Then
            Exit Sub
        End If

        Dim Std As Decimal
        Dim MA_Lstg As Decimal
        Dim MA_Verb As Decimal
        Dim MA_Schmikmi As Decimal
        Dim ma_nr As String
        Dim ma_bez As String
        Dim ma_me As String
        Dim ma_ka As String

        ' Std stays 1 unless all three usage factors below are positive; in that case no scaling
        ' is applied.
        Std = 1

        If ge_gru = "" Then

            ' Without a base number, the number, description, unit, cost type and price all come
            ' from the device row.
            ma_nr = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
            ma_bez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim
            ma_me = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
            ma_ka = iBSStr(dtKASGER.Rows(0).Item("MA_KA")).Trim
            ge_bst = iBSDec(dtKASGER.Rows(0).Item("MA"))

        Else

            ' die Betriebsstoffgrundnummer aus KASMAT (Material Stamm) holen
            Using cmdCOM As New Odbc.OdbcCommand

                Try
                    cmdCOM.Connection = cnnPGMKAIBS

                    SQL = "SELECT * "
                    SQL = SQL & "FROM KASMAT "
                    SQL = SQL & "WHERE FIRMA = ? AND "
                    SQL = SQL & "KATALOG = ? AND "
                    SQL = SQL & "NUMMER = ? "
                    SQL = SQL & "ORDER BY NUMMER ASC"
                    cmdCOM.CommandText = SQL

                    ' This lookup uses MA_FIRMA and uk_ma, not the company and catalogue used for
                    ' wages. The parameter order must still match the placeholders.
                    cmdCOM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                    cmdCOM.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
                    cmdCOM.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = ge_gru
                    cmdCOM.CommandType = CommandType.Text
                    daKASMAT.SelectCommand = cmdCOM

                    dtKASMAT = New DataTable
                    dtKASMAT.Clear()
                    daKASMAT.Fill(dtKASMAT)

                    ' As in the wage method, a missing material shows a one-button message and
                    ' exits before any accumulation, but the BI item here is "F" instead of "I".
                    If dtKASMAT.Rows.Count = 0 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Materialnummer '" & ge_gru & "' existiert nicht!")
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

                    End If

                    ma_nr = iBSStr(dtKASMAT.Rows(0).Item("NUMMER")).Trim
                    ma_bez = iBSStr(dtKASMAT.Rows(0).Item("KBEZ")).Trim
                    ma_me = iBSStr(dtKASMAT.Rows(0).Item("ME")).Trim
                    ma_ka = iBSStr(dtKASMAT.Rows(0).Item("KA")).Trim
                    ' The master price KPREIS replaces the device row's MA amount.
                    ge_bst = iBSDec(dtKASMAT.Rows(0).Item("KPREIS"))

                Catch ex As Exception

                    Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")

                    Exit Sub

                End Try

            End Using

        End If

        ' These three factors always come from the device row, even when the material came from
        ' KASMAT.
        MA_Lstg = iBSDec(dtKASGER.Rows(0).Item("LSTG"))
        MA_Verb = iBSDec(dtKASGER.Rows(0).Item("VERBRAUCH"))
        MA_Schmikmi = iBSDec(dtKASGER.Rows(0).Item("SCHMIFA"))
        ' gk_bst is assigned only here, so the early exits leave it holding whatever an earlier
        ' call set.
        gk_bst = ma_ka

        ' Example: LSTG 100, VERBRAUCH 0.2 and SCHMIFA 1.1 give Std 22.00, and with a price of
        ' 1.50 ge_bst becomes 33.00. If any factor is 0, ge_bst stays the unit price.
        If MA_Lstg > 0 And
            MA_Verb > 0 And
            MA_Schmikmi > 0 Then

            Std = Math.Round(MA_Lstg * MA_Verb * MA_Schmikmi, 2, MidpointRounding.AwayFromZero)

            ge_bst = Math.Round(Std * ge_bst, 2, MidpointRounding.AwayFromZero)

        End If

        If StammTLAktiv Then

            ' The cost type comes from the material (MA_KA or KASMAT KA). Codes outside 2 to 9
            ' leave the totals unchanged.
            Select Case ma_ka
                Case "2"
                    KA2 = KA2 + ge_bst
                Case "3"
                    KA3 = KA3 + ge_bst
                Case "4"
                    KA4 = KA4 + ge_bst
                Case "5"
                    KA5 = KA5 + ge_bst
                Case "6"
                    KA6 = KA6 + ge_bst
                Case "7"
                    KA7 = KA7 + ge_bst
                Case "8"
                    KA8 = KA8 + ge_bst
                Case "9"
                    KA9 = KA9 + ge_bst
            End Select

        End If

    End Sub

#End Region

End Class
