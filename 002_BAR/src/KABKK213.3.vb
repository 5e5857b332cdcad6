' Loads the KABPOS rows of one company and project, filtered by KZ_STUFE false, into the OZANZ
' grid, picking one of four queries from p_sort. Each row gets extra display columns. These hold
' the position number split by KAS113_LSHIFT, formatted quantities and prices, and a total price
' that depends on the position type looked up in dtKABPOA and the PART combo. L_LADE_EKT supplies
' nine cost values, shown as per-unit figures or as quantity totals depending on CB_SUM. Rows
' whose position type cannot be resolved are collected in dtPROTO/dzPROTO and, after binding,
' written to a text file in TMPDIR that is opened in Notepad.
Imports combit.ListLabel27
Imports System.Data.Odbc
Imports Aloaha_ZUGFeRD
Imports System.Math
Imports Infragistics.Win.UltraWinGrid

Imports GL
Imports GL.Allgemein
Imports GL.GLModule, GL.MSG, GL.CTL, GL.DBZugriff, GL.tcFile
Imports BAR.BAR_SUBS, BAR.BAR_GLOBAL
Imports BAR.CPROJEKTH, BAR.CPROJEKTP, BAR.KAS113

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds dtKABPOS_ALL from scratch on every call and binds it to OZANZ only after all rows are
    ''' enriched. The dtPROTO rows and the dzPROTO counter are added to but never reset here, so
    ''' they keep whatever earlier calls left in them.
    ''' </summary>
    Private Sub L_OZ_LIST()
        ' The grid is unbound before loading so it shows no stale rows. It stays unbound if the
        ' query returns nothing or fails.
        OZANZ.Hide()
        OZANZ.DataSource = Nothing
        Cursor.Current = Cursors.WaitCursor


        Dim cmdKABPOS As New Odbc.OdbcCommand

        ' ODBC binds the ? markers by position, not by parameter name, so in every branch below
        ' the Parameters.Add calls must stay in the same order as the markers in the SQL text.
        cmdKABPOS.Parameters.Clear()

        Try
            ' Set before the branch, so the final Else branch, which does not set the connection
            ' itself, still runs on cnnPGMKAIBS.
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' All four queries share the FIRMA, PROJEKT, OZ lower bound and KZ_STUFE = False
            ' filters. "OHNE" adds rows where both EP_KAL and EP_ZIEL are 0. "KALK" adds rows
            ' where EP_KAL is not 0. "TEXTSUCHE" adds a case-insensitive substring match on TEXT.
            ' Any other value adds no filter.
            If p_sort = "OHNE" Then
                cmdKABPOS.Connection = cnnPGMKAIBS
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_KAL = ? AND EP_ZIEL = ? ORDER BY OZ"
                cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' Only rows whose OZ compares greater than this fixed padded literal are loaded.
                ' The same literal is repeated in every branch, so a change must be made in all
                ' four.
                cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_KAL", Odbc.OdbcType.Decimal).Value = 0
                cmdKABPOS.Parameters.Add("EP_ZIEL", Odbc.OdbcType.Decimal).Value = 0
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS_ALL = New DataTable
                daKABPOS.Fill(dtKABPOS_ALL)
                ' On an empty result a one-button message is shown and the method leaves early.
                ' The Finally block still disposes the command, restores the cursor and turns the
                ' progress bar off.
                If dtKABPOS_ALL.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien gefunden")
                    PutItemID(ASKText, "T1")
                    PutItemID(ASKText, "T2")
                    PutItemID(ASKText, "T3")
                    PutItemID(ASKText, "T4")
                    PutItemID(ASKText, "T5")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1")
                    PutItemID(ASKText, "B2")
                    PutItemID(ASKText, "B3")
                    PutItemID(ASKText, "B4")
                    PutItemID(ASKText, "B5")
                    ' This branch passes "W" for the BI item, while the other empty-result
                    ' messages pass "I".
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
            ElseIf p_sort = "KALK" Then
                cmdKABPOS.Connection = cnnPGMKAIBS
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_KAL <> ? ORDER BY OZ"
                cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_KAL", Odbc.OdbcType.Decimal).Value = 0
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS_ALL = New DataTable
                daKABPOS.Fill(dtKABPOS_ALL)
                If dtKABPOS_ALL.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionen mit dem Text '" & tsn_TEXT.Text & "' gefunden")
                    PutItemID(ASKText, "T1")
                    PutItemID(ASKText, "T2")
                    PutItemID(ASKText, "T3")
                    PutItemID(ASKText, "T4")
                    PutItemID(ASKText, "T5")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1")
                    PutItemID(ASKText, "B2")
                    PutItemID(ASKText, "B3")
                    PutItemID(ASKText, "B4")
                    PutItemID(ASKText, "B5")
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
            ElseIf p_sort = "TEXTSUCHE" Then
                cmdKABPOS.Connection = cnnPGMKAIBS
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND LOWER(TEXT) LIKE ? ORDER BY OZ"
                cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                ' Both the search text and the column are lowered and the text is wrapped in %, so
                ' "Beton" matches "Stahlbeton" as well as "BETONIERUNG".
                cmdKABPOS.Parameters.Add("TEXT", Odbc.OdbcType.Char).Value = "%" & tsn_TEXT.Text.ToLower() & "%"
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS_ALL = New DataTable
                daKABPOS.Fill(dtKABPOS_ALL)
                If dtKABPOS_ALL.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionen mit dem Text '" & tsn_TEXT.Text & "' gefunden")
                    PutItemID(ASKText, "T1")
                    PutItemID(ASKText, "T2")
                    PutItemID(ASKText, "T3")
                    PutItemID(ASKText, "T4")
                    PutItemID(ASKText, "T5")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1")
                    PutItemID(ASKText, "B2")
                    PutItemID(ASKText, "B3")
                    PutItemID(ASKText, "B4")
                    PutItemID(ASKText, "B5")
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
            Else
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
                cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.CommandType = CommandType.Text

                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS_ALL = New DataTable
                daKABPOS.Fill(dtKABPOS_ALL)
                If dtKABPOS_ALL.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien gefunden")
                    PutItemID(ASKText, "T1")
                    PutItemID(ASKText, "T2")
                    PutItemID(ASKText, "T3")
                    PutItemID(ASKText, "T4")
                    PutItemID(ASKText, "T5")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1")
                    PutItemID(ASKText, "B2")
                    PutItemID(ASKText, "B3")
                    PutItemID(ASKText, "B4")
                    PutItemID(ASKText, "B5")
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
            End If

            Call L_PB_ANZ("EIN", dtKABPOS_ALL.Rows.Count)
            ' The columns added after Fill exist only in memory for display. The String columns
            ' receive preformatted text, while TANZ/TLNR and the ...N Decimal columns keep the raw
            ' numbers of the same values.
            dtKABPOS_ALL.Columns.Add("DROZ", GetType(String)) 'Als Extrafeld dazu
            dtKABPOS_ALL.Columns.Add("LVME", GetType(String))
            dtKABPOS_ALL.Columns.Add("DIMA", GetType(String))
            dtKABPOS_ALL.Columns.Add("KURZ", GetType(String))
            dtKABPOS_ALL.Columns.Add("LTEX", GetType(String))
            dtKABPOS_ALL.Columns.Add("PART", GetType(String))
            dtKABPOS_ALL.Columns.Add("EPKA", GetType(String))
            dtKABPOS_ALL.Columns.Add("EPZI", GetType(String))
            dtKABPOS_ALL.Columns.Add("EPFA", GetType(String))
            dtKABPOS_ALL.Columns.Add("GEPA", GetType(String))
            dtKABPOS_ALL.Columns.Add("KA01", GetType(String))
            dtKABPOS_ALL.Columns.Add("KA02", GetType(String))
            dtKABPOS_ALL.Columns.Add("KA03", GetType(String))
            dtKABPOS_ALL.Columns.Add("KA04", GetType(String))
            dtKABPOS_ALL.Columns.Add("KA05", GetType(String))
            dtKABPOS_ALL.Columns.Add("KA06", GetType(String))
            dtKABPOS_ALL.Columns.Add("KA07", GetType(String))
            dtKABPOS_ALL.Columns.Add("KA08", GetType(String))
            dtKABPOS_ALL.Columns.Add("KA09", GetType(String))
            dtKABPOS_ALL.Columns.Add("EP__", GetType(String))
            dtKABPOS_ALL.Columns.Add("GP__", GetType(String))
            dtKABPOS_ALL.Columns.Add("TANZ", GetType(Integer))
            dtKABPOS_ALL.Columns.Add("TLNR", GetType(Integer))
            dtKABPOS_ALL.Columns.Add("GEPN", GetType(Decimal))
            dtKABPOS_ALL.Columns.Add("LVMN", GetType(Decimal))
            dtKABPOS_ALL.Columns.Add("EPKN", GetType(Decimal))
            dtKABPOS_ALL.Columns.Add("EPZN", GetType(Decimal))
            ' HITS keeps the number of loaded positions.
            HITS = dtKABPOS_ALL.Rows.Count
            Call L_PB_ANZ("EIN", dtKABPOS_ALL.Rows.Count)
            Dim ipb As Integer = 0
            Dim ALVMenge, EPKAL, EPZIEL, EPFAK, ZW_EP As Decimal
            Dim strBEH As String = ""
            ' One view over dtKABPOA is reused for every row; only its RowFilter is changed per
            ' position.
            Dim dvPart As DataView = New DataView(dtKABPOA)

            ' The progress interval grows with the row count. For example, 750 rows use Mod 100
            ' and step the bar at rows 100 to 700, which is 7 steps. Under 50 rows ipb is always
            ' 0, so the bar steps on every row after the first.
            For ZPROT As Integer = 0 To dtKABPOS_ALL.Rows.Count - 1

                If dtKABPOS_ALL.Rows.Count < 50 Then

                    ipb = 0

                ElseIf dtKABPOS_ALL.Rows.Count < 100 Then

                    ipb = ZPROT Mod 10

                ElseIf dtKABPOS_ALL.Rows.Count < 500 Then

                    ipb = ZPROT Mod 50

                ElseIf dtKABPOS_ALL.Rows.Count < 1000 Then

                    ipb = ZPROT Mod 100

                ElseIf dtKABPOS_ALL.Rows.Count < 2000 Then

                    ipb = ZPROT Mod 200

                ElseIf dtKABPOS_ALL.Rows.Count < 3000 Then

                    ipb = ZPROT Mod 300

                ElseIf dtKABPOS_ALL.Rows.Count < 4000 Then

                    ipb = ZPROT Mod 400

                ElseIf dtKABPOS_ALL.Rows.Count < 5000 Then

                    ipb = ZPROT Mod 500

                Else

                    ipb = ZPROT Mod 1000

                End If

                ' ZPROT > 0 keeps the first row from stepping the bar, since 0 Mod n is always 0.
                If ipb = 0 And ZPROT > 0 Then

                    UPB.PerformStep()

                    iBS_SetStatusText("Einlesen der Positionen ['" & CStr(ZPROT) & "' von'" & dtKABPOS_ALL.Rows.Count & "'] aktiv...")
                    Me.Refresh()

                End If

                'Ozaufteilen in Stufen
                Call KAS113_LSHIFT( _
                               CStr(dtKABPOS_ALL.Rows(ZPROT).Item("OZ")), _
                               G_OZST5, G_OZST4, G_OZST3, G_OZST2, _
                               G_OZST1, G_OZPOS, G_OZIND, G_ST5, _
                               G_ST4, G_ST3, G_ST2, G_ST1, _
                               G_POS, G_IND, G_DROZ)

                ' Kept in locals because ALVMenge can be forced to 0 below for NEP position types.
                ' All later products that use it, including the KA01 to KA09 totals, then become
                ' 0.
                ALVMenge = iBSDec((dtKABPOS_ALL.Rows(ZPROT).Item("LV_MENGE")))
                EPKAL = iBSDec(dtKABPOS_ALL.Rows(ZPROT).Item("EP_KAL"))
                EPZIEL = iBSDec(dtKABPOS_ALL.Rows(ZPROT).Item("EP_ZIEL"))
                EPFAK = iBSDec(dtKABPOS_ALL.Rows(ZPROT).Item("EP_FAK"))
                strBEH = iBSStr(dtKABPOS_ALL.Rows(ZPROT).Item("POSART")).Trim
                With dtKABPOS_ALL.Rows(ZPROT)

                    ' G_DROZ is the display form of OZ produced by the KAS113_LSHIFT call just
                    ' above. It is also used in the protocol text if the position type lookup
                    ' fails.
                    .Item("DROZ") = G_DROZ
                    .Item("KURZ") = iBSStr(dtKABPOS_ALL.Rows(ZPROT).Item("TEXT")).Trim
                    .Item("LTEX") = iBSStr(dtKABPOS_ALL.Rows(ZPROT).Item("LANG")).Trim
                    ' Three decimals with the current culture's separators, e.g. 1234.5 becomes
                    ' "1,234.500" under an English culture. LVMN keeps the unformatted number.
                    .Item("LVME") = (iBSDbl(dtKABPOS_ALL.Rows(ZPROT).Item("LV_MENGE"))).ToString("###,###,##0.000")
                    .Item("LVMN") = iBSDbl(dtKABPOS_ALL.Rows(ZPROT).Item("LV_MENGE"))
                    .Item("DIMA") = iBSStr(dtKABPOS_ALL.Rows(ZPROT).Item("DIM")).Trim
                    .Item("EPKA") = (iBSDec(dtKABPOS_ALL.Rows(ZPROT).Item("EP_KAL"))).ToString("###,###,##0.00")
                    .Item("EPKN") = iBSDec(dtKABPOS_ALL.Rows(ZPROT).Item("EP_KAL"))
                    .Item("EPZI") = (iBSDec(dtKABPOS_ALL.Rows(ZPROT).Item("EP_ZIEL"))).ToString("###,###,##0.00")
                    .Item("EPZN") = iBSDec(dtKABPOS_ALL.Rows(ZPROT).Item("EP_ZIEL"))
                    .Item("EPFA") = EPFAK.ToString("###,###,##0.00")
                    ' Any failure in this block, such as no dtKABPOA row with this KEY making
                    ' Item(0) throw, skips the rest of the block. The position is then logged to
                    ' dtPROTO instead, and GEPA, GEPN and PART stay empty.
                    Try
                        'NEU -> Hier Projektpositionsart rein
                        PART.Value = iBSStr(dtKABPOS_ALL.Rows(ZPROT).Item("POSART")).Trim
                        ' Single quotes are doubled so a POSART containing ' still forms a valid
                        ' RowFilter expression.
                        dvPart.RowFilter = "KEY = '" & strBEH.Replace("'", "''") & "'"
                        Dim drvPART As DataRowView = dvPart.Item(0)
                        ' strBEH is reused. It held the POSART key for the filter and from here
                        ' holds "T" when the type has NEP set, otherwise "F".
                        If iBSBool(drvPART.Item("NEP")) = True Then
                            strBEH = "T"
                        Else
                            strBEH = "F"
                        End If
                        ' For NEP types no total is written and the quantity is zeroed for the
                        ' cost calculations further down.
                        If strBEH = "T" Then
                            ZW_EP = 0
                            ALVMenge = 0
                        Else
                            ' Rounds away from zero, so EP_ZIEL 1.25 times a quantity of 0.5 gives
                            ' 0.625, which becomes 0.63 rather than the banker's 0.62.
                            .Item("GEPA") = Round(EPZIEL * ALVMenge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            .Item("GEPN") = Round(EPZIEL * ALVMenge, 2, MidpointRounding.AwayFromZero)
                        End If
                        ' A zero target price blanks both text columns even after they were
                        ' formatted above. The numeric EPZN and GEPN values stay as set.
                        If EPZIEL = 0 Then
                            .Item("EPZI") = ""
                            .Item("GEPA") = ""
                        End If
                        ' The description comes from the combo row selected by setting PART.Value
                        ' to the POSART key. If no row is active, this throws and the position is
                        ' logged as missing its type.
                        .Item("PART") = PART.ActiveRow.Cells("BEZEICHNUNG").Value
                    Catch ax As Exception
                        ' Each failing position adds one protocol line and increments dzPROTO. The
                        ' count later decides whether the report file is written.
                        drPROTO = dtPROTO.NewRow
                        drPROTO.Item("TEXT") = "In der Position '" & G_DROZ & "' fehlt die Projektpositionsart [" & iBSStr(dtKABPOS_ALL.Rows(ZPROT).Item("POSART")).Trim & "]"
                        dtPROTO.Rows.Add(drPROTO)
                        dzPROTO = dzPROTO + 1

                    End Try

                    ' The nine cost values k1_ein to k9_ein and tl_anz/tl_nr_ are read after this
                    ' call for the current position, so the call must stay before every use of
                    ' them below.
                    Call L_LADE_EKT(dtKABPOS_ALL.Rows(ZPROT).Item("OZ"), k1_ein, k2_ein, k3_ein, k4_ein, k5_ein, k6_ein, k7_ein, k8_ein, k9_ein)

                    .Item("TANZ") = tl_anz
                    .Item("TLNR") = tl_nr_

                    ' Checked means each cost column shows value × factor × quantity. Unchecked
                    ' means it shows the raw per-unit value, without the factor. Example: with
                    ' k1_ein 10, k1_zuf 1.2 and quantity 3, KA01 shows "36.00" when checked and
                    ' "10.0000" when unchecked, with EP__ 12.00.
                    If CB_SUM.Checked = True Then

                        ' Columns are left empty when the cost value is 0. For NEP types the
                        ' quantity was zeroed, so a nonzero cost still shows "0.00" here.
                        If k1_ein <> 0 Then
                            .Item("KA01") = Round(k1_ein * k1_zuf * ALVMenge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                        If k2_ein <> 0 Then
                            .Item("KA02") = Round(k2_ein * k2_zuf * ALVMenge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                        If k3_ein <> 0 Then
                            .Item("KA03") = Round(k3_ein * k3_zuf * ALVMenge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                        If k4_ein <> 0 Then
                            .Item("KA04") = Round(k4_ein * k4_zuf * ALVMenge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                        If k5_ein <> 0 Then
                            .Item("KA05") = Round(k5_ein * k5_zuf * ALVMenge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                        If k6_ein <> 0 Then
                            .Item("KA06") = Round(k6_ein * k6_zuf * ALVMenge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                        If k7_ein <> 0 Then
                            .Item("KA07") = Round(k7_ein * k7_zuf * ALVMenge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                        If k8_ein <> 0 Then
                            .Item("KA08") = Round(k8_ein * k8_zuf * ALVMenge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                        If k9_ein <> 0 Then
                            .Item("KA09") = Round(k9_ein * k9_zuf * ALVMenge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                        ' The unrounded products are summed and rounded once. The result can
                        ' therefore differ from the sum of the displayed KA columns: three
                        ' products of 0.005 each show 0.01, summing to 0.03, while GP__ rounds
                        ' 0.015 to 0.02.
                        gp_ein = Round((k1_ein * k1_zuf * ALVMenge) + (k2_ein * k2_zuf * ALVMenge) + (k3_ein * k3_zuf * ALVMenge) + (k4_ein * k4_zuf * ALVMenge) + (k5_ein * k5_zuf * ALVMenge) + (k6_ein * k6_zuf * ALVMenge) + (k7_ein * k7_zuf * ALVMenge) + (k8_ein * k8_zuf * ALVMenge) + (k9_ein * k9_zuf * ALVMenge), 2, MidpointRounding.AwayFromZero)
                        If gp_ein <> 0 Then
                            .Item("GP__") = gp_ein.ToString("###,###,##0.00")
                        End If

                    Else

                        If k1_ein <> 0 Then
                            ' Only KA01 is shown with four decimals in the per-unit view; KA02 to
                            ' KA09 use two.
                            .Item("KA01") = (k1_ein).ToString("###,###,##0.0000")
                        End If
                        If k2_ein <> 0 Then
                            .Item("KA02") = (k2_ein).ToString("###,###,##0.00")
                        End If
                        If k3_ein <> 0 Then
                            .Item("KA03") = (k3_ein).ToString("###,###,##0.00")
                        End If
                        If k4_ein <> 0 Then
                            .Item("KA04") = (k4_ein).ToString("###,###,##0.00")
                        End If
                        If k5_ein <> 0 Then
                            .Item("KA05") = (k5_ein).ToString("###,###,##0.00")
                        End If
                        If k6_ein <> 0 Then
                            .Item("KA06") = (k6_ein).ToString("###,###,##0.00")
                        End If
                        If k7_ein <> 0 Then
                            .Item("KA07") = (k7_ein).ToString("###,###,##0.00")
                        End If
                        If k8_ein <> 0 Then
                            .Item("KA08") = (k8_ein).ToString("###,###,##0.00")
                        End If
                        If k9_ein <> 0 Then
                            .Item("KA09") = (k9_ein).ToString("###,###,##0.00")
                        End If
                        ' The per-unit price applies each factor but not the quantity, and it is
                        ' rounded to two places before being used for GP__ below.
                        ep_ein = Round((k1_ein * k1_zuf) + (k2_ein * k2_zuf) + (k3_ein * k3_zuf) + (k4_ein * k4_zuf) + (k5_ein * k5_zuf) + (k6_ein * k6_zuf) + (k7_ein * k7_zuf) + (k8_ein * k8_zuf) + (k9_ein * k9_zuf), 2, MidpointRounding.AwayFromZero)
                        If ep_ein <> 0 Then
                            .Item("EP__") = ep_ein.ToString("###,###,##0.00")
                        End If

                        'Projektpositionsart einspielen

                        PART.Value = iBSStr(dtKABPOS_ALL.Rows(ZPROT).Item("POSART")).Trim
                        ' Here NEP is read from the combo's active row, not from dvPart. If that
                        ' row is missing, the exception is caught and no total is shown.
                        Try
                            If iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Then
                                gp_ein = 0
                            Else
                                ' Multiplies the already rounded ep_ein, so this total can differ
                                ' from the checked view. With k1_ein 0.333, factor 1 and quantity
                                ' 3, the checked view gives 1.00, while here 0.33 × 3 gives 0.99.
                                gp_ein = Round(ep_ein * ALVMenge, 2, MidpointRounding.AwayFromZero)
                            End If
                        Catch ex As Exception
                            gp_ein = 0
                        End Try
                        If gp_ein <> 0 Then
                            .Item("GP__") = gp_ein.ToString("###,###,##0.00")
                        End If

                    End If

                End With

            Next

            ' Binding once after the loop means the grid does not refresh while each row is being
            ' changed.
            OZANZ.DataSource = dtKABPOS_ALL
            iBS_SetStatusText("Fertig")
            Me.Refresh()
            OZANZ.Focus()

            Dim FirstRow As UltraGridRow

            ' Row 0 always exists here, because an empty result left the method earlier. The first
            ' row's KA01 cell is activated before paging down.
            FirstRow = OZANZ.Rows.Item(0)
            OZANZ.ActiveRow = FirstRow
            OZANZ.ActiveCell = FirstRow.Cells("KA01")
            OZANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
            ' The user is told the number of positions without a type before the list file is
            ' written and opened.
            If dzPROTO > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Bei '" & CStr(dzPROTO) & "' Positionen fehlt die Projektpositionsart!")
                PutItemID(ASKText, "T1", "Sie erhalten nach dieser Bestätigung eine entsprechende Liste.")
                PutItemID(ASKText, "T2", "Die fehlenden Positionsarten können in den Globaländerungen [-->Positionen-->Funktion] angepaßt werden.")
                PutItemID(ASKText, "T3")
                PutItemID(ASKText, "T4")
                PutItemID(ASKText, "T5")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1")
                PutItemID(ASKText, "B2")
                PutItemID(ASKText, "B3")
                PutItemID(ASKText, "B4")
                PutItemID(ASKText, "B5")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                BAR_Subs.ASK()
                ' The file name carries BENUTZER, and File.CreateText overwrites any earlier list,
                ' so each user keeps only the latest report.
                Dim PFAD As String = TMPDIR & "\Positionsarten_" & BENUTZER & ".txt"

                Dim objWriter As IO.StreamWriter = IO.File.CreateText(PFAD)
                objWriter.Write("Fehlende Positionsarten: " & Date.Now & " von: " & BENUTZERNAME & vbCrLf & vbCrLf)
                ' Writes every protocol row held in dtPROTO, which can include rows from earlier
                ' calls because the table is not cleared in this method.
                For Each drZeile As DataRow In dtPROTO.Rows
                    objWriter.Write(drZeile.Item("TEXT") & vbCrLf)
                Next
                objWriter.Close()
                System.Diagnostics.Process.Start("notepad.exe", PFAD)
            End If

        Catch ex As Exception
            ' Any exception in the loading or report steps ends up here. The grid may then remain
            ' unbound, because the DataSource is set only after the loop.
            Dim st As New StackTrace() 'Fehlerdaten ermitteln
            Dim fm As New Fehlermeldung(st, ex) 'Messagebox anzeigen
        Finally
            ' Runs on every exit path, including the early Exit Sub on an empty result and the
            ' error path.
            If Not cmdKABPOS Is Nothing Then cmdKABPOS.Dispose()
            Cursor.Current = Cursors.Arrow
            Call L_PB_ANZ("AUS", 0)
        End Try

    End Sub

End Class
