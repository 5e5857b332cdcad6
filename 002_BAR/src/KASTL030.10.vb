' Works out operating-material costs for the device currently loaded in dtKASGER and reads
' cost-type and KASSDA master rows from the ODBC connection cnnPGMKAIBS. L_ANZ_KASGER_BST takes an
' amount either from the device row itself or from the KASMAT material it points to. It then calls
' L_LESE_KASKOA to load the cost type, which supplies the factor rules, and adds the rounded cost
' for the cost row _i of dtKASEKT to a running total the caller passes in. The lookups report a
' missing row or a failed query through BAR_Global.DollarStatus, which each lookup resets to 0 on
' entry.
Imports System.Data.Odbc
Imports GL
Imports GL.GLModule
Imports GL.UFModule

Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Adds this device's share to _gsu and never resets it, so the caller owns the total across
    ''' calls. Every path that shows a message or catches an exception leaves _gsu untouched. Only
    ''' row 0 of dtKASGER is read, so that table must already hold the device.
    ''' </summary>
    Private Sub L_ANZ_KASGER_BST(ByVal _i As Integer, ByRef _gsu As Decimal)
        Dim bmat_lkz, bma_nr, bme, bma, bbez, kka, msch As String
        Dim mbet, egsu As Decimal

        bma_nr = iBSStr(dtKASGER.Rows(0).Item("MA_GRU")).Trim
        bme = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
        bma = iBSStr(dtKASGER.Rows(0).Item("MA_KA")).Trim
        mbet = iBSDec(dtKASGER.Rows(0).Item("MA"))
        ' With neither a material number nor an amount there is nothing to charge, so the total
        ' stays as it was.
        If bma_nr = "" And mbet = 0 Then Exit Sub
        'Material lesen
        If bma_nr = "" Then
            bma_nr = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
            bbez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim & ": Betriebsstoff"
        Else
            Dim SqlCMD As New OdbcCommand
            Try
                SqlCMD.Connection = cnnPGMKAIBS
                SqlCMD.CommandText = "SELECT * FROM KASMAT" _
                        & " WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                SqlCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.MA_FIRMA
                SqlCMD.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ma
                SqlCMD.Parameters.Add("NUMMER", OdbcType.Char).Value = bma_nr
                SqlCMD.CommandType = CommandType.Text
                daKASMAT.SelectCommand = SqlCMD
                ' A fresh table means rows left over from an earlier material can never answer
                ' this lookup.
                dtKASMAT = New DataTable
                dtKASMAT.Clear()
                daKASMAT.Fill(dtKASMAT)
                ' A missing material shows a single-button OK message and skips the device instead
                ' of charging a zero amount.
                If dtKASMAT.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Das Material '" & bma_nr & "' im Gerät [Betriebsstoff] '" & iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim & "' ist nicht vorhanden!")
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
                    ' DollarStatus is set back to 0 before the dialog, so the message itself does
                    ' not leave an error status behind for the caller.
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
                bbez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim & ": " & iBSStr(dtKASMAT.Rows(0).Item("KBEZ")).Trim
                bme = iBSStr(dtKASMAT.Rows(0).Item("ME")).Trim
                bma = iBSStr(dtKASMAT.Rows(0).Item("KA")).Trim
                mbet = iBSDec(dtKASMAT.Rows(0).Item("KPREIS"))
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim FM As New Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
                SqlCMD.Dispose()
            End Try
        End If
        'Kostenart lesen
        kka = ""
        ' Fills dtKASKOA, and the factor flags further down read its row 0, so this lookup has to
        ' succeed first.
        L_LESE_KASKOA(bma)
        If BAR_Global.DollarStatus < 0 Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die Kostenart '" & bma & "' im Gerät [Betriebsstoff] '" & bma_nr & "' ist nicht vorhanden!")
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
            Exit Sub
        End If
        '*** Selbstbetriebsstoff ***
        If iBSDec(dtKASGER.Rows(0).Item("LSTG")) > 0 _
            And iBSDec(dtKASGER.Rows(0).Item("VERBRAUCH")) > 0 _
            And iBSDec(dtKASGER.Rows(0).Item("SCHMIFA")) > 0 Then
            mbet = Math.Round(mbet * iBSDec(dtKASGER.Rows(0).Item("LSTG")) _
                                 * iBSDec(dtKASGER.Rows(0).Item("VERBRAUCH")) _
                                 * iBSDec(dtKASGER.Rows(0).Item("SCHMIFA")), 2, MidpointRounding.AwayFromZero)
        End If
        egsu = iBSDec(dtKASEKT.Rows(_i).Item("KOF"))
        kka = iBSStr(dtKASKOA.Rows(0).Item("ART")).Trim
        bmat_lkz = "T"
        ' FAK from the cost row applies only when the cost type has MIT_FAK set. Otherwise the
        ' factor is 1.
        If Not iBSBool(dtKASKOA.Rows(0).Item("MIT_FAK")) Then bmat_lkz = "F"
        msch = "T"
        If Not iBSBool(dtKASKOA.Rows(0).Item("MIT_LEI")) Then msch = "F"
        Dim bfak, mfak, mlei, mlei_kz, msch_kz, msu As Decimal
        bfak = iBSDec(dtKASKOA.Rows(0).Item("BFAK"))
        mfak = iBSDec(dtKASEKT.Rows(_i).Item("FAK"))
        If bmat_lkz = "F" Then mfak = 1
        mlei = iBSDec(dtKASEKT.Rows(_i).Item("LEI"))
        ' LEI divides only when MIT_LEI is set, and a zero LEI is treated as 1 so the division
        ' cannot fail.
        If msch = "F" Then mlei = 1
        If mlei = 0 Then mlei = 1
        ' Example: 7.50 × BFAK 1 × FAK 1.2 × KOF 4 / LEI 3 = 12.00, rounded to cents with halves
        ' away from zero.
        msu = Math.Round(mbet * bfak * mfak * egsu / mlei, 2, MidpointRounding.AwayFromZero)
        _gsu = _gsu + msu
        Exit Sub
    End Sub
    ''' <summary>
    ''' Replaces dtKASKOA with the rows for this cost-type number. It sets DollarStatus to -1 both
    ''' when no row matches and when the query throws, so callers may read row 0 only while the
    ''' status is 0.
    ''' </summary>
    Public Sub L_LESE_KASKOA(ByVal _knr As String)
        BAR_Global.DollarStatus = 0
        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.KA_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _knr
            cmd.CommandType = CommandType.Text
            daKASKOA.SelectCommand = cmd
            dtKASKOA = New DataTable
            daKASKOA.Fill(dtKASKOA)
            If dtKASKOA.Rows.Count = 0 Then
                BAR_Global.DollarStatus = -1
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            BAR_Global.DollarStatus = -1
        Finally
            cmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the KASSDA row into the shared BAR_Global table. AusTabelle is cleared first, so an
    ''' empty number, a missing row or a failed query all leave it empty.
    ''' </summary>
    Public Sub L_LESE_KASSDA(ByVal _snr As String)
        BAR_Global.DollarStatus = 0
        AusTabelle = ""
        If _snr = "" Then Exit Sub
        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.SD_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _snr
            cmd.CommandType = CommandType.Text
            BAR_Global.daKASSDA.SelectCommand = cmd
            BAR_Global.dtKASSDA = New DataTable
            BAR_Global.daKASSDA.Fill(BAR_Global.dtKASSDA)
            ' When no row is found, the status is -1 and SDA_KA keeps whatever value it had
            ' before.
            If BAR_Global.dtKASSDA.Rows.Count = 0 Then
                BAR_Global.DollarStatus = -1
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            cmd.Dispose()
        End Try
        AusTabelle = iBSStr(BAR_Global.dtKASSDA.Rows(0).Item("TABELLE")).Trim
        SDA_KA = iBSStr(BAR_Global.dtKASSDA.Rows(0).Item("KA")).Trim
        Exit Sub
    End Sub
End Class
