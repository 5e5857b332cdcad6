' Handles part of the KABUB220 form: hover highlighting for the F7, F8 and F12 buttons, three
' toolstrip items that reopen the options menu, an export button that forwards to the export menu
' item, and the Leave handler of the BGK field. That handler turns the entered value into both an
' amount and a percentage of SUM_BGK, and asks for confirmation through ASK using the shared
' ASKText and DollarStatus fields. It then writes one percentage into the KAANZ grid and the
' KABKOA table. Finally it spreads what remains of the BGEIN total onto the KAANZ rows numbered 1
' and 14, which every loop treats apart from all other rows.
Imports System.Data.Odbc
Imports GL.GLModule
Imports GL.UFModule
Imports BAR_Global
Imports BAR_Subs

Partial Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "BEREICH KOPF"

#End Region

#Region "BEREICH FUSS"

#Region "Programmfunktionen"
    ''' <summary>
    ''' On hover the caption takes the FTAbs color and a bold 8 pt font of the FTAfx family, and the
    ''' button takes focus. MouseLeave restores FTAbi and FTAf0, and F8 and F12 repeat this same
    ''' pair.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F12.Focus()
    End Sub
    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub
#End Region

#End Region

#Region "Controlproperties"
    ''' <summary>
    ''' Values above 100 are read as an amount and values up to and including 100 as a percentage of
    ''' SUM_BGK. Zero stops after formatting, and a cancelling dialog answer clears the field.
    ''' </summary>
    Private Sub BGK_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BGK.Leave
        'Verteilung des eingegebenen Gesamtbetrages auf alle "NICHT-LOHNkostenARTEN"
        Dim GesamtBetragUM As Decimal
        Dim GesamtProzentUM As Decimal
        Dim DruckfeldText As String

        ' Formatting comes first so that every later iBSDec read and the dialog text see the same
        ' normalized value.
        BGK.Value = iBSDec(BGK.Value).ToString("###,###,##0.00")   'Eingabefeld formatieren
        BGK.Appearance.ForeColor = FARBE_WIF_V                    'Wechsel in nichteditierbares Feld
        BGK.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Refresh()
        ' With nothing to distribute, the field is still reformatted and recolored, but the grid
        ' and the database stay untouched.
        If iBSDec(BGK.Value) = 0 Then Exit Sub

        GesamtBetragUM = 0
        GesamtProzentUM = 0
        DruckfeldText = ""
        'Differenzierung: Ist der Umlagebetrag absolut oder in Prozent eingegeben worden
        If iBSDec(BGK.Value) > 100 Then    'Annahme: Wenn größer als 100, dann absoluter Betrag eingegeben
            'Prozentumsetzung
            GesamtProzentUM = (iBSDec(BGK.Value) * 100) / iBSDec(SUM_BGK.Value)
            ' Example: an input of 5000 against a SUM_BGK of 20000 gives 5000*100/20000 = 25.00 %,
            ' rounded to two places away from zero.
            GesamtProzentUM = Math.Round(GesamtProzentUM, 2, MidpointRounding.AwayFromZero)
            'Betragsumsetzung
            GesamtBetragUM = iBSDec(BGK.Value)
            DruckfeldText = "Soll der eingegebene Umlagebetrag '" + iBSDec(BGK.Value).ToString("###,###,##0.00") + " €' (=" + GesamtProzentUM.ToString("##0.00") + " %) jetzt"
        Else                               'Prozentwert wurde eingegeben
            GesamtProzentUM = iBSDec(BGK.Value)
            ' Example: an input of 10 against a SUM_BGK of 20000 gives 2000.00. An input of
            ' exactly 100 lands here and means the whole SUM_BGK.
            GesamtBetragUM = (iBSDec(SUM_BGK.Value) * GesamtProzentUM) / 100
            GesamtBetragUM = Math.Round(GesamtBetragUM, 2, MidpointRounding.AwayFromZero)
            DruckfeldText = "Soll der eingegebene Prozentsatz des Umlagebetrages '" + iBSDec(BGK.Value).ToString("##0.00") + " %' (=" + GesamtBetragUM.ToString("###,###,##0.00") + " €) jetzt"
        End If

        ' ASKText is rebuilt from empty for each dialog. T0 to T5 carry the text lines and B0 to
        ' B5 the button captions, and an empty caption leaves that slot unused.
        ASKText = ""
        PutItemID(ASKText, "T0", DruckfeldText)
        PutItemID(ASKText, "T1", "auf alle Kostenarten -außer Lohn- verteilt werden?")
        PutItemID(ASKText, "T2", "")
        ' The rest shown here is SUM_BGK minus the computed amount, e.g. 20000 - 5000 = 15,000.00
        ' €.
        PutItemID(ASKText, "T3", "Der verbleibende Rest '" + (iBSDec(SUM_BGK.Value) - GesamtBetragUM).ToString("###,###,##0.00") + " €' wird dann auf die Kostenart 'Lohn' umgelegt.")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "Alternativ: Der eingegebene Prozentsatz wird direkt in die BGK's verrechnet!")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Eingabeprozentsatz-->BGK")
        PutItemID(ASKText, "B2", "Abbruch")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        ' DollarStatus is reset before ASK, so the value tested afterwards can only come from this
        ' dialog.
        DollarStatus = 0
        ASK()
        ' Any status above 2 empties BGK and leaves before the grid or the database is changed. A
        ' status of 2 is handled below as using the percentage directly.
        If DollarStatus > 2 Then
            BGK.Value = ""
            Exit Sub
        End If

        '---Promillfeldauspreisung

        Dim GewogeneSumme As Decimal
        ' GewogeneSumme is the KOS total of every KAANZ row except numbers 1 and 14. It is the
        ' base that turns the amount into one uniform percentage.
        GewogeneSumme = 0
        Try
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value).Trim = "1" _
                Or iBSStr(row.Cells("NUMMER").Value).Trim = "14" Then
                Else
                    GewogeneSumme = GewogeneSumme + iBSDec(row.Cells("KOS").Value)
                End If
            Next
        Catch ex As Exception
            ' Errors are handed to GL.Fehlermeldung, and processing continues with whatever sum
            ' was reached.
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex)
        End Try

        Dim pr1 As Decimal
        pr1 = 0
        ' OBACHT: Prozentwert kann immer verschieden sein
        If DollarStatus = 2 Then
            ' With status 2 the percentage from above is used unchanged. Otherwise the amount is
            ' spread over GewogeneSumme, e.g. 2000*100/8000 = 25.00. If GewogeneSumme is zero and
            ' the status is not 2, pr1 stays 0.
            pr1 = GesamtProzentUM
        ElseIf GewogeneSumme <> 0 Then
            pr1 = (GesamtBetragUM * 100) / GewogeneSumme
            pr1 = Math.Round(pr1, 2, MidpointRounding.AwayFromZero)
        End If

        Try
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                If row.Cells("NUMMER").Value = "1" _
                  Or row.Cells("NUMMER").Value = "14" Then
                Else
                    ' Every row other than 1 and 14 gets the same pr1 in BGP, replacing its
                    ' earlier value. The BGB amounts further down are computed from these cells.
                    row.Cells("BGP").Value = pr1.ToString("##0.00")
                End If
            Next
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex)
        End Try

        '---Alle BGK'S in Datenbank herberagen...............

        Dim cmdUPD As New OdbcCommand
        Try
            cmdUPD.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the parameters must be added in the order BGK,
            ' FIRMA, PROJEKT. Their names play no part in binding.
            cmdUPD.CommandText = "UPDATE KABKOA SET BGK = ? WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER <> '1' AND NUMMER <> '14')"
            ' The table stores a factor rather than a percentage: a pr1 of 25.00 becomes 1.250000.
            cmdUPD.Parameters.Add("BGK", OdbcType.Decimal).Value = Math.Round(1 + (pr1 / 100), 6, MidpointRounding.AwayFromZero)
            cmdUPD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdUPD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdUPD.CommandType = CommandType.Text
            cmdUPD.ExecuteNonQuery()
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex)
            ' On a database error the grid already shows the new BGP values, but the distribution
            ' below is skipped. The Finally block disposes the command in both cases.
            Exit Sub
        Finally
            cmdUPD.Dispose()
        End Try

        '---Verteilungsrechnung von Betrag auf die einzelnen kostenarten......

        Dim IstSumme As Decimal = 0
        Dim KalkuliertSummePro As Decimal = 0
        Dim RestBetrag As Decimal = 0
        Dim KosPro As Decimal = 0
        Dim BGBPro As Decimal = 0
        Dim BGPPro As Decimal = 0
        Dim KosProBG As Decimal = 0
        Dim KalkuliertSummeBG As Decimal = 0
        Dim LohnUmlage As Decimal = 0

        Try
            ' IstSumme is the target total, the sum of ERG over all BGEIN rows, with empty cells
            ' skipped. An error here leaves the handler.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In BGEIN.Rows
                If row.Cells("ERG").Value = Nothing Then Continue For
                IstSumme = IstSumme + iBSDec(row.Cells("ERG").Value)
            Next
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex)
            Exit Sub
        End Try

        '---in welchem kalkuliertsummenfeld werden die kosten aufsummiert

        Try
            ' KOS is split into two totals. Rows 1 and 14 go into LohnUmlage, which later divides
            ' the remainder between them, and all other rows go into KalkuliertSummePro. Rows with
            ' an empty KOS count in neither.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                If row.Cells("KOS").Value = Nothing Then
                    Continue For
                Else
                    '---wenn summationsfeld gefunden
                    If iBSStr(row.Cells("NUMMER").Value).Trim = "1" Then
                        LohnUmlage = LohnUmlage + iBSDec(row.Cells("KOS").Value)
                    ElseIf iBSStr(row.Cells("NUMMER").Value).Trim = "14" Then
                        LohnUmlage = LohnUmlage + iBSDec(row.Cells("KOS").Value)
                    Else
                        'wenn ungleich summationsfeld werden die werte addiert
                        KosPro = iBSDec(row.Cells("KOS").Value)
                        KalkuliertSummePro = KalkuliertSummePro + KosPro
                    End If
                End If
            Next
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex)
            Exit Sub
        End Try

        '---Umlageprozentbetrag auf die Kostenarten verteilen
        Try
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                If row.Cells("KOS").Value = Nothing Then
                    Continue For
                Else
                    'Summierung wenn in das summationsfeld reingesprungen wird
                    If iBSStr(row.Cells("NUMMER").Value).Trim = "1" Then
                        ' Rows 1 and 14 are cleared here so that they can be refilled from the
                        ' remainder. A row whose KOS is 0 stays blank.
                        With row
                            .Cells("BGP").Value = ""
                            .Cells("BGB").Value = ""
                            .Cells("UMP").Value = ""
                            .Cells("UMB").Value = ""
                        End With
                    ElseIf iBSStr(row.Cells("NUMMER").Value).Trim = "14" Then
                        With row
                            .Cells("BGP").Value = ""
                            .Cells("BGB").Value = ""
                            .Cells("UMP").Value = ""
                            .Cells("UMB").Value = ""
                        End With
                    Else
                        KosPro = iBSDec(row.Cells("KOS").Value)
                        BGPPro = iBSDec(row.Cells("BGP").Value)
                        ' Example: a KOS of 4000 with a BGP of 25.00 gives a BGB of 1,000.00. The
                        ' rounded value is what gets added, so KalkuliertSummeBG matches the
                        ' displayed amounts.
                        BGBPro = (KosPro * BGPPro) / 100
                        BGBPro = Math.Round(BGBPro, 2, MidpointRounding.AwayFromZero)
                        row.Cells("BGB").Value = BGBPro.ToString("###,###,##0.00")

                        'Summierung über alle Kostenarten -außer Lohn-
                        KalkuliertSummeBG = KalkuliertSummeBG + BGBPro
                    End If
                End If
            Next
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex)
        End Try

        '---Zielsummendifferenzbetrag feststellen

        RestBetrag = IstSumme - KalkuliertSummeBG

        'pruefung ob der restbetrag negativ ist

        If RestBetrag <= 0 Then
            ' RestBetrag is IstSumme minus KalkuliertSummeBG. When it is zero or negative there is
            ' nothing left for rows 1 and 14, so after this notice their BGB and BGP are set to
            ' the text "0,00".
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Restumlagebetrag ist kleiner/gleich '0'!")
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
            Try
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                    If row.Cells("KOS").Value = Nothing Then
                        Continue For
                    Else
                        'Summierung wenn in das summationsfeld reingesprungen wird
                        If iBSStr(row.Cells("NUMMER").Value).Trim = "1" Then
                            With row
                                .Cells("BGB").Value = "0,00"
                                .Cells("BGP").Value = "0,00"
                            End With
                        ElseIf iBSStr(row.Cells("NUMMER").Value).Trim = "14" Then
                            With row
                                .Cells("BGB").Value = "0,00"
                                .Cells("BGP").Value = "0,00"
                            End With
                        Else
                        End If
                    End If
                Next
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex)
            End Try
        Else
            Try
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                    If row.Cells("KOS").Value = Nothing Then
                        Continue For
                    Else
                        'Summierung wenn in das summationsfeld reingesprungen wird
                        If iBSStr(row.Cells("NUMMER").Value).Trim = "1" Then
                            KosProBG = iBSDec(row.Cells("KOS").Value)
                            If KosProBG = 0 Then Continue For
                            ' Rows 1 and 14 share RestBetrag in proportion to their KOS. Example:
                            ' a RestBetrag of 3000 with KOS values of 6000 and 2000 (LohnUmlage
                            ' 8000) gives 2,250.00 and 750.00. A KOS of 0 is skipped before this
                            ' division.
                            row.Cells("BGB").Value = Math.Round((RestBetrag * KosProBG) / LohnUmlage, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            ' BGP is derived from the rounded BGB read back from the cell, so the
                            ' percentage matches the shown amount. Continuing the example,
                            ' 2250*100/6000 gives 37.50.
                            row.Cells("BGP").Value = Math.Round((iBSDec(row.Cells("BGB").Value) * 100) / KosProBG, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        ElseIf iBSStr(row.Cells("NUMMER").Value).Trim = "14" Then
                            KosProBG = iBSDec(row.Cells("KOS").Value)
                            If KosProBG = 0 Then Continue For
                            ' Same share rule as row 1, using the same LohnUmlage divisor, so
                            ' together the two rows take up the whole RestBetrag up to rounding.
                            row.Cells("BGB").Value = Math.Round((RestBetrag * KosProBG) / LohnUmlage, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            row.Cells("BGP").Value = Math.Round((iBSDec(row.Cells("BGB").Value) * 100) / KosProBG, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Else
                        End If
                    End If
                Next
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex)
            End Try

            ' The summary totals are read back from the BGB cells. They therefore reflect the
            ' rounded, displayed values and can differ by cents from RestBetrag plus
            ' KalkuliertSummeBG.
            Dim BetragLohn As Decimal = 0
            Dim BetragSonstiges As Decimal = 0

            Try
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                    If row.Cells("KOS").Value = Nothing Then Continue For
                    If iBSStr(row.Cells("NUMMER").Value).Trim = "1" Then
                        BetragLohn = BetragLohn + iBSDec(row.Cells("BGB").Value)
                    ElseIf iBSStr(row.Cells("NUMMER").Value).Trim = "14" Then
                        BetragLohn = BetragLohn + iBSDec(row.Cells("BGB").Value)
                    Else
                        BetragSonstiges = BetragSonstiges + iBSDec(row.Cells("BGB").Value)
                    End If
                Next
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex)
            End Try

            ' This last dialog only informs the user, and its DollarStatus result is not
            ' evaluated.
            ASKText = ""
            PutItemID(ASKText, "T0", "Umlage auf Lohn: " + BetragLohn.ToString("###,###,##0.00") + " €")
            PutItemID(ASKText, "T1", "Umlage Sonstige: " + BetragSonstiges.ToString("###,###,##0.00") + " €")
            PutItemID(ASKText, "T2", "Umlage Gesamt:   " + (BetragLohn + BetragSonstiges).ToString("###,###,##0.00") + " €")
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
        End If
    End Sub
#End Region

#Region "TOOLSTRIP"

    ''' <summary>
    ''' EndeMerker is saved, held False while the menus are reopened and L_SETZE_VG runs, and then
    ''' restored, so its earlier value survives the click. Reopening OPTIONEN and then NEKA keeps
    ''' the submenu visible after the item click closes it.
    ''' </summary>
    Private Sub tsm_NEKA_BGK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NEKA_BGK.Click
        Dim EndeM As Boolean
        EndeM = EndeMerker
        EndeMerker = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEKA.ShowDropDown()
        L_SETZE_VG()
        EndeMerker = EndeM
    End Sub

    ''' <summary>
    ''' Same sequence as the BGK item, so the menus stay open and EndeMerker is preserved.
    ''' </summary>
    Private Sub tsm_NEKA_AGK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NEKA_AGK.Click
        Dim EndeM As Boolean
        EndeM = EndeMerker
        EndeMerker = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEKA.ShowDropDown()
        L_SETZE_VG()
        EndeMerker = EndeM
    End Sub

    ''' <summary>
    ''' Same sequence again for this menu entry.
    ''' </summary>
    Private Sub tsm_NEKA_WUG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NEKA_WUG.Click
        Dim EndeM As Boolean
        EndeM = EndeMerker
        EndeMerker = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEKA.ShowDropDown()
        L_SETZE_VG()
        EndeMerker = EndeM
    End Sub

#End Region

#Region "EXPORT"

    ''' <summary>
    ''' The toolbar button only triggers the export menu item, so both run through tsm_EXPORT's
    ''' Click handlers.
    ''' </summary>
    Private Sub tsb_EXPORT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_EXPORT.Click
        tsm_EXPORT.PerformClick()
    End Sub

#End Region

End Class
