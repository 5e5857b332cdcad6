' Fills the active row of the TLEIN grid from a master part-service record and its cost lines, and
' can follow a chain of successor numbers. When ErfassungsArt is "E" the work goes to
' L_HOLE_TL_EKT; otherwise each pass reads KASTL by company, catalog and SNR, highlights the
' matching row in TLANZ, and writes description, unit, RAF, RAL, FAK and LEI into TLEIN. It then
' sums KASEKT cost lines into cells KA1 to KA9 and calls L_RECHNEN. If the KASTL record names a
' FOLGE number, a row is appended and the loop repeats with that number. The passes share
' form-level state: the data adapters and tables, the KA1 to KA9 fields, DollarStatus and
' StammTLAktiv.
Imports System.Data.Odbc
Imports Ionic.Zip
Imports Infragistics.Win

Imports GL

Partial Public Class KABTK215

    Inherits CYLARIA.ENTW.iBS.iBSForm


    '-- Stammteilleistung te_APT aktiv.

    Private Sub L_HOLE_TL(ByRef SNR As String)

        ' Capture mode "E" bypasses this whole loop and leaves the work to L_HOLE_TL_EKT with the
        ' same number.
        If ErfassungsArt = "E" Then
            L_HOLE_TL_EKT(SNR)

        Else

            ' The loop only ends through Exit While, when the number is not found or has no FOLGE
            ' successor, or through Exit Sub on an unknown cost type.
            While True

                ' Locals are redeclared on every pass, so values from the previous number in the
                ' chain never carry into the next row.
                Dim KA_BEZ As String = ""
                Dim KA_TE_BEZ As String = ""
                Dim KA_TE_ME As String = ""
                Dim KA_TE_RAF As String = ""
                Dim KA_TE_RAL As String = ""

                ' FAK and LEI default to 1 and the texts default to empty. If the KASTL read
                ' throws, these defaults are still written into the grid row.
                Dim KA_TE_FAK As Decimal = 1
                Dim KA_TE_LEI As Decimal = 1

                ' Each command is created per pass and disposed in its own Finally block.
                Dim cmd_KASTL As New OdbcCommand
                Dim cmd_KASEKT As New OdbcCommand
                Dim KA As String
                Dim KA_TYP As String


                Try

                    With cmd_KASTL

                        .Connection = cnnPGMKAIBS

                        ' ODBC uses positional '?' markers, so the three parameters must be added
                        ' in exactly this order: firm, catalog, number.
                        .CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? " & _
                                       "ORDER BY NUMMER ASC"

                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
                        .Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
                        .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = SNR
                        .CommandType = CommandType.Text
                    End With

                    ' daKASTL is a form-level adapter that is reused and given a fresh select
                    ' command on each pass.
                    daKASTL.SelectCommand = cmd_KASTL

                    ' A new table on every pass means dtKASTL holds only the current number's
                    ' record, which is what the FOLGE check at the end of the loop reads.
                    dtKASTL = New DataTable
                    dtKASTL.Clear()
                    daKASTL.Fill(dtKASTL)

                    '-- Stammteilleistung- Prüfung.
                    '-- Hat der Eintrag gesucht werden können?
                    If dtKASTL.Rows.Count = 0 Then
                        '-- Meldung: Achtung, Datensatz nicht vorhanden .. ausfüllen ??
                        ASKText = ""
                        ' The dialog text is built key by key in ASKText: T0 to T5 hold message
                        ' lines, B0 to B5 hold button captions, and BI is set here to "F".
                        PutItemID(ASKText, "T0", "Die Stammteilleistung '" & SNR & "' existiert nicht!")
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
                        ' DollarStatus is 0 while the dialog runs and -1 afterwards, so callers
                        ' see -1 after an unknown number. Exit While then skips the grid fill,
                        ' L_RECHNEN and any successor.
                        DollarStatus = 0
                        Call ASK()
                        DollarStatus = -1

                        Exit While


                    Else
                        '-- Wurde die Stammteilleistung identifiziert?

                        '-- Stammteilleistung identifiziert.
                        KA_TE_BEZ = iBSStr(dtKASTL.Rows(0)("BEZ")).Trim
                        ' Only the first row is read, because the query matches a single catalog
                        ' number exactly.
                        KA_TE_ME = iBSStr(dtKASTL.Rows(0)("ME")).Trim

                        KA_TE_RAF = iBSStr(dtKASTL.Rows(0)("RAF")).Trim
                        KA_TE_RAL = iBSStr(dtKASTL.Rows(0)("RAL")).Trim

                        KA_TE_FAK = iBSDec(dtKASTL.Rows(0)("FAK"))
                        KA_TE_LEI = iBSDec(dtKASTL.Rows(0)("LEI"))

                    End If

                Catch ex As Exception
                    ' The error is recorded through Fehlermeldung. An empty dtKASTL makes the
                    ' FOLGE check end the loop after this pass, but the grid row is still filled
                    ' with the default values.
                    Dim ErrMeldung As New Fehlermeldung(New StackTrace, ex, False)
                    dtKASTL = New DataTable
                    Exit Try
                Finally
                    If Not IsNothing(cmd_KASTL) Then
                        cmd_KASTL.Dispose()
                    End If
                End Try


                '-- Stammteilleistung wurde erfasst.
                Try
                    ' Rows with children are matched through their child rows' TNR, and rows
                    ' without children through their own OZ. The TNR cell and SNR are both trimmed
                    ' before they are compared.
                    For Each iR As UltraWinGrid.UltraGridRow In TLANZ.Rows()

                        ' For parent rows, GoTo AC_END leaves at the first matching child, so rows
                        ' after it keep their previous selection state. Childless rows are all
                        ' visited, and every row whose OZ matches is selected. Any exception here
                        ' is swallowed, and only the highlighting is lost.
                        If iR.HasChild() Then
                            '--- Wenn child vorhanden?.

                            For Each oCB As UltraWinGrid.UltraGridChildBand In iR.ChildBands()
                                For Each iCR As UltraWinGrid.UltraGridRow In oCB.Rows
                                    If iBSStr(iCR.Cells("TNR").Value).Trim = iBSStr(SNR).Trim Then
                                        iCR.Activated = True
                                        iCR.Selected = True
                                        GoTo AC_END
                                    Else
                                        iCR.Activated = False
                                        iCR.Selected = False
                                    End If
                                Next
                            Next

                        Else
                            '--- Wenn kein child vorhanden.

                            If iBSStr(iR.Cells("OZ").Value).Trim = iBSStr(SNR).Trim Then
                                '-- TL aktiv setzen.
                                iR.Activated = True
                                iR.Selected = True
                            Else
                                iR.Activated = False
                                iR.Selected = False
                            End If

                        End If
                    Next
                Catch ex As Exception
                End Try

' Both the child-match jump and the normal end of the highlight loop arrive here.
AC_END:

                ' If TLEIN has no active row, ActiveRow is Nothing. The resulting exception shows
                ' the "no TL row active" dialog, and processing then goes on to the cost lookup.
                Try

                    '-- OZ.
                    TLEIN.ActiveRow.Cells("SNR").Value = SNR

                    '-- TL BEZ.
                    TLEIN.ActiveRow.Cells("BEZ").Value = KA_TE_BEZ

                    '-- ME.
                    TLEIN.ActiveRow.Cells("ME_").Value = KA_TE_ME

                    ' KA1 to KA9 are blanked first because the cost lines below add onto the
                    ' current cell values. Stale values from an earlier entry would otherwise be
                    ' summed in.
                    TLEIN.ActiveRow.Cells("KA1").Value = ""
                    TLEIN.ActiveRow.Cells("KA2").Value = ""
                    TLEIN.ActiveRow.Cells("KA3").Value = ""
                    TLEIN.ActiveRow.Cells("KA4").Value = ""
                    TLEIN.ActiveRow.Cells("KA5").Value = ""
                    TLEIN.ActiveRow.Cells("KA6").Value = ""
                    TLEIN.ActiveRow.Cells("KA7").Value = ""
                    TLEIN.ActiveRow.Cells("KA8").Value = ""
                    TLEIN.ActiveRow.Cells("KA9").Value = ""

                    ' RAF and RAL are copied as trimmed strings, and FAK and LEI as decimals read
                    ' through iBSDec.
                    TLEIN.ActiveRow.Cells("RAF").Value = KA_TE_RAF
                    TLEIN.ActiveRow.Cells("RAL").Value = KA_TE_RAL

                    '-- TL FAK.
                    TLEIN.ActiveRow.Cells("FAK").Value = KA_TE_FAK

                    '-- TL LEI.
                    TLEIN.ActiveRow.Cells("LEI").Value = KA_TE_LEI

                Catch ex As Exception

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Momentan ist keine TL Zeile aktiv [Eventuell vorher gelöscht?]")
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
                    Call ASK()

                End Try


                Try
                    ' The cost query uses the same firm, catalog and number keys as the KASTL
                    ' lookup, bound in the same positional order.
                    cmd_KASEKT.Parameters.Clear()

                    With cmd_KASEKT

                        .Connection = cnnPGMKAIBS

                        ' Ordering by EKT fixes the order in which cost lines are added. It also
                        ' fixes which lines are already summed if an unknown type stops the method
                        ' part way.
                        .CommandText = "SELECT * FROM KASEKT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? " & _
                                       "ORDER BY EKT ASC"

                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
                        .Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_tl
                        .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = SNR
                        .CommandType = CommandType.Text
                    End With


                    ' daKASEKT and dtKASEKT are form-level objects, and dtKASEKT is cleared before
                    ' it is replaced by a new table.
                    daKASEKT.SelectCommand = cmd_KASEKT

                    dtKASEKT.Clear()
                    dtKASEKT = New DataTable
                    daKASEKT.Fill(dtKASEKT)

                    ' With no cost lines, the KA cells keep the empty strings written above.
                    If dtKASEKT.Rows.Count > 0 Then

                        '-- Parameter clearen.
                        KA1 = 0 : KA2 = 0 : KA3 = 0
                        KA4 = 0 : KA5 = 0 : KA6 = 0
                        KA7 = 0 : KA8 = 0 : KA9 = 0

                        ' ART supplies the key passed to KAS210_KASSDA, and STAMM decides between
                        ' a direct cost line (empty) and a master calculation (non-empty).
                        For iLoopCnt = 0 To dtKASEKT.Rows.Count - 1

                            KA = iBSStr(dtKASEKT.Rows(iLoopCnt)("ART")).Trim

                            KA_TYP = iBSStr(dtKASEKT.Rows(iLoopCnt)("STAMM")).Trim

                            If KA_TYP = "" Then
                                '-- Keine Stammkalkulation.

                                Dim aCheck As String = iBSStr(dtKASEKT.Rows(iLoopCnt)("KA")).Trim
                                ' Type "1" adds the STD value and is shown with four decimals.
                                ' Types "2" to "9" add KOS with two decimals. For example, a KA2
                                ' cell showing 10.50 and a type-2 line with KOS 4.25 becomes
                                ' 14.75.
                                If aCheck = "1" Then
                                    '-- Kosten mit Typ 1 (Lohn) haben keine Kostensätze zugewiesen, es sind Stunden.
                                    TLEIN.ActiveRow.Cells("KA1").Value = (iBSDec(TLEIN.ActiveRow.Cells("KA1").Value) + iBSDec(dtKASEKT.Rows(iLoopCnt)("STD"))).ToString("###,###,##0.0000")

                                ElseIf aCheck = "2" Then
                                    'Typ 2: Fertigungsgemeinkosten
                                    TLEIN.ActiveRow.Cells("KA2").Value = (iBSDec(TLEIN.ActiveRow.Cells("KA2").Value) + iBSDec(dtKASEKT.Rows(iLoopCnt)("KOS"))).ToString("###,###,##0.00")

                                ElseIf aCheck = "3" Then
                                    'Typ 3: Materialgemeinkosten
                                    TLEIN.ActiveRow.Cells("KA3").Value = (iBSDec(TLEIN.ActiveRow.Cells("KA3").Value) + iBSDec(dtKASEKT.Rows(iLoopCnt)("KOS"))).ToString("###,###,##0.00")

                                ElseIf aCheck = "4" Then
                                    ' Type 4 follows the same rule, adding KOS onto the KA4 cell.
                                    TLEIN.ActiveRow.Cells("KA4").Value = (iBSDec(TLEIN.ActiveRow.Cells("KA4").Value) + iBSDec(dtKASEKT.Rows(iLoopCnt)("KOS"))).ToString("###,###,##0.00")

                                ElseIf aCheck = "5" Then
                                    'Typ 5: Sondereinzelkosten der Fertigung
                                    TLEIN.ActiveRow.Cells("KA5").Value = (iBSDec(TLEIN.ActiveRow.Cells("KA5").Value) + iBSDec(dtKASEKT.Rows(iLoopCnt)("KOS"))).ToString("###,###,##0.00")

                                ElseIf aCheck = "6" Then
                                    'Typ 6: Sondereinzelkosten des Vertriebs
                                    TLEIN.ActiveRow.Cells("KA6").Value = (iBSDec(TLEIN.ActiveRow.Cells("KA6").Value) + iBSDec(dtKASEKT.Rows(iLoopCnt)("KOS"))).ToString("###,###,##0.00")

                                ElseIf aCheck = "7" Then
                                    'Typ 7: Verwaltungsgemeinkosten
                                    TLEIN.ActiveRow.Cells("KA7").Value = (iBSDec(TLEIN.ActiveRow.Cells("KA7").Value) + iBSDec(dtKASEKT.Rows(iLoopCnt)("KOS"))).ToString("###,###,##0.00")

                                ElseIf aCheck = "8" Then
                                    'TYP 8: SONDEREINZELKOSTEN
                                    TLEIN.ActiveRow.Cells("KA8").Value = (iBSDec(TLEIN.ActiveRow.Cells("KA8").Value) + iBSDec(dtKASEKT.Rows(iLoopCnt)("KOS"))).ToString("###,###,##0.00")

                                ElseIf aCheck = "9" Then
                                    'TYP 9: SONSTIGE (SOLL NICHT VORKOMMEN)
                                    TLEIN.ActiveRow.Cells("KA9").Value = (iBSDec(TLEIN.ActiveRow.Cells("KA9").Value) + iBSDec(dtKASEKT.Rows(iLoopCnt)("KOS"))).ToString("###,###,##0.00")

                                Else

                                    ' Any type outside "1" to "9" shows this dialog and leaves the
                                    ' method with Exit Sub. L_RECHNEN and any FOLGE successor are
                                    ' skipped, sums from earlier lines stay in the cells, and the
                                    ' Finally block still disposes cmd_KASEKT.
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Unbekannte Kostenansatz [=" & aCheck & "] gefunden!")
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
                                    Exit Sub


                                End If

                            Else

                                '********************************************************************
                                '-- Das Teil hat eine Stammkalkulation.

                                '-- Parameter clearen.
                                KA1 = 0 : KA2 = 0 : KA3 = 0
                                ' The fields are reset before every master-calculation line, so
                                ' each line adds only what KA1 to KA9 hold after its own
                                ' L_HOLE_MA, L_HOLE_LO or L_HOLE_GE call.
                                KA4 = 0 : KA5 = 0 : KA6 = 0
                                KA7 = 0 : KA8 = 0 : KA9 = 0

                                '-- Stammtabelle lesen.
                                Call KAS210_KASSDA(SD_FIRMA, KA)

                                If DollarStatus = 0 Then
                                    ' StammTLAktiv stays True only while the master tables are
                                    ' read and summed, and it is set back to False once the KA
                                    ' cells are updated.
                                    StammTLAktiv = True

                                    ' TABELLE "M" reads from the material master and "L" from the
                                    ' wage-type master. Any other value goes to L_HOLE_GE, and
                                    ' each call receives the STAMM value.
                                    If iBSStr(dtKASSDA.Rows(0)("TABELLE")) = "M" Then

                                        '-- Materialstammdatei.
                                        Call L_HOLE_MA(KA_TYP)

                                    ElseIf iBSStr(dtKASSDA.Rows(0)("TABELLE")) = "L" Then
                                        '-- Lohnartenstammdatei.
                                        Call L_HOLE_LO(KA_TYP)
                                    Else

                                        L_HOLE_GE(KA_TYP)

                                    End If

                                    ' The field value is added to the current cell. Because of
                                    ' this, several master-calculation lines of the same type
                                    ' accumulate in the cell even though the fields are reset
                                    ' between them.
                                    TLEIN.ActiveRow.Cells("KA1").Value =
                                    (
                                        iBSDec(TLEIN.ActiveRow.Cells("KA1").Value) +
                                        KA1
                                    ).ToString("###,###,##0.0000")

                                    '-- EDV 09.11.2017

                                    If iBSDec(TLEIN.ActiveRow.Cells("KA1").Value) = 0 Then

                                        ' A total that reads as zero is written back as an empty
                                        ' cell, so an unused cost type shows blank rather than
                                        ' 0.0000.
                                        TLEIN.ActiveRow.Cells("KA1").Value = ""

                                    End If

                                    ' KA2 to KA9 repeat the KA1 pattern, each with two decimals:
                                    ' add the field value, then blank the cell when the total is
                                    ' zero.
                                    TLEIN.ActiveRow.Cells("KA2").Value =
                                    (
                                        iBSDec(TLEIN.ActiveRow.Cells("KA2").Value) +
                                        KA2
                                    ).ToString("###,###,##0.00")

                                    '-- EDV 09.11.2017

                                    If iBSDec(TLEIN.ActiveRow.Cells("KA2").Value) = 0 Then

                                        TLEIN.ActiveRow.Cells("KA2").Value = ""

                                    End If

                                    TLEIN.ActiveRow.Cells("KA3").Value =
                                    (
                                        iBSDec(TLEIN.ActiveRow.Cells("KA3").Value) +
                                        KA3
                                    ).ToString("###,###,##0.00")

                                    '-- EDV 09.11.2017

                                    If iBSDec(TLEIN.ActiveRow.Cells("KA3").Value) = 0 Then

                                        TLEIN.ActiveRow.Cells("KA3").Value = ""

                                    End If

                                    TLEIN.ActiveRow.Cells("KA4").Value =
                                    (
                                        iBSDec(TLEIN.ActiveRow.Cells("KA4").Value) +
                                        KA4
                                    ).ToString("###,###,##0.00")

                                    '-- EDV 09.11.2017

                                    If iBSDec(TLEIN.ActiveRow.Cells("KA4").Value) = 0 Then

                                        TLEIN.ActiveRow.Cells("KA4").Value = ""

                                    End If

                                    TLEIN.ActiveRow.Cells("KA5").Value =
                                    (
                                        iBSDec(TLEIN.ActiveRow.Cells("KA5").Value) +
                                        KA5
                                    ).ToString("###,###,##0.00")

                                    '-- EDV 09.11.2017

                                    If iBSDec(TLEIN.ActiveRow.Cells("KA5").Value) = 0 Then

                                        TLEIN.ActiveRow.Cells("KA5").Value = ""

                                    End If

                                    TLEIN.ActiveRow.Cells("KA6").Value =
                                    (
                                        iBSDec(TLEIN.ActiveRow.Cells("KA6").Value) +
                                        KA6
                                    ).ToString("###,###,##0.00")

                                    '-- EDV 09.11.2017

                                    If iBSDec(TLEIN.ActiveRow.Cells("KA6").Value) = 0 Then

                                        TLEIN.ActiveRow.Cells("KA6").Value = ""

                                    End If

                                    TLEIN.ActiveRow.Cells("KA7").Value =
                                    (
                                        iBSDec(TLEIN.ActiveRow.Cells("KA7").Value) +
                                        KA7
                                    ).ToString("###,###,##0.00")

                                    '-- EDV 09.11.2017

                                    If iBSDec(TLEIN.ActiveRow.Cells("KA7").Value) = 0 Then

                                        TLEIN.ActiveRow.Cells("KA7").Value = ""

                                    End If

                                    TLEIN.ActiveRow.Cells("KA8").Value =
                                    (
                                        iBSDec(TLEIN.ActiveRow.Cells("KA8").Value) +
                                        KA8
                                    ).ToString("###,###,##0.00")

                                    '-- EDV 09.11.2017

                                    If iBSDec(TLEIN.ActiveRow.Cells("KA8").Value) = 0 Then

                                        TLEIN.ActiveRow.Cells("KA8").Value = ""

                                    End If

                                    TLEIN.ActiveRow.Cells("KA9").Value =
                                    (
                                        iBSDec(TLEIN.ActiveRow.Cells("KA9").Value) +
                                        KA9
                                    ).ToString("###,###,##0.00")

                                    '-- EDV 09.11.2017

                                    If iBSDec(TLEIN.ActiveRow.Cells("KA9").Value) = 0 Then

                                        TLEIN.ActiveRow.Cells("KA9").Value = ""

                                    End If

                                    ' The flag is only reset on the success path. When
                                    ' KAS210_KASSDA does not return status 0, it was never set in
                                    ' this iteration.
                                    StammTLAktiv = False

                                End If
                                '*************************************************************************************


                            End If

                        Next

                    End If

                Catch ex As Exception
                    ' An error here is recorded, the remaining cost lines are skipped, and the
                    ' loop still goes on to recalculation and the FOLGE check.
                    Dim ErrMeldung As New Fehlermeldung(New StackTrace, ex, False)
                    Exit Try
                Finally
                    If Not IsNothing(cmd_KASEKT) Then
                        cmd_KASEKT.Dispose()
                    End If
                End Try

                ' TLANZ is collapsed only when the tsm_MAZU menu item is checked and tltre is
                ' True.
                If tsm_MAZU.Checked And tltre = True Then

                    TLANZ.Rows.CollapseAll(True)

                End If

                ' L_RECHNEN runs once per number in the chain, so each row is calculated before
                ' the next row is appended.
                Call L_RECHNEN()

                ' If the record was not found or the read failed, dtKASTL is empty and the loop
                ' ends. For example, number A with FOLGE B fills the current row with A, appends a
                ' row, then fills that row with B, and stops once B has no FOLGE.
                If dtKASTL.Rows.Count = 0 OrElse iBSStr(dtKASTL.Rows(0)("FOLGE")).Trim = "" Then
                    '-- Abbruchkriterium.
                    Exit While

                Else

                    ' The next pass writes into whichever row is active after the append. Edit
                    ' mode is left before those cells are set.
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AppendRow, False, False)
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)

                    ' SNR is passed ByRef, so after this reassignment the caller's variable holds
                    ' the last number that was processed.
                    SNR = iBSStr(dtKASTL.Rows(0)("FOLGE")).Trim

                End If

            End While

        End If

    End Sub

End Class
