' Loads one project's header row from KABPRO and prepares the form's data adapters, then applies
' font settings on request. L_TABINI first reads the project row for PR_FIRMA and PROJEKT_NR over
' cnnPGMKAIBS and copies its digit counts into the G_OZ fields. It then runs the same two steps
' for twelve tables, from KABPOS to KABGOZ: fill an empty DataTable through a FIRMA = -1 query,
' then attach builder-generated insert, update and delete commands to that table's adapter. Status
' text and a progress bar advance after each table. The method ends by creating the in-memory
' dtPOS table and applying the tooltip settings, while L_SCHRIST separately sets bold or regular
' fonts on the form's controls.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports GL

Partial Friend Class KABDD113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Subs / Funktionen"

    ''' <summary>
    ''' Tabellen initialisieren. 
    ''' </summary>
    Private Sub L_TABINI()

        ' Both controls are hidden before the project check, so they stay hidden even when the
        ' method leaves early because the project is not found.
        OZANZ.Hide()
        S1ANZ.Hide()

        Dim dtCmd As New OdbcCommand

        dtCmd.Parameters.Clear()
        Try
            dtCmd.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, not by name, so the two Parameters.Add
            ' calls below must stay in the order FIRMA, NUMMER.
            dtCmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            dtCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            dtCmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR

            dtCmd.CommandType = Data.CommandType.Text
            ' The adapter keeps this command, so daKABPRO is left pointing at the project query
            ' after the method returns.
            daKABPRO.SelectCommand = dtCmd
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            ' Throwing on an empty result sends "no such project" into the same Catch as a failed
            ' query. Both cases show the one message and stop before any G_OZ field or adapter is
            ' touched.
            If dtKABPRO.Rows.Count = 0 Then Throw New Exception("KABPRO")
        Catch ex As Exception
            ' This message is shown when the query throws or finds no row. Only text T0 and button B0 carry
            ' content; the other slots are cleared so no old dialog text remains in ASKText.
            ASKText = ""
            PutItemID(ASKText, "T0", "Projekt '" & PROJEKT_NR & "' nicht gefunden!")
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
            ' DollarStatus is reset to 0 right before ASK is called.
            DollarStatus = 0

            Call ASK()
            ' Leaving here skips every later step, so no table adapter gets commands and dtPOS is
            ' not created for this form.
            Exit Sub
        Finally
        End Try
        ' These lines read the first row, which the check above ensures exists in KABPRO.
        ' Each value is the number of digits for one level of the position number (S5 down to S1,
        ' then position and index).
        G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
        G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
        G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
        G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
        G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
        G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
        G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        ' The suffix is appended with &=, so each call adds another one. For example, a title
        ' "KABDD113" with NUMMER "4711  " and KUBEZ1 "Neubau " becomes "KABDD113 | 4711 · Neubau"
        ' after trimming.
        Me.Text &= " | " & iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

        Call iBS_SetStatusText("Tabellen (KABPOS) initialisieren aktiv...")
        Refresh()
        ' The 12 matches the twelve PerformStep calls that follow, one for each table loaded
        ' below.
        Call L_PB_ANZ("EIN", 12)
        UPB.PerformStep()

        Dim daCmd As New OdbcCommand

        daCmd.Parameters.Clear()
        Try
            daCmd.Connection = cnnPGMKAIBS
            ' FIRMA = -1 is a fixed filter. Fill still adds every column of KABPOS to dtKABPOS
            ' when no row matches, so the table gets the database column layout for new rows to
            ' use later.
            daCmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"

            daCmd.CommandType = Data.CommandType.Text
            ' The select command must be set before the OdbcCommandBuilder below is created,
            ' because the builder derives the insert, update and delete statements from it.
            daKABPOS.SelectCommand = daCmd
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            ' Passing the exception to Fehlermeldung and then leaving means none of the later
            ' tables, dtPOS or the tooltip settings are set up.
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        Try
            ' Passing True makes the generated commands name their parameters after the columns.
            ' Update and delete need a primary key or unique column in the selected table, and the
            ' builder throws without one, which ends the method through the Catch below.
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            ' The commands are fetched and stored now, so each adapter already holds fixed insert,
            ' update and delete commands for later saves.
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        UPB.PerformStep()
        Call iBS_SetStatusText("Tabellen (OKABPOS) initialisieren aktiv...")
        Refresh()

        Dim dayCmd As New OdbcCommand

        dayCmd.Parameters.Clear()
        Try
            dayCmd.Connection = cnnPGMKAIBS
            ' OKABPOS follows the same two steps as KABPOS: an empty layout fill, then generated
            ' commands.
            dayCmd.CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = -1"

            dayCmd.CommandType = Data.CommandType.Text
            daOKABPOS.SelectCommand = dayCmd
            dtOKABPOS = New DataTable
            daOKABPOS.Fill(dtOKABPOS)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        Try
            ' The builder is kept in cbOKABPOS, next to the adapter it was built from.
            cbOKABPOS = New OdbcCommandBuilder(daOKABPOS)
            daOKABPOS.InsertCommand = cbOKABPOS.GetInsertCommand(True)
            daOKABPOS.UpdateCommand = cbOKABPOS.GetUpdateCommand(True)
            daOKABPOS.DeleteCommand = cbOKABPOS.GetDeleteCommand(True)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        UPB.PerformStep()
        Call iBS_SetStatusText("Tabellen (KABPON) initialisieren aktiv...")
        Refresh()

        Dim doCmd As New OdbcCommand

        doCmd.Parameters.Clear()
        Try
            doCmd.Connection = cnnPGMKAIBS
            ' KABPON gets the same treatment, and a failure here stops the method before the
            ' tables after it.
            doCmd.CommandText = "SELECT * FROM KABPON WHERE FIRMA = -1"

            doCmd.CommandType = Data.CommandType.Text
            daKABPON.SelectCommand = doCmd
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        Try
            cbKABPON = New OdbcCommandBuilder(daKABPON)
            daKABPON.InsertCommand = cbKABPON.GetInsertCommand(True)
            daKABPON.UpdateCommand = cbKABPON.GetUpdateCommand(True)
            daKABPON.DeleteCommand = cbKABPON.GetDeleteCommand(True)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        UPB.PerformStep()

        Call iBS_SetStatusText("Tabellen (KABPOT) initialisieren aktiv...")
        Refresh()

        Dim dsCmd As New OdbcCommand

        dsCmd.Parameters.Clear()
        Try
            dsCmd.Connection = cnnPGMKAIBS
            ' This repeats the same FIRMA = -1 layout query for KABPOT.
            dsCmd.CommandText = "SELECT * FROM KABPOT WHERE FIRMA = -1"

            dsCmd.CommandType = Data.CommandType.Text
            daKABPOT.SelectCommand = dsCmd
            dtKABPOT = New DataTable
            daKABPOT.Fill(dtKABPOT)

        Catch ex As Exception
        Finally
        End Try

        Try
            cbKABPOT = New OdbcCommandBuilder(daKABPOT)
            daKABPOT.InsertCommand = cbKABPOT.GetInsertCommand(True)
            daKABPOT.UpdateCommand = cbKABPOT.GetUpdateCommand(True)
            daKABPOT.DeleteCommand = cbKABPOT.GetDeleteCommand(True)

        Catch ex As Exception
        Finally
        End Try

        UPB.PerformStep()

        Call iBS_SetStatusText("Tabellen (KABPOV) initialisieren aktiv...")
        Refresh()

        Dim dvCmd As New OdbcCommand

        dvCmd.Parameters.Clear()
        Try
            dvCmd.Connection = cnnPGMKAIBS
            ' KABPOV is loaded with the same empty layout query.
            dvCmd.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = -1"

            dvCmd.CommandType = Data.CommandType.Text
            daKABPOV.SelectCommand = dvCmd
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)

        Catch ex As Exception
        Finally
        End Try

        Try
            cbKABPOV = New OdbcCommandBuilder(daKABPOV)
            daKABPOV.InsertCommand = cbKABPOV.GetInsertCommand(True)
            daKABPOV.UpdateCommand = cbKABPOV.GetUpdateCommand(True)
            daKABPOV.DeleteCommand = cbKABPOV.GetDeleteCommand(True)

        Catch ex As Exception
        Finally
        End Try

        UPB.PerformStep()

        Call iBS_SetStatusText("Tabellen (KABTL) initialisieren aktiv...")
        Refresh()

        Dim acCmd As New OdbcCommand

        acCmd.Parameters.Clear()
        Try
            acCmd.Connection = cnnPGMKAIBS
            ' KABTL uses the same pattern, and a failure in either step stops the method.
            acCmd.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"

            acCmd.CommandType = Data.CommandType.Text
            daKABTL.SelectCommand = acCmd
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        Try
            cbKABTL = New OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        UPB.PerformStep()

        Call iBS_SetStatusText("Tabellen (KABEKT) initialisieren aktiv...")
        Refresh()

        Dim adCmd As New OdbcCommand

        adCmd.Parameters.Clear()
        Try
            adCmd.Connection = cnnPGMKAIBS
            ' KABEKT gets its own empty layout fill.
            adCmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"

            adCmd.CommandType = Data.CommandType.Text
            daKABEKT.SelectCommand = adCmd
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        Try
            cbKABEKT = New OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        UPB.PerformStep()

        Call iBS_SetStatusText("Tabellen (KABMEK) initialisieren aktiv...")
        Refresh()

        Dim aeCmd As New OdbcCommand

        aeCmd.Parameters.Clear()
        Try
            aeCmd.Connection = cnnPGMKAIBS
            ' KABMEK is filled the same way, and a failure in either of its steps stops the
            ' method.
            aeCmd.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"

            aeCmd.CommandType = Data.CommandType.Text
            daKABMEK.SelectCommand = aeCmd
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        Try
            cbKABMEK = New OdbcCommandBuilder(daKABMEK)
            daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
            daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
            daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        UPB.PerformStep()

        Call iBS_SetStatusText("Tabellen (KABMED) initialisieren aktiv...")
        Refresh()

        Dim afCmd As New OdbcCommand

        afCmd.Parameters.Clear()
        Try
            afCmd.Connection = cnnPGMKAIBS
            ' KABMED is loaded with the same layout query.
            afCmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"

            afCmd.CommandType = Data.CommandType.Text
            daKABMED.SelectCommand = afCmd
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        Try
            cbKABMED = New OdbcCommandBuilder(daKABMED)
            daKABMED.InsertCommand = cbKABMED.GetInsertCommand(True)
            daKABMED.UpdateCommand = cbKABMED.GetUpdateCommand(True)
            daKABMED.DeleteCommand = cbKABMED.GetDeleteCommand(True)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        UPB.PerformStep()

        Call iBS_SetStatusText("Tabellen (KABME4) initialisieren aktiv...")
        Refresh()

        Dim agCmd As New OdbcCommand

        agCmd.Parameters.Clear()
        Try
            agCmd.Connection = cnnPGMKAIBS
            ' KABME4 follows the same pattern as KABPOT.
            agCmd.CommandText = "SELECT * FROM KABME4 WHERE FIRMA = -1"

            agCmd.CommandType = Data.CommandType.Text
            daKABME4.SelectCommand = agCmd
            dtKABME4 = New DataTable
            daKABME4.Fill(dtKABME4)

        Catch ex As Exception
        Finally
        End Try

        Try
            cbKABME4 = New OdbcCommandBuilder(daKABME4)
            daKABME4.InsertCommand = cbKABME4.GetInsertCommand(True)
            daKABME4.UpdateCommand = cbKABME4.GetUpdateCommand(True)
            daKABME4.DeleteCommand = cbKABME4.GetDeleteCommand(True)

        Catch ex As Exception
        Finally
        End Try

        UPB.PerformStep()

        Call iBS_SetStatusText("Tabellen (KABKTM) initialisieren aktiv...")
        Refresh()

        Dim ahCmd As New OdbcCommand

        ahCmd.Parameters.Clear()
        Try
            ahCmd.Connection = cnnPGMKAIBS
            ' KABKTM is loaded with the same layout query.
            ahCmd.CommandText = "SELECT * FROM KABKTM WHERE FIRMA = -1"

            ahCmd.CommandType = Data.CommandType.Text
            daKABKTM.SelectCommand = ahCmd
            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)

        Catch ex As Exception
        Finally
        End Try

        Try
            cbKABKTM = New OdbcCommandBuilder(daKABKTM)
            daKABKTM.InsertCommand = cbKABKTM.GetInsertCommand(True)
            daKABKTM.UpdateCommand = cbKABKTM.GetUpdateCommand(True)
            daKABKTM.DeleteCommand = cbKABKTM.GetDeleteCommand(True)

        Catch ex As Exception
        Finally
        End Try

        UPB.PerformStep()

        Call iBS_SetStatusText("Tabellen (KABGOZ) initialisieren aktiv...")
        Refresh()

        Dim aiCmd As New OdbcCommand

        aiCmd.Parameters.Clear()
        Try
            aiCmd.Connection = cnnPGMKAIBS
            ' KABGOZ is the twelfth and last table, and a failure in either of its steps stops the
            ' method.
            aiCmd.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = -1"

            aiCmd.CommandType = Data.CommandType.Text
            daKABGOZ.SelectCommand = aiCmd
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        Try
            cbKABGOZ = New OdbcCommandBuilder(daKABGOZ)
            daKABGOZ.InsertCommand = cbKABGOZ.GetInsertCommand(True)
            daKABGOZ.UpdateCommand = cbKABGOZ.GetUpdateCommand(True)
            daKABGOZ.DeleteCommand = cbKABGOZ.GetDeleteCommand(True)

        Catch ex As Exception
            Dim dieFehlermeldung As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        ' The progress bar is switched off and the status text cleared only after all twelve
        ' tables are done. An earlier Exit Sub leaves both as they were.
        Call L_PB_ANZ("AUS", 0)
        Call iBS_SetStatusText("")
        Refresh()

        ' dtPOS exists only in memory. It has no adapter and no rows here, and all fourteen
        ' columns are strings.
        dtPOS = New DataTable("POS")
        dtPOS.Columns.Add("S5", GetType(String))
        dtPOS.Columns.Add("S4", GetType(String))
        dtPOS.Columns.Add("S3", GetType(String))
        dtPOS.Columns.Add("S2", GetType(String))
        dtPOS.Columns.Add("S1", GetType(String))
        dtPOS.Columns.Add("PO", GetType(String))
        dtPOS.Columns.Add("DO", GetType(String))
        dtPOS.Columns.Add("LV", GetType(String))
        dtPOS.Columns.Add("ME", GetType(String))
        dtPOS.Columns.Add("KT", GetType(String))
        dtPOS.Columns.Add("LT", GetType(String))
        dtPOS.Columns.Add("EP", GetType(String))
        dtPOS.Columns.Add("OZ", GetType(String))
        dtPOS.Columns.Add("KZ", GetType(String))

        ' Tooltips show only when TOOLTIP_EIN is on and tsm_TT is checked. A global switch that is
        ' off also unchecks the menu item.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
            Exit Sub
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Menü, Komponenten "Fett" ja/nein
    ''' </summary>
    Private Sub L_SCHRIST()

        ' Order decides the result. SCHRIST = "Bold" wins first, then a checked tsm_SCHRIST, and
        ' "Regular" applies only when both fail. For example, SCHRIST = "Regular" with the menu
        ' checked still gives bold, and any other SCHRIST value with the menu unchecked leaves the
        ' fonts unchanged.
        If SCHRIST = "Bold" Then
            ' Me.Controls holds only the form's direct children, and each one receives its own new
            ' Font object.
            For Each ctl As Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next
        Else
            If SCHRIST = "Regular" Then
                For Each ctl As Control In Me.Controls
                    ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
                Next
            End If
        End If

    End Sub

#End Region

End Class
