' Adds one surcharge share of the cost type _ka into the class field DSumme for every item in
' dtKABTL. It reads each item's KABEKT rows over cnnPGMKAIBS and, when CB_UKA is checked, also the
' KABEKT rows of the KABKOA cost types whose KA_SUM is _ka. DSumme is only added to and never
' reset here, so a caller wanting a fresh total must zero it before calling L_KAX. Both methods
' reuse the fields dtKABEKT and daKABEKT, so L_KAX calls L_KAX_UK only after finishing its own
' pass over dtKABEKT. L_IST sums ERG of the selected measurement rows for one OZ, and L_NR opens
' the KABNR220 dialog modally unless the record is archived.
Imports GL
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Partial Public Class KAL374K
    Inherits iBSForm


    ''' <summary>
    ''' _pa picks which share each matching row adds: N adds the full amount DS11, B the BGK share
    ''' DS6, A the AGK share DS7 and W the WUG share DS13. Any other value adds nothing, and the
    ''' base amount DS1 itself is never added.
    ''' </summary>
    Private Sub L_KAX(ByVal _ka As String, ByVal _pa As String)
        Dim DS1 As Decimal = 0
        Dim DS6 As Decimal = 0
        Dim DS7 As Decimal = 0
        Dim DS11 As Decimal = 0
        Dim DS13 As Decimal = 0
        Dim DT_TLEI As Decimal = 0
        Dim DT_TFAK As Decimal = 0
        Dim DT_LEI As Decimal = 0
        Dim DT_TFAK2 As Decimal = 0
        Dim DT_KOF As Decimal = 0
        Dim DEC_FAK As Decimal = 0
        Dim DT_KFAK As Decimal = 0
        Dim ZINDEX As Integer = 0

        For ZLOOP1 As Integer = 0 To dtKABTL.Rows.Count - 1

            DT_TLEI = dtKABTL.Rows(ZLOOP1).Item("LEI")
            ' Zero item factors become 1, so the divisor in DEC_FAK is never zero and an unset
            ' factor leaves the amount unchanged. These substituted values are what L_KAX_UK
            ' receives.
            If DT_TLEI = 0 Then DT_TLEI = 1

            DT_TFAK = dtKABTL.Rows(ZLOOP1).Item("FAK")
            If DT_TFAK = 0 Then DT_TFAK = 1



            Dim cmdDB As New OdbcCommand

            Try
                cmdDB.Parameters.Clear()
                cmdDB.Connection = cnnPGMKAIBS


                cmdDB.CommandText = "SELECT * FROM KABEKT WHERE " _
                & "FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR ASC"

                ' ODBC binds the ? placeholders by position, so the parameters must be added in
                ' the SQL order FIRMA, PROJEKT, OZ, TL.
                cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = dtKABTL.Rows(ZLOOP1).Item("OZ")
                cmdDB.Parameters.Add("TL", OdbcType.Int).Value = iBSInt(dtKABTL.Rows(ZLOOP1).Item("NR"))
                cmdDB.CommandType = CommandType.Text
                daKABEKT.SelectCommand = cmdDB
                dtKABEKT = New DataTable
                daKABEKT.Fill(dtKABEKT)

                ' An item with no KABEKT rows is skipped. Later items and their sub-cost
                ' types are still added.
                If Not dtKABEKT.Rows.Count > 0 Then Continue For
            Catch myex As Exception
                Dim ST As New StackTrace
                Dim MM As New Fehlermeldung(ST, myex, False, "")
                ' A query failure is reported through Fehlermeldung and ends the whole pass, so
                ' DSumme keeps only what earlier items added.
                Exit For
            Finally
                If Not cmdDB Is Nothing Then cmdDB.Dispose()
            End Try

            For ZLOOP4 As Integer = 0 To dtKABEKT.Rows.Count - 1

                ' All KABEKT rows of the item are fetched and filtered here by trimmed KA, so a KA
                ' stored with padding still matches _ka.
                If iBSStr(dtKABEKT.Rows(ZLOOP4).Item("KA")).Trim = _ka Then

                    DT_LEI = iBSDec(dtKABEKT.Rows(ZLOOP4).Item("LEI"))
                    If DT_LEI = 0 Then DT_LEI = 1 ' Leistungsfaktor Tätigkeit

                    DT_TFAK2 = iBSDec(dtKABEKT.Rows(ZLOOP4).Item("FAK"))
                    If DT_TFAK2 = 0 Then DT_TFAK2 = 1

                    DT_KOF = iBSDec(dtKABEKT.Rows(ZLOOP4).Item("KOF"))
                    If DT_KOF = 0 Then DT_KOF = 1 ' Krankheitsfaktor Tätigkeit

                    ' The item factors and this row's factors give one scale, for example FAK 1.1,
                    ' FAK 1, KOF 1.05, LEI 1 and LEI 1.2 give 1.1·1·1.05/(1·1.2) = 0.9625, kept to
                    ' 6 decimals.
                    DEC_FAK = Math.Round((DT_TFAK * DT_TFAK2 * DT_KOF) / (DT_TLEI * DT_LEI), 6, MidpointRounding.AwayFromZero)

                    ' ZINDEX is passed with _ka to KAS210.KAS210_LEKA and is afterwards used as
                    ' the row index into dtKABKOA_ALLE, so the code relies on that call leaving it
                    ' at the row for _ka.
                    KAS210.KAS210_LEKA("A", _ka, ZINDEX)

                    ' Amounts are computed only while DollarStatus is 0; otherwise the row adds
                    ' nothing.
                    If DollarStatus = 0 Then
                        DT_KFAK = Math.Round(iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("KFAK")) * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("ZFAK")), 6, MidpointRounding.AwayFromZero)
                        ' ART S prices by hours as ML times STD, and any other ART takes the
                        ' stored amount KOS. For example ML 40, STD 10, KFAK·ZFAK 1 and DEC_FAK
                        ' 0.9625 give DS1 = 385.00.
                        If iBSStr(dtKABKOA_ALLE.Rows(ZINDEX).Item("ART")).Trim = "S" Then DS1 = Math.Round(iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("ML")) * iBSDec(dtKABEKT.Rows(ZLOOP4).Item("STD")) * DT_KFAK * DEC_FAK, 2, MidpointRounding.AwayFromZero) Else DS1 = Math.Round(iBSDec(dtKABEKT.Rows(ZLOOP4).Item("KOS")) * DT_KFAK * DEC_FAK, 2, MidpointRounding.AwayFromZero)
                        ' DS11 is the full price DS1·BGK·AGK·WUG, and DS6, DS7 and DS13 are the
                        ' increments each factor adds in turn. Continuing with BGK 1.1, AGK 1.05
                        ' and WUG 1.03 gives DS6 = 38.50, DS7 = 444.675 − 423.5 rounded to 21.18,
                        ' DS13 = 458.01525 − 444.675 rounded to 13.34, and DS11 = 458.02. Each
                        ' value is rounded separately, so DS1 plus the three increments can differ
                        ' from DS11 by a cent.
                        DS11 = Math.Round(DS1 * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("BGK")) * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("AGK")) * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("WUG")), 2, MidpointRounding.AwayFromZero)
                        DS6 = Math.Round(DS1 * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("BGK")) - DS1, 2, MidpointRounding.AwayFromZero)
                        DS7 = Math.Round(DS1 * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("BGK")) * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("AGK")) - DS1 * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("BGK")), 2, MidpointRounding.AwayFromZero)
                        DS13 = Math.Round(DS1 * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("BGK")) * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("AGK")) * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("WUG")) - (DS1 * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("BGK")) * iBSDec(dtKABKOA_ALLE.Rows(ZINDEX).Item("AGK"))), 2, MidpointRounding.AwayFromZero)

                        If _pa = "N" Then
                            DSumme = DSumme + DS11
                        End If

                        If _pa = "B" Then
                            DSumme = DSumme + DS6
                        End If

                        If _pa = "A" Then
                            DSumme = DSumme + DS7
                        End If

                        If _pa = "W" Then
                            DSumme = DSumme + DS13
                        End If

                    End If

                End If

            Next ZLOOP4

            ' This call runs after the inner loop because L_KAX_UK replaces dtKABEKT. It passes
            ' the item's substituted FAK and LEI, so sub-cost types are scaled by the same item
            ' factors. Items left by Continue For never reach this call.
            If CB_UKA.Checked Then L_KAX_UK(_ka, _pa, DT_TFAK, DT_TLEI, dtKABTL.Rows(ZLOOP1).Item("OZ"), iBSInt(dtKABTL.Rows(ZLOOP1).Item("NR")))
        Next ZLOOP1

    End Sub

    ''' <summary>
    ''' Adds the same shares as L_KAX for the group A KABKOA cost types whose KA_SUM is _ka, within
    ''' the one item given by _oz and _tl. Its KABEKT query filters KA in SQL for each sub-cost
    ''' type, and the cost factor uses BFAK where L_KAX uses ZFAK.
    ''' </summary>
    Private Sub L_KAX_UK(ByVal _ka As String, ByVal _pa As String, ByVal _tfak As Decimal, ByVal _tlei As Decimal, ByVal _oz As String, ByVal _tl As Integer)
        Dim DS1 As Decimal = 0
        Dim DS6 As Decimal = 0
        Dim DS7 As Decimal = 0
        Dim DS11 As Decimal = 0
        Dim DS13 As Decimal = 0
        Dim DT_LEI As Decimal = 0
        Dim DT_TFAK As Decimal = 0
        Dim DT_KOF As Decimal = 0
        Dim DEC_FAK As Decimal = 0
        Dim DT_KFAK As Decimal = 0

        Dim cmdDB As New OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KABKOA WHERE " _
                & "FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND KA_SUM = ? ORDER BY NUMMER ASC"

            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            cmdDB.Parameters.Add("KA_SUM", OdbcType.Char).Value = _ka
            cmdDB.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdDB
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            ' With no sub-cost types the method returns at once, and the Finally still disposes
            ' the command.
            If Not dtKABKOA.Rows.Count > 0 Then Exit Sub
        Catch myex As Exception
            Dim ST As New StackTrace
            Dim MM As New Fehlermeldung(ST, myex, False, "")
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        For ZLOOP1 As Integer = 0 To dtKABKOA.Rows.Count - 1

            Dim cmdDB1 As New OdbcCommand

            Try
                cmdDB1.Parameters.Clear()
                cmdDB1.Connection = cnnPGMKAIBS


                cmdDB1.CommandText = "SELECT * FROM KABEKT WHERE " _
                      & "FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND KA = ? ORDER BY NR ASC"

                cmdDB1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdDB1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdDB1.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                cmdDB1.Parameters.Add("TL", OdbcType.Int).Value = _tl
                cmdDB1.Parameters.Add("KA", OdbcType.Char).Value = iBSStr(dtKABKOA.Rows(ZLOOP1).Item("NUMMER")).Trim
                cmdDB1.CommandType = CommandType.Text
                daKABEKT.SelectCommand = cmdDB1
                dtKABEKT = New DataTable
                daKABEKT.Fill(dtKABEKT)

                If dtKABEKT.Rows.Count > 0 Then

                    For ZLOOP4 As Integer = 0 To dtKABEKT.Rows.Count - 1

                        DT_LEI = iBSDec(dtKABEKT.Rows(ZLOOP4).Item("LEI"))
                        If DT_LEI = 0 Then DT_LEI = 1 ' Leistungsfaktor Tätigkeit

                        DT_TFAK = iBSDec(dtKABEKT.Rows(ZLOOP4).Item("FAK"))
                        If DT_TFAK = 0 Then DT_TFAK = 1

                        DT_KOF = iBSDec(dtKABEKT.Rows(ZLOOP4).Item("KOF"))
                        If DT_KOF = 0 Then DT_KOF = 1 ' Krankheitsfaktor Tätigkeit

                        ' The item factors _tfak and _tlei combine with this row's FAK, KOF and
                        ' LEI as in L_KAX, for example 1.1·1·1.05/(1·1.2) = 0.9625.
                        DEC_FAK = Math.Round(_tfak * DT_TFAK * DT_KOF / (_tlei * DT_LEI), 6, MidpointRounding.AwayFromZero)
                        ' KFAK times BFAK of the sub-cost type takes the place of the KFAK·ZFAK
                        ' product that L_KAX reads from dtKABKOA_ALLE.
                        DT_KFAK = Math.Round(iBSDec(dtKABKOA.Rows(ZLOOP1).Item("KFAK")) * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("BFAK")), 6, MidpointRounding.AwayFromZero)
                        If iBSStr(dtKABKOA.Rows(ZLOOP1).Item("ART")).Trim = "S" Then DS1 = Math.Round(iBSDec(dtKABKOA.Rows(ZLOOP1).Item("ML")) * iBSDec(dtKABEKT.Rows(ZLOOP4).Item("STD")) * DT_KFAK * DEC_FAK, 2, MidpointRounding.AwayFromZero) Else DS1 = Math.Round(iBSDec(dtKABEKT.Rows(ZLOOP4).Item("KOS")) * DT_KFAK * DEC_FAK, 2, MidpointRounding.AwayFromZero)
                        DS11 = Math.Round(DS1 * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("BGK")) * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("AGK")) * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("WUG")), 2, MidpointRounding.AwayFromZero)
                        DS6 = Math.Round(DS1 * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("BGK")) - DS1, 2, MidpointRounding.AwayFromZero)
                        DS7 = Math.Round(DS1 * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("BGK")) * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("AGK")) - DS1 * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("BGK")), 2, MidpointRounding.AwayFromZero)
                        DS13 = Math.Round(DS1 * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("BGK")) * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("AGK")) * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("WUG")) - (DS1 * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("BGK")) * iBSDec(dtKABKOA.Rows(ZLOOP1).Item("AGK"))), 2, MidpointRounding.AwayFromZero)

                        If _pa = "N" Then
                            DSumme = DSumme + DS11
                        End If

                        If _pa = "B" Then
                            DSumme = DSumme + DS6
                        End If

                        If _pa = "A" Then
                            DSumme = DSumme + DS7
                        End If

                        If _pa = "W" Then
                            DSumme = DSumme + DS13
                        End If

                    Next ZLOOP4

                End If

            Catch myex As Exception
                Dim ST As New StackTrace
                Dim MM As New Fehlermeldung(ST, myex, False, "")
                ' An error stops the remaining sub-cost types, and shares already added to DSumme
                ' stay.
                Exit For
            Finally
                If Not cmdDB1 Is Nothing Then cmdDB1.Dispose()
            End Try

        Next ZLOOP1

    End Sub

    ''' <summary>
    ''' Returns in _mist the sum of ERG over the KABMED rows of one OZ with MKZ 3 whose sheet is
    ''' active in KABMEK, for the current firm and project. _mist is zeroed first, and any error is
    ''' swallowed, leaving whatever was summed so far.
    ''' </summary>
    Public Sub L_IST(ByVal _oz As String, ByRef _mist As Decimal)

        _mist = 0

        Dim COMMANDO As String = ""
        COMMANDO = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01 FROM KABMED, KABMEK WHERE " _
                         & "KABMEK.FIRMA = ? AND " _
                         & "KABMEK.PROJEKT = ? AND " _
                         & "KABMED.PROJEKT = ? AND " _
                         & "KABMEK.BLATT = KABMED.BLATT AND " _
                         & "KABMED.OZ = ? AND " _
                         & "KABMEK.AKTIV_KZ = ? AND " _
                         & "KABMED.MKZ = ? " _
                         & "ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"

        Dim ME_KZ As String = ""

        Dim DT_ADRVOR As String = ""
        Dim DT_ADRNAE As String = ""

        Dim cmdDB As New OdbcCommand

        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = COMMANDO
            ' The two PROJEKT parameters share a name, but ODBC binds by position and fills
            ' KABMEK.PROJEKT and then KABMED.PROJEKT. The order of these Add calls must therefore
            ' match the order of the ? placeholders.
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            DBZugriff.MacheCmdParameterBool(cmdDB, "AKTIV_KZ", True)
            cmdDB.Parameters.Add("MKZ", OdbcType.Int).Value = 3

            cmdDB.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdDB
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count > 0 Then
                For ZLOOP3 As Integer = 0 To dtKABMED.Rows.Count - 1
                    DT_ADRVOR = iBSStr(dtKABMED.Rows(ZLOOP3).Item("ADRVOR")).Trim
                    DT_ADRNAE = iBSStr(dtKABMED.Rows(ZLOOP3).Item("ADRNAE")).Trim
                    ' A row with an empty ADRNAE sets ME_KZ, and that mark carries over to the
                    ' following rows in BLATT and ADRESSE order until the next such row. So a row
                    ' with KZ H is skipped together with every row after it until another
                    ' empty-ADRNAE row brings a different KZ. A KZ of * skips only its own row.
                    If DT_ADRNAE = "" Then ME_KZ = iBSStr(dtKABMED.Rows(ZLOOP3).Item("KZ")).Trim
                    If ME_KZ = "H" Or iBSStr(dtKABMED.Rows(ZLOOP3).Item("KZ")).Trim = "*" Then Continue For
                    _mist = _mist + iBSDec(dtKABMED.Rows(ZLOOP3).Item("ERG"))
                Next ZLOOP3
                Exit Sub
            End If
        Catch es As Exception
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

    End Sub


    Private Sub L_NR()
        Try
            ' An archived record with ARCHIV T opens no dialog. If dtKASPST has no row, the
            ' exception is swallowed and the dialog opens anyway.
            If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then Exit Sub
        Catch ex As Exception
        End Try

        L_KA_UP()

        Dim LV_AUFTRAG As New KABNR220
        LV_AUFTRAG.KABZG220_MH = "LV"

        LV_AUFTRAG.ShowInTaskbar = False

        Try
            ' The form stays disabled while the modal dialog is open, and the Finally re-enables
            ' it even when ShowDialog throws. The dialog is disposed only after a normal return.
            Enabled = False
            LV_AUFTRAG.ShowDialog()
            LV_AUFTRAG.Dispose()
        Catch myex As Exception

            Dim ST As New StackTrace
            Dim MM As New Fehlermeldung(ST, myex, False, "")
        Finally
            Enabled = True
        End Try


    End Sub

End Class
