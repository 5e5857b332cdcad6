' Looks up a material number for the cost entry form and fills a row of EKEIN with its
' description, unit, cost type and computed prices. The values come from KAS210_PROMA or, when
' that reports a negative DollarStatus, from KASMAT. That lookup is first limited to the catalog
' uk_ma and then done by number alone. A missing number either shows an error dialog or moves the
' MAANZ selection to the next number at or above it. The cost type then picks a row of
' dtKABKOA_ALLE whose BFAK factor scales the unit price, and the TL description may be updated.
' After the values are written, the form is switched into entry mode and recalculated. Every
' dialog goes through ASKText and ASK, and each dialog exit leaves DollarStatus at -1.
Imports GL
Imports Infragistics.Win

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Subs"
#Region "KABEN220_L_HOLE_MA"
    ''' <summary>
    ''' SNR is passed ByRef, so the error paths that clear it hand an empty number back to the
    ''' caller. _raf, _ral, _fak and _lei are cell values where an empty string means "keep the
    ''' cell", but only in the active-row path further down.
    ''' </summary>
    Private Sub L_HOLE_MA(ByRef SNR As String, ByVal _raf As String, _
                          ByVal _ral As String, ByVal _fak As String, _
                          ByVal _lei As String)

        ' Switches from EK215 to EKEIN so the material lands in the visible entry grid; EKEIN is
        ' only shown here if EK215 was visible.
        If EK215.Visible = True Then
            EK215.Visible = False

            EKEIN.Visible = True
        End If

        ' With matre set, a number no longer than the summed mast1 to mast5 lengths ends the
        ' method before anything is read or written; lengths 2, 2, 2, 0 and 0 stop any SNR of up
        ' to six characters.
        If matre = True Then If SNR.Length <= mast1 + mast2 + mast3 + mast4 + mast5 Then Exit Sub

        Dim _ekt As String = ""
        Dim _me As String = ""
        Dim _ka As String = ""
        Dim _ep As Decimal = 0
        Dim _rab_pro As Decimal = 0
        Dim _rab_dm As Decimal = 0
        Dim _pg As String = ""

        ' _pg stays an empty string when EKEIN has no active row or no ART cell, because the
        ' exception is swallowed.
        Try
            _pg = iBSStr(EKEIN.ActiveRow.Cells("ART").Value).Trim
        Catch ex As Exception

        End Try

        ' The description, unit, cost type and price passed here are used as they stand unless
        ' DollarStatus comes back negative, in which case the KASMAT lookup below replaces them.
        KAS210_PROMA(PR_FIRMA, PROJEKT_NR, _pg, SNR, _ekt, _me, _ka, _ep)
        If DollarStatus < 0 Then
            Using cmdKalkulation200 As New Odbc.OdbcCommand
                Try
                    With cmdKalkulation200
                        .Connection = cnnPGMKAIBS

                        ' The first attempt is restricted to the catalog uk_ma; ODBC ?
                        ' placeholders are positional, so parameters must be added in the same
                        ' order as they appear in the text.
                        .CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                        .Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
                        .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = SNR
                        .CommandType = CommandType.Text

                        daKASMAT.SelectCommand = cmdKalkulation200
                        dtKASMAT = New DataTable
                        dtKASMAT.Clear()
                        daKASMAT.Fill(dtKASMAT)

                        ' Nothing in the catalog: the query is retried by company and number only,
                        ' and the old parameters are cleared so the two placeholders get exactly
                        ' two values.
                        If dtKASMAT.Rows.Count = 0 Then

                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND NUMMER = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                            .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = SNR
                            .CommandType = CommandType.Text

                            daKASMAT.SelectCommand = cmdKalkulation200
                            dtKASMAT = New DataTable
                            dtKASMAT.Clear()
                            daKASMAT.Fill(dtKASMAT)

                            If dtKASMAT.Rows.Count = 0 Then
                                ' In matre mode an unknown number is an error: the dialog is
                                ' shown, SNR is cleared for the caller and DollarStatus is left at
                                ' -1.
                                If matre = True Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Die Materialnummer '" & SNR & "' existiert nicht!")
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
                                    DollarStatus = -1

                                    Exit Sub
                                Else
                                    Try
                                        ' Otherwise MAANZ is scanned in row order and the first
                                        ' row whose NUMMER compares as a string at or above SNR is
                                        ' activated, so '1200' stops at '1205' but a search for
                                        ' '9' passes over '10'.
                                        For Each ro In MAANZ.Rows
                                            Dim Vergleich As String = iBSStr(ro.Cells("NUMMER").Value).Trim
                                            If Vergleich >= SNR Then
                                                ro.Activated = True

                                                DollarStatus = -1

                                                Exit Sub
                                            End If
                                        Next

                                        ' No row reached SNR: an information dialog is shown but
                                        ' SNR is kept, unlike the error paths.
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
                                        PutItemID(ASKText, "BI", "I")

                                        DollarStatus = 0
                                        ASK()

                                        DollarStatus = -1

                                        Exit Sub
                                    Catch ex As Exception
                                        ' A failure while scanning MAANZ is reported as an unknown
                                        ' number and clears SNR just like the matre path.
                                        ASKText = ""
                                        PutItemID(ASKText, "T0", "Die Materialnummer '" & SNR & "' existiert nicht!")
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
                                        DollarStatus = -1

                                        Exit Sub
                                    End Try
                                End If
                            End If
                        End If

                        ' Reached only when one of the two queries returned rows; the first row
                        ' supplies every value.
                        _ekt = iBSStr(dtKASMAT.Rows(0).Item("KBEZ")).Trim
                        _me = iBSStr(dtKASMAT.Rows(0).Item("ME")).Trim
                        _ka = iBSStr(dtKASMAT.Rows(0).Item("KA")).Trim

                        ' MEI selects the divisor of KPREIS, 10, 100, 1000 or otherwise 1, and the
                        ' result is rounded to two places away from zero; KPREIS 1234.5 with MEI 2
                        ' gives 12.345 and so 12.35.
                        Select Case iBSInt(dtKASMAT.Rows(0).Item("MEI"))
                            Case 1
                                _ep = System.Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero)
                            Case 2
                                _ep = System.Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero)
                            Case 3
                                _ep = System.Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero)
                            Case Else
                                _ep = System.Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero)
                        End Select

                        _rab_pro = iBSDec(dtKASMAT.Rows(0).Item("RAB_PRO"))
                        _rab_dm = iBSDec(dtKASMAT.Rows(0).Item("RAB_DM"))

                        ' The absolute discount RAB_DM is taken off before the percentage RAB_PRO:
                        ' 12.35 minus 0.35 gives 12.00, and 10 percent off that leaves 10.80.
                        If _rab_dm <> 0 Then _ep = _ep - _rab_dm
                        If _rab_pro <> 0 Then _ep = System.Math.Round(_ep - ((_ep * _rab_pro) / 100), 2, MidpointRounding.AwayFromZero)
                    End With
                Catch ex As Exception
                    ' Any database or conversion failure is logged through Fehlermeldung and ends
                    ' the method; leaving the Using block disposes the command.
                    Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")

                    Exit Sub
                End Try
            End Using
        End If

        Try
            ' Marks the matching row in MAANZ. Child rows are compared on TNR, and the first hit
            ' jumps straight to Weter. Top-level rows without children are compared on OZ and the
            ' loop goes on, deselecting every other row it visits. Errors in the scan are ignored.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In MAANZ.Rows
                If row.HasChild = True Then
                    For Each VBand As Infragistics.Win.UltraWinGrid.UltraGridChildBand In row.ChildBands
                        For Each ChildRow In VBand.Rows
                            If iBSStr(ChildRow.Cells("TNR").Value) = iBSStr(SNR).Trim Then
                                ChildRow.Activated = True
                                ChildRow.Selected = True

                                GoTo Weter
                            Else
                                ChildRow.Activated = False
                                ChildRow.Selected = False
                            End If
                        Next
                    Next
                Else
                    If iBSStr(row.Cells("OZ").Value).Trim = iBSStr(SNR).Trim Then
                        row.Activated = True
                        row.Selected = True
                    Else
                        row.Activated = False
                        row.Selected = False
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
Weter:

        Try
            ' A cost type missing from the material is taken from the first dtKASSDA row; if that
            ' fails the fixed '2' is used.
            If _ka = "" Then _ka = iBSStr(dtKASSDA.Rows(0).Item("KA")).Trim
        Catch ex As Exception
            _ka = "2"
        End Try

        Dim _ZZ As Integer = 0

        ' _ka and ka_gruppe go to KAS210_LEKA. On success _ZZ is used as the row index into
        ' dtKABKOA_ALLE. A negative status shows an error dialog, and nothing is written to the
        ' grids.
        KAS210_LEKA(ka_gruppe, _ka, _ZZ)
        If DollarStatus < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & _ka & "' ist nicht vorhanden!")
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

        Dim _art As String = iBSStr(dtKABKOA_ALLE.Rows(_ZZ).Item("ART")).Trim
        Dim _ML As Decimal = iBSDec(dtKABKOA_ALLE.Rows(_ZZ).Item("ML"))
        Dim _ZFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(_ZZ).Item("ZFAK"))
        Dim _BFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(_ZZ).Item("BFAK"))

        ' _KOS(1) keeps the discounted unit price for KOX, and _EP_XXXXX scales it by BFAK with
        ' cent rounding: 10.80 with BFAK 1.5 gives 16.20.
        Dim _KOS(1) As Decimal
        _KOS(0) = System.Math.Round(_ML * _BFAK, 2, MidpointRounding.AwayFromZero)
        _KOS(1) = _ep
        Dim _EP_XXXXX As Decimal = System.Math.Round(_ep * _BFAK, 2, MidpointRounding.AwayFromZero)

        ' With tsm_BEZ on, an empty TL description is filled with "[SNR] text", plus the price in
        ' brackets when tsm_BEZ_KOS is set; the group and decimal separators of that price follow
        ' the current culture.
        If tsm_BEZ.Checked = True Then

            If TLEIN.Rows(0).Cells("BEZ").Value = "" Then

                If tsm_BEZ_KOS.Checked = True Then
                    Try
                        TLEIN.Rows(0).Cells("BEZ").Value = "[" & SNR & "] " & _ekt _
                                        & " [" & _ep.ToString("###,###,##0.00") & " €]"
                    Catch ex As Exception

                    End Try

                    GoTo Weiter
                Else
                    Try
                        TLEIN.Rows(0).Cells("BEZ").Value = "[" & SNR & "] " & _ekt

                    Catch ex As Exception

                    End Try

                    GoTo Weiter
                End If
            Else
                ' A description that already contains the material text is left alone; an empty
                ' _ekt always counts as contained, because IndexOf with an empty string returns 0.
                If iBSStr(TLEIN.Rows(0).Cells("BEZ").Value).Trim.IndexOf(_ekt) >= 0 Then

                Else
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die Bezeichnung des EKT's in die TL übernommen werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Hinweis: Deaktivieren Sie ggf. die Option 'Bezeichnung des EKT's in TL übernehmen'.")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Ja")
                    PutItemID(ASKText, "B1", "Nein")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")

                    DollarStatus = 0
                    ASK()

                    ' Only a status of 1 after the Ja/Nein dialog writes the description; any
                    ' other result keeps the existing text.
                    If DollarStatus = 1 Then
                        If tsm_BEZ_KOS.Checked = True Then
                            Try
                                TLEIN.Rows(0).Cells("BEZ").Value = "[" & SNR & "] " & _ekt _
                                                & " [" & _ep.ToString("###,###,##0.00") & " €]"
                            Catch ex As Exception

                            End Try

                            GoTo Weiter
                        Else
                            Try
                                TLEIN.Rows(0).Cells("BEZ").Value = "[" & SNR & "] " & _ekt

                            Catch ex As Exception

                            End Try

                            GoTo Weiter
                        End If
                    End If
                End If
            End If
        End If

Weiter:

        Try
            ' tsm_MALO writes into the active EKEIN row and overwrites RAF, RAL, FAK and LEI only
            ' when values were given. Otherwise the first row with an empty KA_ or EP_ cell gets
            ' all values, empty ones included, and its KAT is set to ge_nr instead of cleared. Any
            ' failure while writing is swallowed.
            If tsm_MALO.Checked = True Then
                EKEIN.ActiveRow.Cells("ART").Value = art_m
                EKEIN.ActiveRow.Cells("SNR").Value = SNR
                EKEIN.ActiveRow.Cells("BEZ").Value = _ekt.Trim
                EKEIN.ActiveRow.Cells("ME_").Value = _me.Trim
                EKEIN.ActiveRow.Cells("KA_").Value = _ka.Trim
                EKEIN.ActiveRow.Cells("ZFA").Value = _BFAK.ToString("##.######")
                ' KOF is cleared first and becomes '0', with MAR switched off, only while
                ' Korrekturfaktor is zero.
                EKEIN.ActiveRow.Cells("KOF").Value = ""

                If Korrekturfaktor = 0 Then
                    EKEIN.ActiveRow.Cells("KOF").Value = "0"
                    EKEIN.ActiveRow.Cells("MAR").Value = False
                End If

                If _raf = "" Then
                Else
                    EKEIN.ActiveRow.Cells("RAF").Value = _raf
                End If

                If _ral = "" Then
                Else
                    EKEIN.ActiveRow.Cells("RAL").Value = _ral
                End If

                EKEIN.ActiveRow.Cells("KOS").Value = _ep.ToString("###,###,##0.00")
                EKEIN.ActiveRow.Cells("KOX").Value = _KOS(1).ToString("###,###,##0.00")
                EKEIN.ActiveRow.Cells("EP_").Value = _EP_XXXXX.ToString("###,###,##0.00")
                EKEIN.ActiveRow.Cells("KAT").Value = ""

                If _fak <> "" Then EKEIN.ActiveRow.Cells("FAK").Value = iBSDec(_fak)
                If _lei <> "" Then EKEIN.ActiveRow.Cells("LEI").Value = iBSDec(_lei)
            Else
                ' Exit For limits this path to one row; if every row already has KA_ and EP_
                ' filled, nothing is written.
                For Each row In EKEIN.Rows
                    If row.Cells("KA_").Value = "" Or row.Cells("EP_").Value = "" Then
                        row.Cells("ART").Value = art_m
                        row.Cells("SNR").Value = SNR
                        row.Cells("BEZ").Value = _ekt.Trim
                        row.Cells("ME_").Value = _me.Trim
                        row.Cells("KA_").Value = _ka.Trim
                        row.Cells("ZFA").Value = _BFAK.ToString("##.######")
                        row.Cells("KOF").Value = ""

                        If Korrekturfaktor = 0 Then
                            row.Cells("KOF").Value = "0"
                            row.Cells("MAR").Value = False
                        End If

                        row.Cells("RAF").Value = _raf
                        row.Cells("RAL").Value = _ral
                        row.Cells("KOS").Value = _ep.ToString("###,###,##0.00")
                        row.Cells("KOX").Value = _KOS(1).ToString("###,###,##0.00")
                        row.Cells("EP_").Value = _EP_XXXXX.ToString("###,###,##0.00")
                        row.Cells("KAT").Value = ge_nr
                        row.Cells("FAK").Value = iBSDec(_fak)
                        row.Cells("LEI").Value = iBSDec(_lei)

                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

        ' Puts the form into its cancel state, disabling OZANZ and the other function keys; the
        ' check skips this when F7 already shows the cancel text.
        If F7.Text = "F7: Abbruch" Then
        Else
            F7.Text = "F7: Abbruch"

            OZANZ.Enabled = False
            F1.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F10.Enabled = False
            F11.Enabled = False
            F12.Enabled = False
        End If

        ' L_SCHALTEN and L_RECHNEN are called only after all the cells above are filled, including
        ' on the paths where writing failed silently.
        L_SCHALTEN("EIN")

        L_RECHNEN()

        ' A TL row still numbered 0 gets its number from KAS210_TL_HNR, which is given OZAktuell
        ' and TLAktuell; TLAktuell is then written into NR_.
        If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
            KAS210_TL_HNR(OZAktuell, TLAktuell)
            TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
        End If

        ' With CB_TL checked, focus is not moved and MAANZ is not collapsed.
        If CB_TL.Checked = True Then Exit Sub

        ' tsm_STATL sends the cursor to the TL RAF cell. Otherwise EKEIN gets focus on KOS, RAF or
        ' BEZ, depending on the tsm_AUFMIT options, and enters edit mode. AufMitMA is set only for
        ' the KOS and RAF choices.
        If tsm_STATL.Checked = True Then
            TLEIN.Rows(0).Cells("RAF").Activated = True
        Else
            Try
                EKEIN.Focus()

                If tsm_AUFMIT_MA_KOS.Checked = True Then
                    Me.EKEIN.ActiveCell = Me.EKEIN.ActiveRow.Cells("KOS")
                    AufMitMA = True
                ElseIf tsm_AUFMIT_MA_FAK.Checked = True Then
                    Me.EKEIN.ActiveCell = Me.EKEIN.ActiveRow.Cells("RAF")
                    AufMitMA = True
                Else
                    Me.EKEIN.ActiveCell = Me.EKEIN.ActiveRow.Cells("BEZ")
                End If

                EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

            Catch ex As Exception
                ' When the first attempt fails, for example with no active row, the first EKEIN
                ' row is activated and the same cell choice is repeated.
                Me.EKEIN.Rows(0).Activated = True

                If tsm_AUFMIT_MA_KOS.Checked = True Then
                    Me.EKEIN.ActiveCell = Me.EKEIN.ActiveRow.Cells("KOS")
                    AufMitMA = True
                ElseIf tsm_AUFMIT_MA_FAK.Checked = True Then
                    Me.EKEIN.ActiveCell = Me.EKEIN.ActiveRow.Cells("RAF")
                    AufMitMA = True
                Else
                    Me.EKEIN.ActiveCell = Me.EKEIN.ActiveRow.Cells("BEZ")
                End If

                EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End Try

            ' tsm_MAZU collapses every MAANZ row and its descendants, including child bands
            ' expanded while the match was searched.
            If tsm_MAZU.Checked = True Then
                MAANZ.Rows.CollapseAll(True)
            End If
        End If

    End Sub
#End Region 'L_HOLE_MA
#End Region 'Subs

End Class
