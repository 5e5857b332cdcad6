' Prepares the KABKO111 form at startup: it runs the shared start routines, opens the two ODBC
' connections, reads defaults and project data, and then binds a data adapter and a data table to
' each KAB table on cnnPGMKAIBS. Each table is first filled through a SELECT filtered on FIRMA =
' -1, which gives the DataTable its column layout. An OdbcCommandBuilder then derives the insert,
' update and delete commands for that adapter. For some tables any setup failure ends startup at
' once; for the others a failed fill only sets a *_fehlt flag and leaves that adapter without
' write commands. Adapters, tables, builders and most flags are not declared in this method, so
' they outlive it and are shared with the rest of the class.
Partial Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "L_Start:"

    ''' <summary>
    ''' The DataTables and command builders are created here, so this must run before any code that
    ''' reads or writes them. The steps are ordered: start routines and StartMerker first, then the
    ''' connections, then the defaults, then PROJEKT_REF followed by the project data, and only
    ''' after that the table binding. Any Exit Sub below skips the tooltip setup and the H_ZIEL
    ''' colours at the end.
    ''' </summary>
    Sub L_START()

        KASOUT.START_INI()
        L_SCHRIST()

        PALAB(Me)
        ' StartMerker is raised before the connections are opened and the tables bound, and
        ' nothing later in this method lowers it again.
        StartMerker = True

        ' <Connection>
        Try
            ' Both opens share one Try, so a failed open of cnnPGMDBIBS also skips the cnnPGMKAIBS
            ' open. Either failure only sets DollarStatus to -999, and the form keeps loading.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' Startup carries on here. DataAdapter.Fill opens a closed connection on its own, so a
            ' cnnPGMKAIBS that could not open fails again at the KABPRO fill, which then reports
            ' the error and leaves the method.
            DollarStatus = -999
        End Try

        ' </Connection>

        OZANZ.Hide()

        Me.Text = Me_Text

        Me.iBS_SetStatusTextWidth(9999)
        ' The status strip takes its foreground from STATUS_FARBE_V and its background from
        ' STATUS_FARBE_H; H_ZIEL below uses the same V-to-fore, H-to-back mapping.
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' Dpi mode scales the form by the screen's DPI setting rather than by the font size.
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        ' The form is shortened only on screens lower than 991, leaving 50 units free; for
        ' example, SCREEN_VER 900 gives Height 850. Adding the three distinct anchor flags gives
        ' the same value as Or-ing them. Panel1 is then held only at top, left and right, so it no
        ' longer stretches with the bottom edge.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = AnchorStyles.Top + AnchorStyles.Left + AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        L_PB_ANZ("AUS", 0)

        Me.iBS_SetStatusText("Einlesen der Vorgaben aktiv...")
        ' Refresh forces a repaint now, so the message shows while the following reads block the
        ' UI thread.
        Me.Refresh()


        ' Any exception from L_HOLE_VG is swallowed, so a failed read of the defaults neither
        ' stops startup nor leaves a trace here.
        Try
            L_HOLE_VG()
        Catch ex As Exception
        End Try


        ' PROJEKT_REF takes the project number before L_HOLE_PR runs, so both values are equal
        ' when the project data is read.
        PROJEKT_REF = PROJEKT_NR

        Me.iBS_SetStatusText("Einlesen der Projektdaten aktiv...")
        Me.Refresh()
        ' As with the defaults, an exception in L_HOLE_PR is ignored and the tables are still
        ' bound afterwards.
        Try
            L_HOLE_PR()
        Catch ex As Exception
        End Try

        ' <Cursor>
        Cursor.Current = Cursors.WaitCursor
        ' </Cursor>
        Me.iBS_SetStatusText("Tabellen initialisieren...")
        ' The repaint shows the new message before the long run of table fills below, which
        ' happens with the wait cursor set.
        Me.Refresh()

        ' <Table>
        'KABPRO
        Dim objKabProSelect As New Odbc.OdbcCommand

        ' KABPRO is one of the tables that must succeed. A failed fill or a failed command build
        ' reports the error and ends L_START, which leaves every later table unbound.
        objKabProSelect.Parameters.Clear()

        Try
            With objKabProSelect
                .Connection = cnnPGMKAIBS
                ' The FIRMA = -1 filter makes the fill return the column layout; rows appear only
                ' if some row really holds -1 in FIRMA.
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPRO.SelectCommand = objKabProSelect

            dtKABPRO = New System.Data.DataTable

            ' Fill builds the DataTable's columns from the result schema. The fresh DataTable just
            ' above means a repeated call starts without earlier rows.
            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception
            ' The error object is built from the current stack trace and the exception. The method
            ' then stops, so the adapters from KABKOA onward are never configured.
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try


        Try
            ' The builder generates its SQL from the adapter's SelectCommand, which is why it is
            ' created only after that command has been assigned.
            cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)

            ' Passing True names the generated parameters after the columns. Update and delete
            ' need key column information in the select result; without it the builder throws, and
            ' startup ends in the catch below.
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        'KABKOA
        Dim objKABKOASelect As New Odbc.OdbcCommand

        ' KABKOA is required like KABPRO: a failure in the fill or in the command build reports
        ' the error and leaves the method.
        objKABKOASelect.Parameters.Clear()

        Try
            With objKABKOASelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABKOA.SelectCommand = objKABKOASelect

            dtKABKOA = New System.Data.DataTable

            daKABKOA.Fill(dtKABKOA)

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try


        Try
            cbKABKOA = New Odbc.OdbcCommandBuilder(daKABKOA)

            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try


        'KABKOE
        Dim objKABKOESelect As New Odbc.OdbcCommand

        ' KABKOE is optional. A failed fill only sets kabkoe_fehlt, and startup goes on with the
        ' next table.
        objKABKOESelect.Parameters.Clear()

        Try
            With objKABKOESelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKOE WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABKOE.SelectCommand = objKABKOESelect

            dtKABKOE = New System.Data.DataTable

            daKABKOE.Fill(dtKABKOE)

        Catch ex As Exception
            kabkoe_fehlt = True
        Finally

        End Try

        ' With the flag set, no commands are built and daKABKOE has no write commands. Unlike most
        ' optional tables, a failing command build here is dropped silently rather than ending
        ' startup.
        If kabkoe_fehlt = False Then
            Try
                cbKABKOE = New Odbc.OdbcCommandBuilder(daKABKOE)

                daKABKOE.InsertCommand = cbKABKOE.GetInsertCommand(True)
                daKABKOE.UpdateCommand = cbKABKOE.GetUpdateCommand(True)
                daKABKOE.DeleteCommand = cbKABKOE.GetDeleteCommand(True)

            Catch ex As Exception
            Finally

            End Try
        End If

        'KABPOA
        Dim objKABPOASelect As New Odbc.OdbcCommand

        ' KABPOA follows the optional pattern: a failed fill sets kabpoa_fehlt and is tolerated.
        objKABPOASelect.Parameters.Clear()

        Try
            With objKABPOASelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOA WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPOA.SelectCommand = objKABPOASelect

            dtKABPOA = New System.Data.DataTable

            daKABPOA.Fill(dtKABPOA)

        Catch ex As Exception
            kabpoa_fehlt = True
        Finally

        End Try

        ' Here only the fill may fail quietly. Once the fill has worked, a failed command build is
        ' reported and ends the method.
        If kabpoa_fehlt = False Then
            Try
                cbKABPOA = New Odbc.OdbcCommandBuilder(daKABPOA)

                daKABPOA.InsertCommand = cbKABPOA.GetInsertCommand(True)
                daKABPOA.UpdateCommand = cbKABPOA.GetUpdateCommand(True)
                daKABPOA.DeleteCommand = cbKABPOA.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If

        'KABPRA
        Dim objKABPRASelect As New Odbc.OdbcCommand
        ' Unlike the other *_fehlt flags, kabpra_fehlt is a local variable. Only this method sees
        ' the KABPRA result, and the flag starts False on every call.
        Dim kabpra_fehlt As Boolean = False

        objKABPRASelect.Parameters.Clear()

        Try
            With objKABPRASelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRA WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPRA.SelectCommand = objKABPRASelect

            dtKABPRA = New System.Data.DataTable

            daKABPRA.Fill(dtKABPRA)

        Catch ex As Exception
            ' A failed KABPRA fill sets kabpra_fehlt. The check below tests that same flag.
            kabpra_fehlt = True
        Finally

        End Try

        If kabpra_fehlt = False Then
            Try
                cbKABPRA = New Odbc.OdbcCommandBuilder(daKABPRA)

                daKABPRA.InsertCommand = cbKABPRA.GetInsertCommand(True)
                daKABPRA.UpdateCommand = cbKABPRA.GetUpdateCommand(True)
                daKABPRA.DeleteCommand = cbKABPRA.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If

        'KABPRN
        Dim objKABPRNSelect As New Odbc.OdbcCommand

        ' KABPRN is optional: a failed fill sets kabprn_fehlt, while a failed command build after
        ' a good fill ends startup.
        objKABPRNSelect.Parameters.Clear()

        Try
            With objKABPRNSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRN WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPRN.SelectCommand = objKABPRNSelect

            dtKABPRN = New System.Data.DataTable

            daKABPRN.Fill(dtKABPRN)

        Catch ex As Exception
            kabprn_fehlt = True
        Finally

        End Try

        If kabprn_fehlt = False Then
            Try
                cbKABPRN = New Odbc.OdbcCommandBuilder(daKABPRN)

                daKABPRN.InsertCommand = cbKABPRN.GetInsertCommand(True)
                daKABPRN.UpdateCommand = cbKABPRN.GetUpdateCommand(True)
                daKABPRN.DeleteCommand = cbKABPRN.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If


        'KABPRZ
        Dim objKABPRZSelect As New Odbc.OdbcCommand

        ' KABPRZ uses the same optional pattern, with kabprz_fehlt as its flag.
        objKABPRZSelect.Parameters.Clear()

        Try
            With objKABPRZSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPRZ.SelectCommand = objKABPRZSelect

            dtKABPRZ = New System.Data.DataTable

            daKABPRZ.Fill(dtKABPRZ)

        Catch ex As Exception
            kabprz_fehlt = True
        Finally

        End Try

        If kabprz_fehlt = False Then
            Try
                cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)

                daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
                daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
                daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If


        'KABULV
        Dim objKABULVSelect As New Odbc.OdbcCommand

        ' KABULV is optional: kabulv_fehlt records a failed fill, so the other code in the class
        ' can tell whether this adapter has write commands.
        objKABULVSelect.Parameters.Clear()

        Try
            With objKABULVSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABULV WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABULV.SelectCommand = objKABULVSelect

            dtKABULV = New System.Data.DataTable

            daKABULV.Fill(dtKABULV)

        Catch ex As Exception
            kabulv_fehlt = True
        Finally

        End Try

        If kabulv_fehlt = False Then
            Try
                cbKABULV = New Odbc.OdbcCommandBuilder(daKABULV)

                daKABULV.InsertCommand = cbKABULV.GetInsertCommand(True)
                daKABULV.UpdateCommand = cbKABULV.GetUpdateCommand(True)
                daKABULV.DeleteCommand = cbKABULV.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If

        'KABKTR
        Dim objKABKTRSelect As New Odbc.OdbcCommand

        ' KABKTR is optional, with kabktr_fehlt as its flag; its command builder runs only when
        ' the fill succeeded.
        objKABKTRSelect.Parameters.Clear()

        Try
            With objKABKTRSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKTR WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABKTR.SelectCommand = objKABKTRSelect

            dtKABKTR = New System.Data.DataTable

            daKABKTR.Fill(dtKABKTR)

        Catch ex As Exception
            kabktr_fehlt = True
        Finally

        End Try

        If kabktr_fehlt = False Then
            Try
                cbKABKTR = New Odbc.OdbcCommandBuilder(daKABKTR)

                daKABKTR.InsertCommand = cbKABKTR.GetInsertCommand(True)
                daKABKTR.UpdateCommand = cbKABKTR.GetUpdateCommand(True)
                daKABKTR.DeleteCommand = cbKABKTR.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If


        'KABPOS
        Dim objKABPOSSelect As New Odbc.OdbcCommand

        ' KABPOS is required again: a failed fill or command build reports the error and stops
        ' before OKABPOS and the remaining tables.
        objKABPOSSelect.Parameters.Clear()

        Try
            With objKABPOSSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPOS.SelectCommand = objKABPOSSelect

            dtKABPOS = New System.Data.DataTable

            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try


        Try
            cbKABPOS = New Odbc.OdbcCommandBuilder(daKABPOS)

            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        'OKABPOS
        Dim objOKABPOSSelect As New Odbc.OdbcCommand

        ' OKABPOS is required and is read through the same cnnPGMKAIBS connection as the KAB
        ' tables.
        objOKABPOSSelect.Parameters.Clear()

        Try
            With objOKABPOSSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daOKABPOS.SelectCommand = objOKABPOSSelect

            dtOKABPOS = New System.Data.DataTable

            daOKABPOS.Fill(dtOKABPOS)

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try


        Try
            ' As with every table, the builder must exist after SelectCommand is set and before
            ' the three Get calls, because it derives all three from that select.
            cbOKABPOS = New Odbc.OdbcCommandBuilder(daOKABPOS)

            daOKABPOS.InsertCommand = cbOKABPOS.GetInsertCommand(True)
            daOKABPOS.UpdateCommand = cbOKABPOS.GetUpdateCommand(True)
            daOKABPOS.DeleteCommand = cbOKABPOS.GetDeleteCommand(True)

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        'KABPON
        Dim objKABPONSelect As New Odbc.OdbcCommand

        ' KABPON is optional and is flagged through kabpon_fehlt when its fill fails.
        objKABPONSelect.Parameters.Clear()

        Try
            With objKABPONSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPON WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPON.SelectCommand = objKABPONSelect

            dtKABPON = New System.Data.DataTable

            daKABPON.Fill(dtKABPON)

        Catch ex As Exception
            kabpon_fehlt = True
        Finally

        End Try

        If kabpon_fehlt = False Then
            Try
                cbKABPON = New Odbc.OdbcCommandBuilder(daKABPON)

                daKABPON.InsertCommand = cbKABPON.GetInsertCommand(True)
                daKABPON.UpdateCommand = cbKABPON.GetUpdateCommand(True)
                daKABPON.DeleteCommand = cbKABPON.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If

        'KABPOT
        Dim objKABPOTSelect As New Odbc.OdbcCommand

        ' KABPOT is optional; kabpot_fehlt is set only on a failed fill, never on a failed command
        ' build, which ends the method instead.
        objKABPOTSelect.Parameters.Clear()

        Try
            With objKABPOTSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOT WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPOT.SelectCommand = objKABPOTSelect

            dtKABPOT = New System.Data.DataTable

            daKABPOT.Fill(dtKABPOT)

        Catch ex As Exception
            kabpot_fehlt = True
        Finally

        End Try

        If kabpot_fehlt = False Then
            Try
                cbKABPOT = New Odbc.OdbcCommandBuilder(daKABPOT)

                daKABPOT.InsertCommand = cbKABPOT.GetInsertCommand(True)
                daKABPOT.UpdateCommand = cbKABPOT.GetUpdateCommand(True)
                daKABPOT.DeleteCommand = cbKABPOT.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If


        'KABPOV
        Dim objKABPOVSelect As New Odbc.OdbcCommand

        ' KABPOV is optional and uses kabpov_fehlt as its flag.
        objKABPOVSelect.Parameters.Clear()

        Try
            With objKABPOVSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOV WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABPOV.SelectCommand = objKABPOVSelect

            dtKABPOV = New System.Data.DataTable

            daKABPOV.Fill(dtKABPOV)

        Catch ex As Exception
            kabpov_fehlt = True
        Finally

        End Try

        If kabpov_fehlt = False Then
            Try
                cbKABPOV = New Odbc.OdbcCommandBuilder(daKABPOV)

                daKABPOV.InsertCommand = cbKABPOV.GetInsertCommand(True)
                daKABPOV.UpdateCommand = cbKABPOV.GetUpdateCommand(True)
                daKABPOV.DeleteCommand = cbKABPOV.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If

        'KABTL
        Dim objKABTLSelect As New Odbc.OdbcCommand

        ' KABTL is required: if its fill fails, KABEKT and every table after it stay unbound.
        objKABTLSelect.Parameters.Clear()

        Try
            With objKABTLSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABTL.SelectCommand = objKABTLSelect

            dtKABTL = New System.Data.DataTable

            daKABTL.Fill(dtKABTL)

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try


        Try
            cbKABTL = New Odbc.OdbcCommandBuilder(daKABTL)

            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        'KABEKT
        Dim objKABEKTSelect As New Odbc.OdbcCommand

        ' KABEKT is the last required table; from here on, only a failed command build after a
        ' good fill can end startup.
        objKABEKTSelect.Parameters.Clear()

        Try
            With objKABEKTSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABEKT.SelectCommand = objKABEKTSelect

            dtKABEKT = New System.Data.DataTable

            daKABEKT.Fill(dtKABEKT)

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try


        Try
            cbKABEKT = New Odbc.OdbcCommandBuilder(daKABEKT)

            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        'KABMEK
        Dim objKABMEKSelect As New Odbc.OdbcCommand

        ' KABMEK is optional and is flagged through kabmek_fehlt.
        objKABMEKSelect.Parameters.Clear()

        Try
            With objKABMEKSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABMEK.SelectCommand = objKABMEKSelect

            dtKABMEK = New System.Data.DataTable

            daKABMEK.Fill(dtKABMEK)

        Catch ex As Exception
            kabmek_fehlt = True
        Finally

        End Try

        If kabmek_fehlt = False Then
            Try
                cbKABMEK = New Odbc.OdbcCommandBuilder(daKABMEK)

                daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
                daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
                daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If

        'KABMED
        Dim objKABMEDSelect As New Odbc.OdbcCommand

        ' KABMED is optional and is flagged through kabmed_fehlt.
        objKABMEDSelect.Parameters.Clear()

        Try
            With objKABMEDSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABMED.SelectCommand = objKABMEDSelect

            dtKABMED = New System.Data.DataTable

            daKABMED.Fill(dtKABMED)

        Catch ex As Exception
            kabmed_fehlt = True
        Finally

        End Try

        If kabmed_fehlt = False Then
            Try
                cbKABMED = New Odbc.OdbcCommandBuilder(daKABMED)

                daKABMED.InsertCommand = cbKABMED.GetInsertCommand(True)
                daKABMED.UpdateCommand = cbKABMED.GetUpdateCommand(True)
                daKABMED.DeleteCommand = cbKABMED.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If


        'KABME4
        Dim objKABME4Select As New Odbc.OdbcCommand

        ' KABME4 is optional, with kabme4_fehlt as its flag.
        objKABME4Select.Parameters.Clear()

        Try
            With objKABME4Select
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABME4 WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABME4.SelectCommand = objKABME4Select

            dtKABME4 = New System.Data.DataTable

            daKABME4.Fill(dtKABME4)

        Catch ex As Exception
            kabme4_fehlt = True
        Finally

        End Try

        ' As with KABKOE, a failing command build for KABME4 is swallowed, so daKABME4 may end up
        ' without write commands while kabme4_fehlt stays False.
        If kabme4_fehlt = False Then
            Try
                cbKABME4 = New Odbc.OdbcCommandBuilder(daKABME4)

                daKABME4.InsertCommand = cbKABME4.GetInsertCommand(True)
                daKABME4.UpdateCommand = cbKABME4.GetUpdateCommand(True)
                daKABME4.DeleteCommand = cbKABME4.GetDeleteCommand(True)

            Catch ex As Exception

            Finally

            End Try
        End If

        'KABMET
        Dim objKABMETSelect As New Odbc.OdbcCommand

        ' KABMET is optional and is flagged through kabmet_fehlt.
        objKABMETSelect.Parameters.Clear()

        Try
            With objKABMETSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMET WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABMET.SelectCommand = objKABMETSelect

            dtKABMET = New System.Data.DataTable

            daKABMET.Fill(dtKABMET)

        Catch ex As Exception
            kabmet_fehlt = True
        Finally

        End Try

        If kabmet_fehlt = False Then
            Try
                cbKABMET = New Odbc.OdbcCommandBuilder(daKABMET)

                daKABMET.InsertCommand = cbKABMET.GetInsertCommand(True)
                daKABMET.UpdateCommand = cbKABMET.GetUpdateCommand(True)
                daKABMET.DeleteCommand = cbKABMET.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If

        'KABKTM
        Dim objKABKTMSelect As New Odbc.OdbcCommand

        ' KABKTM is optional and is flagged through kabktm_fehlt.
        objKABKTMSelect.Parameters.Clear()

        Try
            With objKABKTMSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKTM WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABKTM.SelectCommand = objKABKTMSelect

            dtKABKTM = New System.Data.DataTable

            daKABKTM.Fill(dtKABKTM)

        Catch ex As Exception
            kabktm_fehlt = True
        Finally

        End Try

        If kabktm_fehlt = False Then
            Try
                cbKABKTM = New Odbc.OdbcCommandBuilder(daKABKTM)

                daKABKTM.InsertCommand = cbKABKTM.GetInsertCommand(True)
                daKABKTM.UpdateCommand = cbKABKTM.GetUpdateCommand(True)
                daKABKTM.DeleteCommand = cbKABKTM.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If


        'KABAUS
        Dim objKABAUSSelect As New Odbc.OdbcCommand

        ' KABAUS is optional and is flagged through kabaus_fehlt.
        objKABAUSSelect.Parameters.Clear()

        Try
            With objKABAUSSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABAUS WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABAUS.SelectCommand = objKABAUSSelect

            dtKABAUS = New System.Data.DataTable

            daKABAUS.Fill(dtKABAUS)

        Catch ex As Exception
            kabaus_fehlt = True
        Finally

        End Try

        If kabaus_fehlt = False Then
            Try
                cbKABAUS = New Odbc.OdbcCommandBuilder(daKABAUS)

                daKABAUS.InsertCommand = cbKABAUS.GetInsertCommand(True)
                daKABAUS.UpdateCommand = cbKABAUS.GetUpdateCommand(True)
                daKABAUS.DeleteCommand = cbKABAUS.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If


        'KABGOZ
        Dim objKABGOZSelect As New Odbc.OdbcCommand

        ' KABGOZ is optional and is flagged through kabgoz_fehlt.
        objKABGOZSelect.Parameters.Clear()

        Try
            With objKABGOZSelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABGOZ.SelectCommand = objKABGOZSelect

            dtKABGOZ = New System.Data.DataTable

            daKABGOZ.Fill(dtKABGOZ)

        Catch ex As Exception
            kabgoz_fehlt = True
        Finally

        End Try

        If kabgoz_fehlt = False Then
            Try
                cbKABGOZ = New Odbc.OdbcCommandBuilder(daKABGOZ)

                daKABGOZ.InsertCommand = cbKABGOZ.GetInsertCommand(True)
                daKABGOZ.UpdateCommand = cbKABGOZ.GetUpdateCommand(True)
                daKABGOZ.DeleteCommand = cbKABGOZ.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If

        'KABBIE
        Dim objKABBIESelect As New Odbc.OdbcCommand

        ' KABBIE is the last table bound. Like the other optional tables, a failed fill sets
        ' kabbie_fehlt, while a failed command build ends the method.
        objKABBIESelect.Parameters.Clear()

        Try
            With objKABBIESelect
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABBIE WHERE FIRMA = -1"
                .CommandType = System.Data.CommandType.Text
            End With

            daKABBIE.SelectCommand = objKABBIESelect

            dtKABBIE = New System.Data.DataTable

            daKABBIE.Fill(dtKABBIE)

        Catch ex As Exception
            kabbie_fehlt = True
        Finally

        End Try

        If kabbie_fehlt = False Then
            Try
                cbKABBIE = New Odbc.OdbcCommandBuilder(daKABBIE)

                daKABBIE.InsertCommand = cbKABBIE.GetInsertCommand(True)
                daKABBIE.UpdateCommand = cbKABBIE.GetUpdateCommand(True)
                daKABBIE.DeleteCommand = cbKABBIE.GetDeleteCommand(True)

            Catch ex As Exception
                Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
        End If

        ' Tooltips end up enabled only when TOOLTIP_EIN and tsm_TT.Checked are both True. If
        ' TOOLTIP_EIN is True and the menu item is unchecked, they are disabled. If TOOLTIP_EIN is
        ' False, they are disabled and the menu item is also unchecked, whatever its earlier
        ' state.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        ' ToolTip.InitialDelay is in milliseconds, so TT_DELAY sets how long the pointer must rest
        ' before a tip appears.
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If

        ' Clearing the status text marks the end of table setup. After any early exit above, the
        ' status strip keeps showing the table initialisation message.
        Me.iBS_SetStatusText("")
        Me.Refresh()
        ' </Table>

        ' <Edits.Init>
        H_ZIEL.Appearance.ForeColor = FARBE_ANZ_V
        ' H_ZIEL takes its foreground from FARBE_ANZ_V and its background from FARBE_ANZ_H. This
        ' runs only if every required table and every checked command build succeeded.
        H_ZIEL.Appearance.BackColor = FARBE_ANZ_H


        ' </Edits.Init>
    End Sub

#End Region

End Class
