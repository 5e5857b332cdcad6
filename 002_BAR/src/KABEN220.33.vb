' Loads a device master record from the KASGER table for the current company (GE_FIRMA) and the
' catalogue in uk_ge, and feeds it into the form's grids. L_LESE_GE returns only the device's
' name. L_HOLE_GE applies the whole record: it prompts when the device is missing, updates the
' text field of the first TLEIN row, and selects the matching row in GEANZ. It then hands the
' parameters _raf, _ral, _fak and _lei to the L_HOLE_GE_* helpers and finishes with L_RECHNEN.
' Both methods share daKASGER and dtKASGER, and the rest of L_HOLE_GE reads row 0 of dtKASGER
' after it has been filled.
Imports iBSWindowsControls2
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports combit.ListLabel27.ListLabelConstants
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Looks up the name (BEZ) of device _genr and returns it through _gebez. If no row is found,
    ''' _gebez is set to "??????".
    ''' </summary>
    Private Sub L_LESE_GE(_genr As String, ByRef _gebez As String)
        ' An empty number leaves _gebez as the caller passed it. An exception does the same,
        ' because the Catch is empty.
        If _genr = "" Then
            Exit Sub
        End If

        Dim cmdKASGER = New OdbcCommand
        'Aus KASGER
        Try
            cmdKASGER.Connection = cnnPGMKAIBS
            cmdKASGER.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
            cmdKASGER.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            cmdKASGER.Parameters.Add("KATALOG", OdbcType.Char).Value = Me.uk_ge
            cmdKASGER.Parameters.Add("NUMMER", OdbcType.Char).Value = _genr
            cmdKASGER.CommandType = CommandType.Text
            daKASGER.SelectCommand = cmdKASGER
            ' The shared dtKASGER is replaced here, so any later code that reads dtKASGER sees
            ' this lookup's row.
            dtKASGER = New DataTable
            dtKASGER.Clear()
            daKASGER.Fill(dtKASGER)

            If dtKASGER.Rows.Count = 0 Then
                _gebez = "??????"
            Else
                _gebez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim
            End If
        Catch ex As Exception
        Finally
            If Not cmdKASGER Is Nothing Then cmdKASGER.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' SNR is ByRef so the caller sees it cleared when the device is unknown in getre mode. The
    ''' other four parameters are only passed on to the L_HOLE_GE_* helpers.
    ''' </summary>
    Private Sub L_HOLE_GE(ByRef SNR As String, _raf As String, _ral As String, _fak As String, _lei As String)
        Dim _gebez As String
        Dim _einheit As String

        ' Showing a device always brings the EKEIN grid back in place of EK215.
        If EK215.Visible Then
            EK215.Visible = False
            EKEIN.Visible = True
        End If

        ' In getre mode, numbers no longer than the sum of gest1 to gest5 are ignored. For
        ' example, with 2+2+2+0+0 = 6, "123456" exits here and "1234567" is looked up.
        If getre Then
            If SNR.Length <= (gest1 + gest2 + gest3 + gest4 + gest5) Then
                Exit Sub
            End If
        End If

        _gebez = ""
        _einheit = ""

        Dim cmdKASGER = New OdbcCommand
        'Aus KASGER
        Try
            cmdKASGER.Connection = cnnPGMKAIBS
            cmdKASGER.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
            cmdKASGER.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            cmdKASGER.Parameters.Add("KATALOG", OdbcType.Char).Value = Me.uk_ge
            cmdKASGER.Parameters.Add("NUMMER", OdbcType.Char).Value = SNR
            cmdKASGER.CommandType = CommandType.Text
            daKASGER.SelectCommand = cmdKASGER
            dtKASGER = New DataTable
            dtKASGER.Clear()
            daKASGER.Fill(dtKASGER)

            If dtKASGER.Rows.Count = 0 Then
                ' In getre mode an unknown number is an error: a single-button dialog is shown,
                ' SNR is emptied for the caller, and DollarStatus ends at -1.
                If getre Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Gerät '" & SNR & "' existiert nicht! [Ggf. als Liste anzeigen.]")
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
                    '' VORHER NACH DEM NAECHST GROESSEREN VORKOMMEN SUCHEN
                    For Each zeile As UltraGridRow In GEANZ.Rows
                        ' The comparison is a string comparison, so the first grid row whose
                        ' trimmed GNR is not less than SNR is activated. For example, with rows
                        ' "100", "115", "130" and SNR "120", row "130" is activated. Note that
                        ' "10" sorts before "9".
                        If iBSStr(zeile.Cells("GNR").Value).Trim < SNR Then Continue For
                        zeile.Activated = True
                        DollarStatus = -1
                        Exit Sub
                    Next
                    ' Reached only when every GNR sorts below SNR.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Kein Gerät größer '" & SNR & "' gefunden!")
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
                End If
            End If

            _gebez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim
            _einheit = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
        Catch ex As Exception
            ' Any lookup failure is reported through GL.Fehlermeldung and aborts without touching
            ' the grids.
            Dim st As New System.Diagnostics.StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKASGER Is Nothing Then cmdKASGER.Dispose()
            cmdKASGER = Nothing
        End Try

        ' Switches F7 to its "Abbruch" caption and disables the other function keys and OZANZ.
        ' This happens only on the first device taken, since later calls find the caption already
        ' set.
        If F7.Text = "F7: Abbruch" Then
        Else
            Me.F7.Text = "F7: Abbruch"
            Me.OZANZ.Enabled = False
            Me.F1.Enabled = False
            Me.F5.Enabled = False
            Me.F6.Enabled = False
            Me.F10.Enabled = False
            Me.F11.Enabled = False
            Me.F12.Enabled = False
        End If

        If Me.tsm_BEZ.Checked Then
            Try
                ' An empty text field is filled silently with the name, followed by KOSTEN_L in €
                ' when tsm_BEZ_KOS is checked.
                If TLEIN.Rows(0).Cells("BEZ").Value = "" Then
                    If Me.tsm_BEZ_KOS.Checked Then
                        Try
                            TLEIN.Rows(0).Cells("BEZ").Value = _gebez & " [" & iBSDec(dtKASGER.Rows(0).Item("KOSTEN_L")).ToString("###,###,##0.00") & " €]"
                        Catch ex As Exception
                        End Try
                    Else
                        Try
                            TLEIN.Rows(0).Cells("BEZ").Value = _gebez
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    ' If the existing text already contains the name, it is kept. An empty name
                    ' always counts as contained, because IndexOf("") returns 0.
                    If iBSStr(TLEIN.Rows(0).Cells("BEZ").Value).Trim.IndexOf(_gebez) >= 0 Then
                        'OK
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
                        ' The text is overwritten only when DollarStatus is 1 after the Ja/Nein
                        ' dialog. DollarStatus is reset to 0 just before the dialog.
                        If DollarStatus = 1 Then
                            If Me.tsm_BEZ_KOS.Checked Then
                                Try
                                    TLEIN.Rows(0).Cells("BEZ").Value = _gebez & " [" & iBSDec(dtKASGER.Rows(0).Item("KOSTEN_L")).ToString("###,###,##0.00") & " €]"
                                Catch ex As Exception
                                End Try
                            Else
                                Try
                                    TLEIN.Rows(0).Cells("BEZ").Value = _gebez
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any failure in the block above falls back to writing the bare name, without the
                ' cost.
                TLEIN.Rows(0).Cells("BEZ").Value = _gebez
            End Try
        Else
        End If

        Try
            ' Rows with children are matched on TNR in their child bands. Rows without children
            ' are matched on OZ. Every row checked is selected or deselected accordingly.
            For Each zeile As UltraGridRow In GEANZ.Rows
                If zeile.HasChild Then
                    Dim aa = zeile.ChildBands
                    For Each band As UltraGridChildBand In aa
                        For Each zeile2 As UltraGridRow In band.Rows
                            If iBSStr(zeile2.Cells("TNR").Value) = iBSStr(SNR).Trim Then
                                zeile2.Activated = True
                                zeile2.Selected = True
                                ' A child match leaves the loop at once, so rows after it keep
                                ' their previous selection state.
                                GoTo weiter1
                            Else
                                zeile2.Activated = False
                                zeile2.Selected = False
                            End If
                        Next
                    Next
                Else
                    If iBSStr(zeile.Cells("OZ").Value).Trim = iBSStr(SNR).Trim Then
                        zeile.Activated = True
                        zeile.Selected = True
                    Else
                        zeile.Activated = False
                        zeile.Selected = False
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

weiter1:
        ' ge_nr holds the device number while the L_HOLE_GE_* helpers run. It is cleared again
        ' before each L_RECHNEN call.
        ge_nr = SNR

        ' With tsm_MALO checked, a device whose only non-zero cost is AFA takes a short path. That
        ' means no labour hours or group, no MA value or group, and zero REIFEN, STEUER, ZINS,
        ' VERSI and REP. Only L_HOLE_GE_EIN runs, and the usual cost helpers are skipped.
        If Me.tsm_MALO.Checked Then
            If iBSDec(dtKASGER.Rows(0).Item("LO_STD")) = 0 And iBSStr(dtKASGER.Rows(0).Item("LO_GRU")) = "" Then
                If iBSDec(dtKASGER.Rows(0).Item("MA")) = 0 And iBSStr(dtKASGER.Rows(0).Item("MA_GRU")) = "" Then
                    If iBSDec(dtKASGER.Rows(0).Item("AFA")) <> 0 Then
                        If iBSDec(dtKASGER.Rows(0).Item("REIFEN")) = 0 And iBSDec(dtKASGER.Rows(0).Item("STEUER")) = 0 And iBSDec(dtKASGER.Rows(0).Item("ZINS")) = 0 And iBSDec(dtKASGER.Rows(0).Item("VERSI")) = 0 And iBSDec(dtKASGER.Rows(0).Item("REP")) = 0 Then
                            L_HOLE_GE_EIN()
                            ge_nr = ""
                            L_RECHNEN()
                            EKEIN.Focus()
                            Try
                                ' Puts the cursor into the KOS cell of the active EKEIN row and
                                ' opens its dropdown. Failures, such as having no active row, are
                                ' ignored.
                                EKEIN.ActiveCell = EKEIN.ActiveRow.Cells("KOS")
                                EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                                EKEIN.PerformAction(UltraWinGrid.UltraGridAction.ToggleDropdown, False, False)
                            Catch ex As Exception
                            End Try

                            If Me.tsm_MAZU.Checked Then
                                GEANZ.Rows.CollapseAll(True)
                            End If
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        ' Removes the EKEIN rows of the previously loaded device, identified by KAT. The loop runs
        ' backwards so that deleting a row does not shift rows not yet visited.
        If stamm_snr_alt <> "" Then
            Try
                For i As Int32 = EKEIN.Rows.Count - 1 To 0 Step -1
                    If EKEIN.Rows(i).Cells("KAT").Value = stamm_snr_alt Then
                        EKEIN.Rows(i).Delete(False)
                    End If
                Next
            Catch ex As Exception
            End Try
        End If

        L_HOLE_GE_LON(_raf, _ral, _fak, _lei)

        ' A blank account for REIFEN, ZINS, REP, VERSI or STEUER defaults to KA_AFA. Only the
        ' in-memory row is changed.
        If iBSStr(dtKASGER.Rows(0).Item("KA_REIFEN")).Trim = "" Then
            dtKASGER.Rows(0).Item("KA_REIFEN") = dtKASGER.Rows(0).Item("KA_AFA")
        End If
        If iBSStr(dtKASGER.Rows(0).Item("KA_ZINS")).Trim = "" Then
            dtKASGER.Rows(0).Item("KA_ZINS") = dtKASGER.Rows(0).Item("KA_AFA")
        End If
        If iBSStr(dtKASGER.Rows(0).Item("KA_REP")).Trim = "" Then
            dtKASGER.Rows(0).Item("KA_REP") = dtKASGER.Rows(0).Item("KA_AFA")
        End If
        If iBSStr(dtKASGER.Rows(0).Item("KA_VERSI")).Trim = "" Then
            dtKASGER.Rows(0).Item("KA_VERSI") = dtKASGER.Rows(0).Item("KA_AFA")
        End If
        If iBSStr(dtKASGER.Rows(0).Item("KA_STEUER")).Trim = "" Then
            dtKASGER.Rows(0).Item("KA_STEUER") = dtKASGER.Rows(0).Item("KA_AFA")
        End If

        ' If all six accounts are equal after defaulting, L_HOLE_GE_ALL handles them in one call.
        ' For example, KA_AFA "A" with KA_ZINS blank still qualifies, while KA_REP "B" forces the
        ' separate helpers below.
        If iBSStr(dtKASGER.Rows(0).Item("KA_AFA")).Trim = iBSStr(dtKASGER.Rows(0).Item("KA_REIFEN")).Trim Then
            If iBSStr(dtKASGER.Rows(0).Item("KA_AFA")).Trim = iBSStr(dtKASGER.Rows(0).Item("KA_ZINS")).Trim Then
                If iBSStr(dtKASGER.Rows(0).Item("KA_AFA")).Trim = iBSStr(dtKASGER.Rows(0).Item("KA_REP")).Trim Then
                    If iBSStr(dtKASGER.Rows(0).Item("KA_AFA")).Trim = iBSStr(dtKASGER.Rows(0).Item("KA_VERSI")).Trim Then
                        If iBSStr(dtKASGER.Rows(0).Item("KA_AFA")).Trim = iBSStr(dtKASGER.Rows(0).Item("KA_STEUER")).Trim Then
                            L_HOLE_GE_ALL(_raf, _ral, _fak, _lei)
                            ' L_HOLE_GE_BS is skipped when the lowercased AppVar.BEZ_FIRMA
                            ' contains the literal in this line.
                            If AppVar.BEZ_FIRMA.ToLower.IndexOf("altetro") >= 0 Then
                                'Nichts
                            Else
                                L_HOLE_GE_BS(_raf, _ral, _fak, _lei)
                            End If
                            ge_nr = ""
                            L_RECHNEN()
                            If Me.tsm_STATL.Checked Then
                                TLEIN.Rows(0).Cells("RAF").Activated = True
                            Else
                                EKEIN.Focus()
                                Try
                                    EKEIN.ActiveCell = EKEIN.ActiveRow.Cells("KOS")
                                    EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                                    EKEIN.PerformAction(UltraWinGrid.UltraGridAction.ToggleDropdown, False, False)
                                Catch ex As Exception
                                End Try

                                If Me.tsm_MAZU.Checked Then
                                    GEANZ.Rows.CollapseAll(True)
                                End If
                            End If
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
        ' Accounts differ, so each cost type is fetched by its own helper, followed by
        ' L_HOLE_GE_BS in every case.
        L_HOLE_GE_AFA(_raf, _ral, _fak, _lei)
        L_HOLE_GE_REP(_raf, _ral, _fak, _lei)
        L_HOLE_GE_ZIN(_raf, _ral, _fak, _lei)
        L_HOLE_GE_VER(_raf, _ral, _fak, _lei)
        L_HOLE_GE_REI(_raf, _ral, _fak, _lei)
        L_HOLE_GE_STE(_raf, _ral, _fak, _lei)
        L_HOLE_GE_BS(_raf, _ral, _fak, _lei)

        ge_nr = ""
        L_RECHNEN()

        ' With tsm_STATL checked, focus goes to the RAF cell of the first TLEIN row. Otherwise it
        ' goes to EKEIN's KOS dropdown, and GEANZ is collapsed when tsm_MAZU is checked.
        If Me.tsm_STATL.Checked Then
            TLEIN.Rows(0).Cells("RAF").Activated = True
        Else
            EKEIN.Focus()
            Try
                EKEIN.ActiveCell = EKEIN.ActiveRow.Cells("KOS")
                EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                EKEIN.PerformAction(UltraWinGrid.UltraGridAction.ToggleDropdown, False, False)
            Catch ex As Exception
            End Try

            If Me.tsm_MAZU.Checked Then
                GEANZ.Rows.CollapseAll(True)
            End If
        End If
    End Sub

End Class
