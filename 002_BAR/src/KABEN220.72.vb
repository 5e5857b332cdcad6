' Builds an editable cost breakdown for the current firm and project and either shows it in the
' grid or exports it to Excel. Each KABPOS row that sorts after a fixed OZ bound becomes a stage
' heading or a position row in POANZ. Each position pulls its partial services from KABTL into
' TLANZ, and each of those pulls its cost items from KABEKT into EKANZ, priced through the cost
' type row that KAS210_LEKA picks in dtKABKOA_ALLE. The three tables are linked by the running
' line counter, and by the partial service number, so DRANZ shows them as nested bands. Depending
' on DranzMerker, the grid is then either left open for editing or written to a file in TMPDIR or
' the project's Bauakte folder and opened with Excel.
#Region "Imports"
Imports System.Data.Odbc
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports GL
#End Region

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Subs und Funktionen"


    '---------------------------------------------------------------------------------------------------------------------
    Private Sub L_EXCEL(ByVal _ba As String)
        '---------------------------------------------------------------------------------------------------------------------

        'Ausgabedatei
        Dim outFile As String


        '------------------------------------
        '1. DS aufbereiten
        '------------------------------------

        Dim dsANZ As New DataSet
        ' One row per stage heading or position, plus the added subtotal, blank and grand total
        ' rows. I__ holds the running counter AnzLinien, which child rows copy to find their
        ' position. Every value column is a preformatted string, so the grid and Excel get display
        ' text, not numbers.
        Dim dtPOANZ As New DataTable
        dtPOANZ.TableName = "POANZ"

        dtPOANZ.Columns.Add("I__", GetType(Integer))              'Zaehler
        dtPOANZ.Columns.Add("POS", GetType(String))               'Positionszähler für Gruppierung und Sortierung
        dtPOANZ.Columns.Add("LVM", GetType(String))               'LV-Menge
        dtPOANZ.Columns.Add("DIM", GetType(String))               'DimensionW
        dtPOANZ.Columns.Add("KTE", GetType(String))               'KurzTextE
        dtPOANZ.Columns.Add("PST", GetType(String))               'Positionssumme
        dtPOANZ.Columns.Add("EPK", GetType(String))               'EP Kalk
        dtPOANZ.Columns.Add("GP_", GetType(String))               'GP ohne Materialaufschlag
        dtPOANZ.Columns.Add("ART", GetType(String))               'Artikelnummer

        dsANZ.Tables.Add(dtPOANZ)   'S2

        ' One row per KABTL partial service. I__ equals the AnzLinien of the position row written
        ' just before it, and TNR holds the service's NR.
        Dim dtTLANZ As New DataTable
        dtTLANZ.TableName = "TLANZ"

        dtTLANZ.Columns.Add("I__", GetType(Integer))              'Zaehler
        dtTLANZ.Columns.Add("TNR", GetType(Integer))              'Teilleistungsnummer
        dtTLANZ.Columns.Add("POS", GetType(String))               'Positionszähler für Gruppierung und Sortierung
        dtTLANZ.Columns.Add("SNR", GetType(String))               'StammNr
        dtTLANZ.Columns.Add("BEZ", GetType(String))               'Bezeichnung
        dtTLANZ.Columns.Add("DIM", GetType(String))               'Dimension
        dtTLANZ.Columns.Add("STD", GetType(String))               'Zeit
        dtTLANZ.Columns.Add("KOS", GetType(String))               'Kosten
        dtTLANZ.Columns.Add("RAF", GetType(String))               'Rechenformel
        dtTLANZ.Columns.Add("RAL", GetType(String))               'Rechenoperationen

        dsANZ.Tables.Add(dtTLANZ)   'S1

        ' One row per KABEKT cost item. It is tied to its partial service by the pair I__ and TNR,
        ' because I__ alone is shared by all services of one position.
        Dim dtEKANZ As New DataTable
        dtEKANZ.TableName = "EKANZ"

        dtEKANZ.Columns.Add("I__", GetType(Integer))              'Zaehler
        dtEKANZ.Columns.Add("TNR", GetType(Integer))              'Teilleistungsnummer
        dtEKANZ.Columns.Add("POS", GetType(String))               'Positionszähler für Gruppierung und Sortierung
        dtEKANZ.Columns.Add("SNR", GetType(String))               'StammNr
        dtEKANZ.Columns.Add("BEZ", GetType(String))               'Bezeichnung
        dtEKANZ.Columns.Add("DIM", GetType(String))               'Dimension
        dtEKANZ.Columns.Add("KA_", GetType(String))               'Kalk.Cl.
        dtEKANZ.Columns.Add("STD", GetType(String))               'Zeit
        dtEKANZ.Columns.Add("KOS", GetType(String))               'Kosten
        dtEKANZ.Columns.Add("RAF", GetType(String))               'Rechenformel
        dtEKANZ.Columns.Add("RAL", GetType(String))               'Rechenoperationen
        dtEKANZ.Columns.Add("KOF", GetType(String))               'Kostenfaktor
        dtEKANZ.Columns.Add("EST", GetType(String))               'Stunden
        dtEKANZ.Columns.Add("EEP", GetType(String))               'Einzel-EP

        dsANZ.Tables.Add(dtEKANZ)   'S0


        'LESEN KABPOS 

        Dim cmd As New OdbcCommand()
        ' Lower bound for OZ: only rows whose OZ sorts after this constant in the database's
        ' string order are read. ORDER BY OZ keeps each stage heading ahead of its positions,
        ' which the stage subtotals depend on.
        Const oza As String = "   :   :   :   :   :        :999"

        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = oza
            cmd.CommandType = CommandType.Text
            ' dtKABPOS is replaced by a fresh table, so rows from an earlier run are not mixed in.
            daKABPOS.SelectCommand = cmd
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            ' The error is reported through GL.Fehlermeldung, and the routine ends without
            ' building the grid or a file.
            Dim meldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        'Hits/Recs/Lines vorhanden >> Progressbar klar machen
        '----------------------------------------------------

        L_PB_ANZ("EIN", HITS)

        'Declaration Variables
        '---------------------
        Dim oz As String = ""
        Dim menge As Decimal = 0
        Dim menge_dim As String = ""
        Dim lang As String = ""
        Dim kp_tbkz As String = ""
        Dim pos_art As String = ""

        Dim ep_kal As Decimal = 0
        Dim ep_ziel As Decimal = 0
        Dim std_vor As Decimal = 0
        Dim gp As Decimal = 0

        ' gp_sum is the subtotal of the current stage and is reset at each stage heading that
        ' closes a non-zero subtotal. gp_sumges collects every position total and is never reset.
        Dim gp_sum As Decimal = 0
        Dim gp_sumges As Decimal = 0

        Dim i As Integer = 0
        ' Numbers POANZ rows and serves as the link key for child rows. It is raised once per
        ' KABPOS row at the top of the loop and once more for each extra subtotal or blank row.
        Dim AnzLinien As Integer = 0
        Dim k_tnr As Integer = 0
        Dim s_row As Integer = 0

        Dim posinfo As String = ""

        For i = 0 To dtKABPOS.Rows.Count - 1

            AnzLinien = AnzLinien + 1
            UPB.PerformStep()       'Fortschrittsbalken                

            Dim drow As DataRow
            drow = dtKABPOS.Rows(i)

            Dim AnzSatz As Integer = dtKABPOS.Rows.Count

            'String auseinander nehmen und Strukturvariablen bedienen G_XXX
            '--------------------------------------------------------------

            Call KAS113_LSHIFT(CStr(dtKABPOS.Rows(i)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' The status text is refreshed only every 100 rows (i = 100, 200, …) and not for the
            ' first row, which keeps repaints cheap on large projects.
            k_tnr = i Mod 100

            If k_tnr = 0 And i > 0 Then
                iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i) & "' von'" & CStr(AnzSatz) & "'] aktiv...")
                Me.Refresh()
            End If

            ' The raw OZ is the key for the KABTL and KABEKT queries. The POS column instead shows
            ' G_DROZ, which KAS113_LSHIFT set from the same OZ just above.
            oz = iBSStr(dtKABPOS.Rows(i)("OZ"))                    'OZ 

            lang = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim.Replace(vbCrLf, " ")

            kp_tbkz = iBSStr(dtKABPOS.Rows(i)("LANG")).Trim


            ' A KZ_STUFE row is a stage heading. If nothing has been summed since the last
            ' heading, only the heading is written. Otherwise a "***Summe" row, a blank row and
            ' then the heading follow, each on its own line number, and gp_sum starts again at
            ' zero. A stage whose positions add up to exactly 0 therefore gets no subtotal row.
            If iBSBool(dtKABPOS.Rows(i)("KZ_STUFE")) = True Then
                If gp_sum = 0 Then
                    dtPOANZ.Rows.Add(AnzLinien, G_DROZ, "", "", lang, "", "", "")
                Else
                    dtPOANZ.Rows.Add(AnzLinien, "", "", "", "***Summe", "", "", gp_sum.ToString("###,###,##0.000"), "")
                    AnzLinien = AnzLinien + 1
                    dtPOANZ.Rows.Add(AnzLinien, "", "", "", "", "", "", "", "")
                    AnzLinien = AnzLinien + 1
                    dtPOANZ.Rows.Add(AnzLinien, G_DROZ, "", "", lang, "", "", "", "")
                    gp_sum = 0

                End If

            Else

                '_____________NOT KZ_STUFE

                ka_gruppe = iBSStr(dtKABPOS.Rows(i)("GRUPPE")).Trim
                ' Every row that is not a stage is a priced position. ka_gruppe is kept for the
                ' cost type lookups of this position's cost items.
                menge = iBSDec(dtKABPOS.Rows(i)("LV_MENGE"))
                menge_dim = iBSStr(dtKABPOS.Rows(i)("DIM")).Trim
                lang = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim.Replace(vbCrLf, " ")

                ep_kal = iBSDec(dtKABPOS.Rows(i)("EP_KAL"))
                ep_ziel = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL"))
                std_vor = iBSDec(dtKABPOS.Rows(i)("STD_VOR"))

                ' The target price EP_ZIEL wins whenever it is non-zero; otherwise the calculated
                ' EP_KAL is used. The product is rounded to 2 places, away from zero. Example:
                ' quantity 12.5, EP_KAL 3.333, EP_ZIEL 0 gives 41.6625, rounded to 41.66.
                If ep_ziel = 0 Then
                    gp = System.Math.Round(ep_kal * menge, 2, MidpointRounding.AwayFromZero)
                Else
                    gp = System.Math.Round(ep_ziel * menge, 2, MidpointRounding.AwayFromZero)
                End If

                pos_art = ""

                Dim pa_kz As String = iBSStr(dtKABPOS.Rows(i)("POSART")).Trim
                Dim KZ_Z As String = ""
                ' L_LESE_PA is handed the trimmed position kind, and posinfo is tested right after
                ' the call.
                Call L_LESE_PA(pa_kz, posinfo, KZ_Z)

                ' When posinfo is non-empty, the position's total is set to 0, so it adds nothing
                ' to either sum. The ART column then shows BEZEICHNUNG from the first row of
                ' dtKABPOA.
                If posinfo <> "" Then
                    gp = 0

                    pos_art = "***NEP"
                    pos_art = iBSStr(dtKABPOA.Rows(0)("BEZEICHNUNG")).Trim

                End If

                ' Quantity and total are shown with three decimals and the hours and EP_KAL with
                ' two. The custom pattern inserts the current culture's group separator. The sums
                ' take the rounded gp, not the formatted text.
                dtPOANZ.Rows.Add(AnzLinien, G_DROZ, menge.ToString("###,###,##0.000"), menge_dim, lang, std_vor.ToString("###,###,##0.00"), ep_kal.ToString("###,###,##0.00"), gp.ToString("###,###,##0.000"), pos_art)
                gp_sum = gp_sum + gp
                gp_sumges = gp_sumges + gp

                '-------------------------------------------------------------------------------------------------------------------  
                '----------------------------------TEILLEISTUNGEN-------------------------------------------------------------------
                '-------------------------------------------------------------------------------------------------------------------
                Dim x_tnr As Integer = 0
                Dim x_snr As String = ""
                Dim x_bez As String = ""
                Dim x_me As String = ""
                Dim x_kos As String = ""
                Dim x_std As String = ""
                Dim x_raf As String = ""
                Dim x_ral As String = ""
                Dim x_ka As String = ""
                Dim z_kof As String = ""
                Dim z_std As String = ""
                Dim z_kos As String = ""
                Dim z_aarg As String = ""

                Dim z_ektml As Decimal = 0
                Dim z_ektnkos As Decimal = 0
                Dim z_ektbfak As Decimal = 0

                ' The partial services of this one position are read by its raw OZ and ordered by
                ' NR.
                Dim cmdTL As New OdbcCommand()

                Try


                    cmdTL.Parameters.Clear()
                    cmdTL.Connection = cnnPGMKAIBS
                    cmdTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
                    cmdTL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmdTL.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmdTL.Parameters.Add("OZ", OdbcType.Char).Value = oz
                    cmdTL.CommandType = CommandType.Text
                    daKABTL.SelectCommand = cmdTL
                    dtKABTL.Clear()
                    ' A new table per position ensures that only this position's services are
                    ' iterated.
                    dtKABTL = New DataTable
                    daKABTL.Fill(dtKABTL)

                    If dtKABTL.Rows.Count > 0 Then

                        For m = 0 To dtKABTL.Rows.Count - 1

                            x_tnr = iBSInt(dtKABTL.Rows(m)("NR"))
                            x_snr = iBSStr(dtKABTL.Rows(m)("STAMM")).Trim
                            x_bez = iBSStr(dtKABTL.Rows(m)("BEZ")).Trim
                            x_me = iBSStr(dtKABTL.Rows(m)("ME")).Trim
                            ' Costs are formatted to 2 places and hours to 4 places, matching the
                            ' EKT columns below.
                            x_kos = iBSDec(dtKABTL.Rows(m)("KOS")).ToString("###,###,##0.00")
                            x_std = iBSDec(dtKABTL.Rows(m)("STD")).ToString("###,###,##0.0000")
                            x_raf = iBSStr(dtKABTL.Rows(m)("RAF")).Trim
                            x_ral = iBSStr(dtKABTL.Rows(m)("RAL")).Trim

                            ' The unit ME goes into the DIM column. AnzLinien still holds the line
                            ' number of the position row just written, which is what links this
                            ' row to it.
                            dtTLANZ.Rows.Add(AnzLinien, x_tnr, G_DROZ, x_snr, x_bez, x_me, x_std, x_kos, x_raf, x_ral)

                            Dim zbez As String = ""

                            '-------------------------------------------------------------------------------------------------------------------  
                            '------------------------------EINZELKOSTEN-------------------------------------------------------------------------
                            '-------------------------------------------------------------------------------------------------------------------

                            Dim cmdEKT As New OdbcCommand()

                            ' For each partial service, its cost items are read by OZ and TL
                            ' number x_tnr.
                            Try


                                cmdEKT.Parameters.Clear()
                                cmdEKT.Connection = cnnPGMKAIBS
                                cmdEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR"
                                cmdEKT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                cmdEKT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                cmdEKT.Parameters.Add("OZ", OdbcType.Char).Value = oz
                                cmdEKT.Parameters.Add("TL", OdbcType.Int).Value = x_tnr
                                cmdEKT.CommandType = CommandType.Text
                                daKABEKT.SelectCommand = cmdEKT
                                dtKABEKT.Clear()
                                dtKABEKT = New DataTable
                                daKABEKT.Fill(dtKABEKT)

                                If dtKABEKT.Rows.Count > 0 Then

                                    For s = 0 To dtKABEKT.Rows.Count - 1

                                        ' x_snr and menge_dim are overwritten with the cost item's
                                        ' own values. x_tnr stays unchanged, so the EKANZ row
                                        ' keeps pointing at its partial service.
                                        x_snr = iBSStr(dtKABEKT.Rows(s)("STAMM")).Trim
                                        zbez = iBSStr(dtKABEKT.Rows(s)("BEZ")).Trim
                                        menge_dim = iBSStr(dtKABEKT.Rows(s)("ME")).Trim
                                        x_ka = iBSStr(dtKABEKT.Rows(s)("KA")).Trim

                                        ' KAS210_LEKA resolves the position's group and the item's
                                        ' cost type to a row index in dtKABKOA_ALLE. The net
                                        ' hourly rate is ML × BFAK rounded to 2 places, e.g. 45.50
                                        ' × 1.2 = 54.60.
                                        Call KAS210_LEKA(ka_gruppe, x_ka, s_row)
                                        z_ektml = iBSDec(dtKABKOA_ALLE.Rows(s_row)("ML"))                                                                           'Lohnnebenkostenmultiplikator KOA.
                                        z_ektbfak = iBSDec(dtKABKOA_ALLE.Rows(s_row)("BFAK"))                                                                        'Buchungsfaktor
                                        z_ektnkos = System.Math.Round(z_ektml * z_ektbfak, 2, MidpointRounding.AwayFromZero)       'Netto-MLN-Kosten (NBLN)
                                        z_aarg = iBSStr(dtKABKOA_ALLE.Rows(s_row)("KBEZ")).Trim                                         'Arg.lang für Kostenart 
                                        ' The Kalk. column text becomes "KA:KBEZ", with a
                                        ' bracketed factor or rate added in the branch below.
                                        x_ka = x_ka & ":" & z_aarg

                                        ' With zero hours the item is cost-based: KOS × BFAK × FAK
                                        ' / KOF / LEI, rounded to two places. For example, 100 ×
                                        ' 1.1 × 2 / 1 / 4 = 55.00. A zero KOF or LEI throws here.
                                        ' The catch below then reports the error and leaves the
                                        ' routine.
                                        If iBSDec(dtKABEKT.Rows(s)("STD")) = 0 Then
                                            x_std = ""
                                            z_std = ""
                                            x_kos = iBSDec(dtKABEKT.Rows(s)("KOS")).ToString("###,###,##0.00")

                                            ' Cost-based items show BFAK itself to six decimals,
                                            ' since it is the factor applied to KOS.
                                            x_ka = x_ka & " [" & z_ektbfak.ToString("##0.000000") & "]"

                                            z_kos = System.Math.Round(iBSDec(dtKABEKT.Rows(s)("KOS")) * z_ektbfak * iBSDec(dtKABEKT.Rows(s)("FAK")) / iBSDec(dtKABEKT.Rows(s)("KOF")) / iBSDec(dtKABEKT.Rows(s)("LEI")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                                        Else
                                            ' For hour-based items, the hours are STD × FAK / KOF
                                            ' / LEI to 4 places, and the cost is STD × net rate ×
                                            ' FAK / KOF / LEI to 2 places. Example: STD 2, rate
                                            ' 60.00, FAK 1, KOF 1, LEI 2 gives 1.0000 h and 60.00.
                                            ' Here too a zero KOF or LEI throws into the catch
                                            ' below.
                                            x_std = iBSDec(dtKABEKT.Rows(s)("STD")).ToString("###,###,##0.0000")
                                            x_kos = ""
                                            ' Hour-based items show the net hourly rate in euros
                                            ' in the brackets.
                                            x_ka = x_ka & " [" & z_ektnkos.ToString("###,###,##0.00") & " €]"
                                            z_std = System.Math.Round(iBSDec(dtKABEKT.Rows(s)("STD")) * iBSDec(dtKABEKT.Rows(s)("FAK")) / iBSDec(dtKABEKT.Rows(s)("KOF")) / iBSDec(dtKABEKT.Rows(s)("LEI")), 4, MidpointRounding.AwayFromZero).ToString("###,###,##0.0000")
                                            z_kos = System.Math.Round(iBSDec(dtKABEKT.Rows(s)("STD")) * z_ektnkos * iBSDec(dtKABEKT.Rows(s)("FAK")) / iBSDec(dtKABEKT.Rows(s)("KOF")) / iBSDec(dtKABEKT.Rows(s)("LEI")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")


                                        End If

                                        x_raf = iBSStr(dtKABEKT.Rows(s)("RAF")).Trim
                                        x_ral = iBSStr(dtKABEKT.Rows(s)("RAL")).Trim
                                        z_kof = iBSDec(dtKABEKT.Rows(s)("KOF")).ToString("###,###,##0.0000")
                                        zbez = iBSStr(dtKABEKT.Rows(s)("BEZ")).Trim
                                        zbez = iBSStr(dtKABEKT.Rows(s)("BEZ")).Trim


                                        ' The values follow the EKANZ column order: KA_ gets the
                                        ' built label, STD and KOS the raw figures, EST and EEP
                                        ' the adjusted hours and cost.
                                        dtEKANZ.Rows.Add(AnzLinien, x_tnr, G_DROZ, x_snr, zbez, menge_dim, x_ka, x_std, x_kos, x_raf, x_ral, z_kof, z_std, z_kos)


                                    Next

                                End If

                            Catch ex As Exception
                                ' A failing cost item query or calculation is reported and leaves
                                ' the whole routine, so the partly filled tables are neither bound
                                ' nor exported.
                                Dim meldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                                Exit Sub

                            Finally
                                If Not cmdEKT Is Nothing Then
                                    cmdEKT.Dispose()
                                End If
                            End Try

                        Next

                    End If


                Catch ex As Exception
                    ' The same as for cost items: a failure while reading partial services ends
                    ' the routine without a grid or a file.
                    Dim meldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub

                Finally
                    If Not cmdTL Is Nothing Then
                        cmdTL.Dispose()
                    End If
                End Try

            End If

        Next

        ' After the loop the last stage always gets its "***Summe" row, even when it is 0,
        ' followed by "***Gesamt". Example: stage A with 10.00 + 5.50 and stage B with 20.00 gives
        ' 15.500 before B's heading, then 20.000 and 35.500 at the end.
        AnzLinien = AnzLinien + 1
        dtPOANZ.Rows.Add(AnzLinien, "", "", "", "***Summe", "", "", gp_sum.ToString("###,###,##0.000"), "")
        AnzLinien = AnzLinien + 1
        dtPOANZ.Rows.Add(AnzLinien, "", "", "", "***Gesamt", "", "", gp_sumges.ToString("###,###,##0.000"), "")

        L_PB_ANZ("AUS", 0)

        'Beziehung zwischen den beiden aufbauen
        '--------------------------------------

        Dim parentColumnsS2_S1(0) As DataColumn
        Dim childColumnsS2_S1(0) As DataColumn
        Dim relTP As DataRelation

        ' Links each position to its partial services by I__. Adding the relation also sets a
        ' unique constraint on POANZ.I__, which holds because AnzLinien is raised before every
        ' POANZ row.
        parentColumnsS2_S1(0) = dsANZ.Tables("POANZ").Columns("I__")
        childColumnsS2_S1(0) = dsANZ.Tables("TLANZ").Columns("I__")

        relTP = New DataRelation("S2_S1", parentColumnsS2_S1, childColumnsS2_S1)
        dsANZ.Relations.Add(relTP)


        ' Partial services to cost items use the pair I__ and TNR, because one position's services
        ' share I__. The parent pair must be unique, so KABTL NR values repeated within one OZ
        ' would make Relations.Add throw here, outside any handler.
        Dim parentColumnsS1_S0(1) As DataColumn
        Dim childColumnsS1_S0(1) As DataColumn
        Dim relPS As DataRelation

        parentColumnsS1_S0(0) = dsANZ.Tables("TLANZ").Columns("I__")
        childColumnsS1_S0(0) = dsANZ.Tables("EKANZ").Columns("I__")

        parentColumnsS1_S0(1) = dsANZ.Tables("TLANZ").Columns("TNR")
        childColumnsS1_S0(1) = dsANZ.Tables("EKANZ").Columns("TNR")


        relPS = New DataRelation("S1_S0", parentColumnsS1_S0, childColumnsS1_S0)
        dsANZ.Relations.Add(relPS)

        'Anzeige im Grid
        '---------------

        DRANZ.DataSource = dsANZ
        DRANZ.PerformAction(CType(30, UltraGridAction), False, False)

        ' In edit mode the grid fills the form, and a single OK prompt tells the user to edit and
        ' then export. The routine ends here, so the file export below runs only when DranzMerker
        ' is False.
        If DranzMerker = True Then
            DRANZ.Show()
            Me.Refresh()
            DRANZ.Dock = DockStyle.Fill


            ASKText = ""
            ' PutItemID fills the text slots T0–T5 and the button slots B0–B5 of ASKText; unused
            ' slots are set to empty strings.
            Call PutItemID(ASKText, "T0", "Bearbeiten Sie jetzt die Ausgabe, dann mit OK ausgeben.")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")

            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")

            Call PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            Call ASK()

            Exit Sub

        End If

        ' Without a TMPDIR value no output path can be built, so the user is told and the routine
        ' stops.
        If TMPDIR = "" Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")

            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")

            Call PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            Call ASK()
            Exit Sub

        End If


        'Ausgabedatei aufbauen
        '_____________________

        outFile = TMPDIR & BENUTZER & ".xls"


        ' A Bauakte entry replaces the temp path with a file in the project folder, named after
        ' the current time and the user.
        If _ba <> "" Then

            iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
            Me.Refresh()

            Dim R_A As Integer = 0

            ' Each time part is turned into a string and padded to two digits by putting "0" in
            ' front. For example, month 3 becomes "03", which gives names like
            ' YYYY_MM_DD__HH_MM_EKT-Kalkulation_[user].xls.
            Dim x_monat As String = System.DateTime.Now.Month
            R_A = x_monat.Length
            If R_A = 1 Then
                x_monat = 0 & x_monat
            End If
            Dim x_tag As String = System.DateTime.Now.Day
            R_A = x_tag.Length
            If R_A = 1 Then
                x_tag = 0 & x_tag
            End If

            Dim x_stunde As String = System.DateTime.Now.Hour
            R_A = x_stunde.Length
            If R_A = 1 Then
                x_stunde = 0 & x_stunde
            End If
            Dim x_minute As String = System.DateTime.Now.Minute
            R_A = x_minute.Length
            If R_A = 1 Then
                x_minute = 0 & x_minute
            End If

            Dim x_file As String = System.DateTime.Now.Year & "_" & x_monat & "_" & x_tag & "__" & x_stunde & "_" & x_minute
            outFile = BAUAKTE_PROJEKT & "\" & x_file & "_EKT-Kalkulation_[" & BENUTZER & "].xls"

            ' The project folder is created on first use, so the export does not fail on a missing
            ' directory.
            If Directory.Exists(BAUAKTE_PROJEKT) = False Then
                Directory.CreateDirectory(BAUAKTE_PROJEKT)
            End If

        End If

        ' The wait cursor stays until the status reset at the end, which runs after both a
        ' successful and a failed export.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            ' Any existing file of the same name is deleted first. If that fails, for example
            ' because the file is still open, the user is warned and the export below is still
            ' attempted.
            If File.Exists(outFile) = True Then
                File.Delete(outFile)
            End If
        Catch ex As Exception
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Die Datei '" & outFile & "'kann nicht geöffnet werden!")
            Call PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")

            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")

            Call PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            Call ASK()
        End Try

        Try

            ' The grid is exported with its nested bands built from the two relations, and Excel
            ' is then started with the path in quotes so paths containing spaces stay one
            ' argument.
            iBS_SetStatusText("Starten von Excel aktiv...[-->" + outFile + "]")

            Me.Refresh()

            '-----------------------------------------------------------------

            UltraGridExcelExporter.Export(DRANZ, outFile)

            '-----------------------------------------------------------------

            Process.Start("excel.exe", """" & outFile & """")

        Catch ex As Exception
            ' A failure in either the export or the Excel start shows the same message, and the
            ' routine goes on to reset the status text and cursor.
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Die Datei '" & outFile & "'kann nicht geöffnet werden!")
            Call PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")

            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")

            Call PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            Call ASK()

        End Try

        ' Clears the progress text and restores the normal cursor on the export path; the early
        ' exits above never set the wait cursor.
        iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

    End Sub

#End Region

End Class
