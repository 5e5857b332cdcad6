' Loads, calculates and saves a project's ML lines (KABULV numbers 9000 to 9099) and its
' percentage-reduced ZL lines (from 9100) under VERFAHREN "M", shown in the grids MLEIN and ZLEIN.
' L_ANZ reads both ranges into the grids, averages the ML lines into ML_N1 and then hands over to
' L_RECHNEN. L_SPEICHERN writes the grids back to a given project by deleting every VERFAHREN "M"
' row above 8999 and re-inserting the non-blank lines. When the target is PROJEKT_NR itself, it
' also recomputes factors in the KABKOA row and, through L_UPDATE_KABPRZ, the percentage entries
' in KABPRZ. dtKABULV and daKABULV are shared by the read and the save, and any caught error is
' reported through Fehlermeldung and ends the running method.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinProgressBar

Imports System.Data.Odbc


Partial Friend Class KABML220
    Inherits iBSForm


#Region " Anzeigen und Rechnen ML "

    ''' <summary>
    ''' Fills both grids from the database and derives ML_N1. When the project has no ML lines at
    ''' all, it calls L_ANL_ML("0") instead, and neither the ZL read nor L_RECHNEN runs.
    ''' </summary>
    Private Sub L_ANZ()

        L_MLINI()

        Dim ERG As Decimal = 0
        Dim ANZ As Decimal = 0
        Dim FAK As Decimal = 0
        Dim PRO As Decimal = 0

        Dim CMD As New OdbcCommand
        Try

            CMD.Parameters.Clear()
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER >= ?  AND NUMMER < ? ORDER BY NUMMER"
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CMD.Parameters.Add("VERFAHREN", OdbcType.Char).Value = "M"
            ' ODBC placeholders are positional, so the duplicate parameter name does not matter
            ' but the order does: these two bind NUMMER >= 9000 AND NUMMER < 9100.
            CMD.Parameters.Add("NUMMER", OdbcType.Int).Value = 9000
            CMD.Parameters.Add("NUMMER", OdbcType.Int).Value = 9100
            CMD.CommandType = CommandType.Text
            daKABULV.SelectCommand = CMD
            ' The old table is emptied and then replaced by a fresh one, so columns from an
            ' earlier query do not carry over into this Fill.
            dtKABULV.Clear()
            dtKABULV = New DataTable
            daKABULV.Fill(dtKABULV)

            If dtKABULV.Rows.Count = 0 Then
                L_ANL_ML("0")
                Exit Sub
            End If

            ' L_PB_ANZ("EIN", n) gets the row count before the loop, which calls UPB.PerformStep
            ' once per row; L_PB_ANZ("AUS", 0) is called only after both reads.
            L_PB_ANZ("EIN", dtKABULV.Rows.Count)

            SUM_ERG.Value = 0
            SUM_ANZ.Value = 0
            For I As Integer = 0 To dtKABULV.Rows.Count - 1
                UPB.PerformStep()
                MLEIN.Rows(I).Cells("BEZ").Value = iBSStr(dtKABULV.Rows(I).Item("BEZ")).Trim
                MLEIN.Rows(I).Cells("ANZ").Value = iBSDec(dtKABULV.Rows(I).Item("ANZ")).ToString("##0.00")
                MLEIN.Rows(I).Cells("FAK").Value = iBSDec(dtKABULV.Rows(I).Item("FAK")).ToString("###,###,##0.00")
                ANZ = iBSDec(dtKABULV.Rows(I).Item("ANZ"))
                FAK = iBSDec(dtKABULV.Rows(I).Item("FAK"))
                ' ANZ 2 and FAK 15.50 give ERG 31.00. The value is rounded to cents, half away
                ' from zero, before it is summed, so the totals agree with the displayed line
                ' values.
                ERG = Math.Round(ANZ * FAK, 2, MidpointRounding.AwayFromZero)
                MLEIN.Rows(I).Cells("ERG").Value = ERG.ToString("###,###,##0.00")
                SUM_ERG.Value += ERG
                SUM_ANZ.Value += ANZ
            Next

        Catch ex As Exception
            ' An error in the ML read ends the method here, so ML_N1, the ZL grid and the
            ' L_PB_ANZ("AUS") call are skipped.
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try

        If SUM_ANZ.Value <> 0 Then ML_N1.Value = Math.Round(SUM_ERG.Value / SUM_ANZ.Value, 2, MidpointRounding.AwayFromZero)

        Try

            CMD.Parameters.Clear()
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER >= ?  AND NUMMER < ? ORDER BY NUMMER"
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CMD.Parameters.Add("VERFAHREN", OdbcType.Char).Value = "M"
            ' Same query for the ZL range, 9100 to 9199.
            CMD.Parameters.Add("NUMMER", OdbcType.Int).Value = 9100
            CMD.Parameters.Add("NUMMER", OdbcType.Int).Value = 9200
            CMD.CommandType = CommandType.Text
            daKABULV.SelectCommand = CMD
            dtKABULV.Clear()
            dtKABULV = New DataTable
            daKABULV.Fill(dtKABULV)

            For I As Integer = 0 To dtKABULV.Rows.Count - 1
                ZLEIN.Rows(I).Cells("BEZ").Value = iBSStr(dtKABULV.Rows(I).Item("BEZ")).Trim
                ZLEIN.Rows(I).Cells("ANZ").Value = iBSDec(dtKABULV.Rows(I).Item("ANZ")).ToString("##0.00")
                ZLEIN.Rows(I).Cells("FAK").Value = iBSDec(dtKABULV.Rows(I).Item("FAK")).ToString("###,###,##0.00")
                ZLEIN.Rows(I).Cells("PRO").Value = iBSDec(dtKABULV.Rows(I).Item("PRO")).ToString("###,###,##0.00")
                PRO = iBSDec(dtKABULV.Rows(I).Item("PRO"))
                ANZ = iBSDec(dtKABULV.Rows(I).Item("ANZ"))
                ' A zero count is treated as one, so a ZL line with only a FAK still yields a
                ' result; the grid keeps showing the stored 0.00.
                If ANZ = 0 Then ANZ = 1
                FAK = iBSDec(dtKABULV.Rows(I).Item("FAK"))
                ' FAK reduced by PRO percent: ANZ 1, FAK 20.00 and PRO 10 give 20.00 − 2.00 =
                ' 18.00. ZL results are only displayed and not summed here.
                ERG = Math.Round(ANZ * FAK - ((ANZ * FAK * PRO) / 100), 2, MidpointRounding.AwayFromZero)
                ZLEIN.Rows(I).Cells("ERG").Value = ERG.ToString("###,###,##0.00")
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try

        L_PB_ANZ("AUS", 0)

        ' Reached only when both reads succeeded, also with no surcharge lines.
        L_RECHNEN()

    End Sub

    ''' <summary>
    ''' Writes both grids into project _vorlage, which may differ from PROJEKT_NR. Only when the two
    ''' are equal are KABKOA and KABPRZ updated; otherwise a message naming _vorlage is shown.
    ''' </summary>
    Public Sub L_SPEICHERN(ByVal _vorlage As String)

        Dim SAVE As String = ""

        ' Only the first ML line decides whether anything is saved. If its BEZ and FAK join to an
        ' empty string, the method stops with a message, even when later ML lines or ZL lines have
        ' content.
        SAVE = MLEIN.Rows(0).Cells("BEZ").Value & MLEIN.Rows(0).Cells("FAK").Value

        If SAVE = "" Then
            ' ASKText is built key by key with PutItemID; only T0 and B0 get text, and the other
            ' keys are set empty before ASK shows the dialog.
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        Dim CMD As New OdbcCommand
        Try
            CMD.Connection = cnnPGMKAIBS
            CMD.Parameters.Clear()
            ' NUMMER > 8999 removes the ML and ZL ranges together, so a save replaces all lines
            ' rather than merging. The delete and each insert are separate statements, so an error
            ' during the inserts leaves only the lines written so far.
            CMD.CommandText = "DELETE FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ?"
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = _vorlage
            CMD.Parameters.Add("VERFAHREN", OdbcType.Char).Value = "M"
            CMD.Parameters.Add("NUMMER", OdbcType.Int).Value = 8999

            CMD.CommandType = CommandType.Text
            If CMD.ExecuteNonQuery = 0 Then
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try

        ' INR starts one below the range and is incremented before use, so the first saved ML line
        ' gets 9000. Blank lines are skipped before the increment, so the numbers stay gapless.
        Dim INR As Integer = 8999
        Dim drKABULV As DataRow

        Try

            For Each row As UltraGridRow In MLEIN.Rows

                SAVE = row.Cells("BEZ").Value & row.Cells("FAK").Value

                If SAVE = "" Then Continue For

                Try

                    INR += 1
                    Me.iBS_SetStatusText("Speichern der ML Zeilen '" & INR & "' aktiv...")
                    Me.Refresh()

                    ' Rows loaded into dtKABULV earlier are unchanged, and each Update marks the
                    ' rows it sent as unchanged. Each Update call therefore sends only the row
                    ' just added.
                    drKABULV = dtKABULV.NewRow()

                    drKABULV.Item("FIRMA") = PR_FIRMA
                    drKABULV.Item("PROJEKT") = _vorlage
                    drKABULV.Item("VERFAHREN") = "M"
                    drKABULV.Item("NUMMER") = INR
                    drKABULV.Item("BEZ") = row.Cells("BEZ").Value

                    ' ML lines store ANZ and FAK only; PRO is written for ZL lines alone.
                    drKABULV.Item("ANZ") = iBSDec(row.Cells("ANZ").Value)
                    drKABULV.Item("FAK") = iBSDec(row.Cells("FAK").Value)

                    dtKABULV.Rows.Add(drKABULV)
                    ' Saving goes row by row. An error reports the problem and ends the whole
                    ' method: earlier lines stay written, and later lines and the KABKOA/KABPRZ
                    ' step are skipped.
                    daKABULV.Update(dtKABULV)

                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim F As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                Finally
                End Try

            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' ZL numbering starts at 9100, matching the second range that L_ANZ reads.
        INR = 9099

        Try
            For Each row As UltraGridRow In ZLEIN.Rows

                SAVE = row.Cells("BEZ").Value & row.Cells("FAK").Value

                If SAVE = "" Then Continue For

                Try

                    INR += 1
                    Me.iBS_SetStatusText("Speichern der ZL Zeilen '" & INR & "' aktiv...")
                    Me.Refresh()

                    drKABULV = dtKABULV.NewRow()

                    drKABULV.Item("FIRMA") = PR_FIRMA
                    drKABULV.Item("PROJEKT") = _vorlage
                    drKABULV.Item("VERFAHREN") = "M"
                    drKABULV.Item("NUMMER") = INR
                    drKABULV.Item("BEZ") = row.Cells("BEZ").Value

                    drKABULV.Item("ANZ") = iBSDec(row.Cells("ANZ").Value)
                    drKABULV.Item("FAK") = iBSDec(row.Cells("FAK").Value)
                    drKABULV.Item("PRO") = iBSDec(row.Cells("PRO").Value)

                    dtKABULV.Rows.Add(drKABULV)
                    daKABULV.Update(dtKABULV)

                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim F As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                Finally
                End Try

            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' The factor update reads and writes only PROJEKT_NR's records, so it runs only when
        ' saving into that project.
        If _vorlage = PROJEKT_NR Then

            Dim KBET As Decimal = 0
            Dim FSCH As Decimal = 0
            Dim BGK As Decimal = 0
            Dim AGK As Decimal = 0
            Dim WUG As Decimal = 0

            Dim cmdKABKOA As New OdbcCommand
            Try

                Me.iBS_SetStatusText("Speichern KA '1' aktiv...")
                Me.Refresh()

                cmdKABKOA.Parameters.Clear()
                cmdKABKOA.Connection = cnnPGMKAIBS
                cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
                cmdKABKOA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABKOA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABKOA.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
                cmdKABKOA.Parameters.Add("NUMMER", OdbcType.Char).Value = "1"
                cmdKABKOA.CommandType = CommandType.Text
                daKABKOA.SelectCommand = cmdKABKOA
                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)
                ' Without a matching KABKOA row nothing is written here, but L_UPDATE_KABPRZ still
                ' runs.
                If dtKABKOA.Rows.Count > 0 Then
                    dtKABKOA.Rows(0).Item("ML") = ML_N2.Value
                    ' ZFAK adds both percentages to 1: SK_PRO 20 and LN_PRO 5 give 1 + 0.20 + 0.05
                    ' = 1.25, kept to six decimals.
                    dtKABKOA.Rows(0).Item("ZFAK") = Math.Round(1 + iBSDec(SK_PRO.Value) / 100 + iBSDec(LN_PRO.Value) / 100, 6, MidpointRounding.AwayFromZero)
                    KBET = iBSDec(dtKABKOA.Rows(0).Item("KFAK"))
                    ' FSCH is the quotient of ML_B and ML_N2, the same ML_N2 stored as ML above.
                    ' For example, 15.75 / 15.00 = 1.05.
                    FSCH = Math.Round(iBSDec(ML_B.Value) / iBSDec(ML_N2.Value), 6, MidpointRounding.AwayFromZero)
                    BGK = iBSDec(dtKABKOA.Rows(0).Item("BGK"))
                    AGK = iBSDec(dtKABKOA.Rows(0).Item("AGK"))
                    WUG = iBSDec(dtKABKOA.Rows(0).Item("WUG"))
                    ' BFAK multiplies the row's factors with FSCH: KFAK 1.1, FSCH 1.05, BGK 1.1,
                    ' AGK 1 and WUG 1 give 1.2705.
                    dtKABKOA.Rows(0).Item("BFAK") = Math.Round(KBET * FSCH * BGK * AGK * WUG, 6, MidpointRounding.AwayFromZero)
                    daKABKOA.Update(dtKABKOA)
                End If

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim F As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                If cmdKABKOA IsNot Nothing Then
                    cmdKABKOA.Dispose()
                End If
            End Try

            ' Reached only when the KABKOA step did not throw.
            L_UPDATE_KABPRZ()

        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Mittellohnberechnung wurde in das Projekt '" & _vorlage & "' übernommen.")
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
        End If

    End Sub

    ''' <summary>
    ''' Writes SK_PRO and LN_PRO as the PRO_SK and PRO_LN entries of the DATEN string in the
    ''' project's KABPRZ record.
    ''' </summary>
    Private Sub L_UPDATE_KABPRZ()

        Dim DATEN As String

        Dim CMD_KABPRZ As New OdbcCommand
        CMD_KABPRZ.Parameters.Clear()

        Try

            CMD_KABPRZ.Connection = cnnPGMKAIBS
            CMD_KABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            CMD_KABPRZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD_KABPRZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CMD_KABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = CMD_KABPRZ

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' Only the first row is used. The project must already have a KABPRZ record, because this
        ' access lies outside any Try.
        DATEN = dtKABPRZ.Rows(0).Item("DATEN")

        Dim DR As DataRow = dtKABPRZ.Rows(0)

        ' The percentages are stored scaled by 100, so an SK_PRO of 12.5 becomes 1250.
        PutItemID(DATEN, "PRO_SK", SK_PRO.Value * 100)
        PutItemID(DATEN, "PRO_LN", LN_PRO.Value * 100)

        DR("DATEN") = DATEN
        ' FIRMA and PROJEKT get the same values that were used to select the row.
        DR("FIRMA") = PR_FIRMA
        DR("PROJEKT") = PROJEKT_NR

        Try

            ' A failed write is shown in a dialog instead of through Fehlermeldung, and the
            ' Finally block still disposes the command.
            daKABPRZ.Update(dtKABPRZ)

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben von KABPRZ")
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
        Finally
            If CMD_KABPRZ IsNot Nothing Then
                CMD_KABPRZ.Dispose()
            End If
        End Try

    End Sub

#End Region

End Class
