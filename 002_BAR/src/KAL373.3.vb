Imports System.Data.Odbc
Imports CustomExtensions
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports UT41
Imports L
Imports GL

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Deklaration

    ' Globale Deklarationen



    Private Sub L_GR100(ByRef _rwv As DataRowView)

        ' Per-position values; they are added into the shared totals after the optional detail row
        ' is built.
        Dim SOL_M As Decimal = 0.0
        Dim IST_M As Decimal = 0.0
        Dim SOL_BTR As Decimal = 0.0
        Dim IST_BTR As Decimal = 0.0
        Dim SOL_STD As Decimal = 0.0
        Dim IST_STD As Decimal = 0.0

        ' Only the detail row depends on CB_MIT_PE; the totals below are added whether or not it
        ' is checked.
        If CB_MIT_PE.Checked = True Then

            ' Ausgabedaten
            KAS113.KAS113_LSHIFT(CStr(_rwv!OZ__), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                       G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)


            ' Positionsdaten anzeigen
            Dim drl As DataRow

            drl = LLDRUCK.Tables("DATEN").NewRow
            drl!Verbindung = "Daten"

            ' "X100" marks the row for the sums-only layout; otherwise it is a normal "100" detail
            ' row.
            If CB_NURSU.Checked = True Then
                drl!GRUPPE = "X100"
            Else
                drl!GRUPPE = "100"
            End If

            '  Wenn NICHT Hauptprojekt ist und es hat KEINEN IST Menge ist keien normale 100 OZ bei 'Nur Summen' 
            If iBSStr(_rwv!PN__).Trim <> Hauptprojekt And iBSDec(_rwv("IST_")) = 0 Then
                drl!GRUPPE = "X100"
            End If

            ' The display OZ gets the row's own DROZ appended after " | " only when one is
            ' present.
            If iBSStr(_rwv("DROZ")).Trim = "" Then
                drl!OZ = G_DROZ
            Else
                drl!OZ = G_DROZ & " | " & iBSStr(_rwv("DROZ")).Trim
            End If

            drl!OZ_mit_Projektnummer = G_DROZ & " | " & iBSStr(_rwv("PN__")).Trim

            ' With DANZ_UP at zero, the project-number variant is the same as the plain OZ.
            If DANZ_UP = 0 Then
                drl!OZ_mit_Projektnummer = drl!OZ
            End If


            drl!Projektnummer = iBSStr(_rwv("PN__")).Trim
            drl!Kurztext = iBSStr(_rwv("TEXT")).Trim

            ' Kurztext_30 is the trimmed text cut to its first 30 characters, for narrow layouts.
            If iBSStr(_rwv("TEXT")).Trim.Length > 30 Then
                drl!Kurztext_30 = iBSStr(_rwv("TEXT")).Trim.Substring(0, 30)
            Else
                drl!Kurztext_30 = iBSStr(_rwv("TEXT")).Trim
            End If

            drl!ME = iBSStr(_rwv("ME__")).Trim
            drl!Positionsart_Kurz = iBSStr(_rwv("PA__")).Trim
            drl!Sollmenge = iBSDec(_rwv("SOLL")).ToString("###,###,##0.000")
            drl!Istmenge = iBSDec(_rwv("IST_")).ToString("###,###,##0.000")
            ' Differences are read back from the stored three-decimal texts. Example: Soll 10, Ist
            ' 12 gives 2.000 and, below, 20.00 percent.
            drl("Soll-Ist_Menge") = (iBSDec(drl!Istmenge) - iBSDec(drl!Sollmenge)).ToString("###,###,##0.000")

            ' A zero Soll quantity leaves the percentage column unset instead of dividing by zero.
            If iBSDec(drl!Sollmenge) <> 0 Then
                drl("Soll-Ist_Menge_Pro") = Math.Round(((iBSDec(drl!Istmenge) - iBSDec(drl!Sollmenge)) * 100) / iBSDec(drl!Sollmenge), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            End If

            ' Amount is quantity times EPFA, rounded to cents away from zero: 3.5 × 2.345 = 8.2075
            ' gives 8.21.
            drl!Sollbetrag = Math.Round(iBSDec(_rwv("SOLL")) * iBSDec(_rwv("EPFA")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            drl!Istbetrag = Math.Round(iBSDec(_rwv("IST_")) * iBSDec(_rwv("EPFA")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

            ' The amount difference is Soll minus Ist, so a positive value means actual below
            ' target. Soll 100, Ist 80 gives 20.00 and 20.00 percent.
            drl("Soll-Ist_Betrag") = ((iBSDec(drl!Istbetrag) - iBSDec(drl!Sollbetrag)) * -1).ToString("###,###,##0.00")

            If iBSDec(drl!Sollbetrag) <> 0 Then
                drl("Soll-Ist_Betrag_Pro") = Math.Round(((-1 * (iBSDec(drl!Istbetrag) - iBSDec(drl!Sollbetrag))) * 100) / iBSDec(drl!Sollbetrag), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            End If

            LLDRUCK.Tables("DATEN").Rows.Add(drl)

        End If

        ' Werte alle 'Normal / 'D' Positionen)
        SOL_M = iBSDec(_rwv("SOLL"))
        ' These use the same rounding as the detail row, so printed rows and totals agree.
        IST_M = iBSDec(_rwv("IST_"))
        SOL_BTR = Math.Round(iBSDec(_rwv("SOLL")) * iBSDec(_rwv("EPFA")), 2, MidpointRounding.AwayFromZero)
        IST_BTR = Math.Round(iBSDec(_rwv("IST_")) * iBSDec(_rwv("EPFA")), 2, MidpointRounding.AwayFromZero)

        ' DOZ_* collect the current group; L_GR108 reports and clears them.
        DOZ_M_SOL += SOL_M
        DOZ_M_IST += IST_M
        DOZ_B_SOL += SOL_BTR
        DOZ_B_IST += IST_BTR
        ' Each rounded amount goes into the grand total and all five level sums at once. L_GR110
        ' clears only the S1 sums here.
        DSUM_GS_SOL += SOL_BTR
        DSUM_S5_SOL += SOL_BTR
        DSUM_S4_SOL += SOL_BTR
        DSUM_S3_SOL += SOL_BTR
        DSUM_S2_SOL += SOL_BTR
        DSUM_S1_SOL += SOL_BTR
        DSUM_GS_IST += IST_BTR
        DSUM_S5_IST += IST_BTR
        DSUM_S4_IST += IST_BTR
        DSUM_S3_IST += IST_BTR
        DSUM_S2_IST += IST_BTR
        DSUM_S1_IST += IST_BTR
        ' Hours are quantity times STD_, each rounded to two places before they are added.
        SOL_STD = iBSDec(_rwv("SOLL")) * iBSDec(_rwv("STD_"))
        SOL_STD = Math.Round(SOL_STD, 2, MidpointRounding.AwayFromZero)
        IST_STD = iBSDec(_rwv("IST_")) * iBSDec(_rwv("STD_"))
        IST_STD = Math.Round(IST_STD, 2, MidpointRounding.AwayFromZero)
        DSTD_GS_SOL += SOL_STD
        DSTD_S5_SOL += SOL_STD
        DSTD_S4_SOL += SOL_STD
        DSTD_S3_SOL += SOL_STD
        DSTD_S2_SOL += SOL_STD
        DSTD_S1_SOL += SOL_STD
        DSTD_GS_IST += IST_STD
        DSTD_S5_IST += IST_STD
        DSTD_S4_IST += IST_STD
        DSTD_S3_IST += IST_STD
        DSTD_S2_IST += IST_STD
        DSTD_S1_IST += IST_STD

        ' Form-wide totals; nothing here resets them.
        Me.Sol_B += SOL_BTR
        Me.Ist_B += IST_BTR
        Me.Sol_H += SOL_STD
        Me.Ist_H += IST_STD

    End Sub

    Private Sub L_GR108()

        Try

            ' With CB_NUR_VOB, a group whose Ist quantity is within ±10 % of Soll is dropped. Soll
            ' 100 gives bounds 90 to 110, so Ist 95 clears DOZ_* and leaves without a row. With
            ' Soll 0 both bounds are 0, so only Ist 0 is dropped.
            If CB_NUR_VOB.Checked = True Then

                Dim DSOLL_MGRENZE_NIEDRIG As Decimal = 0.0
                Dim DSOLL_MGRENZE_HOCH As Decimal = 0.0

                DSOLL_MGRENZE_HOCH = Convert.ToDouble(DOZ_M_SOL) * 1.1
                DSOLL_MGRENZE_NIEDRIG = Convert.ToDouble(DOZ_M_SOL) * 0.9

                If DOZ_M_IST >= DSOLL_MGRENZE_NIEDRIG And DOZ_M_IST <= DSOLL_MGRENZE_HOCH Then
                    DOZ_M_SOL = 0
                    DOZ_M_IST = 0
                    DOZ_B_SOL = 0
                    DOZ_B_IST = 0
                    Exit Sub
                End If

            End If

        Catch ex As Exception

        End Try


        ' Without a start OZ no row is written and the early exit skips the reset at the end, so
        ' DOZ_* carry over.
        If DSTART_OZ = "" Then
            Exit Sub
        End If

        KAS113.KAS113_LSHIFT(DSTART_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                       G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)


        ' Positionsdaten anzeigen
        Dim drl As DataRow

        drl = LLDRUCK.Tables("DATEN").NewRow
        drl!Verbindung = "Daten"

        ' "108" is the group total beneath detail rows; "105" stands alone when detail rows are
        ' off.
        If CB_MIT_PE.Checked = True Then
            drl!GRUPPE = "108"
        Else
            drl!GRUPPE = "105"
        End If

        drl!OZ = G_DROZ
        drl!OZ_mit_Projektnummer = G_DROZ
        drl!Projektnummer = ""
        drl!Kurztext = Me.DSTART_TX


        If DSTART_TX.Length > 30 Then
            drl!Kurztext_30 = DSTART_TX.Substring(0, 30)
        Else
            drl!Kurztext_30 = DSTART_TX
        End If

        drl!ME = Me.DSTART_ME
        drl!Positionsart_Kurz = Me.DSTART_PA
        ' Quantities and amounts come straight from the totals and are not recomputed from a
        ' price.
        drl!Sollmenge = DOZ_M_SOL.ToString("###,###,##0.000")
        drl!Istmenge = DOZ_M_IST.ToString("###,###,##0.000")
        drl("Soll-Ist_Menge") = (DOZ_M_IST - DOZ_M_SOL).ToString("###,###,##0.000")

        If iBSDec(drl!Sollmenge) <> 0 Then
            drl("Soll-Ist_Menge_Pro") = Math.Round(((DOZ_M_IST - DOZ_M_SOL) * 100) / iBSDec(drl!Sollmenge), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If

        drl!Sollbetrag = DOZ_B_SOL.ToString("###,###,##0.00")
        drl!Istbetrag = DOZ_B_IST.ToString("###,###,##0.00")
        drl("Soll-Ist_Betrag") = ((DOZ_B_IST - DOZ_B_SOL) * -1).ToString("###,###,##0.00")

        If iBSDec(drl!Sollbetrag) <> 0 Then
            drl("Soll-Ist_Betrag_Pro") = Math.Round(((-1 * (DOZ_B_IST - DOZ_B_SOL)) * 100) / DOZ_B_SOL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        End If

        ' VA Menge ermitteln
        Try
            ' ODBC binds the "?" markers by position, so the parameters must be added in FIRMA,
            ' PROJEKT, OZ order.
            Dim svCMD As New OdbcCommand
            svCMD.Parameters.Clear()
            svCMD.Connection = Me.cnnPGMKAIBS
            svCMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            svCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            svCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            svCMD.Parameters.Add("OZ", OdbcType.Char).Value = Me.DSTART_OZ
            svCMD.CommandType = CommandType.Text

            daKABPOS.SelectCommand = svCMD

            ' A fresh table on each call, so a missing KABPOS record leaves it empty and the later
            ' Rows(0) reads fail.
            Me.dtKABPOS = New DataTable
            Me.daKABPOS.Fill(dtKABPOS)

            If Me.dtKABPOS.Rows.Count > 0 Then
                drl!VA_Menge = iBSDec(Me.dtKABPOS.Rows(0)!VA_MENGE).ToString("###,###,##0.000")
            End If

        Catch ex As Exception
            drl!VA_Menge = ""
        End Try

        Try
            ' EP is EP_FAK plus PROZENT percent of it: 10.00 with 5 gives 10.50. If no KABPOS row
            ' exists, the handler logs a notice instead.
            drl!EP = Math.Round(iBSDec(Me.dtKABPOS.Rows(0)!EP_FAK) + (iBSDec(Me.dtKABPOS.Rows(0)!EP_FAK) * iBSDec(Me.dtKABPOS.Rows(0)!PROZENT)) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
        Catch ex As Exception

            Dim BEZEICHNUNG As String = ""

            Try
                ' The first dtWORK row whose OZ__ matches DSTART_OZ exactly supplies the source
                ' project PN__ for the notice.
                For ix As Integer = 0 To dtWORK.Rows.Count - 1
                    If iBSStr(dtWORK.Rows(ix)!OZ__).Equals(DSTART_OZ) Then
                        BEZEICHNUNG = iBSStr(dtWORK.Rows(ix)!PN__).Trim
                        Exit For
                    End If
                Next

            Catch

            End Try

            KAS113.KAS113_LSHIFT(DSTART_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
         G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Die Position '" & G_DROZ & "' ist im (Haupt)Projekt '" & PROJEKT_NR & "' nicht vorhanden (sondern im Quellprojekt = " & BEZEICHNUNG & ")!"
            dtPROTO.Rows.Add(drPROTO)
            ' Counts notices written to dtPROTO.
            AnzahlHinweise += 1

        End Try

        LLDRUCK.Tables("DATEN").Rows.Add(drl)



        ' With tsm_MIT_BT a "109" row prices the group quantities at EP. Here the difference is
        ' Ist minus Soll, the reverse of groups 100 and 108.
        If tsm_MIT_BT.Checked = True Then
            drl = LLDRUCK.Tables("DATEN").NewRow
            drl!Verbindung = "Daten"
            drl!GRUPPE = "109"
            Try
                drl!EP = iBSDec(Me.dtKABPOS.Rows(0)!EP_FAK).ToString("###,###,##0.00")
                drl!EP = Math.Round(iBSDec(Me.dtKABPOS.Rows(0)!EP_FAK) + (iBSDec(Me.dtKABPOS.Rows(0)!EP_FAK) * iBSDec(Me.dtKABPOS.Rows(0)!PROZENT)) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            Catch ex As Exception

            End Try
            ' EP × quantity: 10.50 × 4.000 gives 42.00.
            drl!Sollbetrag = Math.Round(iBSDec(drl!EP) * DOZ_M_SOL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            drl!Istbetrag = Math.Round(iBSDec(drl!EP) * DOZ_M_IST, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            drl("Soll-Ist_Betrag") = (iBSDec(drl!Istbetrag) - iBSDec(drl!Sollbetrag)).ToString("###,###,##0.00")

            If iBSDec(drl!Sollbetrag) <> 0 Then
                drl("Soll-Ist_Betrag_Pro") = Math.Round(((iBSDec(drl!Istbetrag) - iBSDec(drl!Sollbetrag)) * 100) / iBSDec(drl!Sollbetrag), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            End If

            LLDRUCK.Tables("DATEN").Rows.Add(drl)

            If Me.tsm_MIT_BT.Checked = True Then
                Try
                    ' A zero STD_VOR still yields a "109H" hours row, holding only "0,000" as the
                    ' rate.
                    If iBSDec(Me.dtKABPOS.Rows(0)!STD_VOR) = 0 Then

                        drl = LLDRUCK.Tables("DATEN").NewRow
                        drl!Verbindung = "Daten"
                        drl!GRUPPE = "109H" 'Stundenkalkulation'
                        drl!STD = "0,000"
                        LLDRUCK.Tables("DATEN").Rows.Add(drl)

                    Else

                        drl = LLDRUCK.Tables("DATEN").NewRow
                        drl!Verbindung = "Daten"
                        drl!GRUPPE = "109H" 'Stundenkalkulation'
                        drl!STD = iBSDec(Me.dtKABPOS.Rows(0)!STD_VOR).ToString("###,###,##0.000")
                        ' Hours are STD_VOR times the group quantities: 0.500 × 12.000 gives 6.00.
                        drl!Sollstunden = Math.Round(iBSDec(drl!STD) * DOZ_M_SOL, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        drl!Iststunden = Math.Round(iBSDec(drl!STD) * DOZ_M_IST, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        drl("Soll-Ist_Stunden") = (iBSDec(iBSDec(drl!Iststunden) - iBSDec(drl!Sollstunden))).ToString("###,###,##0.00")

                        ' A zero Soll hours value leaves the percentage empty.
                        If iBSDec(drl!Sollstunden) = 0 Then
                            drl("Soll-Ist_Stunden_Pro") = ""
                        Else
                            ' (Ist×100 − Soll×100)/Soll: Soll 6.00, Ist 7.50 gives 25.00.
                            drl("Soll-Ist_Stunden_Pro") = Math.Round(((iBSDec(drl!IstStunden) * 100) - (iBSDec(drl!SollStunden) * 100)) / (iBSDec(drl!SollStunden)), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If

                        LLDRUCK.Tables("DATEN").Rows.Add(drl)

                    End If
                Catch ex As Exception

                End Try



            End If

        End If


        ' Clears the group totals so the next group starts from zero.
        DOZ_M_SOL = 0
        DOZ_M_IST = 0
        DOZ_B_SOL = 0
        DOZ_B_IST = 0

    End Sub

    Private Sub L_GR110()

        Dim DZWOZ As String = ""
        Dim hUT As String = ""

        ' G_DROZ is rebuilt by KAS113_RSHIFT from G_ST5 to G_ST1, with the other parts passed
        ' empty, before its text is looked up.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")
        L_OZEIN(G_DROZ, DZWOZ, hUT, G_DROZ)

        ' With a negative DollarStatus from the lookup, the heading row is written with empty
        ' texts.
        If DollarStatus < 0 Then
            DZWOZ = ""
            hUT = ""
        End If

        ' Kept as the current level-1 OZ and text for later use.
        DDROZ_S1 = G_DROZ
        DTEXT_S1 = DZWOZ

        ' Überleitungspositionen anzeigen

        Dim drl As DataRow

        drl = LLDRUCK.Tables("DATEN").NewRow
        drl!Verbindung = "Daten"
        drl!GRUPPE = "110"
        drl!OZ = G_DROZ
        drl!Kurztext = DZWOZ
        If DZWOZ.Length > 30 Then
            drl!Kurztext_30 = DZWOZ.Substring(0, 30)
        Else
            drl!Kurztext_30 = DZWOZ
        End If

        drl!Langtext = hUT

        LLDRUCK.Tables("DATEN").Rows.Add(drl)

        ' Notes which S1 value this section belongs to and restarts its amount sums.
        DSTART_S1 = G_ST1
        DSUM_S1_SOL = 0
        DSUM_S1_IST = 0

        'Summe Stunden ungeschrieben
        DSTD_S1_SOL = 0
        DSTD_S1_IST = 0


    End Sub


End Class
