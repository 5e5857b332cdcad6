' Looks up a material number for form KABTK215 and books its price into the current calculation.
' L_HOLE_MA first asks KAS210_PROMA for the material. If that fails, it queries the KASMAT table
' over ODBC and derives a net unit price from the stored price, its unit divisor and two
' discounts. Depending on StammTLAktiv, the price is either added to the KA2 to KA9 totals, or
' written into a row of EKTTL or TLEIN. In the second case, the matching MAANZ row is selected
' first and the cost type is resolved through KAS210_LEKA and dtKABKOA_ALLE, and a recalculation
' routine runs at the end. DollarStatus carries failure, as a negative value, between these calls.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win.UltraWinGrid
Imports System.Data
Imports System.Data.Odbc

Partial Public Class KABTK215
    Inherits iBSForm

#Region " Grunddaten und EXIT "

    ' Arbeitsplan-Informationen

    ' TL'en-Informationen

    'Aktuelle Gruppe
#End Region

#Region "Routinen"

#Region "L_HOLE_MA"
    ''' <summary>
    ''' SNR is ByRef because the branch for a missing material clears it, which empties the caller's
    ''' input. A negative DollarStatus after the KASMAT search means no material was taken.
    ''' </summary>
    Private Sub L_HOLE_MA(ByRef SNR As String)
        ' An empty number does nothing and leaves DollarStatus untouched.
        If SNR = "" Then Exit Sub

        Dim OZ As String = ""
        Dim BEZ As String = ""
        Dim [ME] As String = ""
        Dim KA As String = ""
        Dim EP As Decimal = 0.0
        Dim RP As Decimal = 0.0
        ' RP holds a percentage discount and RD an absolute discount, both read from KASMAT
        ' further down.
        Dim RD As Decimal = 0.0

        ' KAS210_PROMA is tried first with the project firm, project number and type "M". Only
        ' when it reports failure through a negative DollarStatus is the material table queried
        ' directly.
        Call KAS210.KAS210_PROMA(PR_FIRMA, PROJEKT_NR, "M", SNR, BEZ, [ME], KA, EP)
        If DollarStatus < 0 Then

            Dim daBefehl As New OdbcCommand
            Try
                daBefehl.Connection = cnnPGMKAIBS
                daBefehl.Parameters.Clear()

                ' The first query is restricted to the catalogue held in uk_ma.
                daBefehl.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
                daBefehl.Parameters.Add("FIRMA", OdbcType.Int).Value = MA_FIRMA
                daBefehl.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ma
                daBefehl.Parameters.Add("NUMMER", OdbcType.Char).Value = SNR
                daBefehl.CommandType = CommandType.Text
                daKASMAT.SelectCommand = daBefehl
                ' A fresh DataTable is created for each fill, so rows from an earlier lookup
                ' cannot mix into the result.
                dtKASMAT = New DataTable
                dtKASMAT.Clear()
                daKASMAT.Fill(dtKASMAT)
                ' With no hit in that catalogue, the search is repeated across all catalogues of
                ' MA_FIRMA. If several rows match, row 0 is used below.
                If dtKASMAT.Rows.Count = 0 Then
                    daBefehl.Connection = cnnPGMKAIBS
                    daBefehl.Parameters.Clear()

                    daBefehl.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND NUMMER = ?"
                    daBefehl.Parameters.Add("FIRMA", OdbcType.Int).Value = MA_FIRMA
                    daBefehl.Parameters.Add("NUMMER", OdbcType.Char).Value = SNR
                    daBefehl.CommandType = CommandType.Text
                    daKASMAT.SelectCommand = daBefehl
                    dtKASMAT = New DataTable
                    dtKASMAT.Clear()
                    daKASMAT.Fill(dtKASMAT)
                    If dtKASMAT.Rows.Count = 0 Then
                        ' When matre is set, a missing number is an error. A one-button message is
                        ' shown and SNR is cleared for the caller.
                        If matre Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Materialnummer '" & SNR & "' existiert nicht! [Ggf. als Liste anzeigen.]")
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
                            SNR = ""
                            ' Setting -1 after the dialog tells the caller that the lookup failed.
                            DollarStatus = -1
                            Exit Sub
                        Else
                            ' Without matre, the input acts as a search key. The first MAANZ row
                            ' whose trimmed NUMMER sorts at or after SNR in string order is
                            ' activated. For example, input "12" lands on "1200" if that is the
                            ' first such row. DollarStatus is still -1, so no price is booked.
                            For Each zeile As UltraGridRow In MAANZ.Rows

                                If iBSStr(zeile.Cells("NUMMER").Value).Trim() >= SNR Then
                                    zeile.Activated = True
                                    DollarStatus = -1
                                    Exit Sub
                                End If
                            Next

                            ' Reached only when no MAANZ row sorts at or after SNR.
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Kein Material größer '" & SNR & "' gefunden! [Ggf. als Liste anzeigen.]")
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
                    End If
                End If

                ' From here, the first row of whichever query succeeded supplies name, unit and
                ' cost type.
                BEZ = iBSStr(dtKASMAT.Rows(0)("KBEZ")).Trim
                [ME] = iBSStr(dtKASMAT.Rows(0)("ME")).Trim
                KA = iBSStr(dtKASMAT.Rows(0)("KA")).Trim

                ' MEI selects the price unit: 1, 2 and 3 divide KPREIS by 10, 100 and 1000, and
                ' any other value keeps it unchanged. The result is rounded to 2 places away from
                ' zero. Example: KPREIS 1234.5 with MEI 2 gives 12.345, which rounds to 12.35.
                If iBSInt(dtKASMAT.Rows(0)("MEI")) = 1 Then
                    EP = Math.Round(iBSDec(dtKASMAT.Rows(0)("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero)
                ElseIf iBSInt(dtKASMAT.Rows(0)("MEI")) = 2 Then
                    EP = Math.Round(iBSDec(dtKASMAT.Rows(0)("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero)
                ElseIf iBSInt(dtKASMAT.Rows(0)("MEI")) = 3 Then
                    EP = Math.Round(iBSDec(dtKASMAT.Rows(0)("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero)
                Else
                    EP = Math.Round(iBSDec(dtKASMAT.Rows(0)("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero)
                End If

                RP = iBSDec(dtKASMAT.Rows(0)("RAB_PRO"))
                RD = iBSDec(dtKASMAT.Rows(0)("RAB_DM"))

                ' The absolute discount is taken first and the percentage applies to the reduced
                ' price. Continuing the example, RD 0.35 gives 12.00, and RP 10 then gives 12.00 -
                ' 1.20 = 10.80.
                If RD <> 0 Then
                    EP = EP - RD
                End If

                If RP <> 0 Then
                    EP = Math.Round(EP - ((EP * RP) / 100), 2, MidpointRounding.AwayFromZero)
                End If
            Catch exc As Exception
                ' Any database or conversion error is reported and ends the method before any
                ' totals or grid rows are touched.
                Dim Meldung As New Fehlermeldung(New StackTrace, exc, False)
                Exit Sub
            Finally
                ' The command is disposed on every path, including the Exit Sub statements inside
                ' the Try.
                If daBefehl IsNot Nothing Then
                    daBefehl.Dispose()
                End If
            End Try
        End If

        ' With StammTLAktiv, the price is only accumulated per cost type and no grid is changed.
        ' Cost type 1 and any unlisted type add nothing.
        If StammTLAktiv = True Then

            If KA = "2" Then               ' Kostenart    2
                KA2 = KA2 + EP
            ElseIf KA = "3" Then           ' Kostenart    3
                KA3 = KA3 + EP
            ElseIf KA = "4" Then           ' Kostenart    4
                KA4 = KA4 + EP
            ElseIf KA = "5" Then           ' Kostenart    5
                KA5 = KA5 + EP
            ElseIf KA = "6" Then           ' Kostenart    6
                KA6 = KA6 + EP
            ElseIf KA = "7" Then           ' Kostenart    7
                KA7 = KA7 + EP
            ElseIf KA = "8" Then           ' Kostenart    8
                KA8 = KA8 + EP
            ElseIf KA = "9" Then           ' Kostenart    9
                KA9 = KA9 + EP
            End If

        Else

            Try
                ' Rows with child bands are matched on the child's TNR, and the search stops at
                ' the first hit. Rows without children are matched on OZ, but a match there does
                ' not stop the loop. Rows passed over are deselected on the way.
                For Each TL As UltraGridRow In MAANZ.Rows
                    If TL.HasChild Then
                        For Each child As UltraGridChildBand In TL.ChildBands
                            For Each SubZeile As UltraGridRow In child.Rows
                                If iBSStr(SubZeile.Cells("TNR").Value).Trim = iBSStr(SNR).Trim Then
                                    SubZeile.Activated = True
                                    SubZeile.Selected = True
                                    ' GoTo leaves all three loops at once, so the remaining rows
                                    ' keep their previous selection state.
                                    GoTo TLFunden
                                Else
                                    SubZeile.Activated = False
                                    SubZeile.Selected = False
                                End If
                            Next
                        Next
                    Else
                        If iBSStr(TL.Cells("OZ").Value).Trim() = iBSStr(SNR).Trim Then
                            TL.Activated = True
                            TL.Selected = True
                        Else
                            TL.Activated = False
                            TL.Selected = False
                        End If

                    End If

                Next
            Catch exc As Exception

            End Try
' Grid errors during the search are ignored, so booking continues even when no row was selected.
TLFunden:

            Dim Lstart As Integer = 0
            ' KAS210_LEKA resolves the cost type for AktuelleGruppe and returns Lstart, which is
            ' used below as the row index into dtKABKOA_ALLE.
            Call KAS210.KAS210_LEKA(AktuelleGruppe, KA, Lstart)
            If DollarStatus < 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Kostenart '" & KA & "' ist nicht vorhanden!")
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
                ' A missing cost type ends the method without writing any row or recalculating.
                Exit Sub
            End If


            Dim ART As String = iBSStr(dtKABKOA_ALLE.Rows(Lstart)("ART")).Trim
            Dim ML As Decimal = iBSDec(dtKABKOA_ALLE.Rows(Lstart)("ML"))
            Dim ZFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(Lstart)("ZFAK"))
            Dim BFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(Lstart)("BFAK"))
            ' BFAK scales both values. For example, EP 10.80 with BFAK 1.5 gives an EPR of 16.20.
            Dim EIN As Decimal = Math.Round(ML * BFAK, 2, MidpointRounding.AwayFromZero)
            Dim EPR As Decimal = Math.Round(EP * BFAK, 2, MidpointRounding.AwayFromZero)

            ' Springe je nach Erfassung ......
            If ErfassungsArt = "E" Then

                Try
                    Dim z As Integer = 0
                    ' The first EKTTL row with both BEZ and KA_ empty counts as free, and its
                    ' index is kept in EKT_i. If no row is free, nothing is written but the
                    ' recalculation below still runs.
                    For Each zeile As UltraGridRow In EKTTL.Rows
                        If iBSStr(zeile.Cells("BEZ").Value).Trim = "" And iBSStr(zeile.Cells("KA_").Value).Trim = "" Then
                            zeile.Cells("SDA").Value = "M"
                            zeile.Cells("SNR").Value = SNR
                            zeile.Cells("BEZ").Value = BEZ
                            zeile.Cells("ME_").Value = [ME]
                            zeile.Cells("KA_").Value = KA
                            zeile.Cells("ART").Value = "B"
                            ' EIN receives the price before the factor, with thousands separators.
                            ' BFA and EP_ are shown with six decimals even though EPR was rounded
                            ' to two.
                            zeile.Cells("EIN").Value = EP.ToString("###,###,##0.00")
                            zeile.Cells("BFA").Value = BFAK.ToString("##0.000000")
                            zeile.Cells("EP_").Value = EPR.ToString("##0.000000")
                            EKT_i = z
                            Exit For
                        End If
                        z += 1
                    Next
                Catch exc As Exception
                    Dim Meldung As New Fehlermeldung(New StackTrace, exc, False)
                    Exit Sub
                Finally
                End Try


                ' Recalculates for the TNR of the active TLEKT row, so TLEKT must have an active
                ' row here. Afterwards, input moves from TLEKT to EKTTL.
                Call L_RECHNEN_TLEKT(iBSInt(TLEKT.ActiveRow.Cells("TNR").Value))
                TLEKT.Enabled = False
                EKTTL.Enabled = True
            Else

                Try
                    ' The first TLEIN row whose EP_ is empty is filled, and the price goes into
                    ' the column named after its cost type.
                    For Each EIN_Art As UltraGridRow In TLEIN.Rows

                        If iBSStr(EIN_Art.Cells("EP_").Value).Trim = "" Then
                            EIN_Art.Cells("SNR").Value = SNR
                            EIN_Art.Cells("BEZ").Value = BEZ
                            EIN_Art.Cells("ME_").Value = [ME]

                            If KA = "1" Then
                                ' Cost type 1 is written with four decimals; types 2 to 9 use two.
                                EIN_Art.Cells("KA1").Value = EP.ToString("###,###,##0.0000")
                            ElseIf KA = "2" Then
                                EIN_Art.Cells("KA2").Value = EP.ToString("###,###,##0.00")
                            ElseIf KA = "3" Then
                                EIN_Art.Cells("KA3").Value = EP.ToString("###,###,##0.00")
                            ElseIf KA = "4" Then
                                EIN_Art.Cells("KA4").Value = EP.ToString("###,###,##0.00")
                            ElseIf KA = "5" Then
                                EIN_Art.Cells("KA5").Value = EP.ToString("###,###,##0.00")
                            ElseIf KA = "6" Then
                                EIN_Art.Cells("KA6").Value = EP.ToString("###,###,##0.00")
                            ElseIf KA = "7" Then
                                EIN_Art.Cells("KA7").Value = EP.ToString("###,###,##0.00")
                            ElseIf KA = "8" Then
                                EIN_Art.Cells("KA8").Value = EP.ToString("###,###,##0.00")
                            ElseIf KA = "9" Then
                                EIN_Art.Cells("KA9").Value = EP.ToString("###,###,##0.00")
                            Else
                                ' Any other cost type leaves SNR, BEZ and ME_ already written in
                                ' that row, shows a message and skips the recalculation.
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Unbekannte Kostenart [=" & KA & "] gefunden!")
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
                            Exit For
                        End If
                    Next
                Catch exc As Exception
                    Dim Meldung As New Fehlermeldung(New StackTrace, exc, False)
                    Exit Sub
                Finally
                End Try

                If tsm_MAZU.Checked = True And matre = True Then MAANZ.Rows.CollapseAll(True)

                ' L_RECHNEN also runs when no TLEIN row had an empty EP_ and nothing was written.
                Call L_RECHNEN()
            End If
        End If
    End Sub
#End Region

#End Region
End Class
