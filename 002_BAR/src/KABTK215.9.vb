' Fills the cost-element grid EKTTL for one partial-service number and formats formula text for
' display. L_ANZ_EKTTL reads the KABEKT records for company, project, OZ and TL into dtKABEKT. For
' each record it looks up the cost type in dtKABKOA_ALLE through KAS210_LEKA, computes hours and a
' target amount from the record's and the cost type's factors, and writes the results into the
' grid row with the same index. L_ANZ_YY appends a computed result to a formula string only when
' the string contains an arithmetic operator after its first character.
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_ANZ_EKTTL(ByRef _oz As String, ByRef _tnr As Integer)

        ' Every fetched record is written to EKTTL.Rows(zeile), so that grid must already hold at
        ' least as many rows as the query returns when the loop starts.
        L_TLINI_EKTTL(_tnr)

        ' FAK and LEI start from the active TLEKT row. FAK is replaced by each record's value
        ' further down. LEI is reset to LEI_Save for every record, so the calculation always uses
        ' the active row's LEI and the record's LEI is only displayed.
        Dim FAK As Decimal = iBSDec(Me.TLEKT.ActiveRow.Cells("FAK").Value)
        Dim LEI As Decimal = iBSDec(Me.TLEKT.ActiveRow.Cells("LEI").Value)
        Dim LEI_Save As Decimal = LEI

        Dim cmdKABEKT As New Odbc.OdbcCommand

        Try
            cmdKABEKT.Parameters.Clear()
            cmdKABEKT.Connection = cnnPGMKAIBS
            cmdKABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR"
            cmdKABEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmdKABEKT.Parameters.Add("TL", Odbc.OdbcType.Int).Value = _tnr
            cmdKABEKT.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmdKABEKT
            dtKABEKT.Clear()
            ' The fill goes into a fresh table, so no rows from an earlier call remain.
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            ' With no records the method returns before touching WieVorPosition or any grid cell.
            If dtKABEKT.Rows.Count = 0 Then
                Exit Sub
            End If

            WieVorPos = _oz
            ' KAS113_LSHIFT takes the OZ in WieVorPos and fills the G_ variables; only G_DROZ is
            ' used here, for the label text.
            KAS113_LSHIFT(WieVorPos, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            Me.WieVorPosition.Value = "Wie Vor Position: " & G_DROZ

            Dim iZeileKABKOA As Integer = 0

            ' An empty group defaults to "A" before any cost type lookup.
            If Me.AktuelleGruppe = "" Then Me.AktuelleGruppe = "A"


            For zeile As Integer = 0 To dtKABEKT.Rows.Count - 1
                Dim KostenartAktuellerTeilleistungstext As String = iBSStr(dtKABEKT.Rows(zeile).Item("KA")).Trim

                ' After this call a negative DollarStatus is treated as an unknown cost type.
                ' Otherwise iZeileKABKOA is used as the row index into dtKABKOA_ALLE.
                KAS210_LEKA(Me.AktuelleGruppe, KostenartAktuellerTeilleistungstext, iZeileKABKOA)
                Dim ART As String
                Dim MIT_FAK As String
                Dim MIT_LEI As String
                Dim ML As Decimal
                Dim ZFAK As Decimal
                Dim BFAK As Decimal
                Dim BEW As Decimal
                Dim FAKLEI As Decimal
                Dim STD As Decimal
                Dim KOS As Decimal
                ' An unknown cost type shows a single-button message, resets DollarStatus to 0 and
                ' leaves the loop. That record's row and all later rows are not filled.
                If DollarStatus < 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Kostenart '" & KostenartAktuellerTeilleistungstext & "' ist nicht vorhanden!")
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
                    Exit For
                Else

                    Dim KOF As Decimal

                    ' A blank KOF counts as 1.
                    If iBSStr(dtKABEKT.Rows(zeile).Item("KOF")).Trim = "" Then
                        KOF = 1
                    Else
                        KOF = iBSDec(dtKABEKT.Rows(zeile).Item("KOF"))
                    End If

                    FAK = iBSDec(dtKABEKT.Rows(zeile).Item("FAK"))
                    LEI = iBSDec(dtKABEKT.Rows(zeile).Item("LEI"))

                    ART = iBSStr(dtKABKOA_ALLE.Rows(iZeileKABKOA).Item("ART")).Trim
                    MIT_FAK = "T"
                    If iBSBool(dtKABKOA_ALLE.Rows(iZeileKABKOA).Item("MIT_FAK")) = False Then
                        MIT_FAK = "F"
                    End If
                    MIT_LEI = "T"
                    If iBSBool(dtKABKOA_ALLE.Rows(iZeileKABKOA).Item("MIT_LEI")) = False Then
                        MIT_LEI = "F"
                    End If
                    ML = iBSDec(dtKABKOA_ALLE.Rows(iZeileKABKOA).Item("ML"))
                    ZFAK = iBSDec(dtKABKOA_ALLE.Rows(iZeileKABKOA).Item("ZFAK"))
                    BFAK = iBSDec(dtKABKOA_ALLE.Rows(iZeileKABKOA).Item("BFAK"))
                    ' FAKLEI is taken from the table's ML before ML can be forced to 1 below, so
                    ' it keeps the real ML times BFAK, rounded to two decimals.
                    FAKLEI = Math.Round(ML * BFAK, 2)
                    STD = iBSDec(dtKABEKT.Rows(zeile).Item("STD"))
                    KOS = iBSDec(dtKABEKT.Rows(zeile).Item("KOS"))
                    LEI = LEI_Save
                    ' Zero factors become 1 so they drop out of the products, and a zero LEI
                    ' cannot zero the divisor.
                    If FAK = 0 Then FAK = 1
                    If LEI = 0 Then LEI = 1
                    ' A cost type without MIT_FAK neutralises both FAK and ZFAK; one without
                    ' MIT_LEI neutralises both ML and LEI.
                    If MIT_FAK = "F" Then ZFAK = 1
                    If MIT_LEI = "F" Then ML = 1
                    If MIT_FAK = "F" Then FAK = 1
                    If MIT_LEI = "F" Then LEI = 1

                    Dim BEW_Soll As Decimal

                    ' Hour-based type. Example: STD 2, ML 1, BFAK 50 gives FAKLEI 50; with FAK
                    ' 1.5, ZFAK 1, LEI 1, BEW_Soll is 2*50*1.5/1 = 150.00 and STD becomes 3.0000.
                    If ART = "S" Then
                        Me.EKTTL.Rows(zeile).Cells("EIN").Value = STD.ToString("###,###,##0.0000")
                        BEW_Soll = Math.Round(STD * FAKLEI * FAK * ZFAK / (ML * LEI), 2)
                        STD = Math.Round(STD * FAK * ZFAK / (ML * LEI), 4)
                        Me.EKTTL.Rows(zeile).Cells("STD").Value = STD
                        Me.EKTTL.Rows(zeile).Cells("EP_").Value = BEW_Soll
                        Me.EKTTL.Rows(zeile).Cells("BFA").Value = FAKLEI.ToString("##0.00") & " €"
                    Else
                        ' Cost-based type. Example: KOS 10, BFAK 1.2, FAK 2, ZFAK 1, ML 1, LEI 1
                        ' gives BEW_Soll 24.00, and STD is shown as 0.
                        Me.EKTTL.Rows(zeile).Cells("EIN").Value = KOS.ToString("###,###,##0.00")
                        BEW_Soll = Math.Round(KOS * BFAK * FAK * ZFAK / (ML * LEI), 2)
                        Me.EKTTL.Rows(zeile).Cells("STD").Value = 0
                        Me.EKTTL.Rows(zeile).Cells("EP_").Value = BEW_Soll
                        Me.EKTTL.Rows(zeile).Cells("BFA").Value = BFAK.ToString("#0.000000")
                    End If
                End If

                ' These columns are copied from the record for both kinds of cost type.
                Me.EKTTL.Rows(zeile).Cells("ENR").Value = iBSInt(dtKABEKT.Rows(zeile).Item("NR"))
                Me.EKTTL.Rows(zeile).Cells("SDA").Value = iBSStr(dtKABEKT.Rows(zeile).Item("ART")).Trim
                Me.EKTTL.Rows(zeile).Cells("SNR").Value = iBSStr(dtKABEKT.Rows(zeile).Item("STAMM")).Trim
                Me.EKTTL.Rows(zeile).Cells("KAT").Value = iBSStr(dtKABEKT.Rows(zeile).Item("KATALOG")).Trim
                Me.EKTTL.Rows(zeile).Cells("BEZ").Value = iBSStr(dtKABEKT.Rows(zeile).Item("BEZ")).Trim
                Me.EKTTL.Rows(zeile).Cells("ME_").Value = iBSStr(dtKABEKT.Rows(zeile).Item("ME")).Trim
                Me.EKTTL.Rows(zeile).Cells("KA_").Value = iBSStr(dtKABEKT.Rows(zeile).Item("KA")).Trim

                ' A KOF of blank or exactly "1" is shown as empty; any other value is shown with
                ' four decimals.
                If iBSStr(dtKABEKT.Rows(zeile).Item("KOF")).Trim = "" Or iBSStr(dtKABEKT.Rows(zeile).Item("KOF")).Trim = "1" Then
                    Me.EKTTL.Rows(zeile).Cells("KOF").Value = ""
                Else
                    Me.EKTTL.Rows(zeile).Cells("KOF").Value = iBSDec(dtKABEKT.Rows(zeile).Item("KOF")).ToString("##0.0000")
                End If

                Me.EKTTL.Rows(zeile).Cells("RAF").Value = iBSStr(dtKABEKT.Rows(zeile).Item("RAF")).Trim
                Me.EKTTL.Rows(zeile).Cells("FAK").Value = iBSDec(dtKABEKT.Rows(zeile).Item("FAK"))
                Me.EKTTL.Rows(zeile).Cells("RAL").Value = iBSStr(dtKABEKT.Rows(zeile).Item("RAL")).Trim
                Me.EKTTL.Rows(zeile).Cells("LEI").Value = iBSDec(dtKABEKT.Rows(zeile).Item("LEI"))

                Me.EKTTL.Rows(zeile).Cells("ART").Value = ART

                ' The RAF and RAL texts are hidden when the record's factor is exactly 1.
                If iBSDec(dtKABEKT.Rows(zeile).Item("FAK")) = 1 Then Me.EKTTL.Rows(zeile).Cells("RAF").Value = ""
                If iBSDec(dtKABEKT.Rows(zeile).Item("LEI")) = 1 Then Me.EKTTL.Rows(zeile).Cells("RAL").Value = ""
            Next
        Catch myException As Exception
            ' The exception and current stack trace are handed to Fehlermeldung, and the method
            ' then returns with the grid partly filled.
            Dim myStackTrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStackTrace, myException)
            Exit Sub
        Finally
            ' Runs on every path, including the early Exit Sub calls, so the command is always
            ' disposed.
            If Not cmdKABEKT Is Nothing Then
                cmdKABEKT.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Anzeigesprozedur für Litemlisten
    ''' </summary>
    ''' <param name="_ye">Formel als text</param>
    ''' <param name="_ya">Ausgabe der Formel als text</param>
    ''' <remarks></remarks>
    Private Sub L_ANZ_YY(ByVal _ye As String, ByVal _erg As Double, ByRef _ya As String)

        ' _erg is the value appended after "=". ZN only serves as a flag: it sums the first
        ' position of each operator, counting positions greater than 0.
        Dim ZN As Integer = 0
        Dim ZP As Integer = 0

        _ya = ""

        ' Empty input gives empty output.
        If _ye = "" Then
            _ya = ""
        Else

            ZP = _ye.IndexOf("+")
            If ZP > 0 Then
                ZN = ZN + ZP
            End If

            ZP = _ye.IndexOf("-")
            If ZP > 0 Then
                ZN = ZN + ZP
            End If

            ZP = _ye.IndexOf("*")
            If ZP > 0 Then
                ZN = ZN + ZP
            End If

            ZP = _ye.IndexOf("/")
            If ZP > 0 Then
                ZN = ZN + ZP
            End If

            ZP = _ye.IndexOf("^")
            If ZP > 0 Then
                ZN = ZN + ZP
            End If

            ' An operator only at position 0 is ignored. For example, "-5" is returned unchanged,
            ' while "3*4" becomes "3*4=" followed by _erg with four decimals.
            If ZN = 0 Then
                _ya = _ye
            Else
                _ya = _ye & "=" & _erg.ToString("###,###,###,##0.0000")
            End If
        End If
    End Sub

End Class
