' Hands over the target costs of the projects marked in the PRANZ grid as cost postings.
' L_UEBERGABE counts the marked rows and asks the user to confirm through the ASK dialog. On OK it
' checks each marked project for a cost centre, logging those without one in dtPROTO and counting
' them in AnzahlFehler, and calls L_LESE_MEK for the rest. It then passes every row collected in
' dtKA to L_DB with the month from MONAT, runs L_PROTO and closes the form. L_SOLL_KA clears the
' STAT 0 CTEPOS rows of one cost centre and passes each group A cost type of a project, with its
' four surcharges, to L_DB. L_LESE_TL reads the FAK and LEI factors of one partial lot, falling
' back to 1.
Imports System.Data.Odbc

Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABUB795
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Returns the FAK and LEI factors of one KABTL row, keyed by PR_FIRMA, project, OZ and lot
    ''' number, through the ByRef arguments. No row or a stored 0 gives 1, so a found row never
    ''' yields a zero factor. If the query throws, the error is reported and both arguments keep the
    ''' values the caller passed in.
    ''' </summary>
    Private Sub L_LESE_TL(ByVal _pnr As String, ByVal _oz As String, ByVal _tl As Integer, ByRef _tlfak As Decimal, ByRef _tllei As Decimal)

        Dim cmdKABTL As OdbcCommand = New OdbcCommand

        Try

            cmdKABTL.Parameters.Clear()
            cmdKABTL.Connection = cnnPGMKAIBS
            cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? And PROJEKT = ? And OZ = ?  And NR = ?"
            cmdKABTL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABTL.Parameters.Add("PROJEKT", OdbcType.Char).Value = _pnr
            cmdKABTL.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            cmdKABTL.Parameters.Add("NR", OdbcType.Int).Value = _tl
            cmdKABTL.CommandType = CommandType.Text
            ' The adapter and the result table are form fields, so each call replaces dtKABTL from
            ' the previous call.
            daKABTL.SelectCommand = cmdKABTL

            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

            If dtKABTL.Rows.Count = 0 Then
                _tlfak = 1
                _tllei = 1
                ' Returning here still runs the Finally block, so the command is disposed on this
                ' path too.
                Return
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            cmdKABTL.Dispose()
        End Try

        ' This is reached only when the Try ended normally with at least one row, so row 0 exists.
        _tlfak = iBSDec(dtKABTL.Rows(0).Item("FAK"))
        If _tlfak = 0 Then _tlfak = 1
        _tllei = iBSDec(dtKABTL.Rows(0).Item("LEI"))
        If _tllei = 0 Then _tllei = 1

    End Sub

    Private Sub L_UEBERGABE()

        iBS_SetStatusText("Übergabe aktiv...")
        ' Refresh repaints the form so the status text shows before the work that follows.
        Me.Refresh()

        ASKText = ""

        Dim i As Integer = 0
        Dim rowc As UltraGridRow

        ' The first pass only counts the marked rows; i is used in the confirmation text.
        For Each rowc In PRANZ.Rows
            If rowc.Cells("MARK").Value = True Then
                i = i + 1
                rowc.Cells("MARK").Value = True
            End If
        Next rowc

        ' With nothing marked, only a notice is shown and focus goes back to the grid; nothing is
        ' posted.
        If i = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Projekt(e) zur Übergabe markiert!")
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
            PRANZ.Focus()
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Sollkostenübergabe der '" & CStr(i) & "' markierten Projekt(e) jetzt aktiviert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch und markierte Projekte entfernen")
            PutItemID(ASKText, "B2", "Abbruch und markierte Projekte 'nicht' entfernen")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' A DollarStatus above 1 cancels. Marked rows are deselected in every case, and MARK
            ' is cleared only when it is 2. A status of 0 or 1 goes on to the handover.
            If DollarStatus > 1 Then
                For Each rowc In PRANZ.Rows
                    If rowc.Cells("MARK").Value = True Then
                        rowc.Selected = False
                        If DollarStatus = 2 Then rowc.Cells("MARK").Value = False
                    End If
                Next rowc
            Else

                Cursor.Current = Cursors.WaitCursor

                dtPROTO = New DataTable("PROTO")
                dtPROTO.Columns.Add("TEXT", GetType(String))

                ' The error count and the protocol table are reset here, so the protocol covers
                ' only this run.
                AnzahlFehler = 0
                dtPROTO = New DataTable("PROTO")
                dtPROTO.Columns.Add("TEXT", GetType(String))

                ' dtKA starts empty with the columns read back in the posting loop below, KST,
                ' SACH_KTO, BETRAG, MENGE, ME, STAMM_TEXT and STAMM_NR, so rows added to it must
                ' fill these.
                dtKA = New DataTable("KA")
                dtKA.Columns.Add("KST", GetType(Integer))
                dtKA.Columns.Add("SACH_KTO", GetType(Integer))
                dtKA.Columns.Add("BETRAG", GetType(Decimal))
                dtKA.Columns.Add("MENGE", GetType(Decimal))
                dtKA.Columns.Add("ME", GetType(String))
                dtKA.Columns.Add("STAMM_NR", GetType(String))
                dtKA.Columns.Add("STAMM_TEXT", GetType(String))
                dtKA.Columns.Add("OZ", GetType(String))
                dtKA.Columns.Add("BNR", GetType(String))

                Dim dg_nummer As String = ""
                ' i is reused here to count only the projects that have a cost centre, which the
                ' closing message reports.
                i = 0

                For Each rowc In PRANZ.Rows
                    If rowc.Cells("MARK").Value = True Then
                        Try
                            ' A failed conversion is swallowed, so dg_nummer then keeps the
                            ' previous row's number, or the empty string on the first row.
                            dg_nummer = CStr(rowc.Cells("NUMMER").Value)
                        Catch inf_ex As Exception

                        End Try
                        iBS_SetStatusText("Sollkostenübergabe für Projekt '" & dg_nummer & "' aktiv.")
                        Me.Refresh()

                        ' A project whose cost centre reads as 0 is logged in the protocol and
                        ' counted as an error instead of being processed.
                        If iBSInt(rowc.Cells("KOSTENSTELLE").Value) = 0 Then
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = "Im Projekt '" & dg_nummer & "' fehlt die Kostenstelle [siehe Auftragsdaten]!"
                            dtPROTO.Rows.Add(drPROTO)
                            AnzahlFehler = AnzahlFehler + 1
                        Else
                            i = i + 1
                            L_LESE_MEK(dg_nummer, iBSInt(rowc.Cells("KOSTENSTELLE").Value))
                        End If
                    End If
                Next rowc

                iBS_SetStatusText("Tabellenübertrag-->CTEPOS aktiv.")
                Me.Refresh()

                ' Every dtKA row goes to L_DB with the month from MONAT. CInt, CDec and CStr throw
                ' on DBNull, so every column of each row must be filled.
                For j As Integer = 0 To dtKA.Rows.Count - 1
                    L_DB(CInt(dtKA.Rows(j).Item("KST")), CStr(MONAT.Value), CInt(dtKA.Rows(j).Item("SACH_KTO")), CDec(dtKA.Rows(j).Item("BETRAG")), CDec(dtKA.Rows(j).Item("MENGE")), CStr(dtKA.Rows(j).Item("ME")), CStr(dtKA.Rows(j).Item("STAMM_TEXT")), CStr(dtKA.Rows(j).Item("STAMM_NR")))
                Next j

                ' L_PROTO runs after all postings, when dtPROTO holds every message of this run.
                L_PROTO()

                ASKText = ""
                PutItemID(ASKText, "T0", "Es wurden für '" & CStr(i) & "' Projekt(e) die Sollkosten übergeben.")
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
                ' The form closes after the closing message, even when errors were logged.
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Posts the target costs of project _pnr to cost centre _kst. L_KA_NULL, L_HOLE_BK and L_NR
    ''' run first, then the existing CTEPOS rows with STAT 0 for the firm and cost centre are
    ''' deleted. Then each group A cost type of the project is processed in NUMMER order.
    ''' </summary>
    Private Sub L_SOLL_KA(ByVal _pnr As String, ByVal _kst As Integer)

        Dim TLKostZUF As Decimal = 0
        Dim TLKostBGK As Decimal = 0
        Dim TLKostAGK As Decimal = 0
        Dim TLKostWUG As Decimal = 0

        Dim BebuZUF As Decimal = 0
        Dim BebuBGK As Decimal = 0
        Dim BebuAGK As Decimal = 0
        Dim BebuWUG As Decimal = 0

        Dim StKostART As String = ""
        Dim BetEkoFa As Integer

        Dim Verr_Kalk As Decimal = 0
        Dim Verr_Bekannt As Decimal = 0

        Dim SumOZKOE As Decimal = 0

        Dim i As Integer
        Dim t As Integer = 0

        Dim Mitter_BetiKo As Boolean = True

        L_KA_NULL(_pnr)

        L_HOLE_BK(_pnr)


        'NUMMER DEFINIEREN
        L_NR(_pnr)

        SumOZKOE = 0

        'VORLAUFLÖSCHEN

        Dim cmdDELCTEPOS As OdbcCommand = New OdbcCommand

        Try
            cmdDELCTEPOS.Connection = cnnPGMDBIBS
            cmdDELCTEPOS.Parameters.Clear()
            cmdDELCTEPOS.CommandText = "DELETE FROM CTEPOS WHERE FIRMA = ? AND KST = ? AND STAT = ?"
            ' The delete uses the firm typed in TST_FIRMA when that is not 0, otherwise
            ' AppVar.FIRMA. The reads below always use PR_FIRMA.
            If iBSInt(TST_FIRMA.Text) <> 0 Then
                cmdDELCTEPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(TST_FIRMA.Text)
            Else
                cmdDELCTEPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            End If
            cmdDELCTEPOS.Parameters.Add("KST", OdbcType.Char).Value = _kst
            cmdDELCTEPOS.Parameters.Add("STAT", OdbcType.Int).Value = 0
            cmdDELCTEPOS.CommandType = CommandType.Text
            cmdDELCTEPOS.ExecuteNonQuery()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
            ' If the delete fails, nothing further is read or posted for this project.
            Exit Sub
        Finally
            cmdDELCTEPOS.Dispose()
        End Try

        'GRUPPE (A)

        Dim cmdKABKOA As OdbcCommand = New OdbcCommand

        Try

            cmdKABKOA.Parameters.Clear()
            cmdKABKOA.Connection = cnnPGMKAIBS
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            cmdKABKOA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABKOA.Parameters.Add("PROJEKT", OdbcType.Char).Value = _pnr
            cmdKABKOA.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            cmdKABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdKABKOA

            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            ' The delete has already run by this point, so a project with no group A rows leaves
            ' the cost centre without STAT 0 rows.
            If dtKABKOA.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            cmdKABKOA.Dispose()
        End Try

        For i = 0 To dtKABKOA.Rows.Count - 1
            'Analyse Hauptkostenart

            If iBSDec(dtKABKOA.Rows(i).Item("KOS_FA")) <> 0 Then

                ' A cost type with an amount in KOS_FA but neither a BEBU_SACH account nor a
                ' KA_SUM reference is logged as an error. The project number in the message comes
                ' from the grid's active row.
                BetEkoFa = iBSInt(dtKABKOA.Rows(i).Item("BEBU_SACH"))
                If BetEkoFa = 0 And iBSStr(dtKABKOA.Rows(i).Item("KA_SUM")).Trim = "" Then
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = "Das Sachkonto fehlt in der Hauptkostenart '" & iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim & "' des Projektes: " & iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlFehler = AnzahlFehler + 1
                    Mitter_BetiKo = False
                End If
            End If


            ' With no own account but a KA_SUM reference, L_LESEN_BKA is called for that reference
            ' and BetEkoFa takes D3.
            If BetEkoFa = 0 And iBSStr(dtKABKOA.Rows(i).Item("KA_SUM")).Trim <> "" Then
                L_LESEN_BKA(_pnr, iBSStr(dtKABKOA.Rows(i).Item("KA_SUM")).Trim)
                BetEkoFa = D3
            End If

            t = t + 1

            iBS_SetStatusText("Ausgabe der Sollkosten ['" & iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim & "'] aktiv...")
            Me.Refresh()

            'Verrechnungskalkulation **********
            Verr_Kalk = iBSDec(dtKABKOA.Rows(i).Item("KOS_FA")) * iBSDec(dtKABKOA.Rows(i).Item("KFAK"))
            Verr_Bekannt = Verr_Kalk

            ' Each surcharge applies its factor minus 1 to the running total so far, rounded to 2
            ' places away from zero. Example: KOS_FA 100 and KFAK 1.2 give 120. ZFAK 1.05 adds
            ' 6.00, BGK 1.10 adds 12.60, AGK 1.08 adds 11.09 (from 11.088) and WUG 1.03 adds 4.49,
            ' a total of 154.18. A factor of exactly 1 adds 0.
            TLKostZUF = Math.Round(Verr_Bekannt * (iBSDec(dtKABKOA.Rows(i).Item("ZFAK")) - 1), 2, MidpointRounding.AwayFromZero)
            TLKostBGK = Math.Round((Verr_Bekannt + TLKostZUF) * (iBSDec(dtKABKOA.Rows(i).Item("BGK")) - 1), 2, MidpointRounding.AwayFromZero)
            TLKostAGK = Math.Round((Verr_Bekannt + TLKostZUF + TLKostBGK) * (iBSDec(dtKABKOA.Rows(i).Item("AGK")) - 1), 2, MidpointRounding.AwayFromZero)
            TLKostWUG = Math.Round((Verr_Bekannt + TLKostZUF + TLKostBGK + TLKostAGK) * (iBSDec(dtKABKOA.Rows(i).Item("WUG")) - 1), 2, MidpointRounding.AwayFromZero)

            SumOZKOE = SumOZKOE + Verr_Bekannt + TLKostZUF + TLKostBGK + TLKostAGK + TLKostWUG

            Dim cmdKABKOE As OdbcCommand = New OdbcCommand

            Try

                cmdKABKOE.Parameters.Clear()
                cmdKABKOE.Connection = cnnPGMKAIBS
                cmdKABKOE.CommandText = "SELECT * FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?  AND NUMMER = ?"
                cmdKABKOE.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABKOE.Parameters.Add("PROJEKT", OdbcType.Char).Value = _pnr
                cmdKABKOE.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
                cmdKABKOE.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim
                cmdKABKOE.CommandType = CommandType.Text
                daKABKOE.SelectCommand = cmdKABKOE

                dtKABKOE = New DataTable
                daKABKOE.Fill(dtKABKOE)

                ' The surcharge accounts come from the KABKOE row with the cost type's own NUMMER.
                ' If none exists and KA_SUM is set, the row keyed by KA_SUM is tried. Otherwise
                ' all four accounts are 0, which suppresses those postings below.
                If dtKABKOE.Rows.Count = 0 Then
                    If iBSStr(dtKABKOA.Rows(i).Item("KA_SUM")).Trim <> "" Then

                        cmdKABKOE.Parameters.Clear()
                        cmdKABKOE.Connection = cnnPGMKAIBS
                        cmdKABKOE.CommandText = "SELECT * FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?  AND NUMMER = ?"
                        cmdKABKOE.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmdKABKOE.Parameters.Add("PROJEKT", OdbcType.Char).Value = _pnr
                        cmdKABKOE.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
                        cmdKABKOE.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(dtKABKOA.Rows(i).Item("KA_SUM")).Trim
                        cmdKABKOE.CommandType = CommandType.Text
                        daKABKOE.SelectCommand = cmdKABKOE

                        dtKABKOE = New DataTable
                        daKABKOE.Fill(dtKABKOE)

                        If dtKABKOE.Rows.Count > 0 Then

                            BebuZUF = iBSDec(dtKABKOE.Rows(0).Item("BEBU_ZUF"))
                            BebuBGK = iBSDec(dtKABKOE.Rows(0).Item("BEBU_BGK"))
                            BebuAGK = iBSDec(dtKABKOE.Rows(0).Item("BEBU_AGK"))
                            BebuWUG = iBSDec(dtKABKOE.Rows(0).Item("BEBU_WUG"))

                        Else

                            BebuZUF = 0
                            BebuBGK = 0
                            BebuAGK = 0
                            BebuWUG = 0

                        End If

                    Else
                        BebuZUF = 0
                        BebuBGK = 0
                        BebuAGK = 0
                        BebuWUG = 0
                    End If
                Else
                    BebuZUF = iBSDec(dtKABKOE.Rows(0).Item("BEBU_ZUF"))
                    BebuBGK = iBSDec(dtKABKOE.Rows(0).Item("BEBU_BGK"))
                    BebuAGK = iBSDec(dtKABKOE.Rows(0).Item("BEBU_AGK"))
                    BebuWUG = iBSDec(dtKABKOE.Rows(0).Item("BEBU_WUG"))

                End If

            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim fm As New Fehlermeldung(st, ex, False)
                ' A failed lookup stops the loop. Cost types already passed to L_DB stay passed,
                ' and the rest of the project is skipped.
                Exit For
            Finally
                cmdKABKOE.Dispose()
            End Try

            'NACHRECHNEN

            Dim BeMeKo As Decimal = 0
            StKostART = ""
            ' Only cost types of ART "S" pass a quantity, taken from STD_FA with the unit "Std".
            ' All others pass 0 and an empty unit.
            If iBSStr(dtKABKOA.Rows(i).Item("ART")).Trim = "S" Then
                BeMeKo = iBSDec(dtKABKOA.Rows(i).Item("STD_FA"))
                StKostART = "Std"
            Else
                BeMeKo = 0
                StKostART = ""
            End If

            ' The base amount is passed only when an account number above 0 is known and the
            ' amount is not 0.
            If BetEkoFa > 0 And Verr_Kalk <> 0 Then
                L_DB(_kst, CStr(MONAT.Value), BetEkoFa, Verr_Kalk, BeMeKo, StKostART, iBSStr(dtKABKOA.Rows(i).Item("KBEZ")).Trim, iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim)
            End If

            ' Each surcharge is passed to the account CInt makes of its BEBU value. It is skipped
            ' when that value is not above 0 or the surcharge rounded to 0, for example when its
            ' factor was 1.
            If BebuZUF > 0 And TLKostZUF <> 0 Then L_DB(_kst, CStr(MONAT.Value), CInt(BebuZUF), TLKostZUF, 0, "", iBSStr(dtKABKOA.Rows(i).Item("KBEZ")).Trim, iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim)
            If BebuBGK > 0 And TLKostBGK <> 0 Then L_DB(_kst, CStr(MONAT.Value), CInt(BebuBGK), TLKostBGK, 0, "", iBSStr(dtKABKOA.Rows(i).Item("KBEZ")).Trim, iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim)
            If BebuAGK > 0 And TLKostAGK <> 0 Then L_DB(_kst, CStr(MONAT.Value), CInt(BebuAGK), TLKostAGK, 0, "", iBSStr(dtKABKOA.Rows(i).Item("KBEZ")).Trim, iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim)
            If BebuWUG > 0 And TLKostWUG <> 0 Then L_DB(_kst, CStr(MONAT.Value), CInt(BebuWUG), TLKostWUG, 0, "", iBSStr(dtKABKOA.Rows(i).Item("KBEZ")).Trim, iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim)

        Next i

    End Sub

End Class
