' Holds two routines of the KABTK215 form that work on partial services of a position and the cost
' types behind them. L_ANZ_TL picks the entry mode for a position. In mode "E" it hands off to
' L_TLEKT_ANZ. Otherwise it fills the TLEIN grid from KABTL and calls L_ANZ_EKT for each row.
' L_RECHNEN_TLEKT prices each cost-type row of EKTTL and writes the totals into the active TLEKT
' row. Both routines share dtKABKOA_ALLE, which must be loaded before L_RECHNEN_TLEKT indexes it
' (L_ANZ_TL loads it when it is empty), and both use BAR_Global.DollarStatus as the signal that a
' lookup failed.
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports System.Resources
Imports Infragistics.Win.UltraWinEditors.ButtonBase

Imports GL.UFModule
Imports GL.EKP
Imports GL.Finanzen
Imports GL.GLModule
Imports iBS4Win
Imports GL.DateTimeFunc
Imports GL.Allgemein
Imports GL.MailModule
Imports GL.PERChkModule
Imports GL.PERDateTimeFunc
Imports GL.UFModule_i
Imports System.Drawing
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '**************************************************************************************************
    ' Beschreibung:      KABEKT  EINGABE EINZELKOSTEN
    '**************************************************************************************************

#Region "Felder"

#Region "TableAdapters"

#End Region

#Region "DataTable"

#End Region

#End Region

#Region "Controls"

#End Region

#Region "L_RECHNEN_TLEKT"

    Sub L_RECHNEN_TLEKT(_tnr As Integer)
        '--------------------------------------------------------------------------------
        'die Teilleistung wird errechnet

        '******************************************************************************
        'Änderungen :
        '******************************************************************************

        Dim ind As Integer
        Dim ka As String
        Dim art As String
        Dim mit_fak As String
        Dim mit_lei As String
        Dim ml As Decimal
        Dim zfak As Decimal
        Dim bfak As Decimal
        Dim Preis_fak As Decimal
        Dim faktor As Decimal
        Dim faktor_ka As Decimal
        Dim eingabe As Decimal
        Dim leistung As Decimal
        Dim leistung_ka As Decimal
        Dim STD_KOS As Decimal
        Dim STD_KOS_summe As Decimal
        Dim Preis_summe As Decimal

        Preis_summe = 0
        STD_KOS_summe = 0

        ' FAK and LEI of the active TLEKT row are the overall factor and performance. A 0 in
        ' either is treated as 1, so neither divisor below can ever be zero.
        faktor = iBSDec(TLEKT.ActiveRow.Cells("FAK").Value)
        If faktor = 0 Then faktor = 1
        leistung = iBSDec(TLEKT.ActiveRow.Cells("LEI").Value)
        If leistung = 0 Then leistung = 1
        '----- DEFINIEREN DER ENTWICKLUNGSLEISTUNG
        Dim loc_hsmm As Decimal
        ' The start values are kept because faktor and leistung are overwritten for each row whose
        ' cost type has MIT_FAK or MIT_LEI turned off.
        loc_hsmm = leistung
        Dim loc_fak As Decimal = faktor

        ' Only rows with a non-zero EIN and a cost type KA_ are priced and summed. Other rows keep
        ' the STD and EP_ they already show and add nothing to the totals.
        For Each u_row As UltraGridRow In EKTTL.Rows
            eingabe = iBSDec(u_row.Cells("EIN").Value)
            ka = iBSStr(u_row.Cells("KA_").Value).Trim
            If eingabe <> 0 And ka <> "" Then

                ' ind is then used as the row index into dtKABKOA_ALLE, so that table must already
                ' be loaded.
                KAS210.KAS210_LEKA(AktuelleGruppe, ka, ind)
                ' A negative status means the cost type was not found. The message is shown and
                ' the status is reset to 0. The calculation stops, and the active row keeps its
                ' previous price and hours.
                If BAR_Global.DollarStatus < 0 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Die Kostenart '" & ka & "' [Gruppe=" & AktuelleGruppe & "] 'ist nicht vorhanden!")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "F")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    ' Rows handled earlier in this loop have already had their new STD and EP_
                    ' written before this exit.
                    Exit Sub
                End If

                ' An empty KOF is stored as "1", so the row is priced with a price factor of 1.
                If u_row.Cells("KOF").Value = "" Then
                    Preis_fak = iBSDec(u_row.Cells("KOF").Value)
                    u_row.Cells("KOF").Value = "1"
                End If

                Preis_fak = iBSDec(u_row.Cells("KOF").Value)
                faktor_ka = iBSDec(u_row.Cells("FAK").Value)
                leistung_ka = iBSDec(u_row.Cells("LEI").Value)
                ' A zero row performance becomes 1 so that the division below stays defined.
                If leistung_ka = 0 Then leistung_ka = 1

                ' ART chooses the formula below. MIT_FAK and MIT_LEI decide whether factors and
                ' performances take part at all.
                art = iBSStr(dtKABKOA_ALLE.Rows(ind)("ART")).Trim
                mit_fak = "T"
                If iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_FAK")) = False Then mit_fak = "F"
                mit_lei = "T"
                If iBSBool(dtKABKOA_ALLE.Rows(ind)("MIT_LEI")) = False Then mit_lei = "F"
                ml = iBSDec(dtKABKOA_ALLE.Rows(ind)("ML"))
                zfak = iBSDec(dtKABKOA_ALLE.Rows(ind)("ZFAK"))
                bfak = iBSDec(dtKABKOA_ALLE.Rows(ind)("BFAK"))
                ' STD_KOS is ML times BFAK rounded to 2 places away from zero. For example, ML 40
                ' and BFAK 1.5 give 60.00.
                STD_KOS = Math.Round(ml * bfak, 2, MidpointRounding.AwayFromZero)

                Dim k_preis As Decimal = 0
                Dim k_std_kos As Decimal = 0

                If leistung_ka = 0 Then leistung_ka = 1
                If leistung = 0 Then leistung = 1
                ' Performance and factor are put back from loc_hsmm and loc_fak for every row.
                leistung = loc_hsmm
                faktor = loc_fak
                ' A cost type without MIT_FAK ignores both the overall and the row factor, and one
                ' without MIT_LEI ignores both performances.
                If mit_fak = "F" Then faktor = 1
                If mit_lei = "F" Then leistung = 1
                If mit_fak = "F" Then faktor_ka = 1
                If mit_lei = "F" Then leistung_ka = 1

                If art = "S" Then 'aus Schwankung

                    ' Worked example: EIN 2, KOF 1, STD_KOS 60, row factor 1, overall factor 2,
                    ' row performance 1, overall performance 4. The price is 2 × 1 × 60 × 1 × 2 /
                    ' 4 = 60.00 and the hours are 2 × 1 × 1 × 2 / 4 = 1.0000.
                    k_preis = Math.Round(eingabe * Preis_fak * STD_KOS * faktor_ka * faktor / (leistung_ka * leistung), 2, MidpointRounding.AwayFromZero)
                    k_std_kos = Math.Round(eingabe * Preis_fak * faktor_ka * faktor / (leistung_ka * leistung), 4, MidpointRounding.AwayFromZero)
                Else
                    ' For other types the price uses BFAK directly and no hours are recorded. With
                    ' the same inputs and BFAK 1.5 the price is 2 × 1.5 × 2 / 4 = 1.50.
                    k_preis = Math.Round(eingabe * Preis_fak * bfak * faktor_ka * faktor / (leistung_ka * leistung), 2, MidpointRounding.AwayFromZero)
                    k_std_kos = 0
                End If

                u_row.Cells("STD").Value = k_std_kos
                u_row.Cells("EP_").Value = k_preis
                Preis_summe = Preis_summe + k_preis
                STD_KOS_summe = STD_KOS_summe + k_std_kos

            End If
        Next

        ' The totals reach the active TLEKT row only when every priced row found its cost type.
        TLEKT.ActiveRow.Cells("EP_").Value = Preis_summe
        TLEKT.ActiveRow.Cells("STD").Value = STD_KOS_summe
        If STD_KOS_summe = 0 Then TLEKT.ActiveRow.Cells("STD").Value = 0

    End Sub

#End Region


#Region "L_ANZ_TL"

    ''' <summary>
    ''' _oz is the position. Its partial services are shown either through L_TLEKT_ANZ or in the
    ''' TLEIN grid.
    ''' </summary>
    Private Sub L_ANZ_TL(ByRef _oz As String)
        '------------------------------------------------------
        'Anzeigen der Teilleistungen
        '------------------------------------------------------

        Dim i As Integer

        POSITION_REF = _oz

        '****** Teilleistungen mit Kostensaetzen in Liste speichern
        If dtKABKOA_ALLE.Rows.Count = 0 Then L_HOLE_KA()

        ' With automatic mode on, the entry mode is derived from KABEKT. With it off,
        ' ErfassungsArt keeps its previous value.
        If tsm_EKT_AUTO.Checked = True Then

            Dim cmd As New Odbc.OdbcCommand
            Try
                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMKAIBS
                ' The query targets KABEKT rows of the position whose KA is not a single digit 1
                ' to 9. ExecuteScalar returns the first column of the first row, and the second
                ' query is set up only when iBSInt of that value is 0.
                cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KA <> '1' AND KA <> '2' AND KA <> '3' AND KA <> '4' AND KA <> '5' AND KA <> '6' AND KA <> '7' AND KA <> '8' AND KA <> '9'"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                cmd.CommandType = CommandType.Text
                daKABEKT.SelectCommand = cmd
                If iBSInt(cmd.ExecuteScalar) = 0 Then
                    cmd.Parameters.Clear()
                    cmd.Connection = cnnPGMKAIBS
                    ' The second query targets rows where FAK, LEI or KOF differs from 1.
                    cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND (FAK <> 1 OR LEI <> 1 OR KOF <> 1)"
                    cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                    cmd.CommandType = CommandType.Text
                    daKABEKT.SelectCommand = cmd
                End If
                ' This executes whichever query cmd holds at this point. A result of 0 selects
                ' mode "T" and hides Panel_EKT, and any other result selects "E".
                If iBSInt(cmd.ExecuteScalar) = 0 Then
                    ErfassungsArt = "T"
                    Panel_EKT.Hide()
                Else
                    ErfassungsArt = "E"
                    Panel_EKT.Show()
                End If
            Catch ex As Exception
                ' On an error the exception and stack trace go to Fehlermeldung, and the method
                ' returns before anything is displayed.
                Dim st As New StackTrace()
                Dim FM As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                If Not cmd Is Nothing Then cmd.Dispose()
            End Try

        End If

        If ErfassungsArt = "E" Then
            L_TLEKT_ANZ(_oz)
            Exit Sub
        End If

        tl_gesperrt = ""
        If TLEIN.Enabled = False Then TLEIN.Enabled = True
        L_TLINI()

        Dim sum_EKP As Decimal
        Dim sum_KAX As Decimal
        sum_EKP = 0
        sum_KAX = 0

        Dim cmd1 As New Odbc.OdbcCommand
        Try
            cmd1.Parameters.Clear()
            cmd1.Connection = cnnPGMKAIBS
            cmd1.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
            cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd1.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmd1.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmd1

            ' The old table is emptied before a new one replaces it, so any code still holding the
            ' old reference sees no rows.
            dtKABTL.Clear()
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

            ' A position without partial services leaves TLEIN as L_TLINI set it up.
            If dtKABTL.Rows.Count = 0 Then Exit Sub

            WieVorPos = LEPO
            KAS113.KAS113_LSHIFT(WieVorPos, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' G_DROZ, as it stands after KAS113_LSHIFT, is shown as the "Wie Vor Position" text.
            WieVorPosition.Value = "Wie Vor Position: " & G_DROZ

            ' anzeigen der Formulare
            For i = 0 To dtKABTL.Rows.Count - 1
                ' Row i of dtKABTL fills row i of TLEIN, so TLEIN must have at least as many rows.
                ' An index past its end raises an exception that the Catch reports.
                TLEIN.Rows(i).Cells("NR_").Value = iBSStr(dtKABTL.Rows(i)("NR")).Trim
                TLEIN.Rows(i).Cells("SNR").Value = iBSStr(dtKABTL.Rows(i)("STAMM")).Trim
                TLEIN.Rows(i).Cells("BEZ").Value = iBSStr(dtKABTL.Rows(i)("BEZ")).Trim
                TLEIN.Rows(i).Cells("ME_").Value = iBSStr(dtKABTL.Rows(i)("ME")).Trim
                TLEIN.Rows(i).Cells("RAF").Value = iBSStr(dtKABTL.Rows(i)("RAF")).Trim
                TLEIN.Rows(i).Cells("RAL").Value = iBSStr(dtKABTL.Rows(i)("RAL")).Trim
                TLEIN.Rows(i).Cells("FAK").Value = iBSDec(dtKABTL.Rows(i)("FAK"))
                TLEIN.Rows(i).Cells("LEI").Value = iBSDec(dtKABTL.Rows(i)("LEI"))
                TLEIN.Rows(i).Cells("STD").Value = iBSDec(dtKABTL.Rows(i)("STD")).ToString("###,###,##0.0000")
                If iBSDec(dtKABTL.Rows(i)("STD")) = 0 Then
                    TLEIN.Rows(i).Cells("EPS").Value = ""
                    TLEIN.Rows(i).Cells("K1B").Value = 0
                Else
                    ' Math.Round without a mode rounds half to even. A product of 10.125 gives
                    ' 10.12 here, where L_RECHNEN_TLEKT's away-from-zero rounding would give
                    ' 10.13.
                    TLEIN.Rows(i).Cells("EPS").Value = Math.Round(iBSDec(dtKABTL.Rows(i)("STD")) * k1_mlb, 2).ToString("###,###,##0.00")
                    TLEIN.Rows(i).Cells("K1B").Value = Math.Round(iBSDec(dtKABTL.Rows(i)("STD")) * k1_mlb, 2)
                End If
                TLEIN.Rows(i).Cells("EP_").Value = iBSDec(dtKABTL.Rows(i)("KOS")).ToString("###,###,##0.00")
                ' Zero hours or cost show as blank. RAF and RAL are blanked when FAK or LEI is 0
                ' or 1, the values L_RECHNEN_TLEKT treats as no change.
                If iBSDec(dtKABTL.Rows(i)("STD")) = 0 Then TLEIN.Rows(i).Cells("STD").Value = ""
                If iBSDec(dtKABTL.Rows(i)("KOS")) = 0 Then TLEIN.Rows(i).Cells("EP_").Value = ""
                If iBSDec(dtKABTL.Rows(i)("FAK")) = 0 Or iBSDec(dtKABTL.Rows(i)("FAK")) = 1 Then TLEIN.Rows(i).Cells("RAF").Value = ""
                If iBSDec(dtKABTL.Rows(i)("LEI")) = 0 Or iBSDec(dtKABTL.Rows(i)("LEI")) = 1 Then TLEIN.Rows(i).Cells("RAL").Value = ""
                Dim nr As Integer = iBSInt(dtKABTL.Rows(i)("NR"))
                ' sum_KAX is set to 0 only once, before the loop, and its value after L_ANZ_EKT is
                ' what this row displays.
                L_ANZ_EKT(_oz, nr, i, sum_KAX)
                ' A negative status stops the display, so row i gets no KOX or ZUL and the later
                ' rows stay unfilled.
                If BAR_Global.DollarStatus < 0 Then
                    Exit Sub
                End If
                TLEIN.Rows(i).Cells("KOX").Value = sum_KAX.ToString("###,###,##0.00")
                ' ZUL is the row cost KOS minus sum_KAX. For example, 150.00 − 120.00 shows as
                ' 30.00.
                TLEIN.Rows(i).Cells("ZUL").Value = (iBSDec(dtKABTL.Rows(i)("KOS")) - sum_KAX).ToString("###,###,##0.00")
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmd1 Is Nothing Then cmd1.Dispose()
        End Try

    End Sub

#End Region

End Class
