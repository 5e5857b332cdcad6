' Saves this form's window position and option settings into the shared KAVOR settings row, loads
' the group "A" cost types (Kostenarten) of the current firm and project into global tables and
' the KAANZ grid, and steers grid navigation by keys. L_SETZE_VG reads the one KAVOR row for
' program KASEX373 and user ALLE, rewrites keyed entries inside its DRVOR text with PutItemID, and
' writes the row back through a command builder. L_HOLE_KA runs the same KABKOA query twice, into
' BAR_Global.dtKABKOA and dtKABKOA_ALLE, and closes the form with a message when the first result
' is empty. KAANZ_KeyDown maps arrow, page, Home and End keys to grid actions unless StartMerker
' is set.
Imports GL
Imports Infragistics.Win
Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Persists the current form state into the DRVOR column. It expects the KAVOR row for
    ''' KASEX373/ALLE to exist already; with no row, Rows(0) throws, the Catch passes the error to
    ''' Fehlermeldung, and nothing is written.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdDB As New Odbc.OdbcCommand
        Dim cmdKAVOR As Odbc.OdbcCommand
        Dim cmbKAVOR As Odbc.OdbcCommandBuilder

        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASEX373"
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdDB.CommandType = CommandType.Text
            ' The adapter's SelectCommand is set before the command builder is created, because
            ' the builder derives its INSERT, UPDATE and DELETE statements from that select.
            daKAVOR.SelectCommand = cmdDB
            cmdKAVOR = cmdDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            cmbKAVOR = New Odbc.OdbcCommandBuilder(daKAVOR)
            ' Passing True makes the generated parameters take the column names. UPDATE and DELETE
            ' generation needs a key or unique column in the selected result.
            daKAVOR.InsertCommand = cmbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmbKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' All settings live in this one string as ID/value entries. Each PutItemID call below
            ' works on the local DRVOR, which reaches the row only when it is assigned back at the
            ' end of the block.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                UFModule.PutItemID(DRVOR, "X_POS", Me.Location.X)
                UFModule.PutItemID(DRVOR, "Y_POS", Me.Location.Y)
                UFModule.PutItemID(DRVOR, "DName", iBSStr(DNAME.Value).Trim)
                ' Checkboxes are stored as single letters: tsm_SCHRIST and UK as T/F, Soll as L/V,
                ' Ist as M/S. Code that reads these settings back has to test for the same
                ' letters.
                If tsm_SCHRIST.Checked Then
                    UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "T")
                Else
                    UFModule.PutItemID(DRVOR, "tsm_SCHRIST", "F")
                End If
                If CB_SOLL_LV.Checked Then
                    UFModule.PutItemID(DRVOR, "Soll", "L")
                Else
                    UFModule.PutItemID(DRVOR, "Soll", "V")
                End If
                If CB_IST_MAS.Checked Then
                    UFModule.PutItemID(DRVOR, "Ist", "M")
                Else
                    UFModule.PutItemID(DRVOR, "Ist", "S")
                End If
                If CB_UKA.Checked Then
                    UFModule.PutItemID(DRVOR, "UK", "T")
                Else
                    UFModule.PutItemID(DRVOR, "UK", "F")
                End If
                ' The KA fields form eight groups (KA1x to KA8x) of five values each, and every
                ' field is stored under its own control name.
                UFModule.PutItemID(DRVOR, "KA11", KA11.Value)
                UFModule.PutItemID(DRVOR, "KA12", KA12.Value)
                UFModule.PutItemID(DRVOR, "KA13", KA13.Value)
                UFModule.PutItemID(DRVOR, "KA14", KA14.Value)
                UFModule.PutItemID(DRVOR, "KA15", KA15.Value)
                UFModule.PutItemID(DRVOR, "KA21", KA21.Value)
                UFModule.PutItemID(DRVOR, "KA22", KA22.Value)
                UFModule.PutItemID(DRVOR, "KA23", KA23.Value)
                UFModule.PutItemID(DRVOR, "KA24", KA24.Value)
                UFModule.PutItemID(DRVOR, "KA25", KA25.Value)
                UFModule.PutItemID(DRVOR, "KA31", KA31.Value)
                UFModule.PutItemID(DRVOR, "KA32", KA32.Value)
                UFModule.PutItemID(DRVOR, "KA33", KA33.Value)
                UFModule.PutItemID(DRVOR, "KA34", KA34.Value)
                UFModule.PutItemID(DRVOR, "KA35", KA35.Value)
                UFModule.PutItemID(DRVOR, "KA41", KA41.Value)
                UFModule.PutItemID(DRVOR, "KA42", KA42.Value)
                UFModule.PutItemID(DRVOR, "KA43", KA43.Value)
                UFModule.PutItemID(DRVOR, "KA44", KA44.Value)
                UFModule.PutItemID(DRVOR, "KA45", KA45.Value)
                UFModule.PutItemID(DRVOR, "KA51", KA51.Value)
                UFModule.PutItemID(DRVOR, "KA52", KA52.Value)
                UFModule.PutItemID(DRVOR, "KA53", KA53.Value)
                UFModule.PutItemID(DRVOR, "KA54", KA54.Value)

                UFModule.PutItemID(DRVOR, "KA55", KA55.Value)
                UFModule.PutItemID(DRVOR, "KA61", KA61.Value)
                UFModule.PutItemID(DRVOR, "KA62", KA62.Value)
                UFModule.PutItemID(DRVOR, "KA63", KA63.Value)
                UFModule.PutItemID(DRVOR, "KA64", KA64.Value)
                UFModule.PutItemID(DRVOR, "KA65", KA65.Value)
                UFModule.PutItemID(DRVOR, "KA71", KA71.Value)
                UFModule.PutItemID(DRVOR, "KA72", KA72.Value)
                UFModule.PutItemID(DRVOR, "KA73", KA73.Value)
                UFModule.PutItemID(DRVOR, "KA74", KA74.Value)
                UFModule.PutItemID(DRVOR, "KA75", KA75.Value)
                UFModule.PutItemID(DRVOR, "KA81", KA81.Value)
                UFModule.PutItemID(DRVOR, "KA82", KA82.Value)
                UFModule.PutItemID(DRVOR, "KA83", KA83.Value)
                UFModule.PutItemID(DRVOR, "KA84", KA84.Value)
                UFModule.PutItemID(DRVOR, "KA85", KA85.Value)
                ' BPA, APA, NPA and EPA each contribute five fields, numbered 1 to 5, again keyed
                ' by control name.
                UFModule.PutItemID(DRVOR, "BPA1", BPA1.Value)
                UFModule.PutItemID(DRVOR, "BPA2", BPA2.Value)
                UFModule.PutItemID(DRVOR, "BPA3", BPA3.Value)
                UFModule.PutItemID(DRVOR, "BPA4", BPA4.Value)

                UFModule.PutItemID(DRVOR, "BPA5", BPA5.Value)
                UFModule.PutItemID(DRVOR, "APA1", APA1.Value)
                UFModule.PutItemID(DRVOR, "APA2", APA2.Value)
                UFModule.PutItemID(DRVOR, "APA3", APA3.Value)
                UFModule.PutItemID(DRVOR, "APA4", APA4.Value)
                UFModule.PutItemID(DRVOR, "APA5", APA5.Value)
                UFModule.PutItemID(DRVOR, "NPA1", NPA1.Value)
                UFModule.PutItemID(DRVOR, "NPA2", NPA2.Value)
                UFModule.PutItemID(DRVOR, "NPA3", NPA3.Value)
                UFModule.PutItemID(DRVOR, "NPA4", NPA4.Value)
                UFModule.PutItemID(DRVOR, "NPA5", NPA5.Value)
                UFModule.PutItemID(DRVOR, "EPA1", EPA1.Value)
                UFModule.PutItemID(DRVOR, "EPA2", EPA2.Value)
                UFModule.PutItemID(DRVOR, "EPA3", EPA3.Value)
                UFModule.PutItemID(DRVOR, "EPA4", EPA4.Value)
                UFModule.PutItemID(DRVOR, "EPA5", EPA5.Value)

                ' Writing the rebuilt string back marks the row as modified. PROGRAMM and BENUTZER
                ' get the same values the row was selected with, so the key columns stay the same.
                .Item("DRVOR") = DRVOR
                .Item("PROGRAMM") = "KASEX373"
                .Item("BENUTZER") = "ALLE"
            End With
            ' Sends the builder's UPDATE for the one changed row.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex)
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Loads the group "A" cost types of BAR_Global.PR_FIRMA and PROJEKT_NR, ordered by NUMMER,
    ''' into the grid and the global tables. When the project has none, it shows a message and
    ''' closes the form.
    ''' </summary>
    Private Sub L_HOLE_KA()
        ' The grid is unbound first and stays empty until the freshly filled table is bound after
        ' the first query.
        KAANZ.DataSource = Nothing
        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdDB.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            cmdDB.CommandType = CommandType.Text
            BAR_Global.daKABKOA.SelectCommand = cmdDB
            ' A new DataTable on each call keeps rows from an earlier load out, since Fill appends
            ' to an existing table.
            BAR_Global.dtKABKOA = New DataTable
            BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)
            If BAR_Global.dtKABKOA.Rows.Count = 0 Then
                ' ASKText is rebuilt from an empty string. T0 carries the message, B0 the single
                ' button "OK", the other T and B slots are blanked, and BI is set to "W".
                BAR_Global.ASKText = ""

                UFModule.PutItemID(BAR_Global.ASKText, "T0", "In diesem Projekt existieren keine Kostenarten!")
                UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                ' DollarStatus is reset to 0 before BAR_Subs.ASK is called.
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                ' Exit Sub inside the Try still runs the Finally block, so the command is disposed
                ' on this path as well.
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex)
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If

        End Try
        KAANZ.DataSource = BAR_Global.dtKABKOA
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdDB.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            cmdDB.CommandType = CommandType.Text
            ' The same query fills a second global table, dtKABKOA_ALLE, and its adapter.
            BAR_Global.daKABKOA_ALLE.SelectCommand = cmdDB
            BAR_Global.dtKABKOA_ALLE = New DataTable
            BAR_Global.daKABKOA_ALLE.Fill(BAR_Global.dtKABKOA_ALLE)
            ' KABKOA_I holds the index of the last row: 12 rows give 11, and an empty result gives
            ' -1.
            BAR_Global.KABKOA_I = BAR_Global.dtKABKOA_ALLE.Rows.Count - 1
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehler As New Fehlermeldung(st, ex)
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Replaces the grid's default key handling with explicit grid actions for navigation keys.
    ''' </summary>
    Private Sub KAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles KAANZ.KeyDown
        Const cEnter = 13
        Const cKeyUP = 38
        Const cKeyDown = 40
        Const cKeyRight = 39
        Const cKeyLeft = 37
        Const cKeyPageDown = 34
        Const cKeyPageUP = 33
        Const cKeyPOS1 = 36
        Const cKeyEndKey = 35

        ' While StartMerker is set, every key is left to the grid's default handling.
        If StartMerker Then Exit Sub

        ' The case values are Windows key codes: 37 to 40 are the arrows, 33 and 34 Page Up and
        ' Page Down, 35 End and 36 Home.
        Select Case e.KeyValue

            Case cKeyUP
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveRow, False, False)
                ' Setting Handled stops the grid from also processing the key, so each press moves
                ' only once.
                e.Handled = True

            Case cKeyDown
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowRow, False, False)
                e.Handled = True

            Case cKeyRight
                ' Left and Right move to the next or previous cell in tab order rather than
                ' scrolling.
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True

            Case cKeyLeft
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True

            Case cKeyPageDown
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True

            Case cKeyPageUP
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case cKeyPOS1
                ' Home and End jump to the first or last cell of the current row.
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True

            Case cKeyEndKey
                KAANZ.PerformAction(UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
                e.Handled = True

            ' Enter has no action and Handled stays False, so like every unlisted key it gets the
            ' grid's default processing.
            Case cEnter

        End Select
    End Sub


End Class
