' Loads a Stamm-TL by number from KASTL into the single entry row of TLEIN and expands its KASEKT
' component rows into EKEIN. A component row with no STAMM value, or one starting with "#", is
' priced directly from the cost type that KAS210_LEKA locates in dtKABKOA_ALLE. Any other row is
' handed to L_HOLE_MA, L_HOLE_LO or L_HOLE_GE, depending on the TABELLE value that KAS210_KASSDA
' leaves in dtKASSDA. Messages go through the shared ASKText/PutItemID/ASK dialog, and
' DollarStatus carries the outcome of each call. After expansion the method recalculates with
' L_RECHNEN, switches F7 into cancel mode and places the cursor in the factor or performance cell.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Reflection.Emit
Imports GL

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Looks up the Stamm-TL by _snr, matching on TL_FIRMA and catalog uk_tl. An unknown number is
    ''' handled according to tltre: either an error dialog, or a jump to the first TLANZ row at or
    ''' past _snr. Every early exit from this lookup stage leaves DollarStatus at -1.
    ''' </summary>
    Private Sub L_HOLE_TL(ByVal _snr As String)
        ' EKEIN is brought in place of EK215 because the component rows are written into EKEIN
        ' further down.
        If EK215.Visible = True Then
            EK215.Visible = False
            EKEIN.Visible = True
        End If
        L_EKINI()

        ' Both commands are created up front so that each early exit inside the first Try can
        ' dispose cmdKASEKT explicitly, while the Finally disposes cmdKASTL.
        Dim cmdKASTL As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Dim cmdKASEKT As Odbc.OdbcCommand = New Odbc.OdbcCommand

        Dim _BEZ As String = ""
        Dim _ME As String = ""

        Try

            cmdKASTL.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the three Parameters.Add calls must stay in
            ' FIRMA, KATALOG, NUMMER order.
            cmdKASTL.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
            cmdKASTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
            cmdKASTL.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
            cmdKASTL.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _snr
            cmdKASTL.CommandType = CommandType.Text
            daKASTL.SelectCommand = cmdKASTL
            dtKASTL = New DataTable

            dtKASTL.Clear()
            daKASTL.Fill(dtKASTL)

            If dtKASTL.Rows.Count = 0 Then
                ' tltre chooses the reaction to an unknown number: True reports an error, False
                ' searches the overview grid instead.
                If tltre = True Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Stamm-TL '" & _snr & "' existiert nicht! [Ggf. als Liste anzeigen.]")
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
                    ' DollarStatus is cleared before ASK and forced to -1 afterwards, so the
                    ' caller sees a failed lookup whichever button was pressed.
                    DollarStatus = 0
                    ASK()
                    _snr = ""
                    DollarStatus = -1
                    cmdKASEKT.Dispose()
                    Exit Sub
                Else
                    'Es sollen alle gLeistungen der Stammteilleistung angezeigt werden
                    For Each rowg As UltraGridRow In TLANZ.Rows

                        ' This is a plain string comparison in grid order. The first row whose
                        ' trimmed NUMMER sorts at or after _snr is activated, so "0120" matches a
                        ' search for "0100". Because digits compare one character at a time, "95"
                        ' also matches "100".
                        If iBSStr(rowg.Cells("NUMMER").Value).Trim >= _snr Then
                            rowg.Activated = True
                            DollarStatus = -1
                            cmdKASEKT.Dispose()
                            Exit Sub
                        End If
                    Next

                    ' Reached only when no TLANZ row sorts at or after _snr.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Stammteilleistung größer '" & _snr & "' gefunden!")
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
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    DollarStatus = -1
                    cmdKASEKT.Dispose()
                    Exit Sub

                End If
            End If

            _BEZ = iBSStr(dtKASTL.Rows(0).Item("BEZ")).Trim
            _ME = iBSStr(dtKASTL.Rows(0).Item("ME")).Trim

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stamm-TL '" & _snr & "' existiert nicht! [Ggf. als Liste anzeigen.]")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            'KEIN TL?
            _snr = ""
            DollarStatus = -1
            cmdKASEKT.Dispose()
            Exit Sub
        Finally
            ' Runs on every exit from this Try, including the Exit Sub statements above.
            cmdKASTL.Dispose()
        End Try

        ' dtKASTL has at least one row here, because all zero-row cases have already left the
        ' method.
        FolgeTL = iBSStr(dtKASTL.Rows(0).Item("FOLGE")).Trim

        'Suche nach GLeistung, wenn TL markiert
        Try
            ' Rows with child bands are searched on the child TNR column, rows without children on
            ' OZ. Rows that don't match are deactivated and unselected as the loop passes them.
            For Each rowg As UltraGridRow In TLANZ.Rows
                If rowg.HasChild = True Then
                    For Each mband As Infragistics.Win.UltraWinGrid.UltraGridChildBand In rowg.ChildBands
                        For Each rowl As UltraGridRow In mband.Rows

                            If iBSStr(rowl.Cells("TNR").Value) = iBSStr(_snr).Trim Then
                                rowl.Activated = True
                                rowl.Selected = True
                                ' GoTo leaves all three loops at the first child match, so rows
                                ' after it keep their earlier activation and selection.
                                GoTo skipit
                            Else
                                rowl.Activated = False
                                rowl.Selected = False
                            End If

                        Next
                    Next

                Else
                    ' A match here does not stop the loop, so several top-level rows with the same
                    ' OZ can all end up selected.
                    If iBSStr(rowg.Cells("OZ").Value).Trim = iBSStr(_snr).Trim Then
                        rowg.Activated = True
                        rowg.Selected = True
                    Else
                        rowg.Activated = False
                        rowg.Selected = False
                    End If


                End If


            Next
        Catch ex As Exception
        End Try
skipit:

        ' Row 0 of TLEIN is filled whether or not the grid search threw, since that Catch swallows
        ' every error. tl_fak and tl_lei hold the numeric FAK and LEI next to the text RAF and
        ' RAL.
        TLEIN.Rows(0).Cells("SNR").Value = iBSStr(dtKASTL.Rows(0).Item("NUMMER")).Trim
        TLEIN.Rows(0).Cells("BEZ").Value = iBSStr(dtKASTL.Rows(0).Item("BEZ")).Trim
        TLEIN.Rows(0).Cells("ME_").Value = iBSStr(dtKASTL.Rows(0).Item("ME")).Trim
        TLEIN.Rows(0).Cells("RAF").Value = iBSStr(dtKASTL.Rows(0).Item("RAF")).Trim
        TLEIN.Rows(0).Cells("RAL").Value = iBSStr(dtKASTL.Rows(0).Item("RAL")).Trim
        tl_fak = iBSDec(dtKASTL.Rows(0).Item("FAK"))
        tl_lei = iBSDec(dtKASTL.Rows(0).Item("LEI"))

        Try
            cmdKASEKT.Parameters.Clear()
            cmdKASEKT.Connection = cnnPGMKAIBS
            cmdKASEKT.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY EKT ASC"
            cmdKASEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
            cmdKASEKT.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
            cmdKASEKT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _snr
            cmdKASEKT.CommandType = CommandType.Text
            daKASEKT.SelectCommand = cmdKASEKT
            ' The previous table is emptied before being replaced by the fresh one that Fill
            ' populates.
            dtKASEKT.Clear()
            dtKASEKT = New DataTable

            daKASEKT.Fill(dtKASEKT)
            ' With no component rows the load ends here after L_RECHNEN and L_AUFMIT_TL. The
            ' Finally still disposes both commands, but L_DEAKT_EKEIN, the F7 switch and the
            ' cursor placement below are skipped.
            If dtKASEKT.Rows.Count = 0 Then
                L_RECHNEN()
                L_AUFMIT_TL()
                If tsm_MAZU.Checked = True Then
                    TLANZ.Rows.CollapseAll(True)
                End If
                Exit Sub
            End If
            Dim _kl_ka As String = ""
            Dim _kl_ka_art As String = ""

            ' Each KASEKT row, in EKT order, becomes either one EKEIN row or a nested expansion
            ' through an L_HOLE_ method.
            For i = 0 To dtKASEKT.Rows.Count - 1
                Dim _EKT As String = iBSStr(dtKASEKT.Rows(i).Item("ART")).Trim
                Dim _stammSnr As String = iBSStr(dtKASEKT.Rows(i).Item("STAMM")).Trim
                Dim _BEZ1 As String = iBSStr(dtKASEKT.Rows(i).Item("BEZ")).Trim
                Dim _ME1 As String = iBSStr(dtKASEKT.Rows(i).Item("ME")).Trim
                Dim _KOF_KALK As Decimal = iBSDec(dtKASEKT.Rows(i).Item("KOF"))
                Dim _RAF As String = iBSStr(dtKASEKT.Rows(i).Item("RAF")).Trim
                Dim _RAL As String = iBSStr(dtKASEKT.Rows(i).Item("RAL")).Trim
                Dim _FAK As Decimal = iBSDec(dtKASEKT.Rows(i).Item("FAK"))
                Dim _LEI As Decimal = iBSDec(dtKASEKT.Rows(i).Item("LEI"))
                Try
                    ' The first space-separated token of RAF is the entered factor. A warning
                    ' fires only when that token is neither 1 nor 0 while the stored FAK is 1. RAF
                    ' "2 x" with FAK 1 warns; the same RAF with FAK 2 does not. Splitting a blank
                    ' RAF still yields one empty token, so rFaktor(0) exists.
                    Dim rFaktor() As String = _RAF.Split(" ")
                    If _RAF <> "" And Not iBSDec(rFaktor(0)) = 1 And Not iBSDec(rFaktor(0)) = 0 Then
                        If _FAK = 1 And NMW_15082017 = False Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "In dem EKT '" & _BEZ1 & "' besteht eine Differenz zwischen Ansatz (Faktor) und dem berechneten Faktor!")
                            PutItemID(ASKText, "T1", "Ansatz: " & rFaktor(0))
                            PutItemID(ASKText, "T2", "Faktor: " & _FAK)
                            PutItemID(ASKText, "T3", "Behebung: In der Stamm-TL (-->Variante 30) diesen Faktor nochmals eingeben und speichern!")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "Nicht mehr warnen!")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            ' DollarStatus 2 is treated as the "Nicht mehr warnen!" choice.
                            ' NMW_15082017 then silences both this warning and the Leistung
                            ' warning for later rows and calls while it stays True.
                            If DollarStatus = 2 Then
                                NMW_15082017 = True
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
                Try
                    ' This is the same check for RAL against LEI, and it shares the suppression
                    ' flag with the factor check.
                    Dim rLeistung() As String = _RAL.Split(" ")
                    If _RAL <> "" And Not iBSDec(rLeistung(0)) = 1 And Not iBSDec(rLeistung(0)) = 0 Then
                        If _LEI = 1 And NMW_15082017 = False Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "In dem EKT '" & _BEZ1 & "' besteht eine Differenz zwischen Ansatz (Leistung) und der berechneten Leistung!")
                            PutItemID(ASKText, "T1", "Ansatz: " & rLeistung(0))
                            PutItemID(ASKText, "T2", "Leistung: " & _LEI)
                            PutItemID(ASKText, "T3", "Behebung: In der Stamm-TL (-->Variante 30) diese Leistung nochmals eingeben und speichern!")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "Nicht mehr warnen!")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            If DollarStatus = 2 Then
                                NMW_15082017 = True
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try

                ' Korrekturfaktor is reset for each row; only the STAMM branch below changes it.
                Korrekturfaktor = 1
                Dim bFirst As Boolean = True
                ' bFirst is False for a blank STAMM or one starting with "#", and such rows are
                ' priced from their own cost type in KA. Any other STAMM value is treated as a
                ' reference to expand.
                If _stammSnr = "" Then
                    bFirst = False
                Else
                    If _stammSnr.Substring(0, 1) = "#" Then
                        bFirst = False
                    End If
                End If
                Dim sperre_g As Boolean
                If bFirst = False Then
                    _kl_ka = iBSStr(dtKASEKT.Rows(i).Item("KA")).Trim
                    Dim Iner As Integer = 0
                    ' A negative DollarStatus after KAS210_LEKA means an unknown cost type.
                    ' Otherwise Iner is used as the row index into dtKABKOA_ALLE.
                    Call KAS210_LEKA(ka_gruppe, _kl_ka, Iner)

                    If DollarStatus < 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Kostenart '" & _kl_ka & "' ist nicht vorhanden!")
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
                        ' An unknown cost type stops the whole load. Rows already written to EKEIN
                        ' remain, L_RECHNEN is not called, and the Finally disposes the commands.
                        Exit Sub
                    End If
                    _kl_ka_art = iBSStr(dtKABKOA_ALLE.Rows(Iner).Item("ART")).Trim
                    Dim _kl_ka_ml As Decimal = iBSDec(dtKABKOA_ALLE.Rows(Iner).Item("ML"))
                    Dim _kl_ka_zfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(Iner).Item("ZFAK"))

                    Dim _kl_ka_bfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(Iner).Item("BFAK"))

                    ' The derived rate is ML times BFAK, rounded half away from zero: ML 45.50
                    ' with BFAK 1.10 gives 50.05.
                    Dim _kl_ka_wert As Decimal = Decimal.Round(_kl_ka_ml * _kl_ka_bfak, 2, MidpointRounding.AwayFromZero)
                    Dim _STD As Decimal = iBSDec(dtKASEKT.Rows(i).Item("STD"))
                    Dim _KOS As Decimal = iBSDec(dtKASEKT.Rows(i).Item("KOS"))
                    Dim _EP As Decimal
                    ' Type "S" multiplies STD by that rate: 2.5 × 50.05 = 125.125, which rounds to
                    ' 125.13. Every other type scales KOS by BFAK: 80 × 1.10 = 88.00.
                    If _kl_ka_art = "S" Then
                        _EP = Decimal.Round(_STD * _kl_ka_wert, 2, MidpointRounding.AwayFromZero)
                    Else
                        _EP = Decimal.Round(_KOS * _kl_ka_bfak, 2, MidpointRounding.AwayFromZero)
                    End If

                    ' ge_nr stays empty on this path and is written into KAT as such.
                    ge_nr = ""
                    Try

                        ' The row goes into the first EKEIN row among indices 0 to 98 whose EP_
                        ' cell is empty. If all of those are taken, nothing is written for this
                        ' component.
                        For k = 0 To 98
                            If EKEIN.Rows(k).Cells("EP_").Value = "" Then
                                EKEIN.Rows(k).Cells("ART").Value = _EKT
                                EKEIN.Rows(k).Cells("SNR").Value = _stammSnr
                                EKEIN.Rows(k).Cells("BEZ").Value = _BEZ1
                                EKEIN.Rows(k).Cells("ME_").Value = _ME1
                                EKEIN.Rows(k).Cells("KA_").Value = _kl_ka
                                ' KOF 1 shows as a blank cell, and KOF 0 shows as "0" with MAR
                                ' cleared. Any other value appears with four decimals and MAR set.
                                If _KOF_KALK = 1 Then
                                    EKEIN.Rows(k).Cells("KOF").Value = ""
                                Else
                                    EKEIN.Rows(k).Cells("KOF").Value = _KOF_KALK.ToString("#0.0000")
                                End If
                                If _KOF_KALK = 0 Then
                                    EKEIN.Rows(k).Cells("MAR").Value = False
                                    EKEIN.Rows(k).Cells("KOF").Value = "0"
                                Else
                                    EKEIN.Rows(k).Cells("MaR").Value = True
                                End If

                                ' A blank RAF or RAL writes the neutral value 1 into FAK or LEI
                                ' instead of the stored number.
                                If _RAF = "" Then
                                    EKEIN.Rows(k).Cells("RAF").Value = ""
                                    EKEIN.Rows(k).Cells("FAK").Value = 1
                                Else
                                    EKEIN.Rows(k).Cells("RAF").Value = _RAF
                                    EKEIN.Rows(k).Cells("FAK").Value = _FAK
                                End If
                                If _RAL = "" Then
                                    EKEIN.Rows(k).Cells("RAL").Value = ""
                                    EKEIN.Rows(k).Cells("LEI").Value = 1
                                Else
                                    EKEIN.Rows(k).Cells("RAL").Value = _RAL
                                    EKEIN.Rows(k).Cells("LEI").Value = _LEI
                                End If
                                ' For type "S", ZFA shows the derived rate with a euro sign and
                                ' STD is filled. Otherwise ZFA shows the raw BFAK and KOS is
                                ' filled. The other of STD and KOS is left untouched.
                                If _kl_ka_art = "S" Then
                                    EKEIN.Rows(k).Cells("ZFA").Value = _kl_ka_wert.ToString("#0.00") & " €"
                                    EKEIN.Rows(k).Cells("STD").Value = _STD.ToString("###,###,##0.0000")
                                Else
                                    EKEIN.Rows(k).Cells("ZFA").Value = _kl_ka_bfak.ToString("##.######")
                                    EKEIN.Rows(k).Cells("KOS").Value = _KOS.ToString("###,###,##0.00")
                                End If
                                EKEIN.Rows(k).Cells("EP_").Value = _EP.ToString("###,###,##0.00")
                                EKEIN.Rows(k).Cells("KAT").Value = ge_nr
                                EKEIN.ActiveCell = EKEIN.Rows(k).Cells("RAF")
                                Exit For
                            End If
                        Next


                    Catch ex As Exception
                        ' A grid error is reported through Fehlermeldung and ends the whole
                        ' method; the outer Finally still disposes the commands.
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, ex)
                        Exit Sub
                    End Try
                Else
                    ' For referenced rows Korrekturfaktor is 0 when KOF is 0 and 1 otherwise. It
                    ' is set before the L_HOLE_ call and put back to 1 after each one.
                    If _KOF_KALK = 0 Then
                        Korrekturfaktor = 0
                    Else
                        Korrekturfaktor = 1
                    End If

                    ' tsm_MALO is unchecked while a referenced row is expanded. sperre_g records
                    ' its earlier state so it can be checked again after the branch.
                    If tsm_MALO.Checked = True Then
                        sperre_g = True
                    Else
                        sperre_g = False
                    End If

                    tsm_MALO.Checked = False

                    ' If KAS210_KASSDA leaves DollarStatus non-zero, the referenced row is skipped
                    ' without a message.
                    Call KAS210_KASSDA(SD_FIRMA, _EKT)
                    If DollarStatus = 0 Then
                        ' TABELLE in the first dtKASSDA row chooses the expansion: "M" goes to
                        ' L_HOLE_MA and "L" to L_HOLE_LO. Anything else goes to L_HOLE_GE, with
                        ' art_g set to the row's ART first.
                        If iBSStr(dtKASSDA.Rows(0).Item("TABELLE")) = "M" Then

                            L_HOLE_MA(_stammSnr, _RAF, _RAL, _FAK, _LEI)
                            Korrekturfaktor = 1
                        ElseIf iBSStr(dtKASSDA.Rows(0).Item("TABELLE")) = "L" Then
                            L_HOLE_LO(_stammSnr, _RAF, _RAL, _FAK, _LEI)
                            Korrekturfaktor = 1
                        Else
                            art_g = _EKT
                            L_HOLE_GE(_stammSnr, _RAF, _RAL, _FAK, _LEI)
                            Korrekturfaktor = 1
                        End If
                    End If
                End If
                If sperre_g = True Then
                    tsm_MALO.Checked = True
                End If
            Next

        Catch ex As Exception
            ' Any other failure during expansion is reported, and the method ends without
            ' recalculating.
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            ' Runs on every path out of this Try, including the zero-row exit, the unknown cost
            ' type and errors.
            cmdKASTL.Dispose()
            cmdKASEKT.Dispose()

        End Try
        ' Totals are recomputed only once every component row is in EKEIN.
        L_RECHNEN()
        If tsm_MAZU.Checked = True Then
            TLANZ.Rows.CollapseAll(True)
        End If


        L_DEAKT_EKEIN()
        ' The F7 label works as a mode flag. If it already reads "F7: Abbruch", nothing changes;
        ' otherwise it is switched, and OZANZ and the other function keys are disabled.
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

        ' With both tsm_AUFMIT_SNR options checked, the RAF cell is always opened for editing.
        ' Otherwise the Stamm-TL's VAR decides: "F" opens RAF, "L" opens RAL, and any other value
        ' hands over to L_AUFMIT_TL.
        If tsm_AUFMIT_SNR.Checked = True And tsm_AUFMIT_SNR_FAK.Checked = True Then
            TLEIN.Rows(0).Cells("RAF").Activated = True
            TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
        Else

            If iBSStr(dtKASTL.Rows(0).Item("VAR")).Trim = "F" Then
                TLEIN.Rows(0).Cells("RAF").Activated = True
                TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            ElseIf iBSStr(dtKASTL.Rows(0).Item("VAR")).Trim = "L" Then
                TLEIN.Rows(0).Cells("RAL").Activated = True
                TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Else
                L_AUFMIT_TL()
            End If
        End If


    End Sub

End Class
