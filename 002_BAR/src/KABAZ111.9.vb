' Loads the KABPRA records for the current firm, project and cost unit and shows them in the grid
' AZANZ, with the highest AZNR first. It adds per-row display columns and resets the form-level
' totals before summing them again. If no rows match, it shows a message through ASKText and ASK,
' clears the detail fields and sets DollarStatus to -1. The key handler maps navigation keys to
' grid actions. Activating a row passes its AZNR to L_ANZ. Both handlers do nothing while
' StartMerker is True.
Imports GL

Partial Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_AZ()
        ' This reads the first row of dtKABPRO, so dtKABPRO must already hold at least one row;
        ' when UE_FIBU is 1, L_HOLE_FB runs before the records are loaded.
        If iBSInt(dtKABPRO.Rows.Item(0)("UE_FIBU")) = 1 Then
            L_HOLE_FB()
        End If


        ' An unset cost unit is queried as "0", so the KTR parameter below never receives Nothing.
        If DD_KTR.Value = Nothing Then
            DD_KTR.Value = "0"
        End If

        DollarStatus = 0

        ' The totals are reset so that each call sums only the rows loaded now; SUM_MW and SUM_NE
        ' are local and last only for this call.
        SUM_R = 0
        SUM_Z = 0
        SUM_O = 0
        Dim SUM_MW As Decimal = 0
        Dim SUM_NE As Decimal = 0
        SUM_SK = 0

        ' The grid is unbound before dtKABPRA is replaced, so if the query fails or returns
        ' nothing the grid stays empty.
        AZANZ.DataSource = Nothing

        Dim cmdDBA As New Odbc.OdbcCommand
        Try
            With cmdDBA
                .Connection = cnnPGMKAIBS

                ' ODBC binds ? placeholders by position, so the three parameters must be added in
                ' the order FIRMA, PROJEKT, KTR.
                .CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? ORDER BY AZNR DESC"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                .Parameters.Add("KTR", Odbc.OdbcType.Char).Value = DD_KTR.Value

                .CommandType = CommandType.Text
            End With

            daKABPRA.SelectCommand = cmdDBA
            dtKABPRA = New DataTable
            daKABPRA.Fill(dtKABPRA)

            anz_az = dtKABPRA.Rows.Count

            ' When nothing is found, the message dialog gets its text in T0, a single OK button in
            ' B0 and BI set to "I"; every other slot is blanked so no earlier content shows.
            If dtKABPRA.Rows.Count = 0 Then

                Dim T As String
                ASKText = ""
                T = "Für den Kostenträger '" & DD_KTR.Value & "' existiert noch keine Rechnung (in der BAR)!"
                PutItemID(ASKText, "T0", T)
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

                AZANZ.DataSource = Nothing

                NUMMER.Value = ""
                BNR.Value = ""
                RSUM_E.Value = 0
                RVOM.Value = Nothing
                ZSUM_E.Value = 0
                SSUM_E.Value = 0
                ZVOM.Value = Nothing
                ZSUM_1.Value = 0
                SSUM_1.Value = 0
                ZVOM_1.Value = Nothing
                ZSUM_2.Value = 0
                SSUM_2.Value = 0
                ZVOM_2.Value = Nothing
                ZSUM_3.Value = 0
                SSUM_3.Value = 0
                ZVOM_3.Value = Nothing
                ZSUM_4.Value = 0
                SSUM_4.Value = 0
                ZVOM_4.Value = Nothing
                ZSUM_5.Value = 0
                SSUM_5.Value = 0
                ZVOM_5.Value = Nothing

                KZ_STORNO.Value = ""

                SB_ARNR.Value = 0
                ART.Value = ""
                H_TEXT.Value = ""
                MWST.Value = 0

                DD_BKR.Value = ""

                AUSF.Value = ""

                A_MKZ.Value = ""
                A_TOTAL.Value = ""
                LSTAND.Value = 0

                ' DollarStatus ends at -1 only on this path; on a successful load it stays 0.
                DollarStatus = -1

                Exit Sub
            End If

        Catch exq As Exception
            Dim sF As New StackTrace
            ' Errors are reported through Fehlermeldung and the method stops, while Finally still
            ' disposes the command on every exit, including the Exit Sub above.
            Dim F As New Fehlermeldung(sF, exq, False, "")
            Exit Sub
        Finally
            If Not cmdDBA Is Nothing Then cmdDBA.Dispose()
        End Try

        ' The display columns are strings so they can hold values already formatted with group
        ' separators; they are added after Fill because KABPRA does not supply them.
        dtKABPRA.Columns.Add("SUM_ER", GetType(String))
        dtKABPRA.Columns.Add("SUM_RE", GetType(String))
        dtKABPRA.Columns.Add("SUM_OF", GetType(String))
        dtKABPRA.Columns.Add("SUM_MP", GetType(String))
        dtKABPRA.Columns.Add("SUM_MW", GetType(String))
        dtKABPRA.Columns.Add("SUM_NE", GetType(String))

        Try

            For i As Integer = 0 To dtKABPRA.Rows.Count - 1
                SUM_R = SUM_R + iBSDec(dtKABPRA.Rows.Item(i)("RSUM_E"))
                ' SUM_Z adds ZSUM_E and ZSUM_1 to ZSUM_5 for every row, including rows marked A or
                ' S.
                SUM_Z = SUM_Z + iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_E")) + iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_1")) + iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_2")) + iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_3")) + iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_4")) + iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_5"))

                ' Only rows whose trimmed KZ_STORNO is neither "A" nor "S" count toward SUM_O. For
                ' example, RSUM_E 1190 with ZSUM_E 500 and ZSUM_1 200 adds 490.
                If iBSStr(dtKABPRA.Rows.Item(i)("KZ_STORNO")).Trim = "A" Or iBSStr(dtKABPRA.Rows.Item(i)("KZ_STORNO")).Trim = "S" Then
                Else
                    SUM_O = SUM_O + iBSDec(dtKABPRA.Rows.Item(i)("RSUM_E")) - iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_E")) - iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_1")) - iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_2")) - iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_3")) - iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_4")) - iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_5"))
                End If

                SUM_SK = SUM_SK + iBSDec(dtKABPRA.Rows.Item(i)("SSUM_E"))

                Try
                    dtKABPRA.Rows.Item(i)("SUM_ER") = (iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_E")) + iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_1")) + iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_2")) + iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_3")) + iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_4")) + iBSDec(dtKABPRA.Rows.Item(i)("ZSUM_5"))).ToString("###,###,##0.00")
                    dtKABPRA.Rows.Item(i)("SUM_RE") = iBSDec(dtKABPRA.Rows.Item(i)("RSUM_E")).ToString("###,###,##0.00")
                    ' The open amount is computed from the two strings just written, so it depends
                    ' on their converting back to numbers. Any exception in this block is
                    ' swallowed, and columns not yet assigned stay empty for that row.
                    dtKABPRA.Rows.Item(i)("SUM_OF") = Math.Round(iBSDec(dtKABPRA.Rows.Item(i)("SUM_RE") - iBSDec(dtKABPRA.Rows.Item(i)("SUM_ER"))), 2).ToString("###,###,##0.00")

                Catch ex As Exception

                End Try

                Try
                    dtKABPRA.Rows.Item(i)("SUM_MP") = iBSDec(dtKABPRA.Rows.Item(i)("MWST")).ToString("##0.00")
                    ' Net is gross divided by (1 + rate/100), and VAT is gross minus net, both
                    ' rounded to two places. For example, RSUM_E 119 with MWST 19 gives net 100.00
                    ' and VAT 19.00. An exception, such as MWST of -100, skips the rest of the
                    ' row.
                    dtKABPRA.Rows.Item(i)("SUM_NE") = Math.Round(iBSDec(dtKABPRA.Rows.Item(i)("RSUM_E")) / (1 + (iBSDec(dtKABPRA.Rows.Item(i)("MWST")) / 100)), 2).ToString("###,###,##0.00")
                    dtKABPRA.Rows.Item(i)("SUM_MW") = Math.Round(iBSDec(dtKABPRA.Rows.Item(i)("RSUM_E")) - (iBSDec(dtKABPRA.Rows.Item(i)("RSUM_E")) / (1 + (iBSDec(dtKABPRA.Rows.Item(i)("MWST")) / 100))), 2).ToString("###,###,##0.00")

                    ' These totals are rebuilt from the formatted strings, so they use the rounded
                    ' two-place values.
                    SUM_MW = SUM_MW + iBSDec(dtKABPRA.Rows.Item(i)("SUM_MW"))
                    SUM_NE = SUM_NE + iBSDec(dtKABPRA.Rows.Item(i)("SUM_NE"))

                Catch ex As Exception

                End Try
            Next i

        Catch exq As Exception
            Dim sF As New StackTrace
            Dim F As New Fehlermeldung(sF, exq, False, "")
            Exit Sub

        Finally

        End Try


        ' The grid is bound only after every row has its display columns filled.
        AZANZ.DataSource = dtKABPRA

    End Sub

    Private Sub AZANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles AZANZ.KeyDown
        If StartMerker = True Then Exit Sub

        ' Left and Right move in tab order, and Pos1 and Ende jump to the first and last row of
        ' the band. Enter and all other keys are not marked handled, so the grid processes them
        ' itself.
        Select Case e.KeyValue
            Case Is = 38 '- Up
                AZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Is = 40 '- Down
                AZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case Is = 39 '- Right
                AZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Is = 37  '- Left
                AZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
            Case Is = 34  '- Page Down
                AZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Is = 33  '- Page Up
                AZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case Is = 36  '- Pos1
                AZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInBand, False, False)
                e.Handled = True
            Case Is = 35  '- Ende
                AZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInBand, False, False)
                e.Handled = True
            Case 13  '- enter
            Case Else
        End Select
    End Sub

    Private Sub AZANZ_AfterRowActivate(sender As Object, e As System.EventArgs) Handles AZANZ.AfterRowActivate

        If StartMerker = True Then Exit Sub
        If AZANZ.ActiveRow Is Nothing Then Exit Sub

        Try
            ' The AZNR of the activated row is passed to L_ANZ.
            Dim AZNR As Integer = iBSInt(AZANZ.ActiveRow.Cells("AZNR").Value)
            L_ANZ(AZNR)
        Catch ex As Exception
            ' If reading AZNR or L_ANZ fails, an expanded row moves one cell back. Otherwise the
            ' cursor moves forward and down and L_ANZ is retried once outside any Try, so a second
            ' failure is not caught here.
            If AZANZ.ActiveRow.Expanded = True Then
                AZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
            Else
                AZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                AZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                Dim AZNR As Integer = iBSInt(AZANZ.ActiveRow.Cells("AZNR").Value)
                L_ANZ(AZNR)
            End If

        End Try
    End Sub

End Class
