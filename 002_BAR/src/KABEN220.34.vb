' Two routines fill one line of the EKEIN grid from row 0 of dtKASGER: a wage line, and a
' depreciation (AfA) line. Both look up the cost type with KAS210_LEKA and read ML, ZFAK and BFAK
' from dtKABKOA_ALLE at the index it leaves in nIndex. They then derive rate, cost and unit price,
' each rounded to two decimals away from zero. The wage routine may first fetch a wage record from
' KASLON over ODBC. Failures are shown through an ASK dialog built in ASKText, or reported through
' GL.Fehlermeldung.
Imports UF = GL.UFModule

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Returns at once when SDARechenart is "V". _raf and _ral are written to the grid as text,
    ''' while _fak and _lei are converted with GL.iBSDec. The target is the first EKEIN row whose
    ''' KA_ or EP_ cell is empty, and if no row qualifies nothing is written.
    ''' </summary>
    Private Sub L_HOLE_GE_LON(ByVal _raf As String, ByVal _ral As String, ByVal _fak As String, ByVal _lei As String)
        '------------------------------------------------
        ' ----> Daten aus 'Lohn/Gehalt' holen
        '------------------------------------------------
        If SDARechenart = "V" Then Exit Sub

        Dim sqlAus, sNRLond, sBEZLon, sMELond, sKOALon As String
        Dim nSTLond, nREChte, nGESTd, nGrtot, nTATot, nKOTot, nZFAtot, nBFAtot, nZFAGes, nBFAges, nEPGes, nKOXGes, nTLNr As Decimal
        Dim nIndex As Integer
        Dim odaAus As System.Data.Odbc.OdbcDataAdapter
        Dim odcAus As System.Data.Odbc.OdbcCommand

        ' --> Lohn aus 'Gehaltsart'
        sNRLond = Trim(GL.iBSStr(dtKASGER.Rows(0).Item("LO_GRU")))
        ' LO_STD is the hour count, and it is multiplied into both cost and unit price below.
        nSTLond = GL.iBSDec(dtKASGER.Rows(0).Item("LO_STD"))
        ' --> Wenn kein Lohn, dann raus
        If sNRLond = "" And nSTLond = 0 Then
            ' Leaves only when both the wage group and the hours are missing, so hours alone still
            ' produce a line built from the salary type.
            Exit Sub
        End If

        ' With no wage group, name, unit, cost type and hours come from the salary-type row
        ' itself. Otherwise they come from the KASLON record, including STD in place of LO_STD.
        If sNRLond = "" Then
            ' --> Lohn aus 'Gehaltsart'
            sNRLond = Trim(GL.iBSStr(dtKASGER.Rows(0).Item("NUMMER")))
            sBEZLon = Trim(GL.iBSStr(dtKASGER.Rows(0).Item("BEZ"))) + " : Lohn"
            sMELond = Trim(GL.iBSStr(dtKASGER.Rows(0).Item("ME")))
            sKOALon = Trim(GL.iBSStr(dtKASGER.Rows(0).Item("LO_KA")))
            nSTLond = GL.iBSDec(dtKASGER.Rows(0).Item("LO_STD"))
        Else
            ' --> Lohn aus Lohntabelle 'KASLON'
            odcAus = New System.Data.Odbc.OdbcCommand
            Try
                odcAus.Connection = cnnPGMKAIBS
                ' The ODBC placeholders are positional, so the three Parameters.Add calls must
                ' stay in the order FIRMA, KATALOG, NUMMER.
                sqlAus = "SELECT * FROM KASLON " _
                       & "WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
                odcAus.CommandText = sqlAus
                odcAus.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
                odcAus.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_lo
                odcAus.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = sNRLond
                odcAus.CommandType = CommandType.Text
                daKASLON.SelectCommand = odcAus
                ' A fresh table per call keeps rows of an earlier lookup out of Rows(0).
                dtKASLON = New DataTable
                dtKASLON.Clear()
                daKASLON.Fill(dtKASLON)
                ' An unknown wage number shows a one-button message. DollarStatus is then set to
                ' -1 after the dialog, so the caller can see the failure.
                If dtKASLON.Rows.Count = 0 Then
                    ASKText = ""
                    UF.PutItemID(ASKText, "T0", "Die Lohnnummer '" & sNRLond & "' existiert nicht!")
                    UF.PutItemID(ASKText, "T1", "")
                    UF.PutItemID(ASKText, "T2", "")
                    UF.PutItemID(ASKText, "T3", "")
                    UF.PutItemID(ASKText, "T4", "")
                    UF.PutItemID(ASKText, "T5", "")
                    UF.PutItemID(ASKText, "B0", "OK")
                    UF.PutItemID(ASKText, "B1", "")
                    UF.PutItemID(ASKText, "B2", "")
                    UF.PutItemID(ASKText, "B3", "")
                    UF.PutItemID(ASKText, "B4", "")
                    UF.PutItemID(ASKText, "B5", "")
                    UF.PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    DollarStatus = -1
                    Exit Sub
                End If

                ' If several KASLON rows match, the first one is used.
                sNRLond = Trim(GL.iBSStr(dtKASLON.Rows(0).Item("NUMMER")))
                sBEZLon = Trim(GL.iBSStr(dtKASLON.Rows(0).Item("BEZ")))
                sMELond = Trim(GL.iBSStr(dtKASLON.Rows(0).Item("ME")))
                sKOALon = Trim(GL.iBSStr(dtKASLON.Rows(0).Item("KA")))
                nSTLond = GL.iBSDec(dtKASLON.Rows(0).Item("STD"))

            Catch ex As Exception
                ' Any lookup error ends the method with nothing written, and the Finally block
                ' still disposes the command.
                Dim oFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
                If Not odcAus Is Nothing Then
                    odcAus.Dispose()
                End If
            End Try
        End If
        ' --> Kostenart bei Kostenart aus 'BAR'-Tabellen
        nIndex = 0
        ' The rows read below sit at nIndex in dtKABKOA_ALLE. The code therefore relies on this
        ' call to set nIndex, and on DollarStatus < 0 to signal an unknown cost type.
        KAS210_LEKA(ka_gruppe, sKOALon, nIndex)
        If DollarStatus < 0 Then
            ASKText = ""
            UF.PutItemID(ASKText, "T0", "Die Kostenart '" & sKOALon & "' ist nicht vorhanden!")
            UF.PutItemID(ASKText, "T1", "")
            UF.PutItemID(ASKText, "T2", "")
            UF.PutItemID(ASKText, "T3", "")
            UF.PutItemID(ASKText, "T4", "")
            UF.PutItemID(ASKText, "T5", "")
            UF.PutItemID(ASKText, "B0", "OK")
            UF.PutItemID(ASKText, "B1", "")
            UF.PutItemID(ASKText, "B2", "")
            UF.PutItemID(ASKText, "B3", "")
            UF.PutItemID(ASKText, "B4", "")
            UF.PutItemID(ASKText, "B5", "")
            UF.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ' Unlike the missing-wage case, DollarStatus stays 0 after this dialog.
            ASK()
            Exit Sub
        End If
        ' SNR later receives the cost-type number from dtKABKOA_ALLE, replacing the wage number.
        sNRLond = Trim(GL.iBSStr(dtKABKOA_ALLE.Rows(nIndex).Item("NUMMER")))
        ' --> Art
        Dim sART As String = Trim(GL.iBSStr(dtKABKOA_ALLE.Rows(nIndex).Item("ART")))
        Dim nML As Decimal = GL.iBSDec(dtKABKOA_ALLE.Rows(nIndex).Item("ML"))
        Dim nZFak As Decimal = GL.iBSDec(dtKABKOA_ALLE.Rows(nIndex).Item("ZFAK"))
        ' Example: ML 40, BFAK 1.25, ZFAK 1.1 and 2.5 hours give a rate of 50.00, a cost of
        ' 2.5*40*1.1 = 110.00 and a unit price of 2.5*50.00 = 125.00. A Korrekturfaktor of 0 sets
        ' both cost and price to 0.
        Dim nBFak As Decimal = GL.iBSDec(dtKABKOA_ALLE.Rows(nIndex).Item("BFAK"))
        ' --> Le/Std. aus Stammdaten
        nREChte = System.Math.Round(nML * nBFak, 2, MidpointRounding.AwayFromZero)
        ' --> Std X Re X Mge
        nKOTot = System.Math.Round(nSTLond * nML * nZFak, 2, MidpointRounding.AwayFromZero)
        ' --> EP
        nGrtot = System.Math.Round(nSTLond * nREChte, 2, MidpointRounding.AwayFromZero)
        ' --> ohne Korrekturfaktor EP = 0 / KO = 0
        If Korrekturfaktor = 0 Then nKOTot = 0 : nGrtot = 0
        Try
            ' Only empty lines are filled, so existing entries are never overwritten by this
            ' routine.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In EKEIN.Rows
                If row.Cells("KA_").Value = "" OrElse row.Cells("EP_").Value = "" Then
                    row.Cells("ART").Value = art_l
                    row.Cells("SNR").Value = sNRLond
                    row.Cells("BEZ").Value = sBEZLon.Trim
                    row.Cells("ME_").Value = sMELond.Trim
                    row.Cells("KA_").Value = sKOALon.Trim
                    ' The rate is shown with two decimals and a euro sign, whereas the AfA line
                    ' uses six decimals and no sign.
                    row.Cells("ZFA").Value = nREChte.ToString("##0.00") & " €"
                    row.Cells("KOF").Value = ""
                    row.Cells("RAF").Value = _raf
                    row.Cells("RAL").Value = _ral
                    ' Hours keep four decimals, while cost and price keep two.
                    row.Cells("STD").Value = nSTLond.ToString("###,###,##0.0000")
                    row.Cells("KOX").Value = nKOTot.ToString("###,###,##0.00")
                    row.Cells("EP_").Value = nGrtot.ToString("###,###,##0.00")
                    row.Cells("KAT").Value = ge_nr
                    row.Cells("FAK").Value = GL.iBSDec(_fak)
                    row.Cells("LEI").Value = GL.iBSDec(_lei)
                    ' --> ohne Korrekturfaktor EP = 0 / KO = 0
                    If Korrekturfaktor = 0 Then row.Cells("KOF").Value = "0" : row.Cells("MAR").Value = False
                    ' --> Schalten
                    L_SCHALTEN("EIN")
                    ' --> wenn Row neu, dann eine neue TLNr. holen
                    If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
                        ' A TL number of 0 marks a new entry, so KAS210_TL_HNR supplies one
                        ' through TLAktuell before it is stored in TLEIN row 0.
                        KAS210_TL_HNR(OZAktuell, TLAktuell)
                        TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
                    End If
                    ' Stops after the first filled row, so each call adds at most one line.
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Builds the depreciation line from KA_AFA and AFA of the salary type, writing into
    ''' EKEIN.ActiveRow. A missing cost type or a zero amount ends it silently. When SDARechenart is
    ''' "V" the line is still written, but without the per-hour division.
    ''' </summary>
    Private Sub L_HOLE_GE_EIN()
        '------------------------------------------------
        ' ----> Daten aus 'Einkauf_SD/SO' holen
        '------------------------------------------------
        Dim sNRStr, sBEZStr, sMEStr, sKOAStr As String
        Dim nKOStr, nFAKAFA, nSDSTD, nGrtot, nKOXSum, nRechte As Decimal
        Dim nIndex As Integer

        ' --> KA aus Gehaltsart
        sKOAStr = Trim(GL.iBSStr(dtKASGER.Rows(0).Item("KA_AFA")))
        ' AFA is the amount to be spread, and FAKTOR_AFA scales it below.
        nKOStr = GL.iBSDec(dtKASGER.Rows(0).Item("AFA"))
        ' --> Wenn keine Kostenart, dann raus
        If sKOAStr = "" Or nKOStr = 0 Then Exit Sub
        ' --> STD-BAS
        nSDSTD = GL.iBSDec(dtKASGER.Rows(0).Item("STD_MON"))
        ' --> FAKTOR_AFA lesen
        nFAKAFA = GL.iBSDec(dtKASGER.Rows(0).Item("FAKTOR_AFA"))

        ' Setting the monthly hours to 0 skips the division further down.
        If SDARechenart = "V" Then nSDSTD = 0

        ' A missing factor counts as 1, so the amount is kept rather than zeroed.
        If nFAKAFA = 0 Then nFAKAFA = 1
        ' --> Kosten *Afa-Faktor
        nKOStr = System.Math.Round(nKOStr * nFAKAFA, 2, MidpointRounding.AwayFromZero)

        ' Example: AFA 500 with factor 1.2 gives 600.00, and 160 monthly hours give 600/160 = 3.75
        ' per hour.
        If nSDSTD > 0 Then nKOStr = System.Math.Round(nKOStr / nSDSTD, 2, MidpointRounding.AwayFromZero)
        ' --> Gruppe/Artikelnummer/Bezeichnung
        sNRStr = Trim(GL.iBSStr(dtKASGER.Rows(0).Item("NUMMER")))
        ' The suffix marks the line as depreciation in the description column.
        sBEZStr = Trim(GL.iBSStr(dtKASGER.Rows(0).Item("BEZ"))) + " : AfA"
        sMEStr = Trim(GL.iBSStr(dtKASGER.Rows(0).Item("ME")))
        ' --> KA bei Kostenart aus 'BAR'-Tabellen
        nIndex = 0
        ' Same lookup as for the wage line: nIndex selects the dtKABKOA_ALLE row, and DollarStatus
        ' < 0 means not found.
        KAS210_LEKA(ka_gruppe, sKOAStr, nIndex)
        If DollarStatus < 0 Then
            ASKText = ""
            UF.PutItemID(ASKText, "T0", "Die Kostenart '" & sKOAStr & "' ist nicht vorhanden!")
            UF.PutItemID(ASKText, "T1", "")
            UF.PutItemID(ASKText, "T2", "")
            UF.PutItemID(ASKText, "T3", "")
            UF.PutItemID(ASKText, "T4", "")
            UF.PutItemID(ASKText, "T5", "")
            UF.PutItemID(ASKText, "B0", "OK")
            UF.PutItemID(ASKText, "B1", "")
            UF.PutItemID(ASKText, "B2", "")
            UF.PutItemID(ASKText, "B3", "")
            UF.PutItemID(ASKText, "B4", "")
            UF.PutItemID(ASKText, "B5", "")
            UF.PutItemID(ASKText, "BI", "F")
            ' DollarStatus is left at 0 after the dialog here too.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' --> Art bei Kostenart
        Dim sART As String = Trim(GL.iBSStr(dtKABKOA_ALLE.Rows(nIndex).Item("ART")))
        ' Unlike the wage line, no hours are applied: cost is amount times ZFAK and price is
        ' amount times BFAK. With 3.75, ZFAK 1.1 gives 4.125, rounded away from zero to 4.13, and
        ' BFAK 1.2 gives 4.50.
        Dim nML As Decimal = GL.iBSDec(dtKABKOA_ALLE.Rows(nIndex).Item("ML"))
        Dim nZFak As Decimal = GL.iBSDec(dtKABKOA_ALLE.Rows(nIndex).Item("ZFAK"))
        Dim nBFak As Decimal = GL.iBSDec(dtKABKOA_ALLE.Rows(nIndex).Item("BFAK"))
        ' --> Le/Std. aus Stammdaten
        nRechte = System.Math.Round(nML * nBFak, 2, MidpointRounding.AwayFromZero)
        ' --> Std X KO X Mge
        nKOXSum = System.Math.Round(nKOStr * nZFak, 2, MidpointRounding.AwayFromZero)
        ' --> EP * Re
        nGrtot = System.Math.Round(nKOStr * nBFak, 2, MidpointRounding.AwayFromZero)

        ' Unlike the wage line, this always writes to the active row. Any exception ends the
        ' method with a message and DollarStatus -1, so the row can be left partly filled.
        Try
            ' --> schreiben in Gitter 
            EKEIN.ActiveRow.Cells("ART").Value = art_g
            EKEIN.ActiveRow.Cells("SNR").Value = sNRStr
            EKEIN.ActiveRow.Cells("BEZ").Value = sBEZStr.Trim
            EKEIN.ActiveRow.Cells("ME_").Value = sMEStr.Trim
            EKEIN.ActiveRow.Cells("KA_").Value = sKOAStr.Trim
            ' The rate ML*BFAK is only displayed, since the unit price here uses BFAK alone.
            EKEIN.ActiveRow.Cells("ZFA").Value = nRechte.ToString("##0.000000")
            EKEIN.ActiveRow.Cells("KOF").Value = ""
            ' An empty RAF expression gives FAK 1. Otherwise the expression is passed to a new
            ' rechnen instance's Eval together with GRADEINGABEN, and the result is rounded to
            ' four decimals.
            If GL.iBSStr(EKEIN.ActiveRow.Cells("RAF").Value).Trim = "" Then
                EKEIN.ActiveRow.Cells("FAK").Value = 1
            Else
                rechner1 = New rechnen
                EKEIN.ActiveRow.Cells("FAK").Value = Math.Round(rechner1.Eval(GL.iBSStr(EKEIN.ActiveRow.Cells("RAF").Value).Trim, GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
            End If
            ' An empty RAL expression leaves LEI as it was.
            If GL.iBSStr(EKEIN.ActiveRow.Cells("RAL").Value).Trim = "" Then
            Else
                rechner1 = New rechnen
                EKEIN.ActiveRow.Cells("LEI").Value = Math.Round(rechner1.Eval(GL.iBSStr(EKEIN.ActiveRow.Cells("RAL").Value).Trim, GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
            End If
            ' KOS holds the per-hour amount, and only this line type fills that cell.
            EKEIN.ActiveRow.Cells("KOS").Value = nKOStr.ToString("###,###,##0.00")
            EKEIN.ActiveRow.Cells("KOX").Value = nKOXSum.ToString("###,###,##0.00")
            EKEIN.ActiveRow.Cells("EP_").Value = nGrtot.ToString("###,###,##0.00")
            EKEIN.ActiveRow.Cells("KAT").Value = ge_nr
        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            DollarStatus = -1
        Finally
        End Try

    End Sub

End Class
