' Resets, recalculates and displays the cost-type lines of a position and shows its position
' variables. L_EKINI blanks summary row 0 of TLEIN and resets tl_fak and tl_lei to 1, then either
' clears the nine KA cells of EK215 or binds EKEIN to 99 blank lines. L_RECHNEN walks EKEIN and
' looks each cost type up in dtKABKOA_ALLE via KAS210. It writes per-line values back into the
' grid, puts the totals into TLEIN row 0 and can write an old/new EP note. L_ANZ_POV loads KABPOV
' rows into PVANZ, and the handlers switch which of the overlapping grids PVANZ, TLANZ, MAANZ,
' GEANZ and LOANZ is visible and steer editing inside PVANZ.
Imports combit.ListLabel27
Imports GL
Imports Infragistics.Win
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Prepares the entry area for a new position while PruefenAus is True. PruefenAus is reset to
    ''' False at the end of the EK215 branch and by the Finally block around the bind, which also
    ''' runs when binding fails.
    ''' </summary>
    Private Sub L_EKINI()

        PruefenAus = True

        TLEIN.Rows(0).Cells("SNR").Value = ""
        TLEIN.Rows(0).Cells("BEZ").Value = ""
        TLEIN.Rows(0).Cells("ME_").Value = ""
        TLEIN.Rows(0).Cells("RAF").Value = ""
        TLEIN.Rows(0).Cells("RAL").Value = ""
        TLEIN.Rows(0).Cells("STD").Value = ""
        TLEIN.Rows(0).Cells("EP_").Value = ""

        ' Project factor and project units start at 1, the neutral value for the multiplication
        ' and division in L_RECHNEN.
        tl_fak = 1
        tl_lei = 1

        ' When EK215 is showing, only its KA cells are blanked and EKEIN keeps its rows;
        ' SPLITTER_TLEIN is not shown in this branch.
        If EK215.Visible Then
            EK215.Rows(0).Cells("KA1").Value = ""
            EK215.Rows(0).Cells("KA2").Value = ""
            EK215.Rows(0).Cells("KA3").Value = ""
            EK215.Rows(0).Cells("KA4").Value = ""
            EK215.Rows(0).Cells("KA5").Value = ""
            EK215.Rows(0).Cells("KA6").Value = ""
            EK215.Rows(0).Cells("KA7").Value = ""
            EK215.Rows(0).Cells("KA8").Value = ""
            EK215.Rows(0).Cells("KA9").Value = ""
            PruefenAus = False
            Exit Sub
        Else
            EKEIN.DisplayLayout.ValueLists.Clear()

            ' Every column except FAK, LEI and MAR is String, so values typed into the grid reach
            ' L_RECHNEN as text and are converted there with iBSDec.
            Dim dtEKEIN As New DataTable
            dtEKEIN.Columns.Add("NR_", GetType(String))
            dtEKEIN.Columns.Add("ART", GetType(String))
            dtEKEIN.Columns.Add("SNR", GetType(String))
            dtEKEIN.Columns.Add("BEZ", GetType(String))
            dtEKEIN.Columns.Add("ME_", GetType(String))
            dtEKEIN.Columns.Add("KA_", GetType(String))
            dtEKEIN.Columns.Add("STD", GetType(String))
            dtEKEIN.Columns.Add("KOS", GetType(String))
            dtEKEIN.Columns.Add("KOF", GetType(String))
            dtEKEIN.Columns.Add("RAF", GetType(String))
            dtEKEIN.Columns.Add("RAL", GetType(String))
            dtEKEIN.Columns.Add("STX", GetType(String))
            dtEKEIN.Columns.Add("KOX", GetType(String))
            dtEKEIN.Columns.Add("ZFA", GetType(String))
            dtEKEIN.Columns.Add("EP_", GetType(String))
            dtEKEIN.Columns.Add("KAT", GetType(String))
            dtEKEIN.Columns.Add("FAK", GetType(Decimal))
            dtEKEIN.Columns.Add("LEI", GetType(Decimal))
            dtEKEIN.Columns.Add("MAR", GetType(Boolean))

            Try
                ' A fixed 99 empty lines form the input grid; L_RECHNEN skips each line whose KA_
                ' is still empty, and FAK and LEI start at 1 so an untouched line is not scaled.
                For i As Integer = 1 To 99
                    Dim zl As DataRow = dtEKEIN.NewRow
                    zl("NR_") = ""
                    zl("ART") = ""
                    zl("SNR") = ""
                    zl("BEZ") = Nothing
                    zl("ME_") = ""
                    zl("KA_") = ""
                    zl("STD") = ""
                    zl("KOS") = ""
                    zl("KOF") = ""
                    zl("RAF") = ""
                    zl("RAL") = ""
                    zl("STX") = ""
                    zl("KOX") = ""
                    zl("ZFA") = Nothing
                    zl("EP_") = ""
                    zl("KAT") = ""
                    zl("FAK") = 1
                    zl("LEI") = 1
                    zl("MAR") = True
                    dtEKEIN.Rows.Add(zl)
                Next
                EKEIN.DataSource = dtEKEIN

            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim [Error] As New GL.Fehlermeldung(st, ex, False, "")
                ' Exit Sub skips SPLITTER_TLEIN.Show, but the Finally block still resets
                ' PruefenAus.
                Exit Sub
            Finally
                PruefenAus = False
            End Try
            SPLITTER_TLEIN.Show()
        End If
    End Sub

    ''' <summary>
    ''' Recalculates every cost-type line of EKEIN and the position totals. KAS210_LEKA turns each
    ''' non-empty KA_ into a row index of dtKABKOA_ALLE and signals an unknown cost type with a
    ''' negative DollarStatus; the ART of that row selects a standard-time or a cost-value
    ''' calculation.
    ''' </summary>
    Sub L_RECHNEN()

        DollarStatus = 0
        ' An empty cost-type group falls back to group A before any lookup.
        If ka_gruppe = "" Then ka_gruppe = "A"
        Dim KosMitZl As Decimal = 0

        Dim tlep As Decimal = 0
        Dim tl_ep As Decimal = 0

        Dim tf As Decimal = tl_fak
        Dim ts As Decimal = tl_lei
        noch_nicht_gespeichert = OZAktuell

        EKT_ANZ = 0

        ' An exception on any line ends the loop with an error message. The totals below are then
        ' not written.
        Try
            For Each EKT_ROW As UltraWinGrid.UltraGridRow In EKEIN.Rows

                Dim EKTNR As String = EKT_ROW.Cells("KA_").Value
                If EKTNR = "" Then Continue For
                EKT_ANZ += 1

                Dim PruefKostenart As Integer = 0
                KAS210.KAS210_LEKA(ka_gruppe, EKTNR, PruefKostenart)
                ' An unknown cost type builds a message with only an OK button, calls ASK and
                ' leaves the loop with Exit For, not an exception, so the totals below are still
                ' written from the lines processed so far.
                If DollarStatus < 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Kostenart '" & EKTNR & "' ist nicht vorhanden!")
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

                'Kostenart
                Dim ebm As String = iBSStr(dtKABKOA_ALLE.Rows(PruefKostenart).Item("ART")).Trim
                'Faktor
                Dim EKT_MIT_FAK As String = "T"
                If Not iBSBool(dtKABKOA_ALLE.Rows(PruefKostenart).Item("MIT_FAK")) Then EKT_MIT_FAK = "F"
                Dim EKT_MIT_LEI As String = "T"
                If Not iBSBool(dtKABKOA_ALLE.Rows(PruefKostenart).Item("MIT_LEI")) Then EKT_MIT_LEI = "F"
                'Normal/Zuschlag
                Dim EKML As Decimal = iBSDec(dtKABKOA_ALLE.Rows(PruefKostenart).Item("ML"))
                Dim EKZFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(PruefKostenart).Item("ZFAK"))
                'Kalkualationseinheitfaktor
                Dim EK_KALK_FAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(PruefKostenart).Item("BFAK"))
                'Kosten/Einheit
                Dim EKT_KOS As Decimal = Math.Round(EKML * EK_KALK_FAK, 2, MidpointRounding.AwayFromZero)
                'Faktor
                Dim fak As Decimal = iBSDec(EKT_ROW.Cells("FAK").Value)
                If fak = 0 Then fak = 1
                'Leistungseinheiten
                Dim lei As Decimal = iBSDec(EKT_ROW.Cells("LEI").Value)
                If lei = 0 Then lei = 1
                'Projektfaktor
                tf = tl_fak
                'Projektleistungseinheiten
                ts = tl_lei
                'Kalkulation Faktor
                Dim kal_fak As Decimal
                ' An empty KOF means factor 1; any other KOF is converted with iBSDec.
                If iBSStr(EKT_ROW.Cells("KOF").Value) = "" Then
                    kal_fak = 1
                Else : kal_fak = iBSDec(EKT_ROW.Cells("KOF").Value)
                End If

                If lei = 0 Then
                    lei = 1
                    If ts = 0 Then ts = 1
                End If

                ' Cost types without MIT_FAK or MIT_LEI ignore the project factor or the project
                ' units respectively.
                If EKT_MIT_FAK = "F" Then tf = 1
                If EKT_MIT_LEI = "F" Then ts = 1

                Dim lfak As Decimal

                Try
                    If ts = 0 Then ts = 1
                    If lei = 0 Then lei = 1
                    ' Combined line factor, e.g. tf 2, fak 1.5, kal_fak 1, ts 4 and lei 1 give 3 /
                    ' 4 = 0.75; it is rounded to 10 places and then scales every amount of the
                    ' line.
                    lfak = Math.Round((tf * fak * kal_fak) / (ts * lei), 10, MidpointRounding.AwayFromZero)
                Catch ex As Exception
                End Try

                'Positions-EKT
                Dim ebm_std As Decimal
                Dim ek As Decimal
                Dim ek_ep As Decimal
                Dim ko As Decimal

                ' Standard-time line, traced with STD 8, ML 50, ZFAK 1, BFAK 1.1 and the factors
                ' above: STX = 8*1*1.5*2/(1*4) = 6.0000, KOX = 8*50*1*0.75 = 300.00, EP_ =
                ' 8*55*0.75 = 330.00, and 6.0000 is added to tlep. KOS is blanked because this
                ' line type is driven by STD.
                If ebm = "S" Then 'Standardzeit
                    ebm_std = iBSDec(EKT_ROW.Cells("STD").Value)
                    ek = Math.Round(ebm_std * kal_fak * fak * tf / (lei * ts), 4, MidpointRounding.AwayFromZero)
                    ko = Math.Round((ebm_std * EKML * EKZFAK * lfak), 2, MidpointRounding.AwayFromZero)
                    ek_ep = Math.Round(ebm_std * EKT_KOS * lfak, 2, MidpointRounding.AwayFromZero)
                    ebm_std = Math.Round(ebm_std * lfak, 4, MidpointRounding.AwayFromZero)
                    tlep += ebm_std
                    EKT_ROW.Cells("STX").Value = ek.ToString("###,###,###,##0.0000")
                    EKT_ROW.Cells("KOS").Value = ""
                Else
                    ' Cost-value lines take the amount from KOS, scale it by ZFAK for KOX and by
                    ' BFAK for EP_, add nothing to tlep and blank STD.
                    Dim kos_wert As Decimal = iBSDec(EKT_ROW.Cells("KOS").Value)
                    ko = Math.Round((kos_wert * EKZFAK * lfak), 2, MidpointRounding.AwayFromZero)
                    ek_ep = Math.Round(kos_wert * EK_KALK_FAK * lfak, 2, MidpointRounding.AwayFromZero)
                    EKT_ROW.Cells("STD").Value = ""
                End If

                EKT_ROW.Cells("KOX").Value = ko.ToString("###,###,###,##0.00")
                ' With the euro surcharge option, ZFA shows EP_ minus KOX, 330.00 - 300.00 = 30.00
                ' in the example.
                If tsm_ZulageInEuro.Checked Then EKT_ROW.Cells("ZFA").Value = (ek_ep - ko).ToString("###,###,###,##0.00")
                EKT_ROW.Cells("EP_").Value = ek_ep.ToString("###,###,###,##0.00")

                KosMitZl += ko
                tl_ep += ek_ep

            Next
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim [Error] As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        'TEILLEISTUNG DEM ERSTEN LEISTUNGSSUMME ZUSCHREIBEN:
        If tlep = 0 Then
            TLEIN.Rows(0).Cells("STD").Value = ""
        Else
            TLEIN.Rows(0).Cells("STD").Value = tlep.ToString("###,###,##0.0000")
        End If

        If tl_ep = 0 Then
            TLEIN.Rows(0).Cells("EP_").Value = ""
        Else
            TLEIN.Rows(0).Cells("EP_").Value = tl_ep.ToString("###,###,##0.00")
        End If
        'EP-Verannlassung
        If tsm_EPVONA.Checked Then
            Try
                Dim TLNOTIZ_BISHER As String = "Alter EP=" & EP_KALK.Value
                Dim TLNOTIZ As String = ""
                Try
                    TLNOTIZ = "Neuer EP=" & Math.Round((iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")) - TLOrg) + tl_ep, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
                Catch
                    TLNOTIZ = "Neuer EP=" & Math.Round((iBSDec(dtKABPO1.Rows(0).Item("EP_KAL")) - TLOrg) + tl_ep, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
                End Try
                NOTIZ.Value = TLNOTIZ_BISHER & vbCrLf & TLNOTIZ
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim [Error] As New GL.Fehlermeldung(st, ex, False, "")
                ' If the fallback read also throws, the note is restored from NotizOrg, which is
                ' then emptied.
                NOTIZ.Value = NotizOrg
                NotizOrg = ""
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Loads the position variables of the current firm, project and OZ into PVANZ.
    ''' </summary>
    Private Sub L_ANZ_POV()
        ' Unbinding first leaves the grid without a DataSource when no rows exist, because the
        ' early Exit Sub skips the final bind; tsm_POV_Click tests exactly that.
        PVANZ.DataSource = Nothing
        PVANZ.DisplayLayout.ValueLists.Clear()

        Dim dtPVANZ As New DataTable
        dtPVANZ.Columns.Add("VNR", GetType(String))
        dtPVANZ.Columns.Add("VWE", GetType(String))
        dtPVANZ.Columns.Add("BEZ", GetType(String))
        dtPVANZ.Columns.Add("FOR", GetType(String))

        Dim cmdKABPOV As New Odbc.OdbcCommand
        Try
            cmdKABPOV.Connection = cnnPGMKAIBS
            cmdKABPOV.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            ' ODBC binds the ? markers by position, so the parameters must be added in the order
            ' FIRMA, PROJEKT, OZ.
            cmdKABPOV.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPOV.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOV.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
            cmdKABPOV.CommandType = CommandType.Text

            daKABPOV.SelectCommand = cmdKABPOV
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)
            If dtKABPOV.Rows.Count = 0 Then
                PVANZ.Hide()
                Exit Sub
            Else
                ' PVANZ shares its place with TLANZ, MAANZ, GEANZ and LOANZ, so the others are
                ' hidden while it is shown.
                TLANZ.Hide()
                MAANZ.Hide()
                GEANZ.Hide()
                LOANZ.Hide()
                PVANZ.Show()
            End If
            For i As Integer = 0 To dtKABPOV.Rows.Count - 1
                Dim zlPVANZ As DataRow = dtPVANZ.NewRow
                zlPVANZ.Item("VNR") = iBSStr(dtKABPOV.Rows(i).Item("NUMMER")).Trim
                ' WERT is shown with four decimals, e.g. 2.5 becomes 2.5000.
                zlPVANZ.Item("VWE") = iBSDec(dtKABPOV.Rows(i).Item("WERT")).ToString("########0.0000")
                zlPVANZ.Item("BEZ") = iBSStr(dtKABPOV.Rows(i).Item("BEZ")).Trim
                zlPVANZ.Item("FOR") = iBSStr(dtKABPOV.Rows(i).Item("FORMEL")).Trim
                dtPVANZ.Rows.Add(zlPVANZ)
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim [Error] As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            If Not cmdKABPOV Is Nothing Then cmdKABPOV.Dispose()
        End Try

        ' Also reached after a caught error, so the grid is then bound to whatever rows were
        ' copied, possibly none.
        PVANZ.DataSource = dtPVANZ
    End Sub
    ''' <summary>
    ''' Brings PVANZ to the front and opens the value cell of the active row for editing; with no
    ''' active row the grid is only shown.
    ''' </summary>
    Private Sub tsm_POV_Click(sender As Object, e As EventArgs) Handles tsm_POV.Click
        ' A position without variables leaves the grid hidden and unbound (L_ANZ_POV).
        If PVANZ.DataSource Is Nothing Then Exit Sub
        PVANZ.Show()
        MAANZ.Hide()
        TLANZ.Hide()
        GEANZ.Hide()
        LOANZ.Hide()
        If PVANZ.ActiveRow Is Nothing Then Exit Sub
        PVANZ.ActiveRow.Cells("VWE").Activated = True
        PVANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
    End Sub
    ''' <summary>
    ''' Same grid switching as the menu item, but focus starts editing in the formula column.
    ''' </summary>
    Private Sub PVANZ_GotFocus(sender As Object, e As EventArgs) Handles PVANZ.GotFocus
        PVANZ.Show()
        MAANZ.Hide()
        TLANZ.Hide()
        GEANZ.Hide()
        LOANZ.Hide()
        If PVANZ.ActiveRow Is Nothing Then Exit Sub
        PVANZ.ActiveRow.Cells("FOR").Activated = True
        PVANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
    End Sub
    ''' <summary>
    ''' Leaving PVANZ restores the grid of the first checked box in the order TL, MA, GE, LO; with
    ''' none checked no grid is shown.
    ''' </summary>
    Private Sub PVANZ_Leave(sender As Object, e As EventArgs) Handles PVANZ.Leave
        PVANZ.Hide()
        If CB_TL.Checked Then
            TLANZ.Show()
        ElseIf CB_MA.Checked Then
            MAANZ.Show()
        ElseIf CB_GE.Checked Then
            GEANZ.Show()
        ElseIf CB_LO.Checked Then
            LOANZ.Show()
        End If
    End Sub
    Private Sub PVANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles PVANZ.AfterCellActivate
        ' Reading Column.Key throws when there is no active cell, and the handler then does
        ' nothing.
        Try
            If PVANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally
        End Try
        Select Case PVANZ.ActiveCell.Column.Key
            Case "VNR"
                iBS_SetStatusText("Variable")
                ' The variable number is not edited; activating it moves on to the cell below.
                PVANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowCell)
            Case "VWE"
                iBS_SetStatusText("Wert")
                PVANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
            Case "FOR"
                iBS_SetStatusText("Formel")
                PVANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
        End Select
    End Sub
End Class
