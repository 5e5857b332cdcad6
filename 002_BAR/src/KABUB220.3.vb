' Moves the project's allocation lines (KABULV rows with VERFAHREN "A" and NUMMER above 8999)
' between the database and the BGEIN grid, and writes BGK factors into the project's KABKOA rows.
' L_ANZ calls L_BGINI, copies the stored lines into the grid, then calls L_RECHNEN. L_SPEICHERN
' takes a target project and replaces that project's stored lines with the grid's non-empty rows.
' Only when the target is the current PROJEKT_NR does it go on: it updates KABKOA from the KAANZ
' grid, applies the menu options to every group "A" row, and refreshes the totals. Both methods
' use cnnPGMKAIBS, and the inserts reuse the dtKABULV table that L_ANZ filled.
Imports GL

Partial Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Fills grid row i from table row i, so BGEIN must already have at least as many rows as the
    ''' query returns.
    ''' </summary>
    Private Sub L_ANZ()
        Dim comm As New Odbc.OdbcCommand
        Dim i As Integer

        L_BGINI()

        Try

            comm.Parameters.Clear()
            comm.Connection = cnnPGMKAIBS
            ' Rows above 8999 are the block that L_SPEICHERN writes from 9000 upward, and NUMMER
            ' order keeps the grid in saved order.
            comm.CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ? ORDER BY NUMMER"
            comm.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            comm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            comm.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "A"
            comm.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = 8999
            comm.CommandType = CommandType.Text
            daKABULV.SelectCommand = comm
            dtKABULV.Clear()
            ' A fresh table is created, so no rows from earlier loads are left in dtKABULV.
            dtKABULV = New Data.DataTable
            daKABULV.Fill(dtKABULV)
            ' Returning here with no rows still runs the Finally block, but L_RECHNEN is skipped.
            If dtKABULV.Rows.Count = 0 Then Exit Sub

            For i = 0 To dtKABULV.Rows.Count - 1

                BGEIN.Rows(i).Cells("BEZ").Value = iBSStr(dtKABULV.Rows(i)("BEZ")).Trim
                BGEIN.Rows(i).Cells("ANZ").Value = iBSDec(dtKABULV.Rows(i)("ANZ")).ToString("###,###,##0.00")
                ' The grid's FAK cell holds the FORMEL text, and ERG holds the stored FAK number.
                ' L_SPEICHERN maps them back the same way.
                BGEIN.Rows(i).Cells("FAK").Value = iBSStr(dtKABULV.Rows(i)("FORMEL")).Trim
                ' Decimals are shown with group separators, for example 1234.5 as "1,234.50".
                BGEIN.Rows(i).Cells("ERG").Value = iBSDec(dtKABULV.Rows(i)("FAK")).ToString("###,###,##0.00")
                BGEIN.Rows(i).Cells("ZEI").Value = iBSDec(dtKABULV.Rows(i)("NUMMER"))

            Next i

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Meldung As New Fehlermeldung(st, ex, False, "")
            ' After a reported error the method ends without calling L_RECHNEN.
            Exit Sub
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If

        End Try

        ' Recalculation runs only after a load that returned at least one row.
        L_RECHNEN()

    End Sub

    ''' <summary>
    ''' _vorlage is the project the lines are written to. When it differs from PROJEKT_NR, only the
    ''' lines are copied and KABKOA is left as it is.
    ''' </summary>
    Public Sub L_SPEICHERN(ByVal _vorlage As String)

        Dim iError As Integer
        Dim NewRow As DataRow
        Dim Datei As String
        Dim comm As New Odbc.OdbcCommand
        Dim i As Integer

        Datei = ""
        ' The first grid row is checked for BEZ or FAK text. If both are empty, a one-button
        ' notice is shown and nothing is deleted or written.
        Datei = iBSStr(BGEIN.Rows(0).Cells("BEZ").Value) & iBSStr(BGEIN.Rows(0).Cells("FAK").Value)
        If Datei = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Nichts zum Speichern gefunden!")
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
            Exit Sub
        End If

        Try

            comm.Connection = cnnPGMKAIBS
            comm.Parameters.Clear()
            ' Removes all allocation rows of the target project first, so the inserts below
            ' replace them rather than add to them. A failing delete is reported and ends the
            ' save before any insert.
            comm.CommandText = "DELETE FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ?"
            comm.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            comm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _vorlage
            comm.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "A"
            comm.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = 8999
            comm.CommandType = CommandType.Text
            iError = comm.ExecuteNonQuery()
            ' A delete that removes no rows only leaves the Try, and the inserts still follow.
            If iError = 0 Then Exit Try

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Meldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
        End Try

        '   Umlagen rausschreiben
        '   *********************************
        i = 8999
        ' The counter starts one below the first number, so the first saved line gets NUMMER 9000.
        ' Skipped empty rows use no number, so the saved numbers have no gaps.
        L_PB_ANZ("EIN", BGEIN.Rows.Count - 1)
        For Each ixGridRow As Infragistics.Win.UltraWinGrid.UltraGridRow In BGEIN.Rows

            Datei = ""
            Datei = iBSStr(ixGridRow.Cells("BEZ").Value) & iBSStr(ixGridRow.Cells("FAK").Value)
            ' A row counts as empty only when both BEZ and FAK are blank. Such rows are neither
            ' saved nor counted on the progress bar.
            If Datei = "" Then Continue For

            UPB.PerformStep()
            Try

                i += 1
                iBS_SetStatusText("Speichern Baustellengemeinkosten '" & i.ToString("####0") & "' aktiv...")
                Me.Refresh()

                ' The new row goes into the table filled by L_ANZ. Loaded rows are unchanged
                ' there, so Update leaves them alone and sends only the added rows.
                NewRow = dtKABULV.NewRow
                NewRow("FIRMA") = PR_FIRMA
                NewRow("PROJEKT") = _vorlage
                NewRow("VERFAHREN") = "A"
                NewRow("NUMMER") = i
                NewRow("BEZ") = ixGridRow.Cells("BEZ").Value
                ' The reverse of the load mapping: grid FAK goes to FORMEL and grid ERG goes to
                ' FAK.
                NewRow("FORMEL") = ixGridRow.Cells("FAK").Value
                NewRow("FAK") = iBSDec(ixGridRow.Cells("ERG").Value)
                NewRow("ANZ") = iBSDec(ixGridRow.Cells("ANZ").Value)
                dtKABULV.Rows.Add(NewRow)
                ' Update runs after each row, so rows written before an error stay in the
                ' database.
                daKABULV.Update(dtKABULV)

            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim Meldung As New Fehlermeldung(st, ex, False, "")
                ' An error ends the whole save, and the BGK step below never runs.
                Exit Sub
            Finally
            End Try

        Next ixGridRow

        ' For another target project, the KABKOA work below is skipped after a notice, because
        ' that work reads and writes PROJEKT_NR rows only.
        L_PB_ANZ("AUS",0)

        '   falls unter anderem Namen gespeichert werden soll
        '   mitteilen und verlassen
        '**********************************************
        If _vorlage <> PROJEKT_NR Then
            ASKText = ""
            PutItemID(ASKText, "T0","Die BGK Ermittlung wurde in das Projekt '" & _vorlage & "' übernommen.")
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

            Exit Sub

        End If

        '   BGK rausschreiben
        '*********************************
        Dim KFAK As Decimal = 0
        ' gsBGB adds up BGB from each KAANZ row that found a KABKOA row. gsBGK keeps the first BGK
        ' computed here and is used as the common factor for the options step.
        Dim ZFAK As Decimal = 0
        Dim BGK As Decimal = 0
        Dim AGK As Decimal = 0
        Dim WUG As Decimal = 0
        Dim BFAK As Decimal = 0

        Dim gsBGB As Decimal = 0
        Dim gsBGK As Decimal = 0

        L_PB_ANZ("EIN", KAANZ.Rows.Count - 1)
        Dim ixc As New Odbc.OdbcCommand
        For Each ixGridRow As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
            ' Rows whose BGP cell equals Nothing are skipped and are not counted on the progress
            ' bar.
            If ixGridRow.Cells("BGP").Value = Nothing Then Continue For
            UPB.PerformStep()
            Try
                iBS_SetStatusText("Speichern BGK '" & iBSStr(ixGridRow.Cells("NUMMER").Value).Trim & "' aktiv...")
                Me.Refresh()

                ixc.Parameters.Clear()
                ixc.Connection = cnnPGMKAIBS
                ' Looks up the KABKOA row of the cost group in the grid row's NUMMER. Only the
                ' first match is changed.
                ixc.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
                ixc.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                ixc.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ixc.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
                ixc.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(ixGridRow.Cells("NUMMER").Value).Trim
                ixc.CommandType = CommandType.Text
                daKABKOA.SelectCommand = ixc
                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)

                If dtKABKOA.Rows.Count > 0 Then

                    gsBGB = gsBGB + iBSDec(ixGridRow.Cells("BGB").Value)

                    '   Änderung - rausschreiben: BGK, BFAK
                    KFAK = ixGridRow.Cells("KFAK").Value
                    ZFAK = ixGridRow.Cells("ZFAK").Value

                    ' BGP is a percentage. For example, BGP 12.5 gives 1 + 0.125 = 1.125, rounded
                    ' to six places.
                    BGK = 1 + (ixGridRow.Cells("BGP").Value / 100)
                    BGK = Math.Round(BGK, 6, MidpointRounding.AwayFromZero)
                    AGK = ixGridRow.Cells("AGK").Value
                    WUG = ixGridRow.Cells("WUG").Value
                    ' BFAK is the product of all five factors. For example, KFAK 1, ZFAK 1.1, BGK
                    ' 1.125, AGK 1.05 and WUG 1.02 give 1.3253625, which rounds away from zero to
                    ' 1.325363.
                    BFAK = Math.Round(KFAK * ZFAK * BGK * AGK * WUG, 6, MidpointRounding.AwayFromZero)

                    dtKABKOA.Rows(0)("BGK") = BGK
                    dtKABKOA.Rows(0)("BFAK") = BFAK
                    daKABKOA.Update(dtKABKOA)

                    ' gsBGK stays zero only while no BGK has been found or BGP was -100.
                    If gsBGK = 0 Then gsBGK = BGK

                End If

            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim Meldung As New Fehlermeldung(st, ex, False, "")
                ' On an error the command is disposed and the method ends before the options step
                ' and the totals.
                ixc.Dispose()
                Exit Sub
            Finally

            End Try

        Next ixGridRow

        iBS_SetStatusText("Bearbeitung der Optionen aktiv...")
        Me.Refresh()

        '   BGK ggf. neu schreiben auch bei AGK und WUG
        '   **************************************************
        Try
            Dim s As Integer

            ixc.Parameters.Clear()
            ixc.Connection = cnnPGMKAIBS
            ' Reloads every group "A" row of the project, including rows that were not in the
            ' grid, so the options reach all cost groups.
            ixc.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            ixc.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            ixc.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ixc.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            ixc.CommandType = CommandType.Text
            daKABKOA.SelectCommand = ixc
            dtKABKOA = New Data.DataTable
            daKABKOA.Fill(dtKABKOA)
            If dtKABKOA.Rows.Count > 0 Then

                For s = 0 To dtKABKOA.Rows.Count - 1

                    ' Up to five rules follow for each row, in order, and each writes into the
                    ' row. A later rule overrides an earlier one: with a negative KOS_D,
                    ' tsm_NEKA_BGK turns a BGK from tsm_BGK back into 1. The AGK and WUG rules
                    ' read BGK, and the WUG rule also reads AGK, from the row, so the earlier
                    ' results carry into BFAK. KFAK, ZFAK, AGK and WUG are cast straight to
                    ' Decimal, so a DBNull in them raises and ends the loop.
                    KFAK = dtKABKOA.Rows(s)("KFAK")
                    ZFAK = dtKABKOA.Rows(s)("ZFAK")

                    '   BGK_AUS löschen
                    If tsm_BGK.Checked = True And gsBGK <> 0 And Not iBSStr(dtKABKOA.Rows(s)("BGK_AUS")).Trim = "T" Then
                        ' Applies the first BGK from the grid loop to every row not marked "T" in
                        ' BGK_AUS.
                        BGK = gsBGK
                        AGK = dtKABKOA.Rows(s)("AGK")
                        WUG = dtKABKOA.Rows(s)("WUG")
                        BFAK = Math.Round(KFAK * ZFAK * BGK * AGK * WUG, 6, MidpointRounding.AwayFromZero)
                        dtKABKOA.Rows(s)("BGK") = BGK
                        dtKABKOA.Rows(s)("BFAK") = BFAK
                    End If

                    '   nur BGK_AUS weiterübertragen
                    If iBSStr(dtKABKOA.Rows(s)("BGK_AUS")).Trim = "T" Then
                        ' Rows marked "T" in BGK_AUS always end with BGK 1, whatever tsm_BGK set.
                        BGK = 1
                        AGK = dtKABKOA.Rows(s)("AGK")
                        WUG = dtKABKOA.Rows(s)("WUG")
                        BFAK = Math.Round(KFAK * ZFAK * BGK * AGK * WUG, 6, MidpointRounding.AwayFromZero)
                        dtKABKOA.Rows(s)("BGK") = BGK
                        dtKABKOA.Rows(s)("BFAK") = BFAK
                    End If

                    '   Kostenstelle Baukosten negativ: BGK = 1
                    If tsm_NEKA_BGK.Checked = True And iBSDec(dtKABKOA.Rows(s)("KOS_D")) < 0 Then
                        ' A negative KOS_D with tsm_NEKA_BGK checked also sets BGK to 1.
                        BGK = 1
                        AGK = dtKABKOA.Rows(s)("AGK")
                        WUG = dtKABKOA.Rows(s)("WUG")
                        BFAK = Math.Round(KFAK * ZFAK * BGK * AGK * WUG, 6, MidpointRounding.AwayFromZero)
                        dtKABKOA.Rows(s)("BGK") = BGK
                        dtKABKOA.Rows(s)("BFAK") = BFAK
                    End If

                    '   Kostenstelle Baukosten negativ: AGK = 1
                    If tsm_NEKA_AGK.Checked = True And iBSDec(dtKABKOA.Rows(s)("KOS_D")) < 0 Then
                        AGK = 1
                        ' BGK is read back from the row, so the value set by the earlier rules is
                        ' kept.
                        BGK = dtKABKOA.Rows(s)("BGK")
                        WUG = dtKABKOA.Rows(s)("WUG")
                        BFAK = Math.Round(KFAK * ZFAK * BGK * AGK * WUG, 6, MidpointRounding.AwayFromZero)
                        dtKABKOA.Rows(s)("AGK") = AGK
                        dtKABKOA.Rows(s)("BFAK") = BFAK
                    End If

                    '   Kostenstelle Baukosten negativ: WUG = 1
                    If tsm_NEKA_WUG.Checked = True And iBSDec(dtKABKOA.Rows(s)("KOS_D")) < 0 Then
                        WUG = 1
                        ' The AGK read here may already be 1 from the rule before.
                        BGK = dtKABKOA.Rows(s)("BGK")
                        AGK = dtKABKOA.Rows(s)("AGK")
                        BFAK = Math.Round(KFAK * ZFAK * BGK * AGK * WUG, 6, MidpointRounding.AwayFromZero)
                        dtKABKOA.Rows(s)("WUG") = WUG
                        dtKABKOA.Rows(s)("BFAK") = BFAK
                    End If

                    ' Each row is written as soon as it is processed, so an error later leaves
                    ' earlier rows updated.
                    daKABKOA.Update(dtKABKOA)

                Next s

            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            ' Unlike the earlier loops, an error here does not end the method: the command is
            ' still disposed and the totals below still run.
            Dim Meldung As New Fehlermeldung(st, ex, False, "")
        End Try
        ixc.Dispose()

        L_PB_ANZ("AUS", 0)

        ' Runs only after a save to the current project.
        L_NR()

        Dim dPS As Decimal = 0
        L_HOLE_PS(dPS)
        SU_IST.Value = dPS.ToString("###,###,###,##0.00")
        ' SU_IST shows dPS after L_HOLE_PS, and SU_DIF is dPS minus SU_SOL. For example, 1,200.00
        ' minus 1,000.00 shows 200.00.
        SU_DIF.Value = (dPS - iBSDec(SU_SOL.Value)).ToString("###,###,###,##0.00")

        ' Shows the sum of BGB from the KAANZ rows that matched a KABKOA row.
        SUM_BGK.Value = gsBGB.ToString("###,###,##0.00")

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

End Class
