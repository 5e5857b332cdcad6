' Loads one stored header row (KABTL) and its detail rows (KABEKT) into the TLEIN and EKEIN edit
' grids of this form. Each detail row is extended with values derived from its cost-type record in
' dtKABKOA_ALLE, and its unit cost is recalculated. The header's FAK and LEI values act as
' multipliers for every detail row. They are kept in the tl_fak and tl_lei fields and restored
' after each row. Afterwards focus goes back to the field recorded in TLEKTFeld, and the function
' keys are switched into an edit mode with F7 as cancel.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Text
Imports SharedDocumentManager
Imports GL
Imports iG.Globals
Imports Aloaha.ZUGFeRD

Partial Class KABEN220
    Inherits iBSForm

    ''' <summary>
    ''' Runs both queries with the firm, project and OZ in BAR_Global. The header number comes from
    ''' cell NR_ in TLEIN row 0. The early exits (no header row, no detail rows, or an error in the
    ''' detail part) skip the focus handling, the F7 switch and the final restore of tl_fak and
    ''' tl_lei. An exception in the header query reaches the caller: the outer Try has only a
    ''' Finally, which disposes both commands.
    ''' </summary>
    Private Sub L_AEN_TL()

        Dim kabekt_comm As New OdbcCommand

        ' Sums the computed beistell values of all detail rows.
        Dim regie_OHNEZ_Summe As Decimal = 0
        ' Holds the header's LEI value. It is used to reset tl_lei before each detail row and
        ' again at the end.
        Dim regie_Summe As Decimal = 0
        ' Holds the header's FAK value. It is used to reset tl_fak before each detail row, because
        ' a row whose cost type excludes FAK sets tl_fak to 1.
        Dim tl_fak_Alt As Decimal = 0


        Dim ART As String
        Dim MIT_FAK As String
        Dim MIT_LEI As String
        Dim ML As Decimal
        Dim zfaktor As Decimal
        Dim bfaktor As Decimal
        Dim ug As Decimal
        Dim stundensatz As Decimal
        Dim beistell As Decimal
        Dim regielohn As Decimal
        Dim fak As Decimal
        Dim lei As Decimal
        Dim std As Decimal
        Dim kos As Decimal
        Dim gngpr As Decimal

        ' Makes sure the EKEIN grid, not EK215, is the visible detail grid before it is filled.
        If EK215.Visible Then
            EK215.Visible = False
            EKEIN.Visible = True
        End If

        L_EKINI()

        'Anlegen Mat,Gerät
        'Daten vorbereiten und prüfen
        Dim odbc_comm As New OdbcCommand

        Try
            odbc_comm.Parameters.Clear()
            odbc_comm.Connection = cnnPGMKAIBS
            ' Only the first returned row is used, even though the statement sorts by NR.
            odbc_comm.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ? ORDER BY NR"

            odbc_comm.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            odbc_comm.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            odbc_comm.Parameters.Add("OZ", OdbcType.Char).Value = BAR_Global.OZAktuell
            odbc_comm.Parameters.Add("NR", OdbcType.Int).Value = GL.GLModule.iBSInt(TLEIN.Rows(0).Cells("NR_").Text)

            odbc_comm.CommandType = CommandType.Text
            daKABTL.SelectCommand = odbc_comm

            ' The old table is emptied and then replaced by a fresh DataTable, so the columns come
            ' from this query's SELECT *.
            dtKABTL.Clear()

            dtKABTL = New DataTable

            daKABTL.Fill(dtKABTL)

            ' When no header matches, L_EKINI runs a second time and the method returns without
            ' changing TLEIN.
            If dtKABTL.Rows.Count = 0 Then
                L_EKINI()
                Exit Sub
            End If

            ''Übergebe Kopf
            If tsm_EPVONA.Checked Then
                NotizOrg = NOTIZ.Value
                TLOrg = GL.GLModule.iBSDec(dtKABTL.Rows(0)("KOS"))
                Dim strTextAlt As String = "Alter EP=" & EP_KALK.Value
                Dim strTextNeu As String = "Neuer EP=" & EP_KALK.Value
                NOTIZ.Value = strTextAlt & vbNewLine & strTextNeu
            End If

            TLEIN.Rows(0).Cells("SNR").Value() = GL.GLModule.iBSStr(dtKABTL.Rows(0)("STAMM").ToString).Trim
            TLEIN.Rows(0).Cells("BEZ").Value() = GL.GLModule.iBSStr(dtKABTL.Rows(0)("BEZ").ToString).Trim

            TLEIN.Rows(0).Cells("ME_").Value() = GL.GLModule.iBSStr(dtKABTL.Rows(0)("ME").ToString).Trim

            TLEIN.Rows(0).Cells("RAF").Value() = GL.GLModule.iBSStr(dtKABTL.Rows(0)("RAF").ToString).Trim
            ' A RAF factor of exactly "1" is shown as an empty cell.
            If TLEIN.Rows(0).Cells("RAF").Value = "1" Then
                TLEIN.Rows(0).Cells("RAF").Value = ""
            End If
            'Ergänze führende "0"
            If Not GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAF").Value).Trim = "" Then
                ' Prefixes a zero when the formula starts with a comma, e.g. ",5*2" becomes
                ' "0,5*2".
                If GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAF").Value).Trim.Substring(0, 1) = "," Then
                    TLEIN.Rows(0).Cells("RAF").Value = "0" & GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAF").Value).Trim
                End If
                'ENTW22
                'Prüfen, ob im Formel-Text Kommata vergessen wurden "2-,99*,98"
                Dim sb As New StringBuilder
                ' Inserts a zero wherever an operator or bracket is directly followed by a comma.
                ' For example "(,5+1)*,2" becomes "(0,5+1)*0,2": "(," matches, then "*,". The
                ' first character is "(", so no leading zero was added above.
                sb.Append(GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAF").Value).Trim)
                sb.Replace("+,", "+0,")
                sb.Replace("-,", "-0,")
                sb.Replace("*,", "*0,")
                sb.Replace("/,", "/0,")
                sb.Replace(":,", ":0,")
                sb.Replace("(,", "(0,")
                sb.Replace("),", ")0,")
                TLEIN.Rows(0).Cells("RAF").Value = sb.ToString
            End If

            ' RAL gets the same treatment as RAF: "1" becomes empty, a leading comma gets a zero,
            ' and a comma after an operator gets a zero.
            TLEIN.Rows(0).Cells("RAL").Value() = GL.GLModule.iBSStr(dtKABTL.Rows(0)("RAL").ToString).Trim
            If TLEIN.Rows(0).Cells("RAL").Value = "1" Then
                TLEIN.Rows(0).Cells("RAL").Value = ""
            End If
            'Ergänze führende "0"
            If Not GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAL").Value).Trim = "" Then
                If GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAL").Value).Trim.Substring(0, 1) = "," Then
                    TLEIN.Rows(0).Cells("RAL").Value = "0" & GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAL").Value).Trim
                End If
                'ENTW22
                'Prüfen, ob im Formel-Text Kommata vergessen wurden "2-,99*,98"
                Dim sb As New StringBuilder
                sb.Append(GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAL").Value).Trim)
                sb.Replace("+,", "+0,")
                sb.Replace("-,", "-0,")
                sb.Replace("*,", "*0,")
                sb.Replace("/,", "/0,")
                sb.Replace(":,", ":0,")
                sb.Replace("(,", "(0,")
                sb.Replace("),", ")0,")
                TLEIN.Rows(0).Cells("RAL").Value = sb.ToString
            End If

            ' STD is shown with four decimals. The blank test compares against "0,0000", so it
            ' only matches when the current culture formats with a decimal comma.
            TLEIN.Rows(0).Cells("STD").Value() = GL.GLModule.iBSDec(dtKABTL.Rows(0)("STD")).ToString("###,###,###,##0.0000")
            If TLEIN.Rows(0).Cells("STD").Value() = "0,0000" Then TLEIN.Rows(0).Cells("STD").Value() = ""

            TLEIN.Rows(0).Cells("EP_").Value() = GL.GLModule.iBSDec(dtKABTL.Rows(0)("KOS")).ToString("###,###,###,##0.00")
            If TLEIN.Rows(0).Cells("EP_").Value() = "0,00" Then TLEIN.Rows(0).Cells("EP_").Value() = ""
            ' tl_fak and tl_lei are form fields. They are set from the header here and act as
            ' multipliers in every detail-row calculation below.
            tl_fak = GL.GLModule.iBSDec(dtKABTL.Rows(0)("FAK"))
            tl_fak_Alt = tl_fak

            tl_lei = GL.GLModule.iBSDec(dtKABTL.Rows(0)("LEI"))
            regie_Summe = tl_lei

            ' An empty ka_gruppe defaults to "A" before any cost-type lookup uses it.
            If ka_gruppe = "" Then
                ka_gruppe = "A"
            End If

            ' All calculation variables are reset once here. ART, the two flags, ML and both
            ' factors are overwritten again for each row, in either the lookup or its fallback.
            ART = ""
            MIT_FAK = ""
            MIT_LEI = ""
            ML = 0
            zfaktor = 0
            bfaktor = 0
            ug = 0
            stundensatz = 0
            beistell = 0
            regielohn = 0
            fak = 0
            lei = 0
            std = 0
            kos = 0
            gngpr = 0

            Try

                kabekt_comm.Parameters.Clear()
                kabekt_comm.Connection = cnnPGMKAIBS
                kabekt_comm.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR ASC"

                kabekt_comm.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                kabekt_comm.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                kabekt_comm.Parameters.Add("OZ", OdbcType.Char).Value = BAR_Global.OZAktuell
                ' The detail rows are selected by the NR of the loaded header row and sorted by
                ' their own NR.
                kabekt_comm.Parameters.Add("TL", OdbcType.Int).Value = GL.GLModule.iBSInt(dtKABTL.Rows(0)("NR"))
                kabekt_comm.CommandType = CommandType.Text
                daKABEKT.SelectCommand = kabekt_comm
                dtKABEKT.Clear()
                dtKABEKT = New DataTable
                daKABEKT.Fill(dtKABEKT)


                ' Without detail rows the method returns here. TLEIN is already filled, but focus
                ' and function keys stay unchanged.
                If dtKABEKT.Rows.Count = 0 Then
                    Exit Sub
                End If

                ' Rows are addressed by index and none are added, so EKEIN must already have at
                ' least as many rows as dtKABEKT returned.
                For ii = 0 To dtKABEKT.Rows.Count - 1

                    EKEIN.Rows(ii).Cells("NR_").Value() = GL.GLModule.iBSInt(dtKABEKT.Rows(ii)("NR"))

                    EKEIN.Rows(ii).Cells("ART").Value() = GL.GLModule.iBSStr(dtKABEKT.Rows(ii)("ART")).Trim

                    EKEIN.Rows(ii).Cells("SNR").Value() = GL.GLModule.iBSStr(dtKABEKT.Rows(ii)("STAMM")).Trim

                    EKEIN.Rows(ii).Cells("BEZ").Value() = GL.GLModule.iBSStr(dtKABEKT.Rows(ii)("BEZ")).Trim

                    EKEIN.Rows(ii).Cells("ME_").Value() = GL.GLModule.iBSStr(dtKABEKT.Rows(ii)("ME")).Trim

                    EKEIN.Rows(ii).Cells("KA_").Value() = GL.GLModule.iBSStr(dtKABEKT.Rows(ii)("KA")).Trim

                    EKEIN.Rows(ii).Cells("STD").Value() = GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("STD")).ToString("###,###,###,##0.0000")

                    EKEIN.Rows(ii).Cells("KOS").Value() = GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("KOS")).ToString("###,###,###,##0.00")

                    EKEIN.Rows(ii).Cells("KOF").Value() = GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("KOF")).ToString("###,###,###,##0.0000")

                    ' The MAR checkbox is ticked whenever the row's KOF is non-zero.
                    If GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("KOF")) = 0 Then
                        EKEIN.Rows(ii).Cells("MAR").Value = False
                    Else
                        EKEIN.Rows(ii).Cells("MAR").Value = True
                    End If

                    EKEIN.Rows(ii).Cells("RAF").Value() = GL.GLModule.iBSStr(dtKABEKT.Rows(ii)("RAF")).Trim
                    ' Unlike the header, the "1" test here converts the value to a number instead
                    ' of comparing text.
                    If GL.GLModule.iBSDec(EKEIN.Rows(ii).Cells("RAF").Value) = 1 Then
                        EKEIN.Rows(ii).Cells("RAF").Value = ""
                    End If
                    'Ergänze führende "0"
                    If Not GL.GLModule.iBSStr(EKEIN.Rows(ii).Cells("RAF").Value).Trim = "" Then
                        If GL.GLModule.iBSStr(EKEIN.Rows(ii).Cells("RAF").Value).Trim.Substring(0, 1) = "," Then
                            EKEIN.Rows(ii).Cells("RAF").Value = "0" & GL.GLModule.iBSStr(EKEIN.Rows(ii).Cells("RAF").Value).Trim
                        End If
                        'ENTW22
                        'Prüfen, ob im Formel-Text Kommata vergessen wurden "2-,99*,98"
                        Dim sb As New StringBuilder
                        sb.Append(GL.GLModule.iBSStr(EKEIN.Rows(ii).Cells("RAF").Value).Trim)
                        sb.Replace("+,", "+0,")
                        sb.Replace("-,", "-0,")
                        sb.Replace("*,", "*0,")
                        sb.Replace("/,", "/0,")
                        sb.Replace(":,", ":0,")
                        sb.Replace("(,", "(0,")
                        sb.Replace("),", ")0,")
                        EKEIN.Rows(ii).Cells("RAF").Value = sb.ToString
                    End If

                    ' Same normalisation as RAF above, applied to this row's RAL text.
                    EKEIN.Rows(ii).Cells("RAL").Value() = GL.GLModule.iBSStr(dtKABEKT.Rows(ii)("RAL")).Trim
                    If GL.GLModule.iBSDec(EKEIN.Rows(ii).Cells("RAL").Value) = 1 Then
                        EKEIN.Rows(ii).Cells("RAL").Value = ""
                    End If
                    'Ergänze führende "0"
                    If Not GL.GLModule.iBSStr(EKEIN.Rows(ii).Cells("RAL").Value).Trim = "" Then
                        If GL.GLModule.iBSStr(EKEIN.Rows(ii).Cells("RAL").Value).Trim.Substring(0, 1) = "," Then
                            EKEIN.Rows(ii).Cells("RAL").Value = "0" & GL.GLModule.iBSStr(EKEIN.Rows(ii).Cells("RAL").Value).Trim
                        End If
                        'ENTW22
                        'Prüfen, ob im Formel-Text Kommata vergessen wurden "2-,99*,98"
                        Dim sb As New StringBuilder
                        sb.Append(GL.GLModule.iBSStr(EKEIN.Rows(ii).Cells("RAL").Value).Trim)
                        sb.Replace("+,", "+0,")
                        sb.Replace("-,", "-0,")
                        sb.Replace("*,", "*0,")
                        sb.Replace("/,", "/0,")
                        sb.Replace(":,", ":0,")
                        sb.Replace("(,", "(0,")
                        sb.Replace("),", ")0,")
                        EKEIN.Rows(ii).Cells("RAL").Value = sb.ToString
                    End If

                    EKEIN.Rows(ii).Cells("FAK").Value() = GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("FAK"))

                    EKEIN.Rows(ii).Cells("LEI").Value() = GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("LEI"))

                    EKEIN.Rows(ii).Cells("KAT").Value() = GL.GLModule.iBSStr(dtKABEKT.Rows(ii)("KATALOG")).Trim

                    ' A zero hour value is blanked and the KOS cell is made editable. Errors from
                    ' activating the cell are ignored.
                    If GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("STD")) = 0 Then
                        EKEIN.Rows(ii).Cells("STD").Value = ""
                        Try
                            EKEIN.Rows(ii).Cells("STD").Activated = True 'Aktiviert 23.01.2023
                        Catch ex As Exception
                        End Try
                        EKEIN.Rows(ii).Cells("KOS").Activation = Activation.AllowEdit
                    End If

                    ' A zero cost value is blanked, the KOS cell is activated and STD is
                    ' deactivated. When both values are zero, this block runs after the STD block
                    ' and wins.
                    If GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("KOS")) = 0 Then
                        EKEIN.Rows(ii).Cells("KOS").Value = ""
                        Try
                            EKEIN.Rows(ii).Cells("KOS").Activated = True 'Aktiviert 23.01.2023
                        Catch ex As Exception
                        End Try
                        EKEIN.Rows(ii).Cells("STD").Activated = False
                    End If

                    ' The default "1" is written into the data row itself, so the numeric read of
                    ' KOF further down yields 1 instead of an empty value.
                    If GL.GLModule.iBSStr(dtKABEKT.Rows(ii)("KOF")) = "" Then
                        dtKABEKT.Rows(ii)("KOF") = "1"
                    End If

                    ' A factor of 1 is shown as an empty cell, just like RAF and RAL.
                    If GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("KOF")) = 1 Then
                        EKEIN.Rows(ii).Cells("KOF").Value = ""
                    End If
                    'Prüfen Kostenart vorhanden
                    Dim strKA As String = GL.GLModule.iBSStr(dtKABEKT.Rows(ii)("KA")).Trim
                    Dim iLoAr As Integer = 0
                    ' iLoAr is passed to the lookup and then used as the row index into
                    ' dtKABKOA_ALLE. A negative DollarStatus afterwards means the cost type was
                    ' not found. A message with a single OK button is then shown through ASK, and
                    ' the row is coloured red.
                    Call KAS210.KAS210_LEKA(ka_gruppe, strKA, iLoAr)
                    If DollarStatus < 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Kostenart '" & strKA & "' ist nicht vorhanden!")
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
                        EKEIN.Rows(ii).CellAppearance.BackColor = Color.Red
                    End If
                    ' Restores the header multipliers, because the previous row may have forced
                    ' them to 1.
                    tl_fak = tl_fak_Alt
                    tl_lei = regie_Summe
                    Try

                        ' If the cost-type row or its columns cannot be read, the row is treated
                        ' as ART "B". Both flags are off, ML is 0 and both factors are 1.
                        ART = GL.GLModule.iBSStr(dtKABKOA_ALLE.Rows(iLoAr)("ART")).Trim
                        MIT_FAK = "T"
                        If GL.GLModule.iBSBool(dtKABKOA_ALLE.Rows(iLoAr)("MIT_FAK")) = False Then
                            MIT_FAK = "F"
                        End If

                        MIT_LEI = "T"
                        If iBSBool(dtKABKOA_ALLE.Rows(iLoAr)("MIT_LEI")) = False Then
                            MIT_LEI = "F"
                        End If

                        ML = iBSDec(dtKABKOA_ALLE.Rows(iLoAr)("ML"))
                        zfaktor = iBSDec(dtKABKOA_ALLE.Rows(iLoAr)("ZFAK"))
                        bfaktor = iBSDec(dtKABKOA_ALLE.Rows(iLoAr)("BFAK"))
                    Catch ex As Exception
                        ART = "B"
                        MIT_FAK = "F"
                        MIT_LEI = "F"
                        ML = 0
                        zfaktor = 1
                        bfaktor = 1
                    End Try
                    ' ug is ML multiplied by bfaktor, rounded to cents. For example, ML 30 and
                    ' bfaktor 1,1 give 33,00.
                    ug = System.Math.Round(ML * bfaktor, 2, MidpointRounding.AwayFromZero)

                    ' The local names do not match the columns they are read from: fak holds KOF,
                    ' lei holds FAK, std holds LEI, kos holds STD and gngpr holds KOS.
                    fak = GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("KOF"))
                    lei = GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("FAK"))
                    std = GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("LEI"))
                    kos = GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("STD"))
                    gngpr = GL.GLModule.iBSDec(dtKABEKT.Rows(ii)("KOS"))

                    stundensatz = 0
                    beistell = 0
                    regielohn = 0
                    ' A zero in std or tl_lei is replaced by 1, so the divisor std*tl_lei is never
                    ' zero. A cost type without FAK or LEI neutralises the matching header
                    ' multiplier in the same way.
                    If std = 0 Then
                        std = 1 : End If
                    If tl_lei = 0 Then
                        tl_lei = 1 : End If
                    If MIT_FAK = "F" Then
                        tl_fak = 1
                    End If
                    If MIT_LEI = "F" Then
                        tl_lei = 1
                    End If
                    ' For ART "S", the row's STD-column value is the base. Take STD 2, FAK 1, KOF
                    ' 1, LEI 0 (read as 1), header factors 1, ML 30, zfaktor 1 and ug 33. The
                    ' hourly rate is 2,0000, beistell is 60,00 and regielohn is 66,00.
                    If ART = "S" Then
                        EKEIN.Rows(ii).Cells("ZFA").Value() = ug.ToString("##0.00") & " €"
                        stundensatz = System.Math.Round((kos * lei * tl_fak * fak) / (std * tl_lei), 4, MidpointRounding.AwayFromZero)
                        beistell = System.Math.Round((kos * ML * zfaktor * lei * tl_fak * fak) / (std * tl_lei), 2, MidpointRounding.AwayFromZero)
                        regielohn = System.Math.Round((kos * ug * lei * tl_fak * fak) / (std * tl_lei), 2, MidpointRounding.AwayFromZero)
                        EKEIN.Rows(ii).Cells("STX").Value() = stundensatz.ToString("###,###,###,##0.0000")
                    Else
                        EKEIN.Rows(ii).Cells("ZFA").Value() = bfaktor.ToString("#0.000000")
                        beistell = System.Math.Round((gngpr * zfaktor * lei * tl_fak * fak) / (std * tl_lei), 2, MidpointRounding.AwayFromZero)
                        regielohn = System.Math.Round((gngpr * bfaktor * lei * tl_fak * fak) / (std * tl_lei), 2, MidpointRounding.AwayFromZero)
                        EKEIN.Rows(ii).Cells("STX").Value() = ""
                    End If
                    regie_OHNEZ_Summe = regie_OHNEZ_Summe + beistell

                    ' KOX receives the amount computed with zfaktor and EP_ the amount computed
                    ' with bfaktor or ug.
                    EKEIN.Rows(ii).Cells("KOX").Value() = beistell.ToString("###,###,###,##0.00")
                    EKEIN.Rows(ii).Cells("EP_").Value() = regielohn.ToString("###,###,###,##0.00")
                    EKEIN.Rows(ii).Cells("KAT").Value() = GL.GLModule.iBSStr(dtKABEKT.Rows(ii)("KATALOG")).Trim

                    ' With the Euro option, ZFA is replaced by the difference between the two
                    ' amounts. In the example above that is 24,00 - 20,00 = 4,00.
                    If tsm_ZulageInEuro.Checked Then
                        EKEIN.Rows(ii).Cells("ZFA").Value() = (regielohn - beistell).ToString("###,###,###,##0.00")
                    End If
                Next

                ' Row 0 always exists here, because the method has already returned when there are
                ' no detail rows.
                EKEIN.ActiveCell = EKEIN.Rows(0).Cells("ART")

            Catch ex As Exception
                ' Any error while loading or computing the detail rows is passed to Fehlermeldung,
                ' and the method returns. The outer Finally still disposes both commands.
                Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally
            End Try

        Finally
            If Not odbc_comm Is Nothing Then
                odbc_comm.Dispose()
            End If
            If Not kabekt_comm Is Nothing Then
                kabekt_comm.Dispose()
            End If
        End Try

        ' A missing active row in TLEKT raises an exception here, which is treated as 0, meaning
        ' the header.
        Dim TLENR As Integer = 0
        Try
            TLENR = iBSInt(TLEKT.ActiveRow.Cells("ENR").Value)
        Catch ex As Exception
            TLENR = 0
        End Try
        ' TLENR 0 returns focus to the header grid, in the TLEIN cell named by TLEKTFeld. An
        ' unknown field name falls back to BEZ.
        If TLENR = 0 Then
            TLEIN.Focus()
            If TLEKTFeld = "ME_" Then
                TLEIN.Rows(0).Cells("ME_").Activated = True
            ElseIf TLEKTFeld = "RAF" Then
                TLEIN.Rows(0).Cells("RAF").Activated = True
            ElseIf TLEKTFeld = "RAL" Then
                TLEIN.Rows(0).Cells("RAL").Activated = True
            Else
                TLEIN.Rows(0).Cells("BEZ").Activated = True
            End If
        Else
            ' Otherwise the first EKEIN row whose NR_ equals TLENR is activated. The cell named by
            ' TLEKTFeld is activated, with BEZ as the fallback, and the grid enters edit mode. If
            ' no row matches, only the grid gets focus.
            EKEIN.Focus()
            For ii = 0 To EKEIN.Rows.Count - 1
                If iBSInt(EKEIN.Rows(ii).Cells("NR_").Value) = TLENR Then
                    EKEIN.Rows(ii).Activated = True
                    If TLEKTFeld = "ART" Then
                        EKEIN.Rows(ii).Cells("ART").Activated = True
                    ElseIf TLEKTFeld = "SNR" Then
                        EKEIN.Rows(ii).Cells("SNR").Activated = True
                    ElseIf TLEKTFeld = "ME_" Then
                        EKEIN.Rows(ii).Cells("ME_").Activated = True
                    ElseIf TLEKTFeld = "KA_" Then
                        EKEIN.Rows(ii).Cells("KA_").Activated = True
                    ElseIf TLEKTFeld = "STD" Then
                        EKEIN.Rows(ii).Cells("STD").Activated = True
                    ElseIf TLEKTFeld = "KOS" Then
                        EKEIN.Rows(ii).Cells("KOS").Activated = True
                    ElseIf TLEKTFeld = "KOF" Then
                        EKEIN.Rows(ii).Cells("KOF").Activated = True
                    ElseIf TLEKTFeld = "RAF" Then
                        EKEIN.Rows(ii).Cells("RAF").Activated = True
                    ElseIf TLEKTFeld = "RAL" Then
                        EKEIN.Rows(ii).Cells("RAL").Activated = True
                    Else
                        EKEIN.Rows(ii).Cells("BEZ").Activated = True
                    End If
                    EKEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    'nicht Zulagen-Zeile
                    Exit For
                End If
            Next
        End If
        ' The F7 caption serves as the mode marker. On the first call it is changed to cancel, and
        ' the project selector OZANZ and keys F1, F5, F6, F10 and F11 are disabled. Later calls
        ' leave them as they are.
        If F7.Text = "F7: Abbruch" Then
            'nix
        Else
            F7.Text = "F7: Abbruch"
            OZANZ.Enabled = False
            F1.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F10.Enabled = False
            F11.Enabled = False
        End If
        PruefenAus = False
        ' Leaves the form fields with the header's own FAK and LEI values, not the 1 that the last
        ' row's cost type may have set.
        tl_fak = tl_fak_Alt
        tl_lei = regie_Summe
    End Sub

End Class
