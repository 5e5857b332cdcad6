' Computes the values for the header record of the calculation printout titled "Formblatt 221 (EFB
' 1a)" and sends them to one of three outputs. The calculation runs in three stages, all feeding a
' single KOPF DataRow. The first stage derives a wage chain from the first suitable cost-type row
' of BAR_Global.dtKABKOA_ALLE: net average wage, social and ancillary shares, then a loaded wage.
' The second stage reloads project group "A" of KABKOA into BAR_Global.dtKABKOA and turns each
' class's factors into surcharge percentages. The third stage sums the costs per class and
' balances them against ASUMME. The finished row is then written as a semicolon text file for the
' KAX265 dialog, as an Excel variant, or handed to the list print. Messages pass through
' BAR_Global.ASKText and DollarStatus, and BAR_Global.VerbindungsOffizier carries values into L_NR
' and KAX265.
Imports System.Data.Odbc
Imports System.IO
Imports GL

Partial Friend Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Methoden"
    ''' <summary>
    ''' Runs the whole header calculation and the chosen output in a single synchronous pass. Every
    ''' failed check builds a message, calls BAR_Subs.ASK and returns before the KOPF row is added,
    ''' so the printout data stays untouched. The checks are: missing template, declined balancing
    ''' to wages, no wage cost type, wrong cost type, a failed table read, and a zero offer total.
    ''' Later steps read values computed earlier in the method, so the order of blocks matters.
    ''' </summary>
    Private Sub L_DRUCKEN_AUF()
        ' The template choice is split at "-->" and only the first part names the file. For
        ' example, "KAL265-->text" becomes "KAL265.LST" in the BAR_Global.DRUCKVORLAGEN folder. A
        ' value without "-->" yields one element, and the whole value is used as the file name.
        Dim DV() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        Dim LautDatei As String = BAR_Global.DRUCKVORLAGEN & "\" & DV(0) & ".LST"

        ' Only the file's existence is tested here, not whether it can be read. The message quotes
        ' the full drop-down value, including any text after "-->", rather than the derived path.
        If File.Exists(LautDatei) = False Then
            ' Every message in this method uses this same pattern. ASKText is emptied, then all
            ' items T0 to T5, B0 to B5 and BI are set explicitly, and DollarStatus is reset to 0
            ' before ASK is called. The blocks differ only in their texts, their button captions
            ' and the BI value.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die Druckvorlagendatei '" & DD_DV.Value & "' ist nicht vorhanden!")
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
            PutItemID(BAR_Global.ASKText, "BI", "W")

            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        Else
            ' A balancing class of "L" later makes the wage amount the remainder of the offer
            ' total (see the DD_KA branch further down). The user must therefore confirm first.
            ' The message text says the wage sum on page 2 may then no longer match.
            If DD_KA.Value = "L" Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Soll die evtl. entstehende Differenz tatsächlich auf Lohn verrechnet werden?")
                PutItemID(BAR_Global.ASKText, "T1", "Die Lohnsumme auf Seite 2 wird dann evtl. nicht richtig!")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "Abbrechen")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "?")

                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                ' Only a DollarStatus of 1 after ASK counts as confirmation; the dialog offers
                ' "OK" and "Abbrechen". Any other result puts focus back on the class drop-down
                ' and leaves before the cursor, the status text or any table is touched.
                If BAR_Global.DollarStatus = 1 Then
                Else
                    DD_KA.Focus()
                    Exit Sub
                End If
            End If

            ' The wait cursor and status text are set before the long calculation starts.
            ' Me.Refresh forces a repaint, so the status text shows while the rest of this method
            ' keeps the UI thread busy.
            Cursor.Current = Cursors.WaitCursor

            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            ' In designer mode L_NR is not called here at all. Otherwise, when CB_SCHUETTELN is
            ' checked, VerbindungsOffizier is set to "Mit Positionsfaktoren" before L_NR runs.
            ' Near the end of the method it is cleared and L_NR runs again, so these two calls
            ' belong together.
            If LLDesignerAufrufen = True Then
                'Vor Druck 
            Else
                If CB_SCHUETTELN.Checked = True Then
                    BAR_Global.VerbindungsOffizier = "Mit Positionsfaktoren"
                End If
                Call L_NR()
            End If

            ' L_DEF_TAB must run before NewRow below, because the row takes its columns from
            ' LLDRUCK.Tables("KOPF") at the moment it is created.
            Call L_DEF_TAB()

            ' NewRow returns a row that is not yet attached to the table, so all the calculations
            ' below fill it in place before it is added. Assigning a column name that the KOPF
            ' schema lacks raises an exception, so every column used here must exist in that
            ' table.
            Dim row As DataRow = LLDRUCK.Tables("KOPF").NewRow

            ' Verbindung is set to "Seite1" before L_DEF_KOP fills the row. Later the copied
            ' second row gets "Seite2" in that column instead.
            Verbindung = "Seite1"
            Call L_DEF_KOP(row)

            ' The bar is set up for two steps: one is taken here, and the other after the KABKOA
            ' percentages are computed.
            Dim Schritte As Integer = 2
            Call L_PB_ANZ("EIN", Schritte)
            UPB.PerformStep()

            ' AnzApos is passed in and then used as a row index into BAR_Global.dtKABKOA_ALLE. The
            ' lookup is tried with "1" first, and with "001" only when DollarStatus comes back
            ' negative. A negative DollarStatus after the second try means neither code was found.
            Dim AnzApos As Integer = 0
            KAS210.KAS210_LEKA("A", "1", AnzApos)
            If BAR_Global.DollarStatus < 0 Then
                KAS210.KAS210_LEKA("A", "001", AnzApos)
                If BAR_Global.DollarStatus < 0 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Es ist keine Lohnkostenart [=1] oder [=001] vorhanden.")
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
                PutItemID(BAR_Global.ASKText, "BI", "W")

                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Exit Sub
                End If
            End If

            ' The row that the lookup located must have ART "S". Otherwise the method stops, so
            ' the loop below is sure to meet at least this one row with ART "S" and to assign ML,
            ' KFAK, BGK, AGK and WUG.
            If iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(AnzApos)("ART")).Trim <> "S" Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Die Kostenart '1' oder '001' ist keine Lohnkostenart.")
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
                PutItemID(BAR_Global.ASKText, "BI", "W")

                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()

                Exit Sub
            End If

            ' These factors start at 0. ZFAK is assigned only by a row that also has P03 "T", so
            ' without such a row it stays 0.
            Dim ML As Decimal = 0
            Dim KFAK As Decimal = 0
            Dim ZFAK As Decimal = 0
            Dim BGK As Decimal = 0
            Dim AGK As Decimal = 0
            Dim WUG As Decimal = 0

            ' A row with P03 "T" and ART "S" wins at once and ends the loop. Otherwise each ART
            ' "S" row overwrites the previous one, so the last one counts. For example, with S
            ' rows A (P03 "") and B (P03 "T") in that order, B's values are kept. With two S rows
            ' lacking "T", the second one's values are kept and ZFAK stays 0.
            For ApoKos As Integer = 0 To BAR_Global.dtKABKOA_ALLE.Rows.Count - 1
                If iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("P03")).Trim = "T" And iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("ART")).Trim = "S" Then
                    ML = iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("ML"))
                    KFAK = iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("KFAK"))
                    ZFAK = iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("ZFAK"))
                    BGK = iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("BGK"))
                    AGK = iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("AGK"))
                    WUG = iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("WUG"))
                    Exit For
                ElseIf iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("ART")).Trim = "S" Then
                    ML = iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("ML"))
                    KFAK = iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("KFAK"))
                    BGK = iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("BGK"))
                    AGK = iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("AGK"))
                    WUG = iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ApoKos).Item("WUG"))
                End If
            Next

            ' CB_KOF multiplies the average wage by KFAK and rounds it to cents. For example, ML
            ' 20.00 with KFAK 1.10 gives 22.00. Without CB_KOF the raw ML is stored unrounded.
            If CB_KOF.Checked Then
                row.Item("Lohn:Mittellohn Netto") = Math.Round(ML * KFAK, 2, MidpointRounding.AwayFromZero)
            Else
                row.Item("Lohn:Mittellohn Netto") = ML
            End If

            ' The two percentages come from the H_SK and H_LN fields. Each amount in euros is the
            ' net wage times the percentage divided by 100, rounded half away from zero. For
            ' example, 22.00 at 80% gives 17.60, and at 10% gives 2.20.
            row.Item("Lohn:Sozialkostenanteil_Pro") = iBSDec(H_SK.Value)
            row.Item("Lohn:Sozialkostenanteil_Eur") = Math.Round(iBSDec(row.Item("Lohn:Mittellohn Netto")) * iBSDec(row.Item("Lohn:Sozialkostenanteil_Pro")) / 100, 2, MidpointRounding.AwayFromZero)

            row.Item("Lohn:Lohnnebenkostenanteil_Pro") = iBSDec(H_LN.Value)
            row.Item("Lohn:Lohnnebenkostenanteil_Eur") = Math.Round(iBSDec(row.Item("Lohn:Mittellohn Netto")) * iBSDec(row.Item("Lohn:Lohnnebenkostenanteil_Pro")) / 100, 2, MidpointRounding.AwayFromZero)

            ' The loaded wage is the sum of the three rounded amounts. With the figures above it
            ' is 22.00 + 17.60 + 2.20 = 41.80.
            row.Item("Lohn:Kalkulationslohn_KL") = Math.Round(iBSDec(row.Item("Lohn:Mittellohn Netto")) + iBSDec(row.Item("Lohn:Sozialkostenanteil_Eur")) + iBSDec(row.Item("Lohn:Lohnnebenkostenanteil_Eur")), 2, MidpointRounding.AwayFromZero)

            row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Pro") = Math.Round(((BGK * AGK * WUG) - 1) * 100, 2, MidpointRounding.AwayFromZero)
            row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Eur") = Math.Round(iBSDec(row.Item("Lohn:Kalkulationslohn_KL")) * iBSDec(row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Pro")) / 100, 2, MidpointRounding.AwayFromZero)

            row.Item("Lohn:Verrechnungslohn_VL") = Math.Round(iBSDec(row.Item("Lohn:Kalkulationslohn_KL")) + iBSDec(row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Eur")), 2, MidpointRounding.AwayFromZero)


            '*** Versh. ***
            CB_ML.Checked = False
            If CB_ML.Checked Then
                Try
                    Dim a1 As Decimal = row.Item("Lohn:Mittellohn Netto")
                    Dim b As Decimal = row.Item("Lohn:Sozialkostenanteil_Eur")
                    Dim c As Decimal = row.Item("Lohn:Lohnnebenkostenanteil_Eur")
                    Dim d As Decimal = row.Item("Lohn:Kalkulationslohn_KL")
                    Dim e As Decimal = row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Eur")
                    Dim VL As Decimal = row.Item("Lohn:Verrechnungslohn_VL")
                    Dim wdh As Decimal = VL - (a1 + b + c + e)
                    If wdh <> 0 Then

                    End If
                    Dim xyz As String
                    xyz = "X"

                Catch ex As Exception


                End Try
                Dim Int_ML As Decimal = Math.Round((ML * ZFAK * BGK * AGK * WUG) / KFAK, 2, MidpointRounding.AwayFromZero)
                row.Item("Lohn:Mittellohn Netto") = ML
                row.Item("Lohn:Verrechnungslohn_VL") = Int_ML
                If row.Item("Lohn:Mittellohn Netto") + row.Item("Lohn:Sozialkostenanteil_Eur") + row.Item("Lohn:Lohnnebenkostenanteil_Eur") + row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Eur") = row.Item("Lohn:Verrechnungslohn_VL") Then

                Else
                    If row.Item("Lohn:Lohnnebenkostenanteil_Eur") <> 0 Then
                        row.Item("Lohn:Lohnnebenkostenanteil_Eur") = row.Item("Lohn:Verrechnungslohn_VL") - row.Item("Lohn:Sozialkostenanteil_Eur") - row.Item("Lohn:Mittellohn Netto") - row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Eur")
                    ElseIf row.Item("Lohn:Sozialkostenanteil_Eur") <> 0 Then
                        row.Item("Lohn:Sozialkostenanteil_Eur") = row.Item("Lohn:Verrechnungslohn_VL") - row.Item("Lohn:Lohnnebenkostenanteil_Eur") - row.Item("Lohn:Mittellohn Netto") - row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Eur")
                    Else
                        row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Eur") = row.Item("Lohn:Verrechnungslohn_VL") - row.Item("Lohn:Mittellohn Netto") - row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Eur")
                    End If
                End If
            End If

            ' These per-class percentages live outside the loop and start at 0. A class with no
            ' matching row reports 0. When several P03 "T" rows share a class, each later row
            ' overwrites the earlier values, except a row whose factor product is exactly 1, which
            ' leaves them as they were.
            Dim LoBGK, LoAGK, LoWUG, LoGES As Decimal
            Dim MaBGK, MaAGK, MaWUG, MaGES As Decimal
            Dim GeBGK, GeAGK, GeWUG, GeGES As Decimal
            Dim SoBGK, SoAGK, SoWUG, SoGES As Decimal
            Dim NuBGK, NuAGK, NuWUG, NuGES As Decimal

            ' The loaded table is fetched for company BAR_Global.PR_FIRMA, project
            ' BAR_Global.PROJEKT_NR and group "A", ordered by NUMMER. All later loops and totals
            ' read only BAR_Global.dtKABKOA, never dtKABKOA_ALLE.
            Dim cmd = New OdbcCommand
            cmd.Parameters.Clear()

            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = ("SELECT * FROM KABKOA " _
                                    & "WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?  ORDER BY NUMMER ASC")
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
                cmd.CommandType = CommandType.Text
                ' The shared data adapter gets this command, and dtKABKOA is replaced by a fresh
                ' table before Fill. Any earlier contents are dropped, and a failed Fill leaves an
                ' empty table behind.
                BAR_Global.daKABKOA.SelectCommand = cmd
                BAR_Global.dtKABKOA = New DataTable
                BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)
            Catch Ex As Exception
                Dim st As New StackTrace()
                Dim ErrMsg As New Fehlermeldung(st, Ex, False, "")
            Finally

                If cmd IsNot Nothing Then cmd.Dispose()

            End Try

            Try
                Dim ZL As Integer
                ' Only rows with P03 "T" feed the percentages. Their KAART value picks one of five
                ' blocks: "L", "M", "G", "D" or "B". Rows with any other KAART value are ignored
                ' in this loop.
                For ZL = 0 To BAR_Global.dtKABKOA.Rows.Count - 1
                    Dim KG_NEU As String = iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("P03")).Trim
                    If KG_NEU = "T" Then
                        Dim KG_ART As String = iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KAART")).Trim

                        ' For wages, the factors BGK, AGK and WUG are used directly, with no KFAK
                        ' or ZFAK, unlike the other four classes below.
                        If KG_ART = "L" Then
                            ' *** LOHN ***

                            ' *** Umlageberechnung aus dem GV110-Programm ***
                            Dim Kos5 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK"))
                            Dim Kos7 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK"))
                            Dim Kos9 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG"))
                            Dim Kosa As Decimal = Kos5 * Kos7 * Kos9
                            'Lohn

                            If Kosa = 1 Then
                            Else
                                ' Each percentage is its factor minus one, times 100, rounded to
                                ' two places. With 1.10, 1.08 and 1.05 this gives 10.00, 8.00 and
                                ' 5.00, and the total is 24.74 from the product 1.2474. The single
                                ' percentages then add up to 23.00, not 24.74. A product of
                                ' exactly 1 skips this block entirely.
                                LoBGK = Math.Round(((Kos5 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                LoAGK = Math.Round(((Kos7 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                LoWUG = Math.Round(((Kos9 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                LoGES = Math.Round(((Kosa - 1) * 100), 2, MidpointRounding.AwayFromZero)


                                ' CB_ZUM spreads the product so that the parts add up to the
                                ' total. AGK becomes (1.10×1.08 − 1.10)×100 = 8.80 and WUG becomes
                                ' (1.2474 − 1.188)×100 = 5.94. Then 10.00 + 8.80 + 5.94 = 24.74.
                                If CB_ZUM.Checked Then
                                    LoAGK = Math.Round(((Kos5 * Kos7) - Kos5) * 100, 2, MidpointRounding.AwayFromZero)
                                    LoWUG = Math.Round(((Kos5 * Kos7 * Kos9) - (Kos5 * Kos7)) * 100, 2, MidpointRounding.AwayFromZero)
                                End If

                            End If
                            ' The row always receives the current Lo values, even when this row's
                            ' product was 1 and the values were carried over from an earlier wage
                            ' row or are still 0.
                            row.Item("Lohn:BGK_Pro") = LoBGK
                            row.Item("Lohn:AGK_Pro") = LoAGK
                            row.Item("Lohn:WUG_Pro") = LoWUG
                            row.Item("Lohn:GES_Pro") = LoGES

                            ' CB_2017 replaces WUG with three separate parts taken from LO_GEW,
                            ' LO_BWA and LO_LWA. The GES total is then rebuilt from BGK, AGK and
                            ' those three parts.
                            If CB_2017.Checked Then
                                Dim WUGNeu As Decimal = 0
                                Dim BWANeu As Decimal = 0
                                Dim LWANeu As Decimal = 0
                                ' A zero value in the LO_ field counts as "not set", and the
                                ' matching form field H_GEW, H_BWA or H_LWA is used instead. The
                                ' same fallback rule applies in the other four classes with their
                                ' own prefixes.
                                If LO_GEW = 0 Then
                                    WUGNeu = H_GEW.Value
                                Else
                                    WUGNeu = LO_GEW
                                End If
                                If LO_BWA = 0 Then
                                    BWANeu = H_BWA.Value
                                Else
                                    BWANeu = LO_BWA
                                End If
                                If LO_LWA = 0 Then
                                    LWANeu = H_LWA.Value
                                Else
                                    LWANeu = LO_LWA
                                End If
                                row.Item("Lohn:WUG_Pro_2017") = WUGNeu
                                row.Item("Lohn:BWA_Pro_2017") = BWANeu
                                row.Item("Lohn:LWA_Pro_2017") = LWANeu
                                row.Item("Lohn:GES_Pro") = LoBGK + LoAGK + WUGNeu + BWANeu + LWANeu
                                ' The wage GES is forced to equal the surcharge percentage from
                                ' the wage chain, and BGK absorbs the difference. For example, 10
                                ' + 8 + 3 + 2 + 1 = 24 against a target of 24.74 raises BGK to
                                ' 10.74. If BGK is 0, AGK absorbs the difference instead. A total
                                ' of 25 would lower BGK by 0.26. LoGES itself is not refreshed
                                ' from the row here.
                                If (iBSDec(row.Item("Lohn:GES_Pro")) > iBSDec(row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Pro"))) Then
                                    row.Item("Lohn:BGK_Pro") = row.Item("Lohn:BGK_Pro") - (iBSDec(row.Item("Lohn:GES_Pro")) - iBSDec(row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Pro")))
                                    row.Item("Lohn:GES_Pro") = iBSDec(row.Item("Lohn:GES_Pro")) - (iBSDec(row.Item("Lohn:GES_Pro")) - iBSDec(row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Pro")))
                                Else
                                    If iBSDec(row.Item("Lohn:GES_Pro")) < iBSDec(row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Pro")) Then
                                        If row.Item("Lohn:BGK_Pro") = 0 Then
                                            row.Item("Lohn:AGK_Pro") = row.Item("Lohn:AGK_Pro") + (iBSDec(row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Pro")) - iBSDec(row.Item("Lohn:GES_Pro")))
                                        Else
                                            row.Item("Lohn:BGK_Pro") = row.Item("Lohn:BGK_Pro") + (iBSDec(row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Pro")) - iBSDec(row.Item("Lohn:GES_Pro")))
                                        End If
                                        row.Item("Lohn:GES_Pro") = iBSDec(row.Item("Lohn:GES_Pro")) + (iBSDec(row.Item("Lohn:ZuschlagAufKalkulationslohn_KL_Pro")) - iBSDec(row.Item("Lohn:GES_Pro")))
                                    End If
                                End If
                            End If
                        End If

                        ' For material the BGK factor is first multiplied by KFAK and ZFAK, so
                        ' those two factors show up inside the BGK percentage.
                        If KG_ART = "M" Then
                            ' *** MATERIAL ***

                            ' *** Umlageberechnung aus dem GV110-Programm ***
                            Dim Kos5 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KFAK"))
                            Dim Kos6 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK"))
                            ' The combined factor is rounded to six places before use. For
                            ' example, KFAK 1.00, ZFAK 1.02 and BGK 1.05 give 1.071, so BGK shows
                            ' 7.10%, and with AGK 1.08 and WUG 1.05 the total is (1.071×1.08×1.05
                            ' − 1)×100 = 21.45%.
                            Dim Kos7 As Decimal = Math.Round((Kos5 * Kos6 * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK"))), 6, MidpointRounding.AwayFromZero)
                            Dim Kos9 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK"))
                            Dim Kos10 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG"))
                            Dim Kosa As Decimal = Kos7 * Kos9 * Kos10
                            'MVK

                            If Kosa = 1 Then
                            Else
                                MaBGK = Math.Round(((Kos7 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                MaAGK = Math.Round(((Kos9 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                MaWUG = Math.Round(((Kos10 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                MaGES = Math.Round(((Kosa - 1) * 100), 2, MidpointRounding.AwayFromZero)


                                If CB_ZUM.Checked Then
                                    MaAGK = Math.Round(((Kos7 * Kos9) - Kos7) * 100, 2, MidpointRounding.AwayFromZero)
                                    MaWUG = Math.Round(((Kos7 * Kos9 * Kos10) - (Kos7 * Kos9)) * 100, 2, MidpointRounding.AwayFromZero)
                                End If

                            End If

                            ' The material percentages go into the "Stoff:" columns; the export
                            ' lines list them second, after wages.
                            row.Item("Stoff:BGK_Pro") = MaBGK
                            row.Item("Stoff:AGK_Pro") = MaAGK
                            row.Item("Stoff:WUG_Pro") = MaWUG
                            row.Item("Stoff:GES_Pro") = MaGES

                            If CB_2017.Checked Then
                                Dim WUGNeu As Decimal = 0
                                Dim BWANeu As Decimal = 0
                                Dim LWANeu As Decimal = 0
                                If MA_GEW = 0 Then
                                    WUGNeu = H_GEW.Value
                                Else
                                    WUGNeu = MA_GEW
                                End If
                                If MA_BWA = 0 Then
                                    BWANeu = H_BWA.Value
                                Else
                                    BWANeu = MA_BWA
                                End If
                                If MA_LWA = 0 Then
                                    LWANeu = H_LWA.Value
                                Else
                                    LWANeu = MA_LWA
                                End If
                                row.Item("Stoff:WUG_Pro_2017") = WUGNeu
                                row.Item("Stoff:BWA_Pro_2017") = BWANeu
                                row.Item("Stoff:LWA_Pro_2017") = LWANeu
                                row.Item("Stoff:GES_Pro") = MaBGK + MaAGK + WUGNeu + BWANeu + LWANeu
                                ' MaGES is taken back from the row so that the later division of
                                ' the material amount by (1 + GES/100) uses the 2017 total. The
                                ' wage block above does not do this for LoGES.
                                MaGES = iBSDec(row.Item("Stoff:GES_Pro"))
                            End If
                        End If

                        ' Same calculation as for material, with KFAK and ZFAK folded into BGK,
                        ' but stored in the Ge variables and the "Gerät:" columns.
                        If KG_ART = "G" Then
                            ' *** Gerät ***

                            ' *** Umlageberechnung aus dem GV110-Programm ***
                            Dim Kos5 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KFAK"))
                            Dim Kos6 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK"))
                            Dim Kos7 As Decimal = Math.Round((Kos5 * Kos6 * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK"))), 6, MidpointRounding.AwayFromZero)
                            Dim Kos9 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK"))
                            Dim Kos10 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG"))
                            Dim Kosa As Decimal = Kos7 * Kos9 * Kos10
                            'E + M/V

                            If Kosa = 1 Then
                            Else
                                GeBGK = Math.Round(((Kos7 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                GeAGK = Math.Round(((Kos9 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                GeWUG = Math.Round(((Kos10 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                GeGES = Math.Round(((Kosa - 1) * 100), 2, MidpointRounding.AwayFromZero)


                                If CB_ZUM.Checked Then
                                    GeAGK = Math.Round(((Kos7 * Kos9) - Kos7) * 100, 2, MidpointRounding.AwayFromZero)
                                    GeWUG = Math.Round(((Kos7 * Kos9 * Kos10) - (Kos7 * Kos9)) * 100, 2, MidpointRounding.AwayFromZero)
                                End If

                            End If

                            row.Item("Gerät:BGK_Pro") = GeBGK
                            row.Item("Gerät:AGK_Pro") = GeAGK
                            row.Item("Gerät:WUG_Pro") = GeWUG
                            row.Item("Gerät:GES_Pro") = GeGES
                            If CB_2017.Checked Then
                                Dim WUGNeu As Decimal = 0
                                Dim BWANeu As Decimal = 0
                                Dim LWANeu As Decimal = 0
                                If GE_GEW = 0 Then
                                    WUGNeu = H_GEW.Value
                                Else
                                    WUGNeu = GE_GEW
                                End If
                                If GE_BWA = 0 Then
                                    BWANeu = H_BWA.Value
                                Else
                                    BWANeu = GE_BWA
                                End If
                                If GE_LWA = 0 Then
                                    LWANeu = H_LWA.Value
                                Else
                                    LWANeu = GE_LWA
                                End If
                                row.Item("Gerät:WUG_Pro_2017") = WUGNeu
                                row.Item("Gerät:BWA_Pro_2017") = BWANeu
                                row.Item("Gerät:LWA_Pro_2017") = LWANeu
                                row.Item("Gerät:GES_Pro") = GeBGK + GeAGK + WUGNeu + BWANeu + LWANeu
                                ' GeGES takes over the 2017 total so that the later equipment
                                ' amount before surcharges is divided by it.
                                GeGES = iBSDec(row.Item("Gerät:GES_Pro"))
                            End If
                        End If

                        ' Rows with KAART "D" fill the So variables and the "Sonst:" columns. The
                        ' balancing drop-down later refers to this class by the letter "S".
                        If KG_ART = "D" Then
                            ' *** DIENSTLEISTUNG ***

                            ' *** Umlageberechnung aus dem GV110-Programm ***
                            Dim Kos5 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KFAK"))
                            Dim Kos6 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK"))
                            Dim Kos7 As Decimal = Math.Round((Kos5 * Kos6 * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK"))), 6, MidpointRounding.AwayFromZero)
                            Dim Kos9 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK"))
                            Dim Kos10 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG"))
                            Dim Kosa As Decimal = Kos7 * Kos9 * Kos10
                            'Dienstleistungen e. onU

                            If Kosa = 1 Then
                            Else
                                SoBGK = Math.Round(((Kos7 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                SoAGK = Math.Round(((Kos9 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                SoWUG = Math.Round(((Kos10 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                SoGES = Math.Round(((Kosa - 1) * 100), 2, MidpointRounding.AwayFromZero)


                                If CB_ZUM.Checked Then
                                    SoAGK = Math.Round(((Kos7 * Kos9) - Kos7) * 100, 2, MidpointRounding.AwayFromZero)
                                    SoWUG = Math.Round(((Kos7 * Kos9 * Kos10) - (Kos7 * Kos9)) * 100, 2, MidpointRounding.AwayFromZero)
                                End If

                            End If

                            row.Item("Sonst:BGK_Pro") = SoBGK
                            row.Item("Sonst:AGK_Pro") = SoAGK
                            row.Item("Sonst:WUG_Pro") = SoWUG
                            row.Item("Sonst:GES_Pro") = SoGES
                            If CB_2017.Checked Then
                                Dim WUGNeu As Decimal = 0
                                Dim BWANeu As Decimal = 0
                                Dim LWANeu As Decimal = 0
                                If SO_GEW = 0 Then
                                    WUGNeu = H_GEW.Value
                                Else
                                    WUGNeu = SO_GEW
                                End If
                                If SO_BWA = 0 Then
                                    BWANeu = H_BWA.Value
                                Else
                                    BWANeu = SO_BWA
                                End If
                                If SO_LWA = 0 Then
                                    LWANeu = H_LWA.Value
                                Else
                                    LWANeu = SO_LWA
                                End If
                                row.Item("Sonst:WUG_Pro_2017") = WUGNeu
                                row.Item("Sonst:BWA_Pro_2017") = BWANeu
                                row.Item("Sonst:LWA_Pro_2017") = LWANeu
                                row.Item("Sonst:GES_Pro") = SoBGK + SoAGK + WUGNeu + BWANeu + LWANeu
                                ' SoGES follows the 2017 total, the same way as for material and
                                ' equipment.
                                SoGES = iBSDec(row.Item("Sonst:GES_Pro"))
                            End If
                        End If

                        ' Rows with KAART "B" fill the Nu variables and the "Sub__:" columns. The
                        ' balancing drop-down later refers to this class by the letter "N".
                        If KG_ART = "B" Then
                            ' *** FREMDE Leistung ***

                            ' *** Umlageberechnung aus dem GV110-Programm ***
                            Dim Kos5 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KFAK"))
                            Dim Kos6 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK"))
                            Dim Kos7 As Decimal = Math.Round((Kos5 * Kos6 * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK"))), 6, MidpointRounding.AwayFromZero)
                            Dim Kos9 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK"))
                            Dim Kos10 As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG"))
                            Dim Kosa As Decimal = Kos7 * Kos9 * Kos10
                            'FREMDE Leistung

                            If Kosa = 1 Then
                            Else
                                NuBGK = Math.Round(((Kos7 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                NuAGK = Math.Round(((Kos9 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                NuWUG = Math.Round(((Kos10 - 1) * 100), 2, MidpointRounding.AwayFromZero)
                                NuGES = Math.Round(((Kosa - 1) * 100), 2, MidpointRounding.AwayFromZero)


                                If CB_ZUM.Checked Then
                                    NuAGK = Math.Round(((Kos7 * Kos9) - Kos7) * 100, 2, MidpointRounding.AwayFromZero)
                                    NuWUG = Math.Round(((Kos7 * Kos9 * Kos10) - (Kos7 * Kos9)) * 100, 2, MidpointRounding.AwayFromZero)
                                End If

                            End If

                            row.Item("Sub__:BGK_Pro") = NuBGK
                            row.Item("Sub__:AGK_Pro") = NuAGK
                            row.Item("Sub__:WUG_Pro") = NuWUG
                            row.Item("Sub__:GES_Pro") = NuGES
                            If CB_2017.Checked Then
                                Dim WUGNeu As Decimal = 0
                                Dim BWANeu As Decimal = 0
                                Dim LWANeu As Decimal = 0
                                If NU_GEW = 0 Then
                                    WUGNeu = H_GEW.Value
                                Else
                                    WUGNeu = NU_GEW
                                End If
                                If NU_BWA = 0 Then
                                    BWANeu = H_BWA.Value
                                Else
                                    BWANeu = NU_BWA
                                End If
                                If NU_LWA = 0 Then
                                    LWANeu = H_LWA.Value
                                Else
                                    LWANeu = NU_LWA
                                End If
                                row.Item("Sub__:WUG_Pro_2017") = WUGNeu
                                row.Item("Sub__:BWA_Pro_2017") = BWANeu
                                row.Item("Sub__:LWA_Pro_2017") = LWANeu
                                row.Item("Sub__:GES_Pro") = NuBGK + NuAGK + WUGNeu + BWANeu + LWANeu
                                ' NuGES follows the 2017 total, the same way as in the other
                                ' non-wage classes.
                                NuGES = iBSDec(row.Item("Sub__:GES_Pro"))
                            End If
                        End If

                        ' *** ENDE ***
                    End If
                Next
            Catch ex As Exception
                ' Unlike the read error above, an error here stops the method, so no KOPF row is
                ' added and no output is produced.
                Dim st As New StackTrace()
                Dim ErrMsg As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally

                If cmd IsNot Nothing Then cmd.Dispose()

            End Try

            ' This is the second of the two progress steps announced earlier.
            UPB.PerformStep()

            ' EndSum adds KOS_U and KOS_I over every row of dtKABKOA, whatever its KAART or P03.
            ' It serves only to detect a project with no costs at all.
            Dim EndSum As Decimal = 0
            Dim endSumBool As Boolean = False
            For ZL As Integer = 0 To BAR_Global.dtKABKOA.Rows.Count - 1
                EndSum = EndSum + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I"))
            Next

            ' The method stops only when both the cost sum and ASUMME are 0. A zero cost sum with
            ' a non-zero ASUMME goes on, and the balancing step then gives the whole ASUMME to the
            ' chosen class.
            If EndSum = 0 Then
                If ASUMME = 0 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Die Angebotsendsumme ist Null!")
                    PutItemID(BAR_Global.ASKText, "T1", "Aktivieren Sie ggf. nochmals die Angebotsschreibung!")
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
                    PutItemID(BAR_Global.ASKText, "BI", "W")

                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
            End If

            Dim Lohnst As Decimal = 0
            Dim Lohneur As Decimal = 0
            Dim Lohnneu As Decimal = 0
            Dim Matekt As Decimal = 0
            Dim Mateang As Decimal = 0
            Dim Gerekt As Decimal = 0
            Dim Gereang As Decimal = 0
            Dim Sokt As Decimal = 0
            Dim Soang As Decimal = 0
            Dim Nukt As Decimal = 0
            Dim Nuang As Decimal = 0
            Dim Fremdeur As Decimal = 0
            Dim fremdText As String = ""
            Dim Faktor As Decimal

            ' The amounts are built in two passes over the same rows. This first pass takes rows
            ' with an empty KA_SUM, and the second pass takes rows with a KA_SUM value. Because
            ' every addition is rounded to cents, the order of rows can change the result by
            ' cents.
            For ZL As Integer = 0 To BAR_Global.dtKABKOA.Rows.Count - 1
                If iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KA_SUM")).Trim <> "" Then Continue For
                If iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KAART")).Trim = "L" Then
                    ' Faktor is ZFAK × BGK × AGK × WUG, rounded to eight places. Unlike the
                    ' percentage blocks above, KFAK is not part of it.
                    Faktor = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG")), 8, MidpointRounding.AwayFromZero)
                    If endSumBool Then
                        Lohneur = Math.Round(ASUMME * iBSDec(H_LO.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    Else
                        ' KOS_U is marked up by Faktor, while KOS_I is added unchanged. For
                        ' example, KOS_U 1000.00 with Faktor 1.2474 plus KOS_I 50.00 adds 1297.40
                        ' to the running wage total.
                        Lohneur = Math.Round(Lohneur + (iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) * Faktor) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I")), 2, MidpointRounding.AwayFromZero)
                    End If
                    ' The amount before surcharges is the running total divided by (1 +
                    ' LoGES/100), and it is recomputed after every wage row. For example, 1297.40
                    ' / 1.2474 = 1040.08.
                    Lohnst = Math.Round(Lohneur / (1 + (LoGES / 100)), 2, MidpointRounding.AwayFromZero)

                    ' Lohnneu is the running wage amount divided by the final wage from the wage
                    ' chain, for example 1297.40 / 52.14 = 24.88. A zero final wage gives 0
                    ' instead of a division by zero.
                    If iBSDec(row.Item("Lohn:Verrechnungslohn_VL")) = 0 Then
                        Lohnneu = 0
                    Else
                        Lohnneu = Math.Round(Lohneur / iBSDec(row.Item("Lohn:Verrechnungslohn_VL")), 2, MidpointRounding.AwayFromZero)
                    End If
                ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KAART")).Trim = "M" Then
                    ' Material uses the same Faktor formula and markup. Its amount before
                    ' surcharges divides by MaGES, which may by now hold the 2017 total.
                    Faktor = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG")), 8, MidpointRounding.AwayFromZero)
                    If endSumBool Then
                        Matekt = Math.Round(ASUMME * iBSDec(H_MA.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    Else
                        Matekt = Math.Round(Matekt + (iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) * Faktor) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I")), 2, MidpointRounding.AwayFromZero)
                    End If
                    Mateang = Math.Round(Matekt / (1 + (MaGES / 100)), 2, MidpointRounding.AwayFromZero)
                ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KAART")).Trim = "G" Then
                    Faktor = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG")), 8, MidpointRounding.AwayFromZero)
                    If endSumBool Then
                        Gerekt = Math.Round(ASUMME * iBSDec(H_GE.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    Else
                        Gerekt = Math.Round(Gerekt + (iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) * Faktor) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I")), 2, MidpointRounding.AwayFromZero)
                    End If
                    Gereang = Math.Round(Gerekt / (1 + (GeGES / 100)), 2, MidpointRounding.AwayFromZero)
                ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KAART")).Trim = "D" Then
                    Faktor = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG")), 8, MidpointRounding.AwayFromZero)
                    If endSumBool Then
                        Sokt = Math.Round(ASUMME * iBSDec(H_SO.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    Else
                        Sokt = Math.Round(Sokt + (iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) * Faktor) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I")), 2, MidpointRounding.AwayFromZero)
                    End If
                    Soang = Math.Round(Sokt / (1 + (SoGES / 100)), 2, MidpointRounding.AwayFromZero)
                ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KAART")).Trim = "B" Then
                    Faktor = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG")), 8, MidpointRounding.AwayFromZero)
                    If endSumBool Then
                        Nukt = Math.Round(ASUMME * iBSDec(H_SO.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    Else
                        Nukt = Math.Round(Nukt + (iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) * Faktor) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I")), 2, MidpointRounding.AwayFromZero)
                    End If
                    Nuang = Math.Round(Nukt / (1 + (NuGES / 100)), 2, MidpointRounding.AwayFromZero)
                Else
                    ' Rows whose KAART is none of L, M, G, D or B fall through to here. Their KBEZ
                    ' texts are joined with "/" and their marked-up costs are added to Fremdeur,
                    ' which the balancing step later subtracts from the offer total.
                    If fremdText = "" Then
                        fremdText = iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KBEZ")).Trim
                    Else
                        fremdText = fremdText & "/" & iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KBEZ")).Trim
                    End If
                    Faktor = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG")), 8, MidpointRounding.AwayFromZero)
                    Fremdeur = Math.Round(Fremdeur + (iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) * Faktor) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I")), 2, MidpointRounding.AwayFromZero)
                End If
            Next

            ' The second pass repeats the class blocks for rows with a KA_SUM value and adds to
            ' the same totals. It has no fallback branch, so such rows with an unknown KAART
            ' contribute to neither any class nor Fremdeur.
            For ZL As Integer = 0 To BAR_Global.dtKABKOA.Rows.Count - 1
                If iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KA_SUM")).Trim = "" Then Continue For
                If iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KAART")).Trim = "L" Then
                    Faktor = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG")), 8, MidpointRounding.AwayFromZero)
                    If endSumBool Then
                        Lohneur = Math.Round(ASUMME * iBSDec(H_LO.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    Else
                        Lohneur = Math.Round(Lohneur + (iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) * Faktor) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I")), 2, MidpointRounding.AwayFromZero)
                    End If
                    Lohnst = Math.Round(Lohneur / (1 + (LoGES / 100)), 2, MidpointRounding.AwayFromZero)

                    If iBSDec(row.Item("Lohn:Verrechnungslohn_VL")) = 0 Then
                        Lohnneu = 0
                    Else
                        Lohnneu = Math.Round(Lohneur / iBSDec(row.Item("Lohn:Verrechnungslohn_VL")), 2, MidpointRounding.AwayFromZero)
                    End If
                ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KAART")).Trim = "M" Then
                    Faktor = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG")), 8, MidpointRounding.AwayFromZero)
                    If endSumBool Then
                        Matekt = Math.Round(ASUMME * iBSDec(H_MA.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    Else
                        Matekt = Math.Round(Matekt + (iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) * Faktor) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I")), 2, MidpointRounding.AwayFromZero)
                    End If
                    Mateang = Math.Round(Matekt / (1 + (MaGES / 100)), 2, MidpointRounding.AwayFromZero)
                ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KAART")).Trim = "G" Then
                    Faktor = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG")), 8, MidpointRounding.AwayFromZero)
                    If endSumBool Then
                        Gerekt = Math.Round(ASUMME * iBSDec(H_GE.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    Else
                        Gerekt = Math.Round(Gerekt + (iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) * Faktor) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I")), 2, MidpointRounding.AwayFromZero)
                    End If
                    Gereang = Math.Round(Gerekt / (1 + (GeGES / 100)), 2, MidpointRounding.AwayFromZero)
                ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KAART")).Trim = "D" Then
                    Faktor = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG")), 8, MidpointRounding.AwayFromZero)
                    If endSumBool Then
                        Sokt = Math.Round(ASUMME * iBSDec(H_SO.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    Else
                        Sokt = Math.Round(Sokt + (iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) * Faktor) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I")), 2, MidpointRounding.AwayFromZero)
                    End If
                    Soang = Math.Round(Sokt / (1 + (SoGES / 100)), 2, MidpointRounding.AwayFromZero)
                ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(ZL).Item("KAART")).Trim = "B" Then
                    Faktor = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("ZFAK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("BGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("AGK")) * iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("WUG")), 8, MidpointRounding.AwayFromZero)
                    If endSumBool Then
                        Nukt = Math.Round(ASUMME * iBSDec(H_SO.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    Else
                        Nukt = Math.Round(Nukt + (iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_U")) * Faktor) + iBSDec(BAR_Global.dtKABKOA.Rows(ZL).Item("KOS_I")), 2, MidpointRounding.AwayFromZero)
                    End If
                    Nuang = Math.Round(Nukt / (1 + (NuGES / 100)), 2, MidpointRounding.AwayFromZero)
                End If
            Next

            ' A positive SummeFestpreise is split over the five classes by the percentages in
            ' H_LO, H_MA, H_GE, H_SO and H_NU. For example, 10000.00 at 40% adds 4000.00 to the
            ' wage amount. The amounts before surcharges are not recomputed here; only the
            ' balanced class below gets that.
            If SummeFestpreise > 0 Then
                Lohneur = Lohneur + (Math.Round(SummeFestpreise * iBSDec(H_LO.Value) / 100, 2, MidpointRounding.AwayFromZero))
                Matekt = Matekt + (Math.Round(SummeFestpreise * iBSDec(H_MA.Value) / 100, 2, MidpointRounding.AwayFromZero))
                Gerekt = Gerekt + (Math.Round(SummeFestpreise * iBSDec(H_GE.Value) / 100, 2, MidpointRounding.AwayFromZero))
                Sokt = Sokt + (Math.Round(SummeFestpreise * iBSDec(H_SO.Value) / 100, 2, MidpointRounding.AwayFromZero))
                Nukt = Nukt + (Math.Round(SummeFestpreise * iBSDec(H_NU.Value) / 100, 2, MidpointRounding.AwayFromZero))
            End If
            ' The class chosen in DD_KA receives the offer total minus all other classes and
            ' Fremdeur, so the totals add up exactly to ASUMME. For example, ASUMME 100000 with
            ' material 30000, equipment 10000, "S" 5000, "N" 20000 and Fremdeur 0 leaves 35000.00
            ' for wages. The chosen class's amount before surcharges is then derived again from
            ' the new value.
            If DD_KA.Value = "L" Then
                Lohneur = Math.Round(ASUMME - Matekt - Gerekt - Sokt - Nukt - Fremdeur, 2, MidpointRounding.AwayFromZero)
                Lohnst = Math.Round(Lohneur / (1 + (LoGES / 100)), 2, MidpointRounding.AwayFromZero)
            ElseIf DD_KA.Value = "M" Then
                Matekt = Math.Round(ASUMME - Lohneur - Gerekt - Sokt - Nukt - Fremdeur, 2, MidpointRounding.AwayFromZero)
                Mateang = Math.Round(Matekt / (1 + (MaGES / 100)), 2, MidpointRounding.AwayFromZero)
            ElseIf DD_KA.Value = "G" Then
                Gerekt = Math.Round(ASUMME - Lohneur - Matekt - Sokt - Nukt - Fremdeur, 2, MidpointRounding.AwayFromZero)
                Gereang = Math.Round(Gerekt / (1 + (GeGES / 100)), 2, MidpointRounding.AwayFromZero)
            ElseIf DD_KA.Value = "S" Then
                Sokt = Math.Round(ASUMME - Lohneur - Matekt - Gerekt - Nukt - Fremdeur, 2, MidpointRounding.AwayFromZero)
                Soang = Math.Round(Sokt / (1 + (SoGES / 100)), 2, MidpointRounding.AwayFromZero)
            ElseIf DD_KA.Value = "N" Then
                Nukt = Math.Round(ASUMME - Lohneur - Matekt - Gerekt - Sokt - Fremdeur, 2, MidpointRounding.AwayFromZero)
                Nuang = Math.Round(Nukt / (1 + (NuGES / 100)), 2, MidpointRounding.AwayFromZero)
            Else
                ' With no balancing class chosen, an unassigned Fremdeur amount only triggers a
                ' warning. ASK's result is not checked and the method continues with the
                ' unbalanced totals.
                If Fremdeur = 0 Then
                Else
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Der Betrag von '" & Fremdeur.ToString("###,###,##0.00") & "' ist keiner Kostenart zugeordnet!")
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
                    PutItemID(BAR_Global.ASKText, "BI", "W")

                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                End If
            End If

            If DD_KA.Value = "L" Then
                If iBSDec(row.Item("Lohn:Verrechnungslohn_VL")) = 0 Then
                Else
                    Lohnneu = Math.Round(Lohneur / iBSDec(row.Item("Lohn:Verrechnungslohn_VL")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    Lohnneu = Lohnneu - 0.01
                End If
            End If

            ' Per class, "Ekt" takes the amount before surcharges, "Pro" the GES percentage and
            ' "Ang" the marked-up amount. The wage line uses the final wage, Lohnneu and the wage
            ' amount instead, and Gesamtsumme_Angebot holds ASUMME itself.
            row.Item("Gesamtsumme_Lohn_VL_") = iBSDec(row.Item("Lohn:Verrechnungslohn_VL"))
            row.Item("Gesamtsumme_Lohn_Std") = Lohnneu
            row.Item("Gesamtsumme_Lohn_Eur") = Lohneur
            row.Item("Gesamtsumme_Stoff_Ekt") = Mateang
            row.Item("Gesamtsumme_Stoff_Pro") = MaGES
            row.Item("Gesamtsumme_Stoff_Ang") = Matekt
            row.Item("Gesamtsumme_Gerät_Ekt") = Gereang
            row.Item("Gesamtsumme_Gerät_Pro") = GeGES
            row.Item("Gesamtsumme_Gerät_Ang") = Gerekt
            row.Item("Gesamtsumme_Sonst_Ekt") = Soang
            row.Item("Gesamtsumme_Sonst_Pro") = SoGES
            row.Item("Gesamtsumme_Sonst_Ang") = Sokt
            row.Item("Gesamtsumme_Sub___Ekt") = Nuang
            row.Item("Gesamtsumme_Sub___Pro") = NuGES
            row.Item("Gesamtsumme_Sub___Ang") = Nukt
            row.Item("Gesamtsumme_Angebot") = ASUMME

            ' The row is attached only now, after all its values are set, so the KOPF table never
            ' holds a half-filled first page.
            LLDRUCK.Tables("KOPF").Rows.Add(row)

            ' The second page is a column-by-column copy of the first row of dtKOPF that differs
            ' only in Verbindung. Every column of dtKOPF must therefore exist in the KOPF table of
            ' LLDRUCK, or the Add below fails.
            Dim s1 As DataRow = dtKOPF.Rows(0)
            Dim s2 As DataRow = dtKOPF.NewRow

            For Each col As DataColumn In dtKOPF.Columns
                s2(col.ColumnName) = s1(col.ColumnName)
            Next
            s2("Verbindung") = "Seite2"
            LLDRUCK.Tables("KOPF").Rows.Add(s2)

            ' This is the second of the two paired L_NR calls. It clears VerbindungsOffizier
            ' first, so the second call runs without "Mit Positionsfaktoren".
            If CB_SCHUETTELN.Checked Then
                BAR_Global.VerbindungsOffizier = ""
                Call L_NR()
            End If

            'Protokoll Start

            If CB_KAX265.Checked Then
                Dim DateiName As String
                DateiName = BAR_Global.TMPDIR & "\KAL265"
                ' File.Delete does nothing when the file is missing and fails when another process
                ' holds the file open. Only that failure leads to the message and the early exit.
                Try
                    File.Delete(DateiName)
                Catch ex As Exception
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Zugriff auf die Ausgabedatei:")
                    PutItemID(BAR_Global.ASKText, "T1", DateiName)
                    PutItemID(BAR_Global.ASKText, "T2", "Die Ausgabedatei wird von einem anderen Programm benutzt!")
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
                    Exit Sub
                End Try

                Dim HK As String
                Dim SATZ As String
                ' HK is a double quote that wraps text fields such as the company or project
                ' names, so semicolons inside those texts do not split the field.
                HK = Chr(34)
                SATZ = ""

                Dim ff2 As StreamWriter
                ' File.CreateText creates the file or overwrites it and writes UTF-8 text; each
                ' record below ends with an explicit CR LF.
                ff2 = File.CreateText(DateiName)

                ' Date.Today is turned into text with the current culture's short date format. The
                ' amounts below use the "##0.00" style patterns, so their decimal separator also
                ' follows the current culture.
                SATZ = "Formblatt 221 (EFB 1a);311.a;" & Date.Today
                ff2.Write(SATZ & vbCrLf)

                ' The edition line tells readers which layout follows. "2017" comes with the three
                ' 2.3.x lines, "2008" with the single 2.3 line.
                If CB_2017.Checked Then
                    SATZ = "Ausgabe:;2017"
                    ff2.Write(SATZ & vbCrLf)
                Else
                    SATZ = "Ausgabe:;2008"
                    ff2.Write(SATZ & vbCrLf)
                End If

                ' The header values are written exactly as stored in dtKOPF, wrapped in quotes. A
                ' value that itself contains a double quote is not escaped.
                SATZ = "Bieter:;" & HK & dtKOPF.Rows(0)("Firma_Bezeichnung") & HK
                ff2.Write(SATZ & vbCrLf)

                SATZ = "Baumassnahme:;" & HK & dtKOPF.Rows(0)("Projektnummer") & HK & ";" & HK & dtKOPF.Rows(0)("Projektkurzbezeichnis_1") & HK & ";" & HK & dtKOPF.Rows(0)("Projektkurzbezeichnis_2") & HK & ";" & HK & dtKOPF.Rows(0)("Projektkurzbezeichnis_3") & HK
                ff2.Write(SATZ & vbCrLf)

                SATZ = "Angebot für:;" & HK & dtKOPF.Rows(0)("AG Name 1") & HK
                ff2.Write(SATZ & vbCrLf)

                SATZ = "Vergabenummer:;" & HK & dtKOPF.Rows(0)("EFB:Vergabenummer") & HK
                ff2.Write(SATZ & vbCrLf)

                SATZ = "1. Angaben über den Kalkulationslohn"
                ff2.Write(SATZ & vbCrLf)

                ' Part 1 writes the wage chain one line at a time. Lines that carry only an amount
                ' leave the percentage field empty with ";;".
                SATZ = "1.1 Mittellohn ML;;" & iBSDec(dtKOPF.Rows(0)("Lohn:Mittellohn Netto")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = "1.2 Lohnzusatzkosten;" & iBSDec(dtKOPF.Rows(0)("Lohn:Sozialkostenanteil_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Lohn:Sozialkostenanteil_Eur")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = "1.3 Lohnnebenkosten;" & iBSDec(dtKOPF.Rows(0)("Lohn:Lohnnebenkostenanteil_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Lohn:Lohnnebenkostenanteil_Eur")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = "1.4 Kalkulationslohn KL;;" & iBSDec(dtKOPF.Rows(0)("Lohn:Kalkulationslohn_KL")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = "1.5 Zuschlag auf Kalkulationslohn;" & iBSDec(dtKOPF.Rows(0)("Lohn:ZuschlagAufKalkulationslohn_KL_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Lohn:ZuschlagAufKalkulationslohn_KL_Eur")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = "1.6 Verrechnungslohn VL;;" & iBSDec(dtKOPF.Rows(0)("Lohn:Verrechnungslohn_VL")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = "2. Zuschläge auf die Einzelkosten der Teilleistung"
                ff2.Write(SATZ & vbCrLf)

                ' The column order Lohn, Stoffkosten, Gerätekosten, Sonstige Kosten,
                ' Nachunternehmer matches the prefix order Lohn, Stoff, Gerät, Sonst and Sub__
                ' used in every line of part 2.
                SATZ = "Lohn;Stoffkosten;Gerätekosten;Sonstige Kosten;Nachunternehmer"
                ff2.Write(SATZ & vbCrLf)

                SATZ = ("2.1 Baustellengemeinkosten;" & iBSDec(dtKOPF.Rows(0)("Lohn:BGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Stoff:BGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gerät:BGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sonst:BGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sub__:BGK_Pro")).ToString("##0.00"))
                ff2.Write(SATZ & vbCrLf)

                SATZ = ("2.2 Allgemeine Geschäftskosten;" & iBSDec(dtKOPF.Rows(0)("Lohn:AGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Stoff:AGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gerät:AGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sonst:AGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sub__:AGK_Pro")).ToString("##0.00"))
                ff2.Write(SATZ & vbCrLf)
                ' With CB_2017 checked, the 2017 parts filled in the calculation blocks replace
                ' the WUG percentages. Those columns stay unfilled for a class without a P03 "T"
                ' row, and iBSDec turns them into a number for printing.
                If CB_2017.Checked Then
                    SATZ = ("2.3.1 Gewinn;" & iBSDec(dtKOPF.Rows(0)("Lohn:WUG_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Stoff:WUG_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gerät:WUG_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sonst:WUG_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sub__:WUG_Pro_2017")).ToString("##0.00"))
                    ff2.Write(SATZ & vbCrLf)
                    SATZ = ("2.3.2 Betriebsbezogenes Wagnis (1);" & iBSDec(dtKOPF.Rows(0)("Lohn:BWA_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Stoff:BWA_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gerät:BWA_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sonst:BWA_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sub__:BWA_Pro_2017")).ToString("##0.00"))
                    ff2.Write(SATZ & vbCrLf)
                    SATZ = ("2.3.3 Leistungsbezogenes Wagnis (2);" & iBSDec(dtKOPF.Rows(0)("Lohn:LWA_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Stoff:LWA_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gerät:LWA_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sonst:LWA_Pro_2017")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sub__:LWA_Pro_2017")).ToString("##0.00"))
                    ff2.Write(SATZ & vbCrLf)
                Else
                    SATZ = ("2.3 Wagnis und Gewinn;" & iBSDec(dtKOPF.Rows(0)("Lohn:WUG_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Stoff:WUG_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gerät:WUG_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sonst:WUG_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sub__:WUG_Pro")).ToString("##0.00"))
                    ff2.Write(SATZ & vbCrLf)
                End If
                ' The GES totals written here are the ones after the 2017 adjustment, when it
                ' applies, so they can differ from the product-based totals.
                SATZ = ("2.4 Gesamtzuschläge;" & iBSDec(dtKOPF.Rows(0)("Lohn:GES_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Stoff:GES_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gerät:GES_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sonst:GES_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sub__:GES_Pro")).ToString("##0.00"))
                ff2.Write(SATZ & vbCrLf)

                SATZ = "3. Ermittlung der Angebotssumme"
                ff2.Write(SATZ & vbCrLf)

                SATZ = "Herstellkosten EUR;Gesamtzuschläge %;Angebotssumme EUR"
                ff2.Write(SATZ & vbCrLf)

                SATZ = "3.1 Eigene Lohnkosten"
                ff2.Write(SATZ & vbCrLf)

                SATZ = iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Lohn_VL_")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Lohn_Std")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Lohn_Eur")).ToString("########0.00") & "0;" & "0"
                ff2.Write(SATZ & vbCrLf)

                SATZ = "3.2 Stoffkosten;" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Stoff_Ekt")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Stoff_Pro")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Stoff_Ang")).ToString("########0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = "3.3 Gerätekosten;" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Gerät_Ekt")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Gerät_Pro")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Gerät_Ang")).ToString("########0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = "3.4 Sonstige Kosten;" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sonst_Ekt")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sonst_Pro")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sonst_Ang")).ToString("########0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = "3.5 Nachunternehmerleistungen;" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sub___Ekt")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sub___Pro")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sub___Ang")).ToString("########0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = "Angebotsumme ohne Umsatzsteuer;;;" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Angebot")).ToString("########0.00")
                ff2.Write(SATZ & vbCrLf)

                ' Close flushes and releases the file before KAX265 opens it by name through
                ' VerbindungsOffizier.
                ff2.Close()
                'jetzt Liste aufrufen
                Cursor.Current = Cursors.WaitCursor
                ' The dialog receives the file path through BAR_Global.VerbindungsOffizier, which
                ' is cleared again after the dialog returns. DollarStatus is reset beforehand so
                ' that the check after the dialog only sees what KAX265 set.
                BAR_Global.DollarStatus = 0
                BAR_Global.VerbindungsOffizier = DateiName
                Dim KAX_213 As New KAX265
                KAX_213.ShowInTaskbar = False
                Try
                    ' The form is disabled while the modal dialog is open, and the Finally block
                    ' turns it back on even when the dialog throws.
                    Me.Enabled = False
                    KAX_213.ShowDialog()
                    KAX_213.Dispose()
                    BAR_Global.VerbindungsOffizier = ""

                Catch Ex As Exception
                    Dim st As New StackTrace()
                    Dim ErrMsg As New Fehlermeldung(st, Ex, False, "")
                    Exit Sub
                Finally
                    Me.Enabled = True
                End Try

                If BAR_Global.DollarStatus = 0 Then Me.Close()
                BAR_Global.DollarStatus = 0
                Me.Close()
                Exit Sub
            End If

            ' The Excel branch writes the same file name, so it also deletes TMPDIR\KAL265 first
            ' and stops if the file is locked.
            If CB_EXL.Checked Then

                Dim DateiName As String
                DateiName = BAR_Global.TMPDIR & "\KAL265"
                Try
                    File.Delete(DateiName)
                Catch ex As Exception
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Zugriff auf die Ausgabedatei:")
                    PutItemID(BAR_Global.ASKText, "T1", DateiName)
                    PutItemID(BAR_Global.ASKText, "T2", "Die Ausgabedatei wird von einem anderen Programm benutzt!")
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
                    Exit Sub
                End Try

                Dim HK As String
                Dim SATZ As String
                HK = Chr(34)
                SATZ = ""

                Dim ff2 As StreamWriter
                ff2 = File.CreateText(DateiName)

                ' Each record starts with an extra ";", which moves every field one column to the
                ' right of the protocol layout. The Excel template KASEX265.XLS works with that
                ' shifted layout.
                SATZ = ";;Formblatt 221 (EFB 1a);311.a;" & Date.Today
                ff2.Write(SATZ & vbCrLf)

                ' This variant always writes the edition "2008" and only the single 2.3 line with
                ' the WUG columns, whatever CB_2017 holds.
                SATZ = ";Ausgabe:;2008"
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";Bieter:;" & HK & dtKOPF.Rows(0)("Firma_Bezeichnung") & HK
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";Baumassnahme:;" & HK & dtKOPF.Rows(0)("Projektnummer") & HK & ";" & HK & dtKOPF.Rows(0)("Projektkurzbezeichnis_1") & HK & ";" & HK & dtKOPF.Rows(0)("Projektkurzbezeichnis_2") & HK & ";" & HK & dtKOPF.Rows(0)("Projektkurzbezeichnis_3") & HK
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";Angebot für:;" & HK & dtKOPF.Rows(0)("AG Name 1") & HK
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";Vergabenummer:;" & HK & dtKOPF.Rows(0)("EFB:Vergabenummer") & HK
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";1. Angaben über den Kalkulationslohn"
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";1.1 Mittellohn ML;;" & iBSDec(dtKOPF.Rows(0)("Lohn:Mittellohn Netto")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";1.2 Lohnzusatzkosten;" & iBSDec(dtKOPF.Rows(0)("Lohn:Sozialkostenanteil_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Lohn:Sozialkostenanteil_Eur")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";1.3 Lohnnebenkosten;" & iBSDec(dtKOPF.Rows(0)("Lohn:Lohnnebenkostenanteil_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Lohn:Lohnnebenkostenanteil_Eur")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";1.4 Kalkulationslohn KL;;" & iBSDec(dtKOPF.Rows(0)("Lohn:Kalkulationslohn_KL")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";1.5 Zuschlag auf Kalkulationslohn;" & iBSDec(dtKOPF.Rows(0)("Lohn:ZuschlagAufKalkulationslohn_KL_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Lohn:ZuschlagAufKalkulationslohn_KL_Eur")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";1.6 Verrechnungslohn VL;;" & iBSDec(dtKOPF.Rows(0)("Lohn:Verrechnungslohn_VL")).ToString("##0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";2. Zuschläge auf die Einzelkosten der Teilleistung"
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";;Lohn;Stoffkosten;Gerätekosten;Sonstige Kosten;Nachunternehmer"
                ff2.Write(SATZ & vbCrLf)

                SATZ = (";2.1 Baustellengemeinkosten;" & iBSDec(dtKOPF.Rows(0)("Lohn:BGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Stoff:BGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gerät:BGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sonst:BGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sub__:BGK_Pro")).ToString("##0.00"))
                ff2.Write(SATZ & vbCrLf)

                SATZ = (";2.2 Allgemeine Geschäftskosten;" & iBSDec(dtKOPF.Rows(0)("Lohn:AGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Stoff:AGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gerät:AGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sonst:AGK_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sub__:AGK_Pro")).ToString("##0.00"))
                ff2.Write(SATZ & vbCrLf)

                SATZ = (";2.3 Wagnis und Gewinn;" & iBSDec(dtKOPF.Rows(0)("Lohn:WUG_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Stoff:WUG_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gerät:WUG_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sonst:WUG_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sub__:WUG_Pro")).ToString("##0.00"))
                ff2.Write(SATZ & vbCrLf)

                SATZ = (";2.4 Gesamtzuschläge;" & iBSDec(dtKOPF.Rows(0)("Lohn:GES_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Stoff:GES_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gerät:GES_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sonst:GES_Pro")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Sub__:GES_Pro")).ToString("##0.00"))
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";3. Ermittlung der Angebotssumme"
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";;Herstellkosten EUR;Gesamtzuschläge %;Angebotssumme EUR"
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";3.1 Eigene Lohnkosten"
                ff2.Write(SATZ & vbCrLf)

                ' The wage line of part 3 writes the final wage, Lohnneu and the wage amount in
                ' the same way as the protocol file, shifted by one column.
                SATZ = ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Lohn_VL_")).ToString("##0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Lohn_Std")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Lohn_Eur")).ToString("########0.00") & "0;" & "0"
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";3.2 Stoffkosten;" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Stoff_Ekt")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Stoff_Pro")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Stoff_Ang")).ToString("########0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";3.3 Gerätekosten;" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Gerät_Ekt")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Gerät_Pro")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Gerät_Ang")).ToString("########0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";3.4 Sonstige Kosten;" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sonst_Ekt")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sonst_Pro")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sonst_Ang")).ToString("########0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";3.5 Nachunternehmerleistungen;" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sub___Ekt")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sub___Pro")).ToString("########0.00") & ";" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sub___Ang")).ToString("########0.00")
                ff2.Write(SATZ & vbCrLf)

                SATZ = ";Angebotsumme ohne Umsatzsteuer;;;" & iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Angebot")).ToString("########0.00")
                ff2.Write(SATZ & vbCrLf)

                ' The file must be closed here, because its path is handed on through the
                ' clipboard and read from outside this method.
                ff2.Close()
                'jetzt Liste aufrufen
                If CB_KAX265.Checked Then

                    Cursor.Current = Cursors.WaitCursor
                    BAR_Global.DollarStatus = 0
                    BAR_Global.VerbindungsOffizier = DateiName
                    Dim KAX_265 As New KAX265
                    KAX_265.ShowInTaskbar = False
                    Try
                        Me.Enabled = False
                        KAX_265.ShowDialog()
                        KAX_265.Dispose()
                        BAR_Global.VerbindungsOffizier = ""

                    Catch Ex As Exception
                        Dim st As New StackTrace()
                        Dim ErrMsg As New Fehlermeldung(st, Ex, False, "")
                        Exit Sub
                    Finally
                        Me.Enabled = True
                    End Try

                    If BAR_Global.DollarStatus = 0 Then Me.Close()
                    BAR_Global.DollarStatus = 0
                Else
                    'Excelausgabe
                    Dim VORLAGE As String = BAR_Global.ExcelVerzeichnis & "\" & "KASEX265.XLS"

                    ' The path is put on the clipboard so the user can paste it into the input
                    ' that follows. The message spells out the steps: paste with Ctrl+V, press
                    ' "Weiter", confirm the settings prompt with "Ja".
                    Clipboard.SetText(DateiName)

                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "In der folgenden Eingabe den angezeigten Pfadnamen markieren und mit")
                    PutItemID(BAR_Global.ASKText, "T1", "'Strg+V' (Ctrl+V) aus der Zwischenablage einfügen, dann auf 'Weiter'!")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "Die dann folgende Abfrage (...weitere Einstellungen...) mit 'Ja' quittieren")
                    PutItemID(BAR_Global.ASKText, "T4", "und danach wieder auf 'Weiter'.")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "!")

                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    ' KASOUT.OUTEXCEL is called with the template from BAR_Global.ExcelVerzeichnis
                    ' once the instruction message is closed, and the form closes afterwards.
                    KASOUT.OUTEXCEL(VORLAGE, "")
                    Me.Close()
                    Exit Sub
                End If
            Else
                ' **** Ab hier LL-Ausgabe ***
                Call L_PB_ANZ("AUS", 0)

                If A2017_Berechnung = True Then
                    Exit Sub
                End If

                ' L_DRUCKEN_AUS runs before L_UPDATE_KABPRZ, and the form closes only after both
                ' have returned.
                Call L_DRUCKEN_AUS()
                Call L_UPDATE_KABPRZ()
                Close()
            End If
        End If
        Exit Sub

    End Sub
#End Region

End Class
