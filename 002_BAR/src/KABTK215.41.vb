' Looks up one wage number in the KASLON table and carries its description, unit, cost type and
' hours into the form's entry grids. L_HOLE_LO first queries by firm, catalogue and number. A miss
' shows a message and a database error is handed to Fehlermeldung; both end the routine. With
' StammTLAktiv set, the hours are only added to the form field KA1. Otherwise the matching TLANZ
' row is highlighted, and the values go either into the first free EKTTL row (ErfassungsArt "E",
' with factors from dtKABKOA_ALLE) or into the first TLEIN row without a unit price, followed by
' that path's recalculation routine. Messages are built as keyed entries in ASKText before ASK
' shows them.
Imports System.Data.Odbc
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '+ Datenbank
    '
    '
    '
    '

    Private Sub L_HOLE_LO(ByRef SNR As String)
        '+ Definitionen
        '
        If SNR = "" Then Exit Sub
        ' BZ, ME, BTyp and LSTD receive BEZ, ME, KA and STD of the first KASLON row and feed every
        ' branch below.
        Dim BZ As String = ""
        Dim [ME] As String = ""
        Dim BTyp As String = ""
        '
        Dim LSTD As Decimal = 0
        Dim LRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        '
        Dim KAS_Lohn_Sel As New OdbcCommand
        Try
            With KAS_Lohn_Sel
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
                ' ODBC binds the ? placeholders by position, so the parameters must be added in
                ' the order FIRMA, KATALOG, NUMMER; the names passed to Add do not bind them.
                .Parameters.Add("FIRMA", OdbcType.Int).Value() = LO_FIRMA
                .Parameters.Add("KATALOG", OdbcType.Char).Value() = uk_lo
                .Parameters.Add("NUMMER", OdbcType.Char).Value() = SNR
                .CommandType = CommandType.Text
                '
                daKASLON.SelectCommand = KAS_Lohn_Sel
                ' A fresh table on each call, so dtKASLON only ever holds the rows for this SNR.
                dtKASLON = New DataTable
                '
                dtKASLON.Clear()
                daKASLON.Fill(dtKASLON)
                '
                '+ Wenn Nummer leer, Hinweis auf nicht vorhanden und Ende
                If dtKASLON.Rows.Count = 0 Then
                    '+ Hinweis
                    ASKText = ""
                    ' Only T0 carries text and B0 is the sole button; the other keys are set
                    ' empty. DollarStatus is zeroed for the dialog and set to -1 afterwards, so a
                    ' caller can see that the number was not found.
                    PutItemID(ASKText, "T0", "Die Lohnnummer '" & SNR & "' existiert nicht!")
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
                    ASK()                       'BAR.BAR_Subs
                    DollarStatus = -1
                    Exit Sub
                End If
                '
                BZ = iBSStr(dtKASLON.Rows(0).Item("BEZ")).Trim
                [ME] = iBSStr(dtKASLON.Rows(0).Item("ME")).Trim
                BTyp = iBSStr(dtKASLON.Rows(0).Item("KA")).Trim
                LSTD = iBSDec(dtKASLON.Rows(0).Item("STD"))
            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrorText As String = ""
            ' The error is passed to Fehlermeldung and the routine ends without touching any grid;
            ' DollarStatus is not changed here.
            Dim Fehler As New Fehlermeldung(st, ex, False, ErrorText)
            Exit Sub
        Finally
            ' Runs on every exit path, including the Exit Sub calls above, so the command is
            ' disposed even when the number is missing.
            If Not KAS_Lohn_Sel Is Nothing Then
                KAS_Lohn_Sel.Dispose()
            End If
        End Try
        '+ Überrägen der Stunden in die Erfassung/Verteiler in Spalte KA1
        '! ohne Verteiler nicht übertragen
        If StammTLAktiv = True Then
            ' With StammTLAktiv set, the hours are only summed into the form field KA1; no grid is
            ' filled and no recalculation is called. For example, KA1 = 2.5 plus STD 1.25 gives
            ' 3.75.
            KA1 = KA1 + LSTD
        Else
            '
            '+ finden der Zeile mit Lohnnummer
            Try
                ' Parent rows with children are matched by the TNR of their child rows, and
                ' childless rows by their own OZ. A child match leaves the whole search through
                ' Exit Try, so rows after it keep their state; a match on OZ does not stop the
                ' loop. Errors here are ignored, so the transfer still proceeds.
                For Each LRow In TLANZ.Rows
                    If LRow.HasChild = True Then
                        For Each LChild As Infragistics.Win.UltraWinGrid.UltraGridChildBand In LRow.ChildBands
                            For Each ChildRow As Infragistics.Win.UltraWinGrid.UltraGridRow In LChild.Rows
                                If iBSStr(ChildRow.Cells("TNR").Value).Trim = iBSStr(SNR).Trim Then
                                    ChildRow.Activated = True
                                    ChildRow.Selected = True
                                    Exit Try
                                Else
                                    ChildRow.Activated = False
                                    ChildRow.Selected = False
                                End If
                            Next
                        Next
                    Else
                        If iBSStr(LRow.Cells("OZ").Value).Trim = iBSStr(SNR).Trim Then
                            LRow.Activated = True
                            LRow.Selected = True
                        Else
                            LRow.Activated = False
                            LRow.Selected = False
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try
            '+ Verteilung
            If ErfassungsArt = "E" Then
                ' KAS210_LEKA is expected to set SZeile to the row of BTyp in dtKABKOA_ALLE; a
                ' negative DollarStatus after the call is taken as not found.
                Dim SZeile As Integer = 0
                ' Suchen BTyp -> KABKOA_ALLE
                KAS210.KAS210_LEKA(AktuelleGruppe, BTyp, SZeile)
                If DollarStatus < 0 Then
                    ASKText = ""
                    ' This dialog uses BI "F", where the missing-number message uses "I". The
                    ' routine ends before any grid is written.
                    PutItemID(ASKText, "T0", "Die Kostenart '" & BTyp & "' ist nicht vorhanden!")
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
                    ASK()                       'BAR.BAR_Subs
                    Exit Sub
                End If
                '
                Dim sART As String = iBSStr(dtKABKOA_ALLE.Rows(SZeile).Item("ART")).Trim
                Dim sML As Decimal = iBSDec(dtKABKOA_ALLE.Rows(SZeile).Item("ML"))
                Dim sZFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(SZeile).Item("ZFAK"))
                Dim sBFAK As Decimal = iBSDec(dtKABKOA_ALLE.Rows(SZeile).Item("BFAK"))
                '
                Dim sEP As Decimal = Math.Round(sML * sBFAK, 2, MidpointRounding.AwayFromZero)
                Dim sSTD As Decimal = Math.Round(LSTD * sBFAK, 2, MidpointRounding.AwayFromZero)
                '
                '* suchen freie Zeile in EKTTL
                Try
                    ' A row counts as free when both BEZ and KA_ are blank, and only the first
                    ' such row is filled. If no row is free, nothing is written, yet the
                    ' recalculation below still runs.
                    For Each Lrow In EKTTL.Rows
                        If iBSStr(Lrow.Cells("BEZ").Value).Trim = "" And iBSStr(Lrow.Cells("KA_").Value).Trim = "" Then
                            Lrow.Cells("SNR").Value = SNR
                            Lrow.Cells("BEZ").Value = BZ
                            Lrow.Cells("ME_").Value = [ME]
                            Lrow.Cells("KA_").Value = BTyp
                            Lrow.Cells("ART").Value = "B"
                            ' Numbers are stored as strings formatted with the current culture's
                            ' separators. EIN keeps four decimals, and BFA and EP_ keep six; for
                            ' example, 1234.5 hours become 1,234.5000 under en-US.
                            Lrow.Cells("EIN").Value = LSTD.ToString("###,###,##0.0000")
                            Lrow.Cells("BFA").Value = sBFAK.ToString("##0.000000")
                            Lrow.Cells("EP_").Value = sEP.ToString("##0.000000")
                            '
                            Exit For
                        End If
                        '
                    Next
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim ErrorText As String = ""
                    Dim Fehler As New Fehlermeldung(st, ex, False, ErrorText)
                    Exit Sub
                Finally
                End Try
                '+Rechnen EKT
                L_RECHNEN_TLEKT(iBSInt(TLEKT.ActiveRow.Cells("TNR").Value))
                TLEKT.Enabled = False
                EKTTL.Enabled = True
            Else
                '+Rechnen ESTTL
                ' in welche Leistung der gefundenen Person Stunden
                Try
                    ' In TLEIN the first row with a blank EP_ takes the values. SNR, BEZ and ME_
                    ' are written before the cost type is checked, so an unknown type leaves those
                    ' three cells filled.
                    For Each LT In TLEIN.Rows
                        If iBSStr(LT.Cells("EP_").Value).Trim = "" Then
                            LT.Cells("SNR").Value = SNR
                            LT.Cells("BEZ").Value = BZ
                            LT.Cells("ME_").Value = [ME]
                            '
                            If BTyp = "1" Then
                                ' The cost type picks the column: "1" writes KA1 with four
                                ' decimals, while "2" to "9" write KA2 to KA9 with two. For
                                ' example, BTyp "3" with 7.5 hours puts 7.50 into KA3.
                                LT.Cells("KA1").Value = LSTD.ToString("###,###,##0.0000")
                            ElseIf BTyp = "2" Then
                                LT.Cells("KA2").Value = LSTD.ToString("###,###,##0.00")
                            ElseIf BTyp = "3" Then
                                LT.Cells("KA3").Value = LSTD.ToString("###,###,##0.00")
                            ElseIf BTyp = "4" Then
                                LT.Cells("KA4").Value = LSTD.ToString("###,###,##0.00")
                            ElseIf BTyp = "5" Then
                                LT.Cells("KA5").Value = LSTD.ToString("###,###,##0.00")
                            ElseIf BTyp = "6" Then
                                LT.Cells("KA6").Value = LSTD.ToString("###,###,##0.00")
                            ElseIf BTyp = "7" Then
                                LT.Cells("KA7").Value = LSTD.ToString("###,###,##0.00")
                            ElseIf BTyp = "8" Then
                                LT.Cells("KA8").Value = LSTD.ToString("###,###,##0.00")
                            ElseIf BTyp = "9" Then
                                LT.Cells("KA9").Value = LSTD.ToString("###,###,##0.00")
                            Else
                                ' Any other cost type, including an empty one, shows an error and
                                ' ends before L_RECHNEN, so the totals are not recalculated.
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Unbekannte Kostenanrt [=" & BTyp & "] gefunden!")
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
                                ASK()                       'BAR.BAR_Subs
                                Exit Sub
                            End If
                            ' Only one row is filled per call.
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim ErrorText As String = ""
                    Dim Fehler As New Fehlermeldung(st, ex, False, ErrorText)
                    Exit Sub
                Finally
                End Try
                '+Reihe zusammenklappen
                If tsm_MAZU.Checked = True And lotre = True Then
                    ' LOANZ rows are collapsed only when tsm_MAZU is checked and lotre is set.
                    ' L_RECHNEN then runs whether or not a free row was found.
                    LOANZ.Rows.CollapseAll(True)
                End If
                L_RECHNEN()
            End If
        End If
    End Sub

End Class
