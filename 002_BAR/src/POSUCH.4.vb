' Builds the position list for one cost type and binds it to the OZANZ grid. L_OZ_KA finds the
' cost type row with KAS210_LEKA and walks dtKABPOS in order. For each position it parses the OZ
' with KAS113_LSHIFT into the shared G_ fields, prices it with the cost type's factors, and
' queries KABPOS for long text, position kind and target prices. The running totals gp1 to gp5 and
' gpk, with start_s1 to start_s5, are form-level state that each call resets before the loop. With
' tsm_KA225B checked, consecutive rows with equal DROZ are merged, and further KABPOS positions
' not yet listed are appended as empty rows.
Imports GL
Imports GL.GLModule
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS

Partial Public Class POSUCH
    Inherits iBSForm

#Region "Variablen"

#End Region

#Region "Methoden"

    ''' <summary>
    ''' _ka is ByRef, so the caller gets back the cost type code extended with ":" and its KBEZ
    ''' text. That combined string is also written into every position row's KA__ column.
    ''' </summary>
    Private Sub L_OZ_KA(ByRef _ka As String)

        ' Row index into dtKABKOA_ALLE for the chosen cost type. It is passed to KAS210_LEKA, and
        ' every later cost type lookup (MIT_FAK, MIT_LEI, ART, ML, ZFAK, BFAK) reads that row.
        Dim AO As Integer = 0

        Dim OZ, DROZ As String
        Dim [DIM] As String
        Dim KURZ As String
        Dim LVME As String
        Dim MENGE As String
        Dim VA_MENGE As String
        Dim GPGES As String
        Dim EP1, EPOZ As Decimal
        Dim FAK, FAK1, LEI, LEI1, KOF As Decimal
        Dim GP As Decimal
        Dim GP_EURO As Decimal
        Dim POPA As String
        Dim pos_z As Integer

        Dim dtTemp As DataTable
        Dim drTemp As DataRow

        Dim EP_KOR As Decimal
        Dim GP_KOR As Decimal

        Dim FORINT As Integer

        ' Shows the progress bar, sized from the number of positions to be read. The early exit
        ' and the end of the method both switch it off with "AUS".
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        Call KAS210.KAS210_LEKA("A", _ka, AO)
        _ka = _ka & ":" & iBSStr(dtKABKOA_ALLE.Rows(AO)("KBEZ")).Trim

        ' Output table for the ungrouped view, with 19 columns. Position rows fill all 19 in
        ' order. Subtotal rows pass only 16 values, so EPOZ, PREP and KOSV stay empty there, and
        ' the subtotal amount lands in GP__ as formatted text.
        dtTemp = New DataTable
        With dtTemp
            .TableName = "POTAB"
            .Clear()
            .Columns.Clear()
            .Columns.Add("MARK", GetType(Boolean))
            .Columns.Add("DROZ", GetType(String))
            .Columns.Add("LVME", GetType(Decimal))
            .Columns.Add("DIM_", GetType(String))
            .Columns.Add("KURZ", GetType(String))
            .Columns.Add("KA__", GetType(String))
            .Columns.Add("EIN_", GetType(Decimal))
            .Columns.Add("FAK_", GetType(Decimal))
            .Columns.Add("KOS_", GetType(Decimal))
            .Columns.Add("KOSX", GetType(Decimal))
            .Columns.Add("BFAK", GetType(Decimal))
            .Columns.Add("EP__", GetType(Decimal))
            .Columns.Add("GP__", GetType(String))
            .Columns.Add("OZ__", GetType(String))
            .Columns.Add("PART", GetType(String))
            .Columns.Add("VAME", GetType(String))
            .Columns.Add("EPOZ", GetType(Decimal))
            .Columns.Add("PREP", GetType(Decimal))
            .Columns.Add("KOSV", GetType(String))
        End With

        HITS = dtKABPOS.Rows.Count

        ' With no positions there is nothing to bind. The status text, cursor and progress bar are
        ' reset, and the grid keeps whatever it showed before.
        If dtKABPOS.Rows.Count = 0 Then
            iBS_SetStatusText("")
            Cursor.Current = Cursors.Arrow
            Call L_PB_ANZ("AUS", 0)
            Exit Sub
        End If

        FORINT = 0

        Dim dvKAPO As New DataView(dtKABPOA)

        ' Parses the first position's OZ only to seed start_s1 to start_s5. This way the first
        ' loop pass sees no level change and emits no subtotal before any amount has been added.
        KAS113.KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        start_s1 = G_ST1 : gp1 = 0
        start_s2 = G_ST2 : gp2 = 0
        start_s3 = G_ST3 : gp3 = 0
        start_s4 = G_ST4 : gp4 = 0
        start_s5 = G_ST5 : gp5 = 0
        gpk = 0
        ' FORINT is reused three ways in this loop: as the progress-step remainder, as the
        ' status-text remainder, and finally as the TL value passed to L_LESE_TL.
        For ii As Integer = 0 To dtKABPOS.Rows.Count - 1

            ' The progress step interval grows with the row count. For example, 750 rows give a
            ' step every 100 rows (ii = 100, 200, ...), and 6000 rows give a step every 1000. Row
            ' 0 never steps because of the ii > 0 test.
            If dtKABPOS.Rows.Count < 100 Then
                FORINT = ii Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                FORINT = ii Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                FORINT = ii Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                FORINT = ii Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                FORINT = ii Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                FORINT = ii Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                FORINT = ii Mod 500
            Else
                FORINT = ii Mod 1000
            End If

            If FORINT = 0 And ii > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & ii & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If

            ' Overwrites the shared G_ level fields with this position's OZ parts. The subtotal
            ' checks below compare them with start_s1 to start_s5, which still hold the levels of
            ' the previous group.
            Call KAS113.KAS113_LSHIFT(dtKABPOS.Rows(ii)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' Subtotals are emitted before the current row is added and before its amount is
            ' accumulated, so the current position counts toward the new group. The highest
            ' changed level wins. For example, if G_ST3 changes while G_ST5 and G_ST4 stay equal,
            ' three rows (gp1, gp2, gp3) are written, labelled with the old
            ' start_s3/start_s2/start_s1. Those three levels and their sums are then reset.
            If tsm_KASU.Checked = True Then
                If G_ST5 <> start_s5 Then
                    drTemp = dtTemp.NewRow
                    ' The label joins the levels outermost first, as
                    ' start_s5.start_s4.start_s3.start_s2.start_s1. TrimStart removes the leading
                    ' dots left by empty outer levels, so with empty s5 and s4 the label begins at
                    ' s3.
                    DROZ = "Σ " & iBSStr(start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp1).ToString("###,###,##0.00"), "", "", 0})
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp2).ToString("###,###,##0.00"), "", "", 0})
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(start_s5 & "." & start_s4 & "." & start_s3).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp3).ToString("###,###,##0.00"), "", "", 0})
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(start_s5 & "." & start_s4).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp4).ToString("###,###,##0.00"), "", "", 0})
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(start_s5).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp5).ToString("###,###,##0.00"), "", "", 0})
                    start_s5 = G_ST5 : gp5 = 0
                    start_s4 = G_ST4 : gp4 = 0
                    start_s3 = G_ST3 : gp3 = 0
                    start_s2 = G_ST2 : gp2 = 0
                    start_s1 = G_ST1 : gp1 = 0
                ElseIf G_ST4 <> start_s4 Then
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(G_ST5 & "." & start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp1).ToString("###,###,##0.00"), "", "", 0})
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(G_ST5 & "." & start_s4 & "." & start_s3 & "." & start_s2).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp2).ToString("###,###,##0.00"), "", "", 0})
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(G_ST5 & "." & start_s4 & "." & start_s3).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp3).ToString("###,###,##0.00"), "", "", 0})
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(G_ST5 & "." & start_s4).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp4).ToString("###,###,##0.00"), "", "", 0})
                    start_s4 = G_ST4 : gp4 = 0
                    start_s3 = G_ST3 : gp3 = 0
                    start_s2 = G_ST2 : gp2 = 0
                    start_s1 = G_ST1 : gp1 = 0
                ElseIf G_ST3 <> start_s3 Then
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & start_s3 & "." & start_s2 & "." & start_s1).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp1).ToString("###,###,##0.00"), "", "", 0})
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & start_s3 & "." & start_s2).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp2).ToString("###,###,##0.00"), "", "", 0})
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & start_s3).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp3).ToString("###,###,##0.00"), "", "", 0})
                    start_s3 = G_ST3 : gp3 = 0
                    start_s2 = G_ST2 : gp2 = 0
                    start_s1 = G_ST1 : gp1 = 0
                ElseIf G_ST2 <> start_s2 Then
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & G_ST3 & "." & start_s2 & "." & start_s1).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp1).ToString("###,###,##0.00"), "", "", 0})
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & G_ST3 & "." & start_s2).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp2).ToString("###,###,##0.00"), "", "", 0})
                    start_s2 = G_ST2 : gp2 = 0
                    start_s1 = G_ST1 : gp1 = 0
                ElseIf G_ST1 <> start_s1 Then
                    drTemp = dtTemp.NewRow
                    DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & start_s1).TrimStart(".")
                    dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp1).ToString("###,###,##0.00"), "", "", 0})
                    start_s1 = G_ST1 : gp1 = 0
                End If
            End If
            pos_z = dtKABPOS.Rows.Count
            'Anzeige im Fenster
            FORINT = ii Mod 100
            If FORINT = 0 And ii > 0 Then
                iBS_SetStatusText("Einlesen der Positionen ['" & ii & "' von'" & pos_z & "'] aktiv...")
                Me.Refresh()
            End If
            MENGE = ""
            GPGES = ""
            ' G_DROZ is the display form of the OZ produced by KAS113_LSHIFT. This DROZ value is
            ' also the key the compaction step later groups on.
            DROZ = G_DROZ
            OZ = dtKABPOS.Rows(ii)("OZ")
            KURZ = iBSStr(dtKABPOS.Rows(ii)("TEXT")).Trim
            LVME = iBSDec(dtKABPOS.Rows(ii)("LV_MENGE")).ToString("###,###,##0.000")
            [DIM] = iBSStr(dtKABPOS.Rows(ii)("DIM")).Trim
            FORINT = iBSInt(dtKABPOS.Rows(ii)("TL"))
            ' FORINT now holds the position's TL value. L_LESE_TL returns through FAK1 and LEI1
            ' the factors belonging to that OZ and TL.
            Call L_LESE_TL(OZ, FORINT, FAK1, LEI1)
            ' FAK, LEI and KOF use 1 in place of a stored zero. This keeps a missing factor from
            ' zeroing the price and a zero LEI from dividing by zero.
            FAK = iBSDec(dtKABPOS.Rows(ii)("FAK"))
            If FAK = 0 Then
                FAK = 1
            End If
            LEI = iBSDec(dtKABPOS.Rows(ii)("LEI"))
            If LEI = 0 Then
                LEI = 1
            End If
            KOF = iBSDec(dtKABPOS.Rows(ii)("KOF"))
            If KOF = 0 Then
                KOF = 1
            End If
            ' When the cost type marks MIT_FAK or MIT_LEI as "F", both the TL factor and the
            ' position factor of that kind are forced to 1, so they drop out of GP.
            If iBSStr(dtKABKOA_ALLE.Rows(AO)("MIT_FAK")).Trim = "F" Then FAK1 = 1
            If iBSStr(dtKABKOA_ALLE.Rows(AO)("MIT_FAK")).Trim = "F" Then FAK = 1
            If iBSStr(dtKABKOA_ALLE.Rows(AO)("MIT_LEI")).Trim = "F" Then LEI1 = 1
            If iBSStr(dtKABKOA_ALLE.Rows(AO)("MIT_LEI")).Trim = "F" Then LEI = 1
            ' For ART "S" the quantity is the STD value, and the rate also multiplies in the cost
            ' type's ML and ZFAK. For any other ART the quantity is KOS and only the factors
            ' apply. Example (non-S): FAK 0→1, FAK1 1, KOF 1.2, LEI 2, LEI1 1 gives GP = 1.2 / 2 =
            ' 0.6.
            If iBSStr(dtKABKOA_ALLE.Rows(AO)("ART")).Trim = "S" Then
                MENGE = iBSDec(dtKABPOS.Rows(ii)("STD")).ToString("###,###,##0.0000")
                GP = Math.Round(FAK1 * FAK * KOF * iBSDec(dtKABKOA_ALLE.Rows(AO)("ML")) * iBSDec(dtKABKOA_ALLE.Rows(AO)("ZFAK")) / (LEI1 * LEI), 6, MidpointRounding.AwayFromZero)
            Else
                MENGE = iBSDec(dtKABPOS.Rows(ii)("KOS")).ToString("###,###,##0.00")
                GP = Math.Round(FAK1 * FAK * KOF / (LEI1 * LEI), 6, MidpointRounding.AwayFromZero)
            End If
            ' GPGES is the cost type's BFAK divided by ZFAK, to 6 places. It converts the
            ' corrected prices into the amounts used for EPOZ, GP_EURO and the subtotals.
            GPGES = Math.Round(iBSDec(dtKABKOA_ALLE.Rows(AO)("BFAK")) / iBSDec(dtKABKOA_ALLE.Rows(AO)("ZFAK")), 6, MidpointRounding.AwayFromZero).ToString("##0.000000")

            ' Continuing the example with KOS 10, LV quantity 5 and GPGES 1.1: EP_KOR = 10 × 0.6 =
            ' 6.00, GP_KOR = 5 × 6.00 = 30.00, EPOZ = 6.60 and GP_EURO = 33.00. Each result is
            ' rounded to 2 places, away from zero.
            EP_KOR = Math.Round(iBSDec(MENGE) * GP, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

            GP_KOR = Math.Round(iBSDec(LVME) * iBSDec(MENGE) * GP, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            EPOZ = Math.Round(iBSDec(MENGE) * GP * iBSDec(GPGES), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            GP_EURO = Math.Round(iBSDec(LVME) * iBSDec(MENGE) * GP * iBSDec(GPGES), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

            VA_MENGE = iBSDec(dtKABPOS.Rows(ii)("VA_MENGE")).ToString("###,###,##0.000")
            ' Same unit price as EP_KOR, but multiplied by the VA quantity instead of the LV
            ' quantity. The result ends up in the KOSV column.
            EP1 = Math.Round(iBSDec(VA_MENGE) * iBSDec(MENGE) * GP, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

            ' One query per position reads the long text, position kind and calculated/target unit
            ' prices for this OZ, for the current firm and project.
            Dim cmd As New OdbcCommand
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT LANG, POSART, EP_KAL, EP_ZIEL FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = OZ
            cmd.CommandType = CommandType.Text
            daKABPOS1.SelectCommand = cmd
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)

            If dtKABPOS1.Rows.Count > 0 Then
                ' The long text is appended to the short text on a new line only when tsm_LT is
                ' checked.
                If tsm_LT.Checked = True Then
                    KURZ = KURZ & vbCrLf & iBSStr(dtKABPOS1.Rows(0).Item("LANG")).Trim
                End If

            End If

            POPA = ""

            ' Position kind "N" or 1 leaves PART empty. Any other kind is resolved to display text
            ' through L_LESE_PA.
            If iBSStr(dtKABPOS1.Rows(0).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS1.Rows(0).Item("POSART")) = 1 Then
            Else
                Call L_LESE_PA(iBSStr(dtKABPOS1.Rows(0).Item("POSART")).Trim, POPA)
            End If

            drPOS("PART") = POPA

            Dim EP1_TEMP As String = iBSDec(GP_EURO).ToString("###,###,##0.00")
            Dim EP_ZIEL As Decimal = 0
            Dim PREP_TEMP As Decimal = 0

            ' EP_KAL stands in for a zero EP_ZIEL. PREP is EPOZ as a percentage of that target,
            ' for example 6.60 / 6.00 × 100 = 110.00. If both are zero, the division throws, the
            ' exception is swallowed, and PREP stays 0.
            Try
                If iBSDec(dtKABPOS1.Rows(0).Item("EP_ZIEL")) = 0 Then
                    EP_ZIEL = iBSDec(dtKABPOS1.Rows(0).Item("EP_KAL"))
                Else
                    EP_ZIEL = iBSDec(dtKABPOS1.Rows(0).Item("EP_ZIEL"))
                End If
                PREP_TEMP = Math.Round(EPOZ / EP_ZIEL * 100, 2, MidpointRounding.AwayFromZero)
            Catch ex As Exception
            End Try

            ' The columns are filled in this order: quantity into EIN_, GP into FAK_, EP_KOR into
            ' KOS_, GP_KOR into KOSX, GPGES into BFAK, EPOZ into EP__, GP_EURO text into GP__,
            ' EP_ZIEL into EPOZ, PREP_TEMP into PREP, and EP1 into KOSV.
            dtTemp.Rows.Add(New Object() {False, DROZ, iBSDec(LVME), [DIM], KURZ, _ka, iBSDec(MENGE), GP, EP_KOR, GP_KOR, iBSDec(GPGES), EPOZ, EP1_TEMP, OZ, POPA, VA_MENGE, EP_ZIEL, PREP_TEMP, EP1})
            ' The same amount goes into every level sum and the grand total. Each level sum is
            ' cleared only when its level closes.
            If tsm_KASU.Checked = True Then
                gp1 = gp1 + GP_EURO
                gp2 = gp2 + GP_EURO
                gp3 = gp3 + GP_EURO
                gp4 = gp4 + GP_EURO
                gp5 = gp5 + GP_EURO
                gpk = gpk + GP_EURO
            End If
        Next

        ' The last group has no following level change, so its subtotals are written here. Sums
        ' for levels the last OZ does not use (G_OZSTn = 0) are cleared first, and then the
        ' outermost level with a non-zero sum decides how many rows are emitted.
        If tsm_KASU.Checked = True Then
            If G_OZST1 = 0 Then gp1 = 0
            If G_OZST2 = 0 Then gp2 = 0
            If G_OZST3 = 0 Then gp3 = 0
            If G_OZST4 = 0 Then gp4 = 0
            If G_OZST5 = 0 Then gp5 = 0
            If gp5 <> 0 Then
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp1).ToString("###,###,##0.00"), "", "", 0})
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp2).ToString("###,###,##0.00"), "", "", 0})
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(start_s5 & "." & start_s4 & "." & start_s3).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp3).ToString("###,###,##0.00"), "", "", 0})
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(start_s5 & "." & start_s4).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp4).ToString("###,###,##0.00"), "", "", 0})
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(start_s5).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp5).ToString("###,###,##0.00"), "", "", 0})
            ElseIf gp4 <> 0 Then
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(G_ST5 & "." & start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp1).ToString("###,###,##0.00"), "", "", 0})
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(G_ST5 & "." & start_s4 & "." & start_s3 & "." & start_s2).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp2).ToString("###,###,##0.00"), "", "", 0})
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(G_ST5 & "." & start_s4 & "." & start_s3).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp3).ToString("###,###,##0.00"), "", "", 0})
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(G_ST5 & "." & start_s4).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp4).ToString("###,###,##0.00"), "", "", 0})
            ElseIf gp3 <> 0 Then
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & start_s3 & "." & start_s2 & "." & start_s1).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp1).ToString("###,###,##0.00"), "", "", 0})
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & start_s3 & "." & start_s2).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp2).ToString("###,###,##0.00"), "", "", 0})
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & start_s3).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp3).ToString("###,###,##0.00"), "", "", 0})
            ElseIf gp2 <> 0 Then
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & G_ST3 & "." & start_s2 & "." & start_s1).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp1).ToString("###,###,##0.00"), "", "", 0})
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & G_ST3 & "." & start_s2).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp2).ToString("###,###,##0.00"), "", "", 0})
            ElseIf gp1 <> 0 Then
                drTemp = dtTemp.NewRow
                DROZ = "Σ " & iBSStr(G_ST5 & "." & G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & start_s1).TrimStart(".")
                dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gp1).ToString("###,###,##0.00"), "", "", 0})
            End If
            drTemp = dtTemp.NewRow
            ' The grand total row is added whenever subtotals are on, even if gpk is 0.
            DROZ = "Σ Gesamt"
            dtTemp.Rows.Add(New Object() {False, DROZ, 0, "", "", "", 0, 0, 0, 0, 0, 0, iBSDec(gpk).ToString("###,###,##0.00"), "", "", 0})
        End If

        ' ausgabeart is form-level state set to "KA" before the grid source is chosen.
        ausgabeart = "KA"

        ' Any exception while building or binding either view is swallowed. In that case OZANZ is
        ' not rebound, but the rest of the method still runs.
        Try
            If tsm_KA225B.Checked = True Then
                iBS_SetStatusText("Verdichten der Kostenarten...")
                Me.Refresh()

                ' Compacted view: same columns as dtTemp, except the last one is FAME, which holds
                ' the measurement sum instead of KOSV.
                Dim pos2 As DataTable
                pos2 = New DataTable
                With pos2
                    .TableName = "POVD"
                    .Clear()
                    .Columns.Clear()
                    .Columns.Add("MARK", GetType(Boolean))
                    .Columns.Add("DROZ", GetType(String))
                    .Columns.Add("LVME", GetType(Decimal))
                    .Columns.Add("DIM_", GetType(String))
                    .Columns.Add("KURZ", GetType(String))
                    .Columns.Add("KA__", GetType(String))
                    .Columns.Add("EIN_", GetType(Decimal))
                    .Columns.Add("FAK_", GetType(Decimal))
                    .Columns.Add("KOS_", GetType(Decimal))
                    .Columns.Add("KOSX", GetType(Decimal))
                    .Columns.Add("BFAK", GetType(Decimal))
                    .Columns.Add("EP__", GetType(Decimal))
                    .Columns.Add("GP__", GetType(String))
                    .Columns.Add("OZ__", GetType(String))
                    .Columns.Add("PART", GetType(String))
                    .Columns.Add("VAME", GetType(String))
                    .Columns.Add("EPOZ", GetType(Decimal))
                    .Columns.Add("PREP", GetType(Decimal))
                    .Columns.Add("FAME", GetType(String))
                End With

                Dim VGRIZ As String = ""
                Dim VIND As Integer = -1

                ' Subtotal rows (DROZ containing "Σ") are skipped. A new DROZ starts a copy of the
                ' row, and each following row with the same DROZ adds its EP__ and FAK_ into that
                ' copy. Only directly consecutive equal DROZ values merge, because VGRIZ tracks
                ' only the last one.
                For ii As Integer = 0 To dtTemp.Rows.Count - 1

                    If dtTemp.Rows(ii)("DROZ").IndexOf("Σ") >= 0 Then Continue For

                    If dtTemp.Rows(ii)("DROZ") <> VGRIZ Then
                        Dim TRO As DataRow = dtTemp.Rows(ii)
                        Dim ERO As DataRow = pos2.NewRow
                        VIND = VIND + 1
                        ' Copies column by column from dtTemp's schema. KOSV has no counterpart in
                        ' pos2; this relies on pos2 still being a fresh DataRow whose column set
                        ' differs.
                        For Each ecol As DataColumn In dtTemp.Columns
                            ERO(ecol.ColumnName) = TRO(ecol.ColumnName)
                        Next
                        pos2.Rows.Add(ERO)
                        VGRIZ = dtTemp.Rows(ii)("DROZ")

                    Else
                        pos2.Rows(VIND)("EP__") = iBSDec(pos2.Rows(VIND)("EP__")) + iBSDec(dtTemp.Rows(ii)("EP__"))
                        ' PREP is recomputed from the summed EP__ against the target price stored
                        ' in the row's EPOZ column, skipping a zero target.
                        If iBSDec(dtTemp.Rows(ii)("EPOZ")) <> 0 Then
                            pos2.Rows(VIND)("PREP") = Math.Round((iBSDec(pos2.Rows(VIND)("EP__"))) / iBSDec(dtTemp.Rows(ii)("EPOZ")) * 100, 2, MidpointRounding.AwayFromZero)
                        End If
                        pos2.Rows(VIND)("FAK_") = iBSDec(pos2.Rows(VIND)("FAK_")) + iBSDec(dtTemp.Rows(ii)("FAK_"))
                    End If

                Next

                ' Reloads dtKABPOS with all positions after the given OZ key whose KZ_STUFE is
                ' false, in OZ order. This replaces the form-level table the first loop read.
                Dim cmd As New OdbcCommand
                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                DBZugriff.MacheCmdParameterBool(cmd, "KZ_STUFE", False)
                cmd.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                Dim RI As Boolean = False

                For ii As Integer = 0 To dtKABPOS.Rows.Count - 1

                    RI = False
                    ' Linear search for an already listed row with the same OZ. RI records whether
                    ' one was found.
                    For jj As Integer = 0 To pos2.Rows.Count - 1

                        If iBSStr(dtKABPOS.Rows(ii)("OZ")) = iBSStr(pos2.Rows(jj)("OZ__")) Then

                            ' With tsm_KA225B_FM checked, the matched row gets FAME: the sum of
                            ' ERG over KABMED entries for that OZ with MKZ 3 and KZ null or "Z". A
                            ' zero sum leaves FAME empty, and any query error is swallowed.
                            If tsm_KA225B_FM.Checked = True Then

                                Dim FAME As Decimal = 0
                                Dim cmdFM As New OdbcCommand
                                Try
                                    cmdFM.Connection = cnnPGMKAIBS
                                    cmdFM.CommandText = "SELECT SUM(ERG) FROM KAIBS.KABMED " &
                                                            "WHERE KABMED.FIRMA = ? AND KABMED.PROJEKT = ? " &
                                                            "AND KABMED.OZ = ? " &
                                                            "AND KABMED.MKZ = ? " &
                                                            "AND (KABMED.KZ IS NULL OR KABMED.KZ = 'Z')"
                                    cmdFM.Parameters.Add("KABMED.FIRMA", OdbcType.Int).Value = PR_FIRMA
                                    cmdFM.Parameters.Add("KABMED.PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                    cmdFM.Parameters.Add("KABMED.OZ", OdbcType.Char).Value = iBSStr(dtKABPOS.Rows(ii)("OZ"))
                                    cmdFM.Parameters.Add("KABMED.MKZ", OdbcType.Int).Value = 3
                                    cmdFM.CommandType = CommandType.Text
                                    FAME = cmdFM.ExecuteScalar
                                    If FAME <> 0 Then
                                        pos2.Rows(jj)("FAME") = FAME.ToString("###,###,###,##0.000")
                                    End If
                                Catch ex As Exception
                                Finally
                                    cmdFM.Dispose()
                                End Try

                            End If

                            RI = True
                            Exit For

                        End If
                    Next

                    ' Positions with no priced row are appended as placeholders. They carry MARK
                    ' True, the OZ, DROZ, LV quantity, unit and short text, with all amounts zero
                    ' or empty. They are appended after the existing rows, not inserted in OZ
                    ' order.
                    If RI = False Then
                        Dim drNeu As DataRow = pos2.NewRow
                        drNeu("MARK") = True : drNeu("OZ__") = iBSStr(dtKABPOS.Rows(ii)("OZ"))
                        Call KAS113.KAS113_LSHIFT(dtKABPOS.Rows(ii)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        drNeu("DROZ") = G_DROZ
                        drNeu("LVME") = iBSDec(dtKABPOS.Rows(ii)("LV_MENGE")).ToString("###,###,##0.000")
                        drNeu("DIM_") = iBSStr(dtKABPOS.Rows(ii)("DIM"))
                        drNeu("KURZ") = iBSStr(dtKABPOS.Rows(ii)("TEXT"))
                        drNeu("KA__") = ""
                        drNeu("EIN_") = 0
                        drNeu("FAK_") = 0
                        drNeu("KOS_") = 0
                        drNeu("KOSX") = 0
                        drNeu("BFAK") = 0
                        drNeu("EP__") = 0
                        drNeu("GP__") = ""
                        drNeu("PART") = ""
                        drNeu("VAME") = ""
                        drNeu("EPOZ") = 0
                        drNeu("PREP") = 0
                        drNeu("FAME") = ""
                        pos2.Rows.Add(drNeu)
                    End If
                Next

                OZANZ.DataSource = pos2
            Else
                OZANZ.DataSource = dtTemp
            End If
        Catch ex As Exception
        End Try

        ' Sets MARK to True on every bound grid row, so all rows, subtotals included, start out
        ' marked.
        For Each DRO As UltraGridRow In OZANZ.Rows
            For Each DCE As UltraGridCell In DRO.Cells
                DRO.Cells("MARK").Value = True
            Next
        Next

        ' Clears the status text, restores the cursor, hides the progress bar, and shows and
        ' focuses the grid.
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow

        Call L_PB_ANZ("AUS", 0)
        OZANZ.Show()
        OZANZ.Focus()

    End Sub

#End Region

End Class
