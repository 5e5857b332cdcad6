' Loads a master part service by its number into the TLEKT grid and rebuilds the EKTTL cost-line
' grid from that service's KASEKT rows. The KASTL lookup comes first; its header values fill the
' first empty TLEKT row, whose TNR is kept for the final recalculation. EKTTL is then blanked, and
' each KASEKT row, taken in EKT order, claims the first blank EKTTL row. Rows with a STAMM
' reference and a recognised ART or KA are handed to L_HOLE_GE or L_HOLE_MA, and every other row
' is priced from the cost type row that KAS210_LEKA locates in dtKABKOA_ALLE. A missing service,
' an unknown cost type or any exception shows a message and returns at once, so L_RECHNEN_TLEKT,
' which otherwise ends the run, is skipped.
Imports iBSWindowsControls2.Controls
Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' SNR is ByRef, and the cost-line loop below assigns STAMM values to it, so after a call the
    ''' caller's variable can hold the last STAMM number handled rather than the number passed in.
    ''' </summary>
    Private Sub L_HOLE_TL_EKT(ByRef SNR As String)

        Dim ktxt As String = ""
        Dim etxt As String = ""
        Dim me_ As String = ""
        Dim raf As String = ""
        Dim ral As String = ""
        Dim fak As Decimal = 1
        Dim lei As Decimal = 1

        Dim cmdm As New OdbcCommand
        Dim cmd As New OdbcCommand

        Try

            cmdm.Connection = cnnPGMKAIBS
            ' Firm, catalog and number are bound as ODBC positional parameters, so the three
            ' Parameters.Add calls must stay in the same order as the question marks. Only row 0
            ' of the result is read later.
            cmdm.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
            cmdm.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            cmdm.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_tl
            cmdm.Parameters.Add("NUMMER", OdbcType.Char).Value = SNR
            cmdm.CommandType = CommandType.Text
            daKASTL.SelectCommand = cmdm

            dtKASTL = New DataTable
            dtKASTL.Clear()

            daKASTL.Fill(dtKASTL)

            ' No matching master row: a one-button message is built in ASKText, with text only in
            ' T0 and caption only in B0, and the other slots are set explicitly to empty.
            If dtKASTL.Rows.Count = 0 Then
                ASKText = ""

                PutItemID(ASKText, "T0", "Die Stammteilleistung '" & SNR & "' existiert nicht!")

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

                ' DollarStatus is 0 while ASK runs and is set to -1 afterwards. That is the same
                ' negative value the cost-type check below treats as failure.
                DollarStatus = 0
                ASK()
                DollarStatus = -1
                Exit Sub

            End If

            ' Each header value is read from the first KASTL row and kept in a local. The locals
            ' start as empty strings and 1, but they are only used after this Try has succeeded.
            etxt = iBSStr(dtKASTL.Rows(0).Item("BEZ")).Trim

            me_ = iBSStr(dtKASTL.Rows(0).Item("ME")).Trim
            raf = iBSStr(dtKASTL.Rows(0).Item("RAF")).Trim
            ral = iBSStr(dtKASTL.Rows(0).Item("RAL")).Trim
            fak = iBSDec(dtKASTL.Rows(0).Item("FAK"))
            lei = iBSDec(dtKASTL.Rows(0).Item("LEI"))

        Catch ex As Exception

            Dim trace As New System.Diagnostics.StackTrace()
            Dim fm As New Fehlermeldung(trace, ex, False)

            Exit Sub

        Finally

            If Not cmdm Is Nothing Then cmdm.Dispose()

        End Try

        ' When a different number replaces the one the row was opened with, the active row's BEZ
        ' and EP_ are blanked. That makes the row count as empty, so the loop below can reuse it.
        If SNR <> SnrOrg_TL And SnrOrg_TL <> "" Then
            TLEKT.ActiveRow.Cells("BEZ").Value = ""
            TLEKT.ActiveRow.Cells("EP_").Value = 0
        End If

        Dim r As UltraWinGrid.UltraGridRow
        Dim i_tlekt As Integer = 0

        Try

            ' Only the first row with a blank BEZ and a zero EP_ is filled. Its TNR goes into both
            ' tlekt_akt and i_tlekt. If no row qualifies, i_tlekt stays 0 and that 0 is what
            ' reaches L_RECHNEN_TLEKT.
            For Each r In TLEKT.Rows

                If iBSStr(r.Cells("BEZ").Value).Trim = "" And iBSDec(r.Cells("EP_").Value) = 0 Then

                    tlekt_akt = iBSInt(r.Cells("TNR").Value)

                    r.Cells("SNR").Value = SNR
                    r.Cells("BEZ").Value = etxt
                    r.Cells("ME_").Value = me_
                    r.Cells("RAF").Value = raf
                    r.Cells("RAL").Value = ral
                    r.Cells("FAK").Value = fak
                    r.Cells("LEI").Value = lei
                    i_tlekt = iBSInt(r.Cells("TNR").Value)

                    r.Activated = True

                    Exit For
                End If

            Next

        Catch ex As Exception

            Dim trace As New System.Diagnostics.StackTrace()
            Dim fm As New Fehlermeldung(trace, ex, False)

            Exit Sub

        Finally

        End Try

        Dim rg As UltraWinGrid.UltraGridRow

        ' EIN, KA_ and BEZ are cleared in every EKTTL row, because the loop below treats a row
        ' with all three blank as a free slot. Without this step, lines from a previous service
        ' would block the slots.
        For Each rg In EKTTL.Rows
            rg.Cells("EIN").Value = ""
            rg.Cells("KA_").Value = ""
            rg.Cells("BEZ").Value = ""
        Next

        Dim etxt1 As String
        Dim me1 As String
        Dim be As Decimal
        Dim bfa As Decimal
        Dim ep As Decimal
        Dim stk As Decimal
        Dim fak1 As Decimal
        Dim fak2 As Decimal
        Dim prof As Decimal
        Dim kof As Decimal
        Dim j As Integer

        Try

            ' cmd is a separate command from cmdm, which the earlier Finally has already disposed.
            ' It is built with the same three keys but is sorted by EKT, so cost lines fill the
            ' grid in EKT order.
            cmd.Parameters.Clear()

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY EKT ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_tl
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = SNR
            cmd.CommandType = CommandType.Text
            daKASEKT.SelectCommand = cmd

            'DataTable
            dtKASEKT.Clear()

            dtKASEKT = New DataTable
            'Füllen
            daKASEKT.Fill(dtKASEKT)

            ' TLEKT is re-enabled only inside this branch. A service with no KASEKT rows leaves
            ' the Enabled state of TLEKT as it was.
            If dtKASEKT.Rows.Count > 0 Then

                Dim wert3 As Integer = 0
                Dim wert11 As String
                Dim wert12 As String
                Dim wert5 As String
                Dim wert16 As Decimal
                Dim wert41 As Decimal

                ' 30.07.13 dtKASEKT.Rows.Count -1
                For i = 0 To dtKASEKT.Rows.Count - 1

                    Try
                        ' For each KASEKT row, the first EKTTL row with EIN, KA_ and BEZ all blank
                        ' is the slot. The Exit For further down makes each KASEKT row use at most
                        ' one slot. If no slot is left, that KASEKT row is passed over without a
                        ' message.
                        For Each r In EKTTL.Rows
                            If iBSStr(r.Cells("EIN").Value).Trim = "" And iBSStr(r.Cells("KA_").Value).Trim = "" And iBSStr(r.Cells("BEZ").Value).Trim = "" Then
                                'Kostenart als Stammteilleistung
                                If iBSStr(dtKASEKT.Rows(i).Item("ART")).Trim = "L" And iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim <> "" Then
                                    ' The branches are tried in a fixed order: ART L, G, V and F
                                    ' first, then KA "Gerät", then ART M. A row whose ART is M but
                                    ' whose KA is "Gerät" therefore goes to L_HOLE_GE. Any row
                                    ' with an empty STAMM falls through to the cost-type pricing,
                                    ' whatever its ART is.
                                    SNR = iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim
                                    L_HOLE_GE(SNR)
                                    Try
                                        ' These four values are written to the row at the shared
                                        ' index EKT_i, not to the slot r. The Try has only an
                                        ' empty Finally, so any error here reaches the Catch at
                                        ' the end of the per-row loop and ends the method.
                                        EKTTL.Rows(EKT_i).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(i).Item("RAF")).Trim
                                        EKTTL.Rows(EKT_i).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(i).Item("FAK"))
                                        EKTTL.Rows(EKT_i).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(i).Item("RAL")).Trim
                                        EKTTL.Rows(EKT_i).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(i).Item("LEI"))
                                    Finally

                                    End Try


                                Else

                                    'Kostenart als Einzelteil
                                    If iBSStr(dtKASEKT.Rows(i).Item("ART")).Trim = "G" And iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim <> "" Then
                                        SNR = iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim
                                        L_HOLE_GE(SNR)
                                        Try
                                            EKTTL.Rows(EKT_i).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(i).Item("RAF")).Trim
                                            EKTTL.Rows(EKT_i).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(i).Item("FAK"))
                                            EKTTL.Rows(EKT_i).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(i).Item("RAL")).Trim
                                            EKTTL.Rows(EKT_i).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(i).Item("LEI"))
                                        Finally

                                        End Try

                                    Else

                                        'Kostenart als Vorgabe
                                        If iBSStr(dtKASEKT.Rows(i).Item("ART")).Trim = "V" And iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim <> "" Then
                                            SNR = iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim
                                            L_HOLE_GE(SNR)
                                            Try
                                                EKTTL.Rows(EKT_i).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(i).Item("RAF")).Trim
                                                EKTTL.Rows(EKT_i).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(i).Item("FAK"))
                                                EKTTL.Rows(EKT_i).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(i).Item("RAL")).Trim
                                                EKTTL.Rows(EKT_i).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(i).Item("LEI"))
                                            Finally

                                            End Try

                                            'Kostenart als Funktion
                                        Else

                                            If iBSStr(dtKASEKT.Rows(i).Item("ART")).Trim = "F" And iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim <> "" Then
                                                SNR = iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim
                                                L_HOLE_GE(SNR)
                                                Try
                                                    EKTTL.Rows(EKT_i).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(i).Item("RAF")).Trim
                                                    EKTTL.Rows(EKT_i).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(i).Item("FAK"))
                                                    EKTTL.Rows(EKT_i).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(i).Item("RAL")).Trim
                                                    EKTTL.Rows(EKT_i).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(i).Item("LEI"))
                                                Finally

                                                End Try

                                            Else
                                                '26.10.12 Kostenart als Gerät
                                                If iBSStr(dtKASEKT.Rows(i).Item("KA")).Trim = "Gerät" And iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim <> "" Then
                                                    SNR = iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim
                                                    L_HOLE_GE(SNR)
                                                    Try
                                                        EKTTL.Rows(EKT_i).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(i).Item("RAF")).Trim
                                                        EKTTL.Rows(EKT_i).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(i).Item("FAK"))
                                                        EKTTL.Rows(EKT_i).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(i).Item("RAL")).Trim
                                                        EKTTL.Rows(EKT_i).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(i).Item("LEI"))
                                                    Finally

                                                    End Try

                                                Else
                                                    'Kostenart als Material
                                                    If iBSStr(dtKASEKT.Rows(i).Item("ART")).Trim = "M" And iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim <> "" Then
                                                        SNR = iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim
                                                        ' Only the M branch calls L_HOLE_MA. Apart from
                                                        ' that, it writes RAF, FAK, RAL and LEI to row EKT_i
                                                        ' exactly as the L_HOLE_GE branches do.
                                                        L_HOLE_MA(SNR)
                                                        Try
                                                            EKTTL.Rows(EKT_i).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(i).Item("RAF")).Trim
                                                            EKTTL.Rows(EKT_i).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(i).Item("FAK"))
                                                            EKTTL.Rows(EKT_i).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(i).Item("RAL")).Trim
                                                            EKTTL.Rows(EKT_i).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(i).Item("LEI"))
                                                        Finally

                                                        End Try

                                                    Else

                                                        ' KAS210_LEKA is called with AktuelleGruppe and the
                                                        ' cost type code. The wert3 it leaves behind is then
                                                        ' used directly as a row index into dtKABKOA_ALLE. A
                                                        ' negative DollarStatus afterwards means the cost
                                                        ' type was not found.
                                                        KAS210.KAS210_LEKA(AktuelleGruppe, iBSStr(dtKASEKT.Rows(i).Item("KA")).Trim, wert3)


                                                        If DollarStatus < 0 Then
                                                            ASKText = ""

                                                            PutItemID(ASKText, "T0", "Die Kostenart '" & iBSStr(dtKASEKT.Rows(i).Item("KA")).Trim & "' ist nicht vorhanden!")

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
                                                            ' This Exit Sub runs inside two Try blocks, so both
                                                            ' Finally parts run and cmd is disposed. Cost lines
                                                            ' already written to EKTTL stay, and no
                                                            ' recalculation follows.
                                                            Exit Sub

                                                        End If

                                                        ' From the cost type row, the code reads the
                                                        ' calculation kind (ART), the base amount (ML) and
                                                        ' the factor (BFAK). It also turns MIT_FAK and
                                                        ' MIT_LEI into the flags "T" and "F".
                                                        wert11 = iBSStr(dtKABKOA_ALLE.Rows(wert3).Item("ART")).Trim
                                                        wert16 = iBSDec(dtKABKOA_ALLE.Rows(wert3).Item("ML"))
                                                        wert41 = iBSDec(dtKABKOA_ALLE.Rows(wert3).Item("BFAK"))

                                                        wert12 = "T"
                                                        If iBSBool(dtKABKOA_ALLE.Rows(wert3).Item("MIT_FAK")) = False Then wert12 = "F"

                                                        wert5 = "T"
                                                        If iBSBool(dtKABKOA_ALLE.Rows(wert3).Item("MIT_LEI")) = False Then wert5 = "F"

                                                        ' bfa is the hourly rate and is rounded half away
                                                        ' from zero to two decimals. For example, ML 40 and
                                                        ' BFAK 1.1 give 44.00.
                                                        bfa = System.Math.Round(wert16 * wert41, 2, MidpointRounding.AwayFromZero)

                                                        fak2 = iBSDec(dtKASEKT.Rows(i).Item("FAK"))
                                                        ' A FAK of zero is replaced by 1, because fak2 is a
                                                        ' multiplier. Left at zero, it would make the price
                                                        ' 0.
                                                        If fak2 = 0 Then
                                                            fak2 = 1
                                                            If wert12 = "F" Then fak2 = 1
                                                        End If

                                                        fak1 = iBSDec(dtKASEKT.Rows(i).Item("LEI"))
                                                        ' A LEI of zero becomes 1 because fak1 is the
                                                        ' divisor in both price formulas. Without this, a
                                                        ' zero LEI would cause a division by zero.
                                                        If fak1 = 0 Then
                                                            fak1 = 1
                                                            If wert5 = "F" Then fak1 = 1
                                                        End If

                                                        kof = iBSDec(dtKASEKT.Rows(i).Item("KOF"))
                                                        ' A KOF of zero is replaced by the neutral
                                                        ' multiplier 1.
                                                        If kof = 0 Then kof = 1

                                                        ' Kind "S" prices by hours: hours × rate × FAK × KOF
                                                        ' ÷ LEI. For example, STD 2.5, rate 44.00, FAK 0
                                                        ' (used as 1), KOF 0 (used as 1) and LEI 2 give 2.5
                                                        ' × 44 / 2 = 55.00.
                                                        If wert11 = "S" Then
                                                            stk = iBSDec(dtKASEKT.Rows(i).Item("STD"))
                                                            ep = System.Math.Round(((((stk * bfa) * fak2) * kof) / fak1), 2, MidpointRounding.AwayFromZero)

                                                            ' This scan looks for the first row with BEZ and KA_
                                                            ' blank. Unlike the slot test above, it does not
                                                            ' check EIN. The line is stored with ART "S", the
                                                            ' hours shown with four decimals in EIN and kept as
                                                            ' a number in STD, and the rate shown with a euro
                                                            ' sign in BFA.
                                                            For j = 0 To EKTTL.Rows.Count - 1
                                                                If iBSStr(EKTTL.Rows(j).Cells("BEZ").Value).Trim = "" And iBSStr(EKTTL.Rows(j).Cells("KA_").Value).Trim = "" Then
                                                                    EKTTL.Rows(j).Cells("ART").Value = "S"
                                                                    EKTTL.Rows(j).Cells("SNR").Value = iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim
                                                                    EKTTL.Rows(j).Cells("BEZ").Value = iBSStr(dtKASEKT.Rows(i).Item("BEZ")).Trim
                                                                    EKTTL.Rows(j).Cells("KAT").Value = ""
                                                                    EKTTL.Rows(j).Cells("ME_").Value = iBSStr(dtKASEKT.Rows(i).Item("ME")).Trim
                                                                    EKTTL.Rows(j).Cells("KA_").Value = iBSStr(dtKASEKT.Rows(i).Item("KA")).Trim
                                                                    EKTTL.Rows(j).Cells("EIN").Value = stk.ToString("###,###,##0.0000")
                                                                    EKTTL.Rows(j).Cells("STD").Value = stk
                                                                    EKTTL.Rows(j).Cells("EP_").Value = ep
                                                                    EKTTL.Rows(j).Cells("BFA").Value = bfa.ToString("##0.00") & " €"

                                                                    EKTTL.Rows(j).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(i).Item("RAF")).Trim
                                                                    EKTTL.Rows(j).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(i).Item("FAK"))
                                                                    EKTTL.Rows(j).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(i).Item("RAL")).Trim
                                                                    EKTTL.Rows(j).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(i).Item("LEI"))
                                                                    Try
                                                                        ' The raw KOF value is shown in the grid, not the
                                                                        ' kof used in the price. An empty value gives "1",
                                                                        ' and so does any exception thrown by comparing the
                                                                        ' database value with a string.
                                                                        If dtKASEKT.Rows(i).Item("KOF") = "" Then
                                                                            EKTTL.Rows(j).Cells("KOF").Value = "1"
                                                                        Else
                                                                            EKTTL.Rows(j).Cells("KOF").Value = iBSDec(dtKASEKT.Rows(i).Item("KOF"))
                                                                        End If
                                                                    Catch ex As Exception
                                                                        EKTTL.Rows(j).Cells("KOF").Value = "1"
                                                                    End Try
                                                                    Exit For
                                                                End If
                                                            Next
                                                        Else

                                                            ' Every kind other than "S" prices a fixed amount:
                                                            ' KOS × BFAK × FAK × KOF ÷ LEI, using BFAK itself
                                                            ' instead of the rounded bfa. For example, KOS 120,
                                                            ' BFAK 1.15, FAK 2, KOF 1 and LEI 1 give 276.00. EIN
                                                            ' is written to the slot r before the row j scan
                                                            ' below.
                                                            be = iBSDec(dtKASEKT.Rows(i).Item("KOS"))
                                                            r.Cells("EIN").Value = be.ToString("###,###,##0.00")
                                                            ep = System.Math.Round(((((be * wert41) * fak2) * kof) / fak1), 2, MidpointRounding.AwayFromZero)
                                                            ' 14.08.09 Begin
                                                            For j = 0 To EKTTL.Rows.Count - 1
                                                                ' The line is stored with ART "B", STD set to 0, the
                                                                ' amount with two decimals in EIN, and BFA with six
                                                                ' decimals and no currency sign.
                                                                If iBSStr(EKTTL.Rows(j).Cells("BEZ").Value).Trim = "" And iBSStr(EKTTL.Rows(j).Cells("KA_").Value).Trim = "" Then
                                                                    EKTTL.Rows(j).Cells("ART").Value = "B"
                                                                    EKTTL.Rows(j).Cells("SNR").Value = iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim
                                                                    EKTTL.Rows(j).Cells("BEZ").Value = iBSStr(dtKASEKT.Rows(i).Item("BEZ")).Trim
                                                                    EKTTL.Rows(j).Cells("KAT").Value = ""
                                                                    EKTTL.Rows(j).Cells("ME_").Value = iBSStr(dtKASEKT.Rows(i).Item("ME")).Trim
                                                                    EKTTL.Rows(j).Cells("KA_").Value = iBSStr(dtKASEKT.Rows(i).Item("KA")).Trim
                                                                    EKTTL.Rows(j).Cells("EIN").Value = be.ToString("###,###,##0.00")
                                                                    EKTTL.Rows(j).Cells("STD").Value = 0
                                                                    EKTTL.Rows(j).Cells("EP_").Value = ep
                                                                    EKTTL.Rows(j).Cells("BFA").Value = wert41.ToString("#0.000000")

                                                                    EKTTL.Rows(j).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(i).Item("RAF")).Trim
                                                                    EKTTL.Rows(j).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(i).Item("FAK"))
                                                                    EKTTL.Rows(j).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(i).Item("RAL")).Trim
                                                                    EKTTL.Rows(j).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(i).Item("LEI"))
                                                                    Try
                                                                        If dtKASEKT.Rows(i).Item("KOF") = "" Then
                                                                            EKTTL.Rows(j).Cells("KOF").Value = "1"
                                                                        Else
                                                                            EKTTL.Rows(j).Cells("KOF").Value = iBSDec(dtKASEKT.Rows(i).Item("KOF"))
                                                                        End If
                                                                    Catch ex As Exception
                                                                        EKTTL.Rows(j).Cells("KOF").Value = "1"
                                                                    End Try
                                                                    Exit For
                                                                End If
                                                            Next
                                                        End If

                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                ' This ends the scan for free slots once the first blank row has
                                ' been handled by any branch, so the next KASEKT row starts again
                                ' from the top of EKTTL.
                                Exit For

                            End If
                        Next
                    Catch ex As Exception

                        Dim trace As New System.Diagnostics.StackTrace()
                        Dim fm As New Fehlermeldung(trace, ex, False)

                        Exit Sub

                    Finally

                    End Try

                Next

                ' 23.07.09 ONLINE-EKT-ZEILE
                TLEKT.Enabled = True

            End If
        Catch ex As Exception

            Dim trace As New System.Diagnostics.StackTrace()
            Dim fm As New Fehlermeldung(trace, ex, False)

            Exit Sub

        Finally

            ' cmd is disposed here on every exit from this block, including the Exit Sub
            ' statements inside it.
            If Not cmd Is Nothing Then cmd.Dispose()

        End Try

        ' After filling, every EKTTL row without a KA_ has its EP_ set to 0 and its EIN and BFA
        ' cleared. This includes rows filled through L_HOLE_GE or L_HOLE_MA if those leave KA_
        ' empty.
        For Each rr As UltraWinGrid.UltraGridRow In EKTTL.Rows
            If iBSStr(rr.Cells("KA_").Value).Trim = "" Then
                rr.Cells("EP_").Value = 0
                rr.Cells("EIN").Value = ""
                rr.Cells("BFA").Value = ""
            End If
        Next

        ' L_RECHNEN_TLEKT runs only when nothing above returned early. It receives the TNR of the
        ' filled TLEKT row, or 0 if no empty row was found.
        L_RECHNEN_TLEKT(i_tlekt)

    End Sub


End Class
