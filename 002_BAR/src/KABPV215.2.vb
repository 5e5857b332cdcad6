' Shows and stores the named variables (number, value, description, formula) that belong to one
' KABPOV key of firm, project and OZ, using the PVEIN grid as the editor. L_ANZ reads the matching
' rows into dtKABPOV and copies them into empty grid rows. L_SPEICHERN checks every grid row and
' then writes each one back, inserting through daKABPOV and falling back to a direct UPDATE when
' the insert fails. The AfterExitEditMode handler removes underscores from variable numbers and
' turns a formula into a value rounded to three decimals. L_SPEICHERN adds rows to the dtKABPOV
' that L_ANZ created, so it depends on L_ANZ having run first.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABPV215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Declared WithEvents but replaced with a new instance every time a formula cell is left, so
    ''' no evaluator state carries over between formulas.
    ''' </summary>
    Private WithEvents rechner1 As rechnen

    ''' <summary>
    ''' Rebuilds the grid for the current firm, project and OZ, then puts the cursor into a value
    ''' cell, or into the number cell when nothing is stored yet.
    ''' </summary>
    Private Sub L_ANZ()
        ' The data source and value lists are cleared before L_PVINI runs, so the rows filled
        ' below are grid rows and are not bound to dtKABPOV.
        PVEIN.DataSource = Nothing
        PVEIN.DisplayLayout.ValueLists.Clear()
        L_PVINI()
        Dim daKABPOVcmd As New Odbc.OdbcCommand
        Dim i As Integer
        Try
            With daKABPOVcmd
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NUMMER ASC"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_ORG
                .CommandType = CommandType.Text
            End With

            daKABPOV.SelectCommand = daKABPOVcmd
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)

            ' When no variables are stored, the first number cell is focused for a new entry and
            ' the method returns. Focus errors are ignored, and the MAR column is not added in
            ' this case.
            If dtKABPOV.Rows.Count = 0 Then
                Try
                    PVEIN.Rows(0).Cells("VNR").Activated = True
                    PVEIN.Rows(0).Cells("VNR").Selected = True
                    PVEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                Catch ex As Exception
                End Try
                Exit Sub
            End If
        Catch ex As Exception
            ' A load error is reported through Fehlermeldung and the grid is left as L_PVINI set
            ' it up.
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not daKABPOVcmd Is Nothing Then
                daKABPOVcmd.Dispose()
            End If
        End Try

        ' MAR is an extra Boolean column that exists only in the in-memory table. It is not part
        ' of the SELECT.
        dtKABPOV.Columns.Add("MAR", GetType(Boolean))

        ' Finds the first grid row whose number cell is empty, so stored variables are appended
        ' after any rows that already hold a number.
        i = 0
        While PVEIN.Rows(i).Cells("VNR").Value <> ""
            i = i + 1
        End While

        For x = 0 To dtKABPOV.Rows.Count - 1
            ' A stored row is copied only when the target row's number is empty. Otherwise that
            ' stored row is skipped and i does not advance.
            If iBSStr(PVEIN.Rows(i).Cells("VNR").Value).Trim = "" Then
                PVEIN.Rows(i).Cells("VNR").Value = iBSStr(dtKABPOV.Rows(x).Item("NUMMER")).Trim
                ' The format gives exactly three decimals, for example 12.5 becomes "12.500" and 0
                ' becomes "0.000".
                PVEIN.Rows(i).Cells("VWE").Value = iBSDec(dtKABPOV.Rows(x).Item("WERT")).ToString("########0.000")
                PVEIN.Rows(i).Cells("BEZ").Value = iBSStr(dtKABPOV.Rows(x).Item("BEZ")).Trim
                PVEIN.Rows(i).Cells("FOR").Value = iBSStr(dtKABPOV.Rows(x).Item("FORMEL")).Trim
                i = i + 1
            End If
        Next

        Try
            PVEIN.Rows(0).Cells("VWE").Activated = True
            PVEIN.Rows(0).Cells("VWE").Selected = True
            PVEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub L_SPEICHERN()
        iBS_SetStatusText("Speichern der Variablen aktiv...")
        Me.Refresh()

        Dim i As Integer
        Try
            ' Validation runs before any write: a single numbered row without a value stops the
            ' whole save, so nothing is stored in that case. Rows without a number are ignored
            ' here and in the save loop.
            For Each zeile In PVEIN.Rows
                If zeile.Cells("VNR").Value = "" Then
                ElseIf zeile.Cells("VWE").Value = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Für die Variable '" & zeile.Cells("VNR").Value & "' haben Sie keinen Wert eingegeben!")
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
                    ' DollarStatus is reset before each ASK call, and every message in this class
                    ' builds its text the same way.
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        i = 0
        Try
            For Each zeile In PVEIN.Rows
                If zeile.Cells("VNR").Value = "" Then
                Else
                    If zeile.Activated Then
                        zeile.Activated = False
                    Else
                        zeile.Activated = True
                    End If
                    Try
                        iBS_SetStatusText("Speichern '" & zeile.Cells("VNR").Value & "' aktiv...")
                        Me.Refresh()
                        ' Each row is first tried as an insert. daKABPOV.Update commits only the
                        ' newly added row, because rows that were stored earlier were already
                        ' accepted.
                        Dim newRow As DataRow = dtKABPOV.NewRow
                        newRow("FIRMA") = PR_FIRMA
                        newRow("PROJEKT") = PROJEKT_NR
                        newRow("OZ") = OZ_ORG
                        newRow("NUMMER") = iBSStr(zeile.Cells("VNR").Value).Trim
                        newRow("WERT") = iBSDec(zeile.Cells("VWE").Value)
                        newRow("BEZ") = iBSStr(zeile.Cells("BEZ").Value).Trim
                        newRow("FORMEL") = iBSStr(zeile.Cells("FOR").Value).Trim
                        dtKABPOV.Rows.Add(newRow)
                        daKABPOV.Update(dtKABPOV)
                        i = i + 1
                    Catch ex As Exception
                        ' RejectChanges removes the added row that failed, so it is not retried by
                        ' the next Update call. The same values are then written by UPDATE,
                        ' matched on firm, project, OZ and number.
                        dtKABPOV.RejectChanges()
                        Dim daKABPOVcmd As New Odbc.OdbcCommand
                        Try
                            With daKABPOVcmd
                                .Connection = cnnPGMKAIBS
                                .Parameters.Clear()
                                .CommandText = "UPDATE KABPOV SET WERT = ?, BEZ = ?, FORMEL = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NUMMER = ?"
                                .Parameters.Add("WERT", Odbc.OdbcType.Decimal).Value = iBSDec(zeile.Cells("VWE").Value)
                                .Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = iBSStr(zeile.Cells("BEZ").Value).Trim
                                .Parameters.Add("FORMEL", Odbc.OdbcType.Char).Value = iBSStr(zeile.Cells("FOR").Value).Trim
                                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_ORG
                                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(zeile.Cells("VNR").Value).Trim
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        Catch ex2 As Exception
                            Dim st As New StackTrace()
                            Dim FM As New Fehlermeldung(st, ex2, False, "")
                        Finally
                            If Not daKABPOVcmd Is Nothing Then
                                daKABPOVcmd.Dispose()
                            End If
                        End Try
                        ' The row counts as processed whether or not the UPDATE succeeded, because
                        ' its error is only reported.
                        i = i + 1
                    End Try
                End If
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' i is zero only when no row had a number, for example when every variable was cleared in
        ' the grid.
        If i = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Nichts zum Speichern gefunden oder alle Variablen wurden gelöscht!")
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

    Private Sub PVEIN_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles PVEIN.AfterExitEditMode
        ' While StartMerker is set, leaving edit mode triggers no checks or formula evaluation.
        If StartMerker = True Then
            Exit Sub
        End If

        Try
            ' With no active cell, reading the key throws and the handler exits. In VB, comparing
            ' with Nothing also matches an empty key.
            If PVEIN.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        Finally
        End Try

        Select Case PVEIN.ActiveCell.Column.Key
            Case "VNR"
                Dim stmp As String
                stmp = PVEIN.ActiveRow.Cells("VNR").Value
                ' Underscores are not allowed in variable numbers. After the message all of them
                ' are removed, so "A_B_1" becomes "AB1", and the cell goes back into edit mode.
                If stmp.IndexOf("_") >= 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Falsches Zeichen '_' in der Variablen!")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                    PVEIN.ActiveRow.Cells("VNR").Value = stmp.Replace("_", "")
                End If
                PVEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Case "FOR"
                rechner1 = New rechnen
                Dim resultV As Decimal
                ' An empty formula leaves the existing value unchanged.
                If PVEIN.ActiveRow.Cells("FOR").Value = "" Then
                    Exit Sub
                End If
                Dim s = CStr(PVEIN.ActiveRow.Cells("FOR").Value)
                Try
                    ' The result is rounded to three decimals with midpoints away from zero, so
                    ' 2.0005 becomes 2.001 and -2.0005 becomes -2.001. The rounded result is the
                    ' value stored in the row.
                    resultV = Math.Round(rechner1.Eval(s, GRADEINGABEN), 3, MidpointRounding.AwayFromZero)
                    PVEIN.ActiveRow.Cells("VWE").Value = resultV
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler bei der nummerischen Eingabe")
                    PutItemID(ASKText, "T1", "")
                    ' T2 shows the formula that failed, and then both formula and value are
                    ' cleared so the row does not keep a value that no longer matches its formula.
                    PutItemID(ASKText, "T2", CStr(PVEIN.ActiveRow.Cells("FOR").Value))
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
                    PVEIN.ActiveRow.Cells("FOR").Value = ""
                    PVEIN.ActiveRow.Cells("VWE").Value = ""
                    Exit Sub
                End Try
        End Select

    End Sub

End Class
