' Two routines work over the rows of the ZFANZ grid, where each row holds one cost type's factors
' as text cells. L_RECHNEN recomputes each row's combined factor, its percentage columns and its
' optional ML amount, and can first replace the BGK, AGK and WUG factors with the form-level
' values. L_SPEICHERN loads the KABKOA rows for the current company, project and DD_ZG group into
' dtKABKOA. It copies the grid factors into the rows whose NUMMER matches and writes them back
' through daKABKOA. L_SPEICHERN recomputes BFAK from the factor cells itself, so it does not read
' the BFA column that L_RECHNEN fills.
Imports BAR.BAR_Subs
Imports BAR.BAR_Global
Imports GL
Imports CYLARIA.ENTW
Imports VS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Partial Class KABZG111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs in three guarded stages: load, copy, update. A failure in any stage is reported through
    ''' Fehlermeldung and ends the routine, so the later stages do not run.
    ''' </summary>
    Public Sub L_SPEICHERN()
        iBS_SetStatusText("Zuschlagsübernahme in Kostenarten aktiv...")
        Me.Refresh()
        StartMerker = True
        Dim KFAK As Decimal
        Dim ZFAK As Decimal
        Dim BGK As Decimal
        Dim AGK As Decimal
        Dim WUG As Decimal
        Dim cmd As New Odbc.OdbcCommand
        Dim Fehler As Fehlermeldung
        Dim BFAK As Decimal
        Dim ML As Decimal

        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS

            ' ODBC binds the "?" placeholders by position, so the parameters must be added in the
            ' order FIRMA, PROJEKT, GRUPPE.
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = DD_ZG.Value
            cmd.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmd
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            ' With no cost types for the group, a one-button OK message is shown and the routine
            ' stops before anything is written.
            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
                iBS_SetStatusText("")
                Exit Sub

            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Fehler = New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        Try

            For Each ROW As UltraGridRow In ZFANZ.Rows
                KFAK = iBSDec(ROW.Cells("KFA").Value)
                ZFAK = iBSDec(ROW.Cells("ZFA").Value)
                BGK = iBSDec(ROW.Cells("BGA").Value)
                AGK = iBSDec(ROW.Cells("AGA").Value)
                WUG = iBSDec(ROW.Cells("WUA").Value)
                ' An empty MLA cell is stored as 0.
                If ROW.Cells("MLA").Value = "" Then
                    ML = 0
                Else
                    ML = iBSDec(ROW.Cells("MLA").Value)
                End If
                ' Example: KFAK 1.1 × ZFAK 1.05 × BGK 1.2 × AGK 1.1 × WUG 1.0 gives 1.5246, kept
                ' to six decimals.
                BFAK = Math.Round(KFAK * ZFAK * BGK * AGK * WUG, 6, MidpointRounding.AwayFromZero)
                Dim NUMMER As String = CType(ROW.Cells("NUMMER").Value, String)
                ' The search is linear and stops at the first table row whose trimmed NUMMER
                ' equals the grid's NUMMER. A grid row without a match is skipped without notice.
                For i As Integer = 0 To dtKABKOA.Rows.Count - 1
                    If iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim = NUMMER Then
                        dtKABKOA.Rows(i).Item("KFAK") = KFAK
                        dtKABKOA.Rows(i).Item("ZFAK") = ZFAK
                        dtKABKOA.Rows(i).Item("BGK") = BGK
                        dtKABKOA.Rows(i).Item("AGK") = AGK
                        dtKABKOA.Rows(i).Item("WUG") = WUG
                        dtKABKOA.Rows(i).Item("BFAK") = BFAK
                        dtKABKOA.Rows(i).Item("ML") = ML
                        Exit For
                    End If
                Next

            Next

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Fehler = New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try
        Try
            ' Only rows changed in dtKABKOA are sent by the adapter.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Fehler = New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try
        iBS_SetStatusText("")
        Me.Refresh()


    End Sub


    ''' <summary>
    ''' Errors are reported without rethrowing, so rows already processed keep their new cell
    ''' values.
    ''' </summary>
    Public Sub L_RECHNEN()
        Try

            Dim KFAK As Decimal
            Dim ZFAK As Decimal
            Dim BGK As Decimal
            Dim AGK As Decimal
            Dim WUG As Decimal
            Dim BFAK As Decimal
            Dim ML As Decimal

            For Each ROW As UltraGridRow In ZFANZ.Rows
                KFAK = iBSDec(ROW.Cells("KFA").Value)
                ZFAK = iBSDec(ROW.Cells("ZFA").Value)
                ML = iBSDec(ROW.Cells("MLA").Value)
                BGK = iBSDec(ROW.Cells("BGA").Value)
                AGK = iBSDec(ROW.Cells("AGA").Value)
                WUG = iBSDec(ROW.Cells("WUA").Value)
                ' An override applies only when its menu item is checked and its factor is
                ' nonzero. It is also written into the cell, so a later L_SPEICHERN saves it.
                If tsm_BGK.Checked = True And bgk_faktor <> 0 Then
                    BGK = bgk_faktor
                    ROW.Cells("BGA").Value = bgk_faktor.ToString("#0.000000")
                End If
                If tsm_AGK.Checked = True And agk_faktor <> 0 Then
                    AGK = agk_faktor
                    ROW.Cells("AGA").Value = agk_faktor.ToString("#0.000000")
                End If
                If tsm_WUG.Checked = True And wug_faktor <> 0 Then
                    WUG = wug_faktor
                    ROW.Cells("WUA").Value = wug_faktor.ToString("#0.000000")
                End If
                ' With an ML base present and SK_PRO or LN_PRO positive, row "1" gets ZFA = 1 +
                ' (SK + LN) / 100. For example, 5 and 3 give 1.080000.
                If ML = 0 Then
                    ROW.Cells("MLB").Value = ""
                Else
                    If iBSDec(SK_PRO.Value) > 0 Or iBSDec(LN_PRO.Value) > 0 Then
                        If ROW.Cells("NUMMER").Value = "1" Then
                            ROW.Cells("ZFA").Value = Math.Round(1 + ((iBSDec(SK_PRO.Value) + iBSDec(LN_PRO.Value)) / 100), 6, MidpointRounding.AwayFromZero).ToString("#0.000000")
                            ZFAK = iBSDec(ROW.Cells("ZFA").Value)
                        End If
                    End If
                End If
                BFAK = Math.Round(KFAK * ZFAK * BGK * AGK * WUG, 6, MidpointRounding.AwayFromZero)
                ' ML is reused to hold the amount, BFAK × MLA rounded to cents. For example,
                ' 1.5246 × 20 = 30.492 gives 30.49.
                ML = Math.Round(BFAK * ML, 2, MidpointRounding.AwayFromZero)
                ROW.Cells("BFA").Value = BFAK.ToString("#0.000000")
                If iBSDec(ROW.Cells("MLA").Value) <> 0 Then
                    ROW.Cells("MLB").Value = ML.ToString("##0.00")
                End If
                ' Each percentage is the step added by its own factor on top of the ones before
                ' it. For example, BGK 1.2, AGK 1.1 and WUG 1.05 give BGP 20.00, AGP 12.00 and WUP
                ' 6.60.
                ROW.Cells("BGP").Value = Math.Round((BGK - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                ROW.Cells("AGP").Value = Math.Round((BGK * AGK - BGK) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                ROW.Cells("WUP").Value = Math.Round((BGK * AGK * WUG - BGK * AGK) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")

            Next

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As Fehlermeldung = New Fehlermeldung(st, ex, False)
        Finally

        End Try


    End Sub

End Class
