' Looks up a wage number in KASLON and writes its description, unit, cost type and hours, plus
' values derived from the cost-type row in dtKABKOA_ALLE, into a row of the EKEIN grid. It also
' marks the matching row in LOANZ, may copy the description into TLEIN, and then calls L_SCHALTEN
' and L_RECHNEN. L_HOLE_SDA loads the KASSDA types for the same company into the "art" value list
' on EKEIN. It also records the first number found for tables G, M and L in art_g, art_m and
' art_l. L_HOLE_LO writes art_l into the ART cell, and in this code only L_HOLE_SDA sets it, so it
' stays as it was until L_HOLE_SDA has run. Both methods report through ASK() and signal failure
' to callers by leaving DollarStatus at -1.
Imports BAR.BAR_Subs
Imports BAR.BAR_Global
Imports BAR.KAS210
Imports BAR.KAS212
Imports CYLARIA.ENTW.iBS.BAU

Imports GL.UFModule
Imports GL.GLModule
Imports Infragistics.Win.UltraWinGrid

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '*****************************************************************************
    '*                     L_HOLE_LO
    '*****************************************************************************
    Private Sub L_HOLE_LO(ByRef SNR As String, _raf As String, _ral As String, _fak As String, _lei As String)
        If EK215.Visible Then
            EK215.Visible = False : EKEIN.Visible = True
        End If
        ' With lotre set, a number no longer than the sum of lost1 to lost5 ends the method
        ' silently, before any database access.
        If lotre Then
            If SNR.Length <= lost1 + lost2 + lost3 + lost4 + lost5 Then Exit Sub
        End If
        Dim _MENGE As String = ""
        Dim _EINHEIT As String = ""
        Dim _KOSTENART As String = ""
        Dim _stunden As Decimal = 0
        Dim cmdDB As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Try
            cmdDB.Connection = cnnPGMKAIBS
            ' Exact match on company LO_FIRMA, catalogue uk_lo and number, so at most the rows for
            ' that one number come back; only row 0 is used later.
            cmdDB.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
            cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_lo
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = SNR
            cmdDB.CommandType = CommandType.Text
            daKASLON.SelectCommand = cmdDB
            dtKASLON = New DataTable
            dtKASLON.Clear()
            daKASLON.Fill(dtKASLON)
            If dtKASLON.Rows.Count = 0 Then
                ' Without lotre, a missing number is not an error at first: the code jumps to the
                ' first LOANZ row whose NUMMER is not less than SNR. The comparison is textual, so
                ' with rows "100" and "200", SNR "150" activates "200".
                If lotre Then
                    ASKText = "" : PutItemID(ASKText, "T0", "Die Lohnnummer '" & SNR & "' existiert nicht! [Ggf. als Liste anzeigen.]")
                    PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W") : DollarStatus = 0 : ASK() : SNR = "" : DollarStatus = -1 : Exit Sub
                Else
                    For Each LOANZrow As UltraGridRow In LOANZ.Rows
                        Try
                            If iBSStr(LOANZrow.Cells("NUMMER").Value).Trim < SNR Then
                            Else
                                ' Activating the row ends the method with DollarStatus -1, so
                                ' nothing is written to EKEIN in this case.
                                LOANZrow.Activated = True : DollarStatus = -1 : Exit Sub
                            End If
                        Catch ex As Exception
                            ' A row whose NUMMER cell cannot be read ends the search with the
                            ' "does not exist" message, not with a skip to the next row.
                            ASKText = "" : PutItemID(ASKText, "T0", "Die Lohnnummer '" & SNR & "' existiert nicht! [Ggf. als Liste anzeigen.]")
                            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W") : DollarStatus = 0 : ASK() : DollarStatus = -1 : DollarStatus = -1 : Exit Sub
                        End Try
                    Next
                    ' Reached only when every LOANZ row compares less than SNR, or LOANZ has no
                    ' rows.
                    ASKText = "" : PutItemID(ASKText, "T0", "Keine Lohngruppe größer '" & SNR & "' gefunden!")
                    PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W") : DollarStatus = 0 : ASK() : DollarStatus = -1 : Exit Sub
                End If
            End If
            _MENGE = iBSStr(dtKASLON.Rows(0).Item("BEZ")).Trim
            _EINHEIT = iBSStr(dtKASLON.Rows(0).Item("ME")).Trim
            _KOSTENART = iBSStr(dtKASLON.Rows(0).Item("KA")).Trim
            _stunden = iBSDec(dtKASLON.Rows(0).Item("STD"))
        Catch ex As Exception
            ' Any database or conversion error is reported with the captured stack trace, and the
            ' method returns before the grids or buttons are touched.
            Dim st As New StackTrace(True)
            Dim L As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
        ' The buttons are disabled only on the switch into the "F7: Abbruch" state; when F7
        ' already shows that text, they are left as they are.
        If F7.Text = "F7: Abbruch" Then
        Else
            F7.Text = "F7: Abbruch"
            OZANZ.Enabled = False : F1.Enabled = False : F5.Enabled = False
            F6.Enabled = False : F10.Enabled = False : F11.Enabled = False
            F12.Enabled = False
        End If
        Try
            ' Rows with child bands are matched on the children's TNR, and rows without children
            ' on their own OZ. The first child match jumps to Weiter, leaving later rows unvisited
            ' and not deselected.
            For Each ROW As UltraGridRow In LOANZ.Rows
                If ROW.HasChild Then
                    For Each ChildBand As UltraGridChildBand In ROW.ChildBands
                        For Each ChildRow As UltraGridRow In ChildBand.Rows
                            If iBSStr(ChildRow.Cells("TNR").Value) = iBSStr(SNR).Trim Then
                                ChildRow.Activated = True : ChildRow.Selected = True : GoTo Weiter
                            Else
                                ChildRow.Activated = False : ChildRow.Selected = False
                            End If
                        Next
                    Next
                Else
                    If iBSStr(ROW.Cells("OZ").Value).Trim = iBSStr(SNR).Trim Then
                        ROW.Activated = True : ROW.Selected = True
                    Else
                        ROW.Activated = False : ROW.Selected = False
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
Weiter:
        Dim ZEILE As Integer = 0
        ' KAS210_LEKA is expected to leave the row index of the cost type in ZEILE. A negative
        ' DollarStatus afterwards is treated as "cost type not found", and then no values are
        ' written.
        KAS210_LEKA(ka_gruppe, _KOSTENART, ZEILE)
        If DollarStatus < 0 Then
            ASKText = "" : PutItemID(ASKText, "T0", "Die Kostenart '" & _KOSTENART & "' ist nicht vorhanden")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK()
        Else
            Dim _ART As String = iBSStr(dtKABKOA_ALLE.Rows(ZEILE).Item("ART")).Trim
            Dim _METR As Decimal = iBSDec(dtKABKOA_ALLE.Rows(ZEILE).Item("ML"))
            Dim _FAKTOR As Decimal = iBSDec(dtKABKOA_ALLE.Rows(ZEILE).Item("ZFAK"))
            Dim _KOVOR As Decimal = iBSDec(dtKABKOA_ALLE.Rows(ZEILE).Item("BFAK"))
            ' Worked case: ML 1.5, BFAK 2.25, ZFAK 1.2, STD 0.5. ZFA = 3.375, rounded away from
            ' zero to 3.38. ZST = 0.5*1.5*1.2 = 0.90. ZEP = 0.5*3.38 = 1.69. ZEP uses the already
            ' rounded ZFA.
            Dim ZFA As Decimal = Math.Round((_METR * _KOVOR), 2, MidpointRounding.AwayFromZero)
            Dim ZST As Decimal = Math.Round((_stunden * _METR * _FAKTOR), 2, MidpointRounding.AwayFromZero)
            Dim ZEP As Decimal = Math.Round((_stunden * ZFA), 2, MidpointRounding.AwayFromZero)
            ' With tsm_BEZ checked, the description is copied into TLEIN without asking when BEZ
            ' is empty, skipped when BEZ already contains it, and otherwise copied only if the
            ' answer to ASK leaves DollarStatus at 1.
            If tsm_BEZ.Checked Then
                Try
                    If TLEIN.Rows(0).Cells("BEZ").Value = "" Then
                        TLEIN.Rows(0).Cells("BEZ").Value = _MENGE : GoTo weier
                    End If
                    If iBSStr(TLEIN.Rows(0).Cells("BEZ").Value).Trim.IndexOf(_MENGE) >= 0 Then
                        GoTo weier
                    Else
                        ASKText = "" : PutItemID(ASKText, "T0", "Soll die Bezeichnung des EKT's in die TL übernommen werden?")
                        PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "Hinweis: Deaktivieren Sie ggf. die Option 'Bezeichnung des EKT's in TL übernehmen'.") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja") : PutItemID(ASKText, "B1", "Nein") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?") : DollarStatus = 0 : ASK()
                        If DollarStatus = 1 Then
                            TLEIN.Rows(0).Cells("BEZ").Value = _MENGE
                        End If
                    End If
                Catch ex As Exception
                    TLEIN.Rows(0).Cells("BEZ").Value = _MENGE
                End Try
            End If
weier:
            Try
                ' With tsm_MALO checked, only the active EKEIN row is filled. Otherwise the first
                ' row with an empty KA_ or EP_ is filled, and no row is changed if every row has
                ' both.
                If tsm_MALO.Checked Then
                    EKEIN.ActiveRow.Cells("ART").Value = art_l
                    EKEIN.ActiveRow.Cells("SNR").Value = SNR
                    EKEIN.ActiveRow.Cells("BEZ").Value = _MENGE.Trim
                    EKEIN.ActiveRow.Cells("ME_").Value = _EINHEIT.Trim
                    EKEIN.ActiveRow.Cells("KA_").Value = _KOSTENART.Trim
                    ' "##.######" prints 3.38 as "3.38" and zero as an empty string. The other
                    ' branch uses "##0.00" and prints four decimals for STD.
                    EKEIN.ActiveRow.Cells("ZFA").Value = ZFA.ToString("##.######")
                    ' KOF is always blanked first; only when Korrekturfaktor is 0 is it set to "0"
                    ' and MAR cleared.
                    EKEIN.ActiveRow.Cells("KOF").Value = ""
                    If Korrekturfaktor = 0 Then
                        EKEIN.ActiveRow.Cells("KOF").Value = "0" : EKEIN.ActiveRow.Cells("MAR").Value = False
                    End If
                    EKEIN.ActiveRow.Cells("RAF").Value = _raf
                    EKEIN.ActiveRow.Cells("RAL").Value = _ral
                    EKEIN.ActiveRow.Cells("STD").Value = _stunden.ToString("###,###,##0.00")
                    EKEIN.ActiveRow.Cells("KOX").Value = ZST.ToString("###,###,##0.00")
                    EKEIN.ActiveRow.Cells("EP_").Value = ZEP.ToString("###,###,##0.00")
                    EKEIN.ActiveRow.Cells("KAT").Value = ""
                    EKEIN.ActiveRow.Cells("FAK").Value = iBSDec(_fak)
                    EKEIN.ActiveRow.Cells("LEI").Value = iBSDec(_lei)
                Else
                    For Each ROW As UltraGridRow In EKEIN.Rows
                        If ROW.Cells("KA_").Value = "" Or ROW.Cells("EP_").Value = "" Then
                            ROW.Cells("ART").Value = art_l
                            ROW.Cells("SNR").Value = SNR
                            ROW.Cells("BEZ").Value = _MENGE.Trim
                            ROW.Cells("ME_").Value = _EINHEIT.Trim
                            ROW.Cells("KA_").Value = _KOSTENART.Trim
                            ROW.Cells("ZFA").Value = ZFA.ToString("##0.00")
                            ROW.Cells("KOF").Value = ""
                            If Korrekturfaktor = 0 Then
                                ROW.Cells("KOF").Value = "0" : ROW.Cells("MAR").Value = False
                            End If
                            ROW.Cells("RAF").Value = _raf
                            ROW.Cells("RAL").Value = _ral
                            ROW.Cells("STD").Value = _stunden.ToString("###,###,##0.0000")
                            ROW.Cells("KOX").Value = ZST.ToString("###,###,##0.00")
                            ROW.Cells("EP_").Value = ZEP.ToString("###,###,##0.00")
                            ROW.Cells("KAT").Value = ""
                            ROW.Cells("FAK").Value = iBSDec(_fak)
                            ROW.Cells("LEI").Value = iBSDec(_lei)
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
            L_SCHALTEN("EIN") : L_RECHNEN()
            ' A TL number of 0 is replaced with the number KAS210_TL_HNR leaves in TLAktuell for
            ' the current OZ, so the TL row gets its number only after the first entry.
            If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
                KAS210_TL_HNR(OZAktuell, TLAktuell)
                TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
            End If
            ' tsm_STATL decides where input continues: at the TL row's RAF cell, or at the KOS
            ' column of the EKEIN row.
            If tsm_STATL.Checked Then
                TLEIN.Rows(0).Cells("RAF").Activated = True
            Else
                Try
                    EKEIN.Focus() : EKEIN.ActiveCell = EKEIN.ActiveRow.Cells("KOS") : EKEIN.PerformAction(UltraGridAction.AboveCell, False, False) : EKEIN.PerformAction(UltraGridAction.BelowCell, False, False)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    '******************************************************************************
    '*                       L_HOLE_SDA - Stammdatenarten in Grid eintragen
    '******************************************************************************
    Private Sub L_HOLE_SDA()
        ' Reset first, so a successful load always leaves DollarStatus at 0 and only an empty
        ' table sets -1.
        DollarStatus = 0
        Dim cmdDB As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? ORDER BY NUMMER ASC"
            ' Reads by SD_FIRMA, which can differ from the LO_FIRMA used for wage numbers.
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SD_FIRMA
            cmdDB.CommandType = CommandType.Text
            BAR_Global.daKASSDA.SelectCommand = cmdDB
            dtKASSDA = New DataTable
            dtKASSDA.Clear()
            daKASSDA.Fill(dtKASSDA)
            If dtKASSDA.Rows.Count = 0 Then
                ASKText = "" : PutItemID(ASKText, "T0", "Keine Stammdatenarten vorhanden!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F") : DollarStatus = 0 : ASK() : DollarStatus = -1 : Exit Sub
            End If
            ' Cleared before the loop, so each type code reflects only the rows just loaded; if
            ' the load fails afterwards, they stay empty.
            art_g = "" : art_m = "" : art_l = ""
            EKEIN.DisplayLayout.ValueLists.Add("art")
            Dim vli As New Infragistics.Win.ValueListItem
            Dim nr, bz As String
            For ZEILE As Integer = 0 To dtKASSDA.Rows.Count - 1
                Dim eVLI As Infragistics.Win.ValueListItemsCollection = EKEIN.DisplayLayout.ValueLists("art").ValueListItems
                ' The empty entry is added once, before the first real item, so the list offers a
                ' blank choice at the top.
                If ZEILE = 0 Then eVLI.Add("", "")
                nr = iBSStr(dtKASSDA.Rows(ZEILE).Item("NUMMER")).Trim
                bz = iBSStr(dtKASSDA.Rows(ZEILE).Item("BEZ")).Trim
                ' Each type code takes the first number of its table in NUMMER order. Rows with
                ' other TABELLE values still appear in the list but set no code.
                If iBSStr(dtKASSDA.Rows(ZEILE).Item("TABELLE")).Trim = "G" Then
                    If art_g = "" Then art_g = nr
                ElseIf iBSStr(dtKASSDA.Rows(ZEILE).Item("TABELLE")).Trim = "M" Then
                    If art_m = "" Then art_m = nr
                    ' A number "M" in table M overrides an earlier one: numbers "A","M" give art_m
                    ' = "M", not "A".
                    If nr = "M" Then art_m = "M"
                ElseIf iBSStr(dtKASSDA.Rows(ZEILE).Item("TABELLE")).Trim = "L" Then
                    If art_l = "" Then art_l = nr
                End If
                ' The item value is the number and its display text the description, so the ART
                ' cells hold numbers such as art_l.
                eVLI.Add(nr, bz)
                eVLI = Nothing
            Next
        Catch ex As Exception
            ' Errors are reported and end the load; items added up to that point stay in the value
            ' list.
            Dim st As New StackTrace(True)
            Dim L As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
    End Sub

End Class
