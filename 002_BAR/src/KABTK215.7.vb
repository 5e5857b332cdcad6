' Loads the KABEKT rows stored for one OZ and TL of the current company and project, writes their
' STD and KOS values into the KA1–KA9 and K2B–K9B cells of grid row _i, and adds a computed value
' per row into _tl_kox. Each row's KA key selects which kN_mfa, kN_mls and kN_zuf settings shape
' its grid figure. The matching master record in dtKABKOA_ALLE, found through KAS210.KAS210_LEKA,
' supplies the rates for the sum. Rows whose own FAK, LEI or KOF is anything but 0 or 1 stop
' processing with a message built in ASKText and shown by ASK. DollarStatus carries the outcome: 0
' after a normal run or when no rows exist, 2 when the unknown-key prompt returns 2, and -1 after
' a rejected factor.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Math
Imports GL.GLModule
Imports GL.WPModule
Imports GL.UFModule
Imports BAR.BAR_Global
Imports BAR.BAR_Subs


Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '10.07.2018
    Private Sub L_ANZ_EKT(ByRef _oz As String, ByRef _tl As Integer, ByRef _i As Integer, ByRef _tl_kox As Decimal)
        ' Shared state is reset first, so the early exit on no rows leaves _tl_kox at 0 and
        ' DollarStatus at 0 for the caller.
        ASKText = ""
        _tl_kox = 0
        DollarStatus = 0
        ' The command is disposed in Finally on every path, including each Exit Sub inside the
        ' Try.
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds ? markers by position, so the four Parameters.Add calls below must stay
            ' in the order of the markers; the names given are not used for binding. ORDER BY NR
            ' makes the prompts and the running sum follow NR.
            cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmd.Parameters.Add("TL", Odbc.OdbcType.Int).Value = _tl
            cmd.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmd
            ' Clearing empties the old table for anything still holding that reference, before a
            ' fresh table is assigned and filled.
            dtKABEKT.Clear()
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            ' With no rows, the grid cells of row _i keep whatever they showed before.
            If dtKABEKT.Rows.Count = 0 Then Exit Sub
            '
            Dim key As String = ""
            Dim k_mfa As Decimal
            Dim k_mls As Decimal

            ' _i indexes both dtKABTL and the TLEIN grid, so both must list the same parts in the
            ' same order. These part-level FAK and LEI values serve only the first row. At the end
            ' of each pass they are replaced by that KABEKT row's own FAK and LEI, adjusted
            ' further down, and later rows use those.
            Dim k_fak As Decimal = iBSDec(dtKABTL.Rows(_i).Item("FAK"))
            Dim k_lei As Decimal = iBSDec(dtKABTL.Rows(_i).Item("LEI"))
            '
            Dim zeq As Integer
            Dim k_kof As Decimal
            ' Each row passes through the same stages in order: grid cells by key, factor checks,
            ' master-data lookup, then its value added to _tl_kox.
            For zeq = 0 To dtKABEKT.Rows.Count - 1
                k_kof = 1
                key = iBSStr(dtKABEKT.Rows(zeq).Item("KA")).Trim
                If key = "1" Then
                    ' Key 1 shows STD with four decimals and computes no K1B value. This branch
                    ' does not set k_mfa or k_mls, so they keep the previous row's values, or 0 on
                    ' the first row.
                    TLEIN.Rows(_i).Cells("KA1").Value = iBSDec(dtKABEKT.Rows(zeq).Item("STD")).ToString("###,###,##0.0000")
                    ' The blanking test compares against text with a comma decimal separator, so
                    ' it matches only where the current culture formats zero as 0,0000.
                    If TLEIN.Rows(_i).Cells("KA1").Value = "0,0000" Then TLEIN.Rows(_i).Cells("KA1").Value = ""
                ElseIf key = "2" Then
                    ' Keys 2 to 9 show KOS with two decimals, blanked at 0,00 under the same
                    ' culture condition.
                    TLEIN.Rows(_i).Cells("KA2").Value = iBSDec(dtKABEKT.Rows(zeq).Item("KOS")).ToString("###,###,##0.00")
                    If TLEIN.Rows(_i).Cells("KA2").Value = "0,00" Then TLEIN.Rows(_i).Cells("KA2").Value = ""
                    ' The flags of cost type N decide whether the current FAK multiplies the cost
                    ' and the current LEI divides it; any flag other than "T" puts 1 in its place.
                    ' Keys 3 to 9 repeat this pattern with their own flags, cells and kN_zuf.
                    If k2_mfa = "T" And k2_mls = "T" Then
                        k_mfa = k_fak
                        k_mls = k_lei
                    ElseIf k2_mfa = "T" Then
                        k_mfa = k_fak
                        k_mls = 1
                    ElseIf k2_mls = "T" Then
                        k_mfa = 1
                        k_mls = k_lei
                    Else
                        k_mfa = 1
                        k_mls = 1
                    End If
                    ' A LEI of 0 would divide by zero, so the divisor falls back to 1.
                    If k_mls = 0 Then k_mls = 1
                    ' Example: KOS 100, k_mfa 1.5, k2_zuf 1.1 and k_mls 2 give 100 × 1.5 × 1.1 / 2
                    ' = 82.5, stored as 82.50. AwayFromZero turns a midpoint such as 0.125 into
                    ' 0.13.
                    TLEIN.Rows(_i).Cells("K2B").Value = Round(iBSDec(dtKABEKT.Rows(zeq).Item("KOS")) * k_mfa * k2_zuf / k_mls, 2, MidpointRounding.AwayFromZero)
                ElseIf key = "3" Then
                    TLEIN.Rows(_i).Cells("KA3").Value = iBSDec(dtKABEKT.Rows(zeq).Item("KOS")).ToString("###,###,##0.00")
                    If TLEIN.Rows(_i).Cells("KA3").Value = "0,00" Then TLEIN.Rows(_i).Cells("KA3").Value = ""
                    If k3_mfa = "T" And k3_mls = "T" Then
                        k_mfa = k_fak
                        k_mls = k_lei
                    ElseIf k3_mfa = "T" Then
                        k_mfa = k_fak
                        k_mls = 1
                    ElseIf k3_mls = "T" Then
                        k_mfa = 1
                        k_mls = k_lei
                    Else
                        k_mfa = 1
                        k_mls = 1
                    End If
                    If k_mls = 0 Then k_mls = 1
                    TLEIN.Rows(_i).Cells("K3B").Value = Round(iBSDec(dtKABEKT.Rows(zeq).Item("KOS")) * k_mfa * k3_zuf / k_mls, 2, MidpointRounding.AwayFromZero)
                ElseIf key = "4" Then
                    TLEIN.Rows(_i).Cells("KA4").Value = iBSDec(dtKABEKT.Rows(zeq).Item("KOS")).ToString("###,###,##0.00")
                    If TLEIN.Rows(_i).Cells("KA4").Value = "0,00" Then TLEIN.Rows(_i).Cells("KA4").Value = ""
                    If k4_mfa = "T" And k4_mls = "T" Then
                        k_mfa = k_fak
                        k_mls = k_lei
                    ElseIf k4_mfa = "T" Then
                        k_mfa = k_fak
                        k_mls = 1
                    ElseIf k4_mls = "T" Then
                        k_mfa = 1
                        k_mls = k_lei
                    Else
                        k_mfa = 1
                        k_mls = 1
                    End If
                    If k_mls = 0 Then k_mls = 1
                    TLEIN.Rows(_i).Cells("K4B").Value = Round(iBSDec(dtKABEKT.Rows(zeq).Item("KOS")) * k_mfa * k4_zuf / k_mls, 2, MidpointRounding.AwayFromZero)
                ElseIf key = "5" Then
                    TLEIN.Rows(_i).Cells("KA5").Value = iBSDec(dtKABEKT.Rows(zeq).Item("KOS")).ToString("###,###,##0.00")
                    If TLEIN.Rows(_i).Cells("KA5").Value = "0,00" Then TLEIN.Rows(_i).Cells("KA5").Value = ""
                    If k5_mfa = "T" And k5_mls = "T" Then
                        k_mfa = k_fak
                        k_mls = k_lei
                    ElseIf k5_mfa = "T" Then
                        k_mfa = k_fak
                        k_mls = 1
                    ElseIf k5_mls = "T" Then
                        k_mfa = 1
                        k_mls = k_lei
                    Else
                        k_mfa = 1
                        k_mls = 1
                    End If
                    If k_mls = 0 Then k_mls = 1
                    TLEIN.Rows(_i).Cells("K5B").Value = Round(iBSDec(dtKABEKT.Rows(zeq).Item("KOS")) * k_mfa * k5_zuf / k_mls, 2, MidpointRounding.AwayFromZero)
                ElseIf key = "6" Then
                    TLEIN.Rows(_i).Cells("KA6").Value = iBSDec(dtKABEKT.Rows(zeq).Item("KOS")).ToString("###,###,##0.00")
                    If TLEIN.Rows(_i).Cells("KA6").Value = "0,00" Then TLEIN.Rows(_i).Cells("KA6").Value = ""
                    If k6_mfa = "T" And k6_mls = "T" Then
                        k_mfa = k_fak
                        k_mls = k_lei
                    ElseIf k6_mfa = "T" Then
                        k_mfa = k_fak
                        k_mls = 1
                    ElseIf k6_mls = "T" Then
                        k_mfa = 1
                        k_mls = k_lei
                    Else
                        k_mfa = 1
                        k_mls = 1
                    End If
                    If k_mls = 0 Then k_mls = 1
                    TLEIN.Rows(_i).Cells("K6B").Value = Round(iBSDec(dtKABEKT.Rows(zeq).Item("KOS")) * k_mfa * k6_zuf / k_mls, 2, MidpointRounding.AwayFromZero)
                ElseIf key = "7" Then
                    TLEIN.Rows(_i).Cells("KA7").Value = iBSDec(dtKABEKT.Rows(zeq).Item("KOS")).ToString("###,###,##0.00")
                    If TLEIN.Rows(_i).Cells("KA7").Value = "0,00" Then TLEIN.Rows(_i).Cells("KA7").Value = ""
                    If k7_mfa = "T" And k7_mls = "T" Then
                        k_mfa = k_fak
                        k_mls = k_lei
                    ElseIf k7_mfa = "T" Then
                        k_mfa = k_fak
                        k_mls = 1
                    ElseIf k7_mls = "T" Then
                        k_mfa = 1
                        k_mls = k_lei
                    Else
                        k_mfa = 1
                        k_mls = 1
                    End If
                    If k_mls = 0 Then k_mls = 1
                    TLEIN.Rows(_i).Cells("K7B").Value = Round(iBSDec(dtKABEKT.Rows(zeq).Item("KOS")) * k_mfa * k7_zuf / k_mls, 2, MidpointRounding.AwayFromZero)
                ElseIf key = "8" Then
                    TLEIN.Rows(_i).Cells("KA8").Value = iBSDec(dtKABEKT.Rows(zeq).Item("KOS")).ToString("###,###,##0.00")
                    If TLEIN.Rows(_i).Cells("KA8").Value = "0,00" Then TLEIN.Rows(_i).Cells("KA8").Value = ""
                    If k8_mfa = "T" And k8_mls = "T" Then
                        k_mfa = k_fak
                        k_mls = k_lei
                    ElseIf k8_mfa = "T" Then
                        k_mfa = k_fak
                        k_mls = 1
                    ElseIf k8_mls = "T" Then
                        k_mfa = 1
                        k_mls = k_lei
                    Else
                        k_mfa = 1
                        k_mls = 1
                    End If
                    If k_mls = 0 Then k_mls = 1
                    TLEIN.Rows(_i).Cells("K8B").Value = Round(iBSDec(dtKABEKT.Rows(zeq).Item("KOS")) * k_mfa * k8_zuf / k_mls, 2, MidpointRounding.AwayFromZero)
                ElseIf key = "9" Then
                    TLEIN.Rows(_i).Cells("KA9").Value = iBSDec(dtKABEKT.Rows(zeq).Item("KOS")).ToString("###,###,##0.00")
                    If TLEIN.Rows(_i).Cells("KA9").Value = "0,00" Then TLEIN.Rows(_i).Cells("KA9").Value = ""
                    If k9_mfa = "T" And k9_mls = "T" Then
                        k_mfa = k_fak
                        k_mls = k_lei
                    ElseIf k9_mfa = "T" Then
                        k_mfa = k_fak
                        k_mls = 1
                    ElseIf k9_mls = "T" Then
                        k_mfa = 1
                        k_mls = k_lei
                    Else
                        k_mfa = 1
                        k_mls = 1
                    End If
                    If k_mls = 0 Then k_mls = 1
                    TLEIN.Rows(_i).Cells("K9B").Value = Round(iBSDec(dtKABEKT.Rows(zeq).Item("KOS")) * k_mfa * k9_zuf / k_mls, 2, MidpointRounding.AwayFromZero)
                Else
                    ' Any KA outside 1 to 9 leaves all grid cells untouched and asks whether to go
                    ' on.
                    Dim tl2 As Integer = iBSInt(dtKABEKT.Rows(zeq).Item("TL"))
                    Dim nr2 As Integer = iBSInt(dtKABEKT.Rows(zeq).Item("NR"))
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Einzelkostenansatz [TL=" & tl2 & "/NR=" & nr2 & "] enthält eine unbekannte Kostenart '" & key & "'." & vbNewLine & vbNewLine & _
                                             "Aktivieren Sie ggf. die Option:" & vbNewLine & "EKT Erfassung.")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Abbruch")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    ' A DollarStatus of 2 after the prompt ends the method. With any other answer,
                    ' the problem is recorded in tl_gesperrt with the prefix "0:", and the row is
                    ' still checked and summed below.
                    If DollarStatus = 2 Then Exit Sub
                    tl_gesperrt = "0" & ":" & "Der Einzelkostenansatz [TL=" & tl2 & "/NR=" & nr2 & "] enthält eine unbekannte Kostenart '" & key
                End If
                '
                k_fak = iBSDec(dtKABEKT.Rows(zeq).Item("FAK"))
                ' From here on, k_fak and k_lei hold this row's own FAK and LEI instead of the
                ' part's values.
                k_lei = iBSDec(dtKABEKT.Rows(zeq).Item("LEI"))
                ' KOF anpassen
                If iBSStr(dtKABEKT.Rows(zeq).Item("KOF")).Trim = "" Then
                    ' A blank KOF counts as 1 for the check below, so an empty column does not
                    ' trigger the correction-factor message.
                    k_kof = 1
                Else
                    k_kof = iBSDec(dtKABEKT.Rows(zeq).Item("KOF"))
                End If
                '
                If k_fak = 1 Or k_fak = 0 Then
                Else
                    ' Only a FAK of 0 or 1 is accepted. Otherwise the value is shown with three
                    ' decimals, and whichever button is chosen, DollarStatus is forced to -1. The
                    ' method then ends, leaving _tl_kox with the sum of the earlier rows only.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der EKT Ansatz [Kostenart=" & key & "] '" & iBSInt(dtKABEKT.Rows(zeq).Item("TL")) & "." & iBSInt(dtKABEKT.Rows(zeq).Item("NR")) & "' enthält einen eigenen Faktor![" & k_fak.ToString("###.000") & "]" & vbNewLine & _
                                             "Aktivieren Sie ggf. die Option:" & vbNewLine & "EKT Erfassung.")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Abbruch")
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
                '
                If k_lei = 1 Or k_lei = 0 Then
                Else
                    ' The same rule holds for LEI; this prompt offers only OK.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der EKT Ansatz [Kostenart=" & key & "] '" & iBSInt(dtKABEKT.Rows(zeq).Item("TL")) & "." & iBSInt(dtKABEKT.Rows(zeq).Item("NR")) & "' enthält einen eigenen Leistungsansatz! [" & k_lei.ToString("###.000") & "]" & vbNewLine & _
                                             "Aktivieren Sie ggf. die Option:" & vbNewLine & "EKT Erfassung.")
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
                '
                If k_kof = 1 Or k_kof = 0 Then
                Else
                    ' The same rule again holds for KOF, using the blank-as-1 value from above.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der EKT Ansatz [Kostenart=" & key & "] '" & iBSInt(dtKABEKT.Rows(zeq).Item("TL")) & "." & iBSInt(dtKABEKT.Rows(zeq).Item("NR")) & "' enthält einen eigenen Korrekturfaktor! [" & k_kof.ToString("###.000") & "]" & vbNewLine & _
                                             "Aktivieren Sie ggf. die Option:" & vbNewLine & "EKT Erfassung.")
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
                '
                Dim a_art As String
                Dim a_mfa As String
                Dim a_mls As String
                Dim a_ml As Decimal
                Dim a_zf As Decimal
                Dim a_bfa As Decimal
                Dim a_bn As Decimal
                Dim a_std As Decimal
                Dim a_kos As Decimal
                Dim e_wert As Decimal
                Dim e_kox As Decimal
                '
                key = iBSStr(dtKABEKT.Rows(zeq).Item("KA")).Trim
                Dim ka_nr As Integer = 0
                ' The lookup receives the current group and the KA key and fills ka_nr, the row
                ' index into dtKABKOA_ALLE used below.
                KAS210.KAS210_LEKA(AktuelleGruppe, key, ka_nr)
                ' A negative DollarStatus after the lookup is reported as a missing cost type with
                ' icon code F. DollarStatus is then reset to 0, and Exit For skips all remaining
                ' rows, so the method ends with status 0 and a partial sum.
                If DollarStatus < 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Kostenart '" & key & "' ist nicht vorhanden!")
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
                End If
                ' KOF, FAK and LEI are read again from the row. This time KOF is taken directly,
                ' without the blank-as-1 substitution used for the check.
                k_kof = iBSDec(dtKABEKT.Rows(zeq).Item("KOF"))
                k_fak = iBSDec(dtKABEKT.Rows(zeq).Item("FAK"))
                k_lei = iBSDec(dtKABEKT.Rows(zeq).Item("LEI"))
                a_art = iBSStr(dtKABKOA_ALLE.Rows(ka_nr).Item("ART")).Trim
                ' MIT_FAK and MIT_LEI are turned into the same "T"/"F" flags the grid branches
                ' use.
                a_mfa = "T" : If iBSBool(dtKABKOA_ALLE.Rows(ka_nr).Item("MIT_FAK")) = False Then a_mfa = "F"
                a_mls = "T" : If iBSBool(dtKABKOA_ALLE.Rows(ka_nr).Item("MIT_LEI")) = False Then a_mls = "F"
                a_ml = iBSDec(dtKABKOA_ALLE.Rows(ka_nr).Item("ML"))
                a_zf = iBSDec(dtKABKOA_ALLE.Rows(ka_nr).Item("ZFAK"))
                a_bfa = iBSDec(dtKABKOA_ALLE.Rows(ka_nr).Item("BFAK"))
                ' Example: ML 40 and BFAK 1.15 give a_bn = 46.00.
                a_bn = Round(a_ml * a_bfa, 2, MidpointRounding.AwayFromZero)
                a_std = iBSDec(dtKABEKT.Rows(zeq).Item("STD"))
                a_kos = iBSDec(dtKABEKT.Rows(zeq).Item("KOS"))
                ' Both results start at 0 for each row.
                e_wert = 0
                e_kox = 0
                '
                If k_lei = 0 Then
                    ' A LEI of 0 counts as 1. k_mls is raised from 0 to 1 here too, but only when
                    ' LEI was 0.
                    k_lei = 1
                    If k_mls = 0 Then k_mls = 1
                End If
                ' A cost type without MIT_FAK ignores both the row's factor and the factor chosen
                ' in the grid branch.
                If a_mfa = "F" Then
                    k_fak = 1
                    k_mfa = 1
                End If
                ' Likewise, without MIT_LEI both divisors become 1.
                If a_mls = "F" Then
                    k_lei = 1
                    k_mls = 1
                End If
                ' ART "S" values STD at ML times ZFAK; any other ART values KOS times ZFAK.
                ' Example with all factors 1: STD 2.5, ML 40 and ZFAK 1.2 give e_wert 120.00, and
                ' with a_bn 46.00, e_kox 115.00. KOS 200 with ZFAK 1.1 gives e_wert 220.00. Only
                ' e_wert is added to _tl_kox after the branch.
                If a_art = "S" Then
                    e_wert = Round(a_std * a_ml * a_zf * k_fak * k_mfa * k_kof / (k_lei * k_mls), 2, MidpointRounding.AwayFromZero)
                    e_kox = Round(a_std * a_bn * k_fak * k_mfa * k_kof / (k_lei * k_mls), 2, MidpointRounding.AwayFromZero)
                Else
                    e_wert = Round(a_kos * a_zf * k_fak * k_mfa * k_kof / (k_lei * k_mls), 2, MidpointRounding.AwayFromZero)
                    e_kox = Round(a_kos * a_bfa * k_fak * k_mfa * k_kof / (k_lei * k_mls), 2, MidpointRounding.AwayFromZero)
                End If
                '
                _tl_kox = _tl_kox + e_wert
            Next
        Catch ex As Exception
            ' Exceptions are handed with the current stack trace to GL.Fehlermeldung. _tl_kox
            ' keeps the rows summed before the failure, and DollarStatus is not changed here.
            Dim st As New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

End Class
