' Recalculates the hours, unit prices and cost-type totals of one project's positions, saves them
' through ODBC and then closes the form. Loading the form runs L_START, which opens both
' connections and builds save commands from empty schema queries. L_START then reads the project
' with L_HOLE_PR and closes at once if DollarStatus comes back negative; otherwise it binds the
' position-type combo, fills the cost-type grids in L_HOLE_KA and runs L_NR. L_NR selects
' positions by Nachtrag range, OZ range, whole project or single OZ, and prices each through
' L_NR_OZ, which walks its KABTL rows and their KABEKT cost entries, evaluating formulas in
' L_FOVAR and finding cost types with L_LEKA. Afterwards the cost-type, KABTL, position and
' project tables are saved, and problems collected in dtPROTO can be opened as a text file through
' L_ANZFE. State passes mostly through class fields and shared variables such as DollarStatus,
' ka_gruppe, the run counters and the position range.
Imports BAR.DocumentsOutput
Imports BAR.KonvParameter
Imports GL
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

''' <summary>
''' A form whose fields carry the adapters, tables and running state shared by L_START, L_NR and
''' L_NR_OZ. Methods depend on each other's side effects on these fields rather than on return
''' values.
''' </summary>
Friend Class KABNR220
    Inherits iBSForm

    Private Me_Text As String = "Projektsummenermittlung aktiv [10.01.2023]"
    ''' <summary>
    ''' Chooses both the quantity used for costing and the cost-type columns that receive results.
    ''' "LV" and "VA" read LV_MENGE or VA_MENGE, and any other value reads measured quantities via
    ''' L_KABMED. "FA" books into KOS_FA/STD_FA, "VA" into KOS_VA/STD_VA, and every other value into
    ''' KOS_U, KOS_D, KOS_NEP and STUNDEN.
    ''' </summary>
    Public KABZG220_MH As String = "LV"
    ''' <summary>
    ''' When empty, L_NR zeroes all cost-type totals before pricing. When set and no range is given,
    ''' only that position is read, and its costs are added on top of the stored totals.
    ''' </summary>
    Public OZ As String = ""
    ''' <summary>
    ''' Supplies the connection strings, the user name and the company description used in this
    ''' form.
    ''' </summary>
    Dim AppVar As AppVariable = New AppVariable
    Dim AppFarbe As AppFarben = New AppFarben

	''' <summary>
	''' Both connections are opened in L_START and closed in FormClosed. Every query in this form
	''' runs on cnnPGMKAIBS.
	''' </summary>
	Dim cnnPGMDBIBS As Odbc.OdbcConnection = New Odbc.OdbcConnection
	Dim cnnPGMKAIBS As Odbc.OdbcConnection = New Odbc.OdbcConnection
    Dim transPGM As System.Data.Odbc.OdbcTransaction
    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKASKAT As New Odbc.OdbcDataAdapter
    Dim dtKASKAT As New DataTable
    ''' <summary>
    ''' Each da/dt/cb group pairs an adapter with the table it fills and, where present, the builder
    ''' of its save commands. L_START builds those commands once; later methods swap only the
    ''' SelectCommand and the DataTable.
    ''' </summary>
    Dim daKABPRO As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKABPRO As DataTable = New DataTable
    Dim cbKABPRO As Odbc.OdbcCommandBuilder
    Dim daKABPRZ As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As DataTable = New DataTable
    Dim daKABPOS As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKABPOS As DataTable = New DataTable
    Dim cbKABPOS As Odbc.OdbcCommandBuilder
    Dim daKABPON As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKABPON As DataTable = New DataTable
    Dim daKABMEK As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKABMEK As DataTable = New DataTable
    Dim cbKABMEK As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim daKABMED As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKABMED As DataTable = New DataTable
    Dim daKABKTM As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKABKTM As DataTable = New DataTable
    Dim daKABTL As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKABTL As DataTable = New DataTable
    Dim cbKABTL As Odbc.OdbcCommandBuilder
    Dim daKABEKT As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKABEKT As DataTable = New DataTable
    Dim cbKABEKT As Odbc.OdbcCommandBuilder
    Dim daKAVOR As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKAVOR As DataTable = New DataTable

    Dim AKPR As String = ""
    Dim LEPO As String = ""
    Dim KAFI As String = ""
    Dim MEMA As String = ""
    Dim P_NEP_ALT As String
    ''' <summary>
    ''' Row count of the most recent position or cost-type query. L_NR passes it to L_PB_ANZ to size
    ''' the progress bar.
    ''' </summary>
    Dim HITS As Integer
    Dim letztesFeld As Boolean = False
    ''' <summary>
    ''' Set in L_START and cleared by the first Paint event.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    ''' <summary>
    ''' Cost-type group for the lookups in L_NR_OZ. L_NR sets it from each position's GRUPPE, and
    ''' L_HOLE_KA filters by it. Because L_HOLE_KA runs from L_START before any position is read, it
    ''' sees the initial "A".
    ''' </summary>
    Dim ka_gruppe As String = "A"
    ''' <summary>
    ''' PR_GES_B, filled by L_NR, is also the divisor of the share column in L_HOLE_KA; while it is
    ''' 0 the share stays blank.
    ''' </summary>
    Dim PR_GES_H, PR_GES_B, PR_GES_F, PR_GES_K As Decimal
    Dim nichts_machen As Boolean = False
    ''' <summary>
    ''' L_HOLE_PR sets this False once the project row is found, and True again only when the
    ''' project status has category "A". L_NR uses it to decide whether EP_FAK is overwritten on
    ''' every run or only filled when empty.
    ''' </summary>
    Dim IstAuftrag As Boolean = True
    Dim X_POS As Int32 = 100
    Dim Y_POS As Int32 = 100
    ''' <summary>
    ''' Protocol of warnings and errors, one TEXT line each, rebuilt at the start of every L_NR run
    ''' and written to a file by L_ANZFE. drPROTO is only a scratch row, reused for each line added.
    ''' </summary>
    Dim dtPROTO As DataTable = New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow
    ''' <summary>
    ''' Counts protocol problems; a nonzero value at the end of L_NR makes L_ANZFE offer the
    ''' protocol. Continuation lines that show a shortened formula are added without counting.
    ''' </summary>
    Dim AnzahlFehler As Int32 = 0
    ''' <summary>
    ''' Decimal places for unit prices, taken from the project's NK_EP column; the default is 2 when
    ''' the value is missing, zero or unreadable. Only the value 1 changes anything here: it rounds
    ''' EP_KAL to one place.
    ''' </summary>
    Dim NK_EP As Int32 = 2
    ''' <summary>
    ''' Formula evaluator. L_FOVAR creates a fresh instance each time it gets past the variable
    ''' checks.
    ''' </summary>
    Private WithEvents rechner1 As rechnen

	''' <summary>
	''' Entry point, run from the Load event, and the steps must stay in this order. First the
	''' connections open, then the schema queries give the command builders their column lists.
	''' Next, L_HOLE_PR's DollarStatus decides whether to close at once, and finally the position
	''' types and cost types that L_NR needs are loaded. A failure while preparing any adapter is
	''' reported and returns before any recalculation.
	''' </summary>
	Public Sub L_START()

        ' Run counters, reset so they count this run only; L_NR, L_NR_OZ, L_FOVAR and L_HOLE_KA
        ' increment them.
        AnzahlZielEP = 0
        AnzahlMO = 0
        AnzahlTL = 0
        AnzahlEK = 0
        START_INI()

        Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        Show()
        Refresh()
        Icon = My.Resources.Icon.Master_Calrotra

        StartMerker = True

        ' A failed open only marks DollarStatus -999. The first schema query below then fails,
        ' reports and returns. L_HOLE_PR later resets DollarStatus to 0 before its own checks.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        Dim cmdKABPRO As New Odbc.OdbcCommand
        Dim cmdKABPOS As New Odbc.OdbcCommand
        Dim cmdKABTL As New Odbc.OdbcCommand
        Dim cmdKABEKT As New Odbc.OdbcCommand
		Dim cmdKABKOA As New Odbc.OdbcCommand


		cmdKABPRO.Parameters.Clear()
		Try
			cmdKABPRO.Connection = cnnPGMKAIBS
			' The condition FIRMA = -1 is used to load the KABPRO column layout. With no matching
			' rows the table stays empty, and the command builder below takes its columns from it.
			cmdKABPRO.CommandText = "SELECT * FROM KABPRO " & _
									"WHERE FIRMA = -1"
			cmdKABPRO.CommandType = CommandType.Text
			daKABPRO.SelectCommand = cmdKABPRO
			dtKABPRO = New DataTable
			daKABPRO.Fill(dtKABPRO)
		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
			Return

		Finally

		End Try

		Try
			' Passing True names the parameters after the columns. The commands are assigned
			' explicitly, so they remain in use when later methods replace daKABPRO.SelectCommand
			' with filtered queries. Tables filled later must therefore have the same columns for
			' Update to work.
			cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)
			daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
			daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
			daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)
		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
			Return
		Finally

		End Try

		cmdKABPOS.Parameters.Clear()
		Try
			cmdKABPOS.Connection = cnnPGMKAIBS
			cmdKABPOS.CommandText = "SELECT * FROM KABPOS " & _
									"WHERE FIRMA = -1"
			cmdKABPOS.CommandType = CommandType.Text
			daKABPOS.SelectCommand = cmdKABPOS
			dtKABPOS = New DataTable
			daKABPOS.Fill(dtKABPOS)
		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
			Return

		Finally

		End Try

		Try
			cbKABPOS = New Odbc.OdbcCommandBuilder(daKABPOS)
			daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
			daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
			daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
			Return
		Finally

		End Try

		cmdKABTL.Parameters.Clear()
		Try
			cmdKABTL.Connection = cnnPGMKAIBS
			cmdKABTL.CommandText = "SELECT * FROM KABTL " & _
									"WHERE FIRMA = -1"
			cmdKABTL.CommandType = CommandType.Text
			daKABTL.SelectCommand = cmdKABTL
			dtKABTL = New DataTable
			daKABTL.Fill(dtKABTL)
		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
			Return

		Finally

		End Try

		Try
			cbKABTL = New Odbc.OdbcCommandBuilder(daKABTL)
			daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
			daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
			daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)
		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
			Return
		Finally

		End Try

        cmdKABEKT.Parameters.Clear()
        Try
			cmdKABEKT.Connection = cnnPGMKAIBS
			cmdKABEKT.CommandText = "SELECT * FROM KABEKT " & _
									"WHERE FIRMA = -1"
			cmdKABEKT.CommandType = CommandType.Text
			daKABEKT.SelectCommand = cmdKABEKT
			dtKABEKT = New DataTable
			daKABEKT.Fill(dtKABEKT)
        Catch ex As Exception
            Dim StackTrace As New StackTrace
            Dim Exception As Exception = ex
            Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
            Return

        Finally

        End Try

		Try
			cbKABEKT = New Odbc.OdbcCommandBuilder(daKABEKT)
			daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
			daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
			daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
			Return
		Finally

		End Try

		' The cost-type adapter follows the same schema-then-builder pattern. Its save commands
		' are the ones L_NR uses after reloading dtKABKOA.
		cmdKABKOA.Parameters.Clear()
		Try
			cmdKABKOA.Connection = cnnPGMKAIBS
			cmdKABKOA.CommandText = "SELECT * FROM KABKOA " & _
									"WHERE FIRMA = -1"
			cmdKABKOA.CommandType = CommandType.Text
			daKABKOA.SelectCommand = cmdKABKOA
			dtKABKOA = New DataTable
			daKABKOA.Fill(dtKABKOA)
		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
			Return

		Finally

		End Try

        Try
            cbKABKOA = New Odbc.OdbcCommandBuilder(daKABKOA)
            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim StackTrace As New StackTrace
            Dim Exception As Exception = ex
            Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
            Return
        Finally

        End Try

		' Keeps the progress bar hidden until L_NR knows how many positions it will process.
		L_PB_ANZ("AUS", 0)

        ' Loads the project and sets IstAuftrag and NK_EP. A negative DollarStatus afterwards
        ' means the project status is archived or the user's KAL_L preference is set, and the form
        ' closes without recalculating.
        L_HOLE_PR()

        If DollarStatus < 0 Then
			Close()
		Else

			' After KAS210.KAS210_HOLE_PA, dtKABPOA becomes the list behind PART, with KEY as the
			' value. L_NR later sets PART.Value per position and reads the NEP and ENTFAELLT cells
			' of the active row.
			KAS210.KAS210_HOLE_PA()
			PART.DataSource = dtKABPOA
			PART.ValueMember = "KEY"
			PART.DisplayMember = "BEZEICHNUNG"

			' L_HOLE_KA fills the grids before L_NR runs, so its share column is computed while
			' PR_GES_B is still 0. L_NR closes the form itself when it finishes.
			L_HOLE_KA()
			L_NR()

            ' Clears the shared position range that L_NR has just used.
            Position_Von = ""
            Position_Bis = ""

            If DollarStatus < 0 Then
                Close()
            Else
            End If

        End If

    End Sub
    ''' <summary>
    ''' Prices the selected positions and accumulates cost-type totals, then saves every table and
    ''' closes the form. For each position it picks the quantity according to KABZG220_MH, and
    ''' L_NR_OZ returns unit hours (STD_VOR), unit price (EP_KAL) and unit cost (EP_KOS). It then
    ''' derives GP_KAL from EP_ZIEL when that is set, otherwise from EP_KAL, and fills EP_FAK.
    ''' Positions whose type is flagged NEP or ENTFAELLT get GP_KAL 0 and book costs only to the NEP
    ''' columns.
    ''' </summary>
    Private Sub L_NR()


        Cursor.Current = Cursors.WaitCursor

        ' A fresh protocol for each run; L_NR_OZ and L_FOVAR add their lines to this table.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))


        Dim cmdKABKOA As New Odbc.OdbcCommand
        Dim STD_VOR As Decimal = 0
        Dim EP_KAL As Decimal = 0
        Dim EP_KOS As Decimal = 0
        Dim ArgZ As Decimal
        Try
            cmdKABKOA.Parameters.Clear()
            cmdKABKOA.Connection = cnnPGMKAIBS
            ' Reloads all cost types of the project, across every group, replacing the
            ' group-filtered table from L_HOLE_KA. L_LEKA returns indexes into this table. ZFANZ
            ' and KAANZ stay bound to the earlier instance, so they do not show the totals
            ' accumulated here.
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA " & _
                                    "WHERE FIRMA = ? AND PROJEKT = ? " &
                                    "ORDER BY NUMMER"

            ' The ODBC provider binds ? markers by position, so parameters must be added in marker
            ' order; their names are not matched.
            cmdKABKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA

            cmdKABKOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdKABKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            ' Without cost types, no entry could be booked, so the run stops after the message.
            ' This path returns before Me.Close is reached.
            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")

                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0

                ASK()
                Exit Sub
            End If

        Catch ex As Exception
            Dim StackTrace As New StackTrace
            Dim Exception As Exception = ex
            Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
            Return

        Finally


        End Try

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Vor-Faktor-Überprüfung Beginn
        ' die Kostenarten blanker neu berechnen, da 'FA' und 'VA' zum 
        ' Überprüfungszeitpunkt noch Werte enthalten können, die bei 
        ' anschließender Änderung der Variablen zu falschen Werten führen.
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If OZ = "" Then
            ' Zeroes every total column before any position adds to it, so a full run rebuilds the
            ' totals from scratch. With a single OZ this block is skipped, and that position's
            ' costs land on top of the stored values.
            Try
				For i = 0 To dtKABKOA.Rows.Count - 1
                    dtKABKOA.Rows(i)("KOS_D") = 0
                    dtKABKOA.Rows(i)("KOS_I") = 0
                    dtKABKOA.Rows(i)("KOS_U") = 0
                    dtKABKOA.Rows(i)("KOS_I") = 0
                    dtKABKOA.Rows(i)("KOS_F") = 0
                    dtKABKOA.Rows(i)("KOS_V") = 0
					dtKABKOA.Rows(i)("KOS_NEP") = 0
					dtKABKOA.Rows(i)("KOS_VA") = 0
                    dtKABKOA.Rows(i)("KOS_FA") = 0
                    dtKABKOA.Rows(i)("KOS_GS") = 0
                    dtKABKOA.Rows(i)("KOS_IST") = 0

                    dtKABKOA.Rows(i)("STUNDEN") = 0
                    dtKABKOA.Rows(i)("STUNDEN_F") = 0
                    dtKABKOA.Rows(i)("STD_VA") = 0
                    dtKABKOA.Rows(i)("STD_FA") = 0
                    dtKABKOA.Rows(i)("STD_GS") = 0
                    dtKABKOA.Rows(i)("STD_IST") = 0
                Next
            Catch ex As Exception
                Dim StackTrace As New StackTrace
                Dim Exception As Exception = ex
                Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
                Return
            Finally
                cmdKABKOA.Dispose()
            End Try
        End If
        ' PR_GES_B collects GP_KAL of the positions priced in this run and, in a whole-project
        ' run, becomes KALKULIERT of the project.
        PR_GES_B = 0
        PR_GES_H = 0

        '*****************************************************************************
        '*                                                                           *
        '*                      Vor-Faktor ohne Positionsposten                      *
        '*                                                                           *
        '*****************************************************************************
        If Nachtrag_Von > 0 And Nachtrag_Bis > 0 Then
            Dim cmdKABPOS As New Odbc.OdbcCommand
            cmdKABPOS.Parameters.Clear()
            Try
                cmdKABPOS.Connection = cnnPGMKAIBS


                ' Positions of the Nachtrag numbers within the given inclusive range. This branch
                ' takes precedence over any OZ range and, unlike the range queries below, does not
                ' filter on KZ_MAS_AUS.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS " & _
                                        "WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? " & _
                                        "AND NACH_NR >= ? AND NACH_NR <= ? " & _
                                        "ORDER BY OZ"
                ' The two NACH_NR parameters fill the two NACH_NR markers in order: first the
                ' lower bound, then the upper.
                cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("NACH_NR", Odbc.OdbcType.Int).Value = Nachtrag_Von
                cmdKABPOS.Parameters.Add("NACH_NR", Odbc.OdbcType.Int).Value = Nachtrag_Bis

                cmdKABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                HITS = dtKABPOS.Rows.Count
                L_PB_ANZ("EIN", HITS)
            Catch ex As Exception
                Dim StackTrace As New StackTrace
                Dim Exception As Exception = ex
                Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
                Return
            Finally
                cmdKABPOS.Dispose()
            End Try
            '*****************************************************************************
            '*                                                                           *
            '*                      Vor-Faktor ab Position bis Position                  *
            '*                                                                           *
            '*****************************************************************************
        Else
            ' OZ range, inclusive at both ends and compared as strings, limited to positions whose
            ' KZ_MAS_AUS is "F" or NULL.
            If Position_Von <> "" And Position_Bis <> "" Then

                Dim cmdKABPOS As New Odbc.OdbcCommand
                cmdKABPOS.Parameters.Clear()
                Try
                    cmdKABPOS.Connection = cnnPGMKAIBS
                    cmdKABPOS.CommandText = "SELECT * FROM KABPOS " & _
                                            "WHERE FIRMA = ? AND PROJEKT = ? AND (OZ >= ? AND OZ <= ?) AND KZ_STUFE = ? " & _
                                            "AND (KZ_MAS_AUS = ? OR KZ_MAS_AUS IS NULL) " & _
                                            "ORDER BY OZ"
                    cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = Position_Von
                    cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = Position_Bis
                    DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                    cmdKABPOS.Parameters.Add("KZ_MAS_AUS", Odbc.OdbcType.Char).Value = "F"
                    cmdKABPOS.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmdKABPOS
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                    HITS = dtKABPOS.Rows.Count
                    L_PB_ANZ("EIN", HITS)
                Catch ex As Exception
                    Dim StackTrace As New StackTrace
                    Dim Exception As Exception = ex
                    Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
                    Return
                Finally
                    cmdKABPOS.Dispose()
                End Try
                '*****************************************************************************
                '*                                                                           *
                '*                     Vor-Faktor ab erste Position                          *
                '*                                                                           *
                '*****************************************************************************
            Else

                ' Whole project: every position with KZ_STUFE false and KZ_MAS_AUS "F" or NULL.
                If OZ = "" And Position_Von = "" Then
                    Dim cmdKABPOS As New Odbc.OdbcCommand
                    cmdKABPOS.Parameters.Clear()
                    Try
                        cmdKABPOS.Connection = cnnPGMKAIBS
                        cmdKABPOS.CommandText = "SELECT * FROM KABPOS " & _
                                                "WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? " & _
                                                "AND (KZ_MAS_AUS = ? OR KZ_MAS_AUS IS NULL) " & _
                                                "ORDER BY OZ"
                        cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        ' OZ > this fixed literal is a string comparison, so any position whose OZ
                        ' sorts at or below it is left out.
                        cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                        DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                        cmdKABPOS.Parameters.Add("KZ_MAS_AUS", Odbc.OdbcType.Char).Value = "F"
                        cmdKABPOS.CommandType = CommandType.Text
                        daKABPOS.SelectCommand = cmdKABPOS
                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)
                        HITS = dtKABPOS.Rows.Count
                        L_PB_ANZ("EIN", HITS)
                    Catch ex As Exception
                        Dim StackTrace As New StackTrace
                        Dim Exception As Exception = ex
                        Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
                        Return
                    Finally
                        cmdKABPOS.Dispose()
                    End Try
                    '*****************************************************************************
                    '*                                                                           *
                    '*                     Vor-Faktor für einzelne Ozs                           *
                    '*                                                                           *
                    '*****************************************************************************
                Else
                    If Position_Von <> "" And Position_Bis <> "" Then
                        Dim cmdKABPOS As New Odbc.OdbcCommand
                        cmdKABPOS.Parameters.Clear()
                        Try
                            cmdKABPOS.Connection = cnnPGMKAIBS
                            cmdKABPOS.CommandText = "SELECT * FROM KABPOS " & _
                                                    "WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ?  AND OZ <= ? AND KZ_STUFE = ?"

                            cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = Position_Von
                            cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = Position_Bis
                            DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                            cmdKABPOS.CommandType = CommandType.Text
                            daKABPOS.SelectCommand = cmdKABPOS
                            dtKABPOS = New DataTable
                            daKABPOS.Fill(dtKABPOS)
                            HITS = dtKABPOS.Rows.Count
                            L_PB_ANZ("EIN", HITS)
                        Catch ex As Exception
                            Dim StackTrace As New StackTrace
                            Dim Exception As Exception = ex
                            Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
                            Return
                        Finally
                            cmdKABPOS.Dispose()
                        End Try
                    Else
                        Dim cmdKABPOS As New Odbc.OdbcCommand
                        cmdKABPOS.Parameters.Clear()
                        Try
                            cmdKABPOS.Connection = cnnPGMKAIBS
                            ' A single position by exact OZ, without the KZ_STUFE or KZ_MAS_AUS
                            ' filters.
                            cmdKABPOS.CommandText = "SELECT * FROM KABPOS " & _
                                                    "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                            cmdKABPOS.CommandType = CommandType.Text
                            daKABPOS.SelectCommand = cmdKABPOS
                            dtKABPOS = New DataTable
                            daKABPOS.Fill(dtKABPOS)
                            HITS = dtKABPOS.Rows.Count
                            L_PB_ANZ("EIN", HITS)
                        Catch ex As Exception
                            Dim StackTrace As New StackTrace
                            Dim Exception As Exception = ex
                            Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
                            Return
                        Finally
                            cmdKABPOS.Dispose()
                        End Try
                    End If
                End If
            End If
        End If
		iBS_SetStatusText("Nachrechnung aktiv...")
		Refresh()

		' Steps the progress bar every N rows, where N comes from the same count bands L_PB_ANZ
		' uses for the maximum, so the bar fills about once. For example, 300 rows give N = 50 and
		' a maximum of round(300/50 - 1) = 5, with steps at i = 50, 100, 150, 200 and 250. Under
		' 50 rows ANZEIGER stays 0, so every row after the first steps.
		Dim ANZEIGER As Integer = 0
		For i = 0 To dtKABPOS.Rows.Count - 1
			If dtKABPOS.Rows.Count < 50 Then
				ANZEIGER = 0
			ElseIf dtKABPOS.Rows.Count < 100 Then
				ANZEIGER = i Mod 10
			ElseIf dtKABPOS.Rows.Count < 500 Then
				ANZEIGER = i Mod 50
			ElseIf dtKABPOS.Rows.Count < 1000 Then
				ANZEIGER = i Mod 100
			ElseIf dtKABPOS.Rows.Count < 2000 Then
				ANZEIGER = i Mod 200
			ElseIf dtKABPOS.Rows.Count < 3000 Then
				ANZEIGER = i Mod 300
			ElseIf dtKABPOS.Rows.Count < 4000 Then
				ANZEIGER = i Mod 400
			ElseIf dtKABPOS.Rows.Count < 5000 Then
				ANZEIGER = i Mod 500
			Else
				ANZEIGER = i Mod 1000
			End If

			If ANZEIGER = 0 And i > 0 Then
				UPB.PerformStep()
				iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
				Refresh()
			End If

			Dim drKABPOS As DataRow = dtKABPOS.Rows(i)

			' Splits the OZ using the G_OZ* level widths. G_DROZ, passed here, is the label that
			' protocol lines use for this position.
			KAS113.KAS113_LSHIFT(CStr(dtKABPOS.Rows(i)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

			' Quantity used for costing. For modes other than "LV" and "VA", the measured
			' quantities from L_KABMED are used, falling back to SF_MENGE when they sum to 0.
			Dim LVM As Decimal
			If KABZG220_MH = "LV" Then
				LVM = iBSDec(dtKABPOS.Rows(i)("LV_MENGE"))
			ElseIf KABZG220_MH = "VA" Then
				LVM = iBSDec(dtKABPOS.Rows(i)("VA_MENGE"))
			Else
				L_KABMED(drKABPOS("OZ"), LVM)
				If LVM = 0 Then
					LVM = iBSDec(dtKABPOS.Rows(i)("SF_MENGE"))
				End If
			End If

			' Passed to L_NR_OZ as the position factor. It multiplies each cost entry's factor
			' only when VerbindungsOffizier is "Mit Positionsfaktoren" and the value is nonzero.
			Dim SCHÜTTELN As Decimal = iBSDec(dtKABPOS.Rows(i)("SCHUETTELN"))
			' BAR_22
			ka_gruppe = iBSStr(dtKABPOS.Rows(i)("GRUPPE")).Trim
			If ka_gruppe = "" Then ka_gruppe = "A"

			Try
				' The position's type is selected in PART, and the NEP and ENTFAELLT flags of
				' PART.ActiveRow pick the branch. Any exception in this block goes to the Catch
				' below.
				PART.Value = iBSStr(dtKABPOS.Rows(i)("POSART")).Trim
				If iBSBool(PART.ActiveRow.Cells("NEP").Value) Or iBSBool(PART.ActiveRow.Cells("ENTFAELLT").Value) Then
					' NEP or ENTFAELLT: no total price. L_NR_OZ receives quantity 0 and gets the
					' real quantity through the NEP argument. Cost entries then add nothing to the
					' normal columns and book only to KOS_NEP, or to KOS_FA/STD_FA in "FA" mode,
					' or nowhere in "VA" mode.
					dtKABPOS.Rows(i)("GP_KAL") = 0
					ArgZ = LVM
					L_NR_OZ(dtKABPOS.Rows(i)("OZ"), STD_VOR, EP_KAL, EP_KOS, 0, SCHÜTTELN, ArgZ)
					' NK_EP 1 rounds the unit price to one decimal, half away from zero: 12.345
					' becomes 12.3, and 12.35 becomes 12.4.
					If NK_EP = 1 Then
						EP_KAL = Math.Round(EP_KAL * 1, 1, MidpointRounding.AwayFromZero)
					End If
					dtKABPOS.Rows(i)("EP_KAL") = EP_KAL
					dtKABPOS.Rows(i)("STD_VOR") = STD_VOR
					dtKABPOS.Rows(i)("EP_KOS") = EP_KOS
				Else
					' For percent units, the quantity is divided by 100 before costing; for
					' example, LV_MENGE 5 with DIM "%" costs 0.05 units. "pro" and "proz" match in
					' any letter case, while "%" must match exactly.
					If iBSStr(dtKABPOS.Rows(i)("DIM")).Trim = "%" Or iBSStr(dtKABPOS.Rows(i)("DIM")).Trim.ToLower = "pro" Or iBSStr(dtKABPOS.Rows(i)("DIM")).Trim.ToLower = "proz" Then
						LVM = LVM / 100
					End If
					' ArgZ 0 tells L_NR_OZ that no NEP quantity applies, so only the normal
					' columns are booked.
					ArgZ = 0
					L_NR_OZ(dtKABPOS.Rows(i)("OZ"), STD_VOR, EP_KAL, EP_KOS, LVM, SCHÜTTELN, ArgZ)
					If NK_EP = 1 Then
						EP_KAL = Math.Round(EP_KAL * 1, 1, MidpointRounding.AwayFromZero)
					End If
					dtKABPOS.Rows(i)("EP_KAL") = EP_KAL
					dtKABPOS.Rows(i)("STD_VOR") = STD_VOR
					' When the loaded table has no EP_KOS column the assignment fails; the column
					' is then added to the database table as NUMBER(14,2) and to the table in
					' memory for this run.
					Try
						dtKABPOS.Rows(i)("EP_KOS") = EP_KOS
					Catch ex As Exception

						Dim cmdKABPOS As New Odbc.OdbcCommand
						cmdKABPOS.Parameters.Clear()
						cmdKABPOS.Connection = cnnPGMKAIBS
						cmdKABPOS.CommandText = "ALTER TABLE KABPOS ADD (EP_KOS NUMBER(14,2))"
						cmdKABPOS.CommandType = CommandType.Text
						cmdKABPOS.ExecuteNonQuery()
						dtKABPOS.Columns.Add("EP_KOS", GetType(Decimal))
						dtKABPOS.Rows(i)("EP_KOS") = EP_KOS
					End Try

					AnzahlMO += 1
					' GP_KAL always uses LV_MENGE, whatever the mode, and applies the percent
					' division separately. For example, EP_KAL 12.50 and LV_MENGE 8 give 100.00,
					' or 1.00 with DIM "%". A nonzero EP_ZIEL replaces EP_KAL in this product and
					' counts toward AnzahlZielEP.
					If iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) = 0 Then
						dtKABPOS.Rows(i)("GP_KAL") = Math.Round(iBSDec(dtKABPOS.Rows(i)("EP_KAL")) * iBSDec(dtKABPOS.Rows(i)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
						If iBSStr(dtKABPOS.Rows(i)("DIM")).Trim = "%" Or iBSStr(dtKABPOS.Rows(i)("DIM")).Trim.ToLower = "pro" Or iBSStr(dtKABPOS.Rows(i)("DIM")).Trim.ToLower = "proz" Then
							dtKABPOS.Rows(i)("GP_KAL") = Math.Round(iBSDec(dtKABPOS.Rows(i)("GP_KAL")) / 100, 2, MidpointRounding.AwayFromZero)
						End If
					Else
						dtKABPOS.Rows(i)("GP_KAL") = Math.Round(iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) * iBSDec(dtKABPOS.Rows(i)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
						AnzahlZielEP += 1
						If iBSStr(dtKABPOS.Rows(i)("DIM")).Trim = "%" Or iBSStr(dtKABPOS.Rows(i)("DIM")).Trim.ToLower = "pro" Or iBSStr(dtKABPOS.Rows(i)("DIM")).Trim.ToLower = "proz" Then
							AnzahlMO += 1
							dtKABPOS.Rows(i)("GP_KAL") = Math.Round(iBSDec(dtKABPOS.Rows(i)("GP_KAL")) / 100, 2, MidpointRounding.AwayFromZero)
						End If
					End If

					' In "FA" mode, the invoiced total and the actual hours follow the costing
					' quantity LVM, already divided for percent units. Their unit values come from
					' EP_FAK and the STD_VOR just stored.
					If KABZG220_MH = "FA" Then
						AnzahlMO += 2
						dtKABPOS.Rows(i)("GP_FAK") = Math.Round(iBSDec(dtKABPOS.Rows(i)("EP_FAK")) * LVM, 2, MidpointRounding.AwayFromZero)
						dtKABPOS.Rows(i)("STD_IST") = Math.Round(iBSDec(dtKABPOS.Rows(i)("STD_VOR")) * LVM, 2, MidpointRounding.AwayFromZero)
					End If
					PR_GES_B += iBSDec(dtKABPOS.Rows(i)("GP_KAL"))
				End If
			Catch ex As Exception
				' Any exception while pricing this position lands here. The row keeps GP_KAL 0 and
				' adds nothing to PR_GES_B, and one counted protocol line reports its POSART as
				' undefined.
				dtKABPOS.Rows(i)("GP_KAL") = 0
				drPROTO = dtPROTO.NewRow
				drPROTO("TEXT") = G_DROZ & "<--Bei dieser Position ist die Positionsart '" & iBSStr(dtKABPOS.Rows(i)("POSART")).Trim & "' nicht definiert!"
				dtPROTO.Rows.Add(drPROTO)
				AnzahlFehler += 1
			End Try

			' EP_FAK follows the target price when EP_ZIEL is set, and the calculated price
			' otherwise. For a project that is not an order, it is overwritten whenever that
			' source is nonzero; for an order it is filled only while still 0, so an existing
			' value survives. This runs for every row, including rows that went through the Catch
			' above.
			If iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) = 0 Then
				If Not IstAuftrag And iBSDec(dtKABPOS.Rows(i)("EP_KAL")) <> 0 Then
					dtKABPOS.Rows(i)("EP_FAK") = iBSDec(dtKABPOS.Rows(i)("EP_KAL"))
				End If
				If iBSDec(dtKABPOS.Rows(i)("EP_FAK")) = 0 Then
					dtKABPOS.Rows(i)("EP_FAK") = iBSDec(dtKABPOS.Rows(i)("EP_KAL"))
				End If
			Else
				If Not IstAuftrag And iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) <> 0 Then
					dtKABPOS.Rows(i)("EP_FAK") = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL"))
				End If
				If iBSDec(dtKABPOS.Rows(i)("EP_FAK")) = 0 Then
					dtKABPOS.Rows(i)("EP_FAK") = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL"))
				End If
			End If

		Next

			' Saves in a fixed order: cost types first, then the KABTL table last loaded by
			' L_NR_OZ (earlier ones were saved inside L_NR_OZ), then positions, then the project.
			' A failed save shows a message, and the run continues with the next table.
			iBS_SetStatusText("Kostenarten speichern...")
			Refresh()
			Try

				daKABKOA.Update(dtKABKOA)

			Catch ex As Exception
				ASKText = ""
				UFModule.PutItemID(ASKText, "T0", "Die Kostenart konnte nicht gespeichert werden!")
				UFModule.PutItemID(ASKText, "T1", "")
				UFModule.PutItemID(ASKText, "T2", "")
				UFModule.PutItemID(ASKText, "T3", "")
				UFModule.PutItemID(ASKText, "T4", "")
				UFModule.PutItemID(ASKText, "T5", "")

				UFModule.PutItemID(ASKText, "B0", "OK")
				UFModule.PutItemID(ASKText, "B1", "")
				UFModule.PutItemID(ASKText, "B2", "")
				UFModule.PutItemID(ASKText, "B3", "")
				UFModule.PutItemID(ASKText, "B4", "")
				UFModule.PutItemID(ASKText, "B5", "")
				UFModule.PutItemID(ASKText, "BI", "F")
				DollarStatus = 0
				ASK()
			End Try
			iBS_SetStatusText("Teilleistungen speichern...")
			Refresh()
			Try

				daKABTL.Update(dtKABTL)

			Catch ex As Exception
				ASKText = ""
				UFModule.PutItemID(ASKText, "T0", "Die aktuelle Teilleistung konnte nicht gespeichert werden!")
				UFModule.PutItemID(ASKText, "T1", "")
				UFModule.PutItemID(ASKText, "T2", "")
				UFModule.PutItemID(ASKText, "T3", "")
				UFModule.PutItemID(ASKText, "T4", "")
				UFModule.PutItemID(ASKText, "T5", "")

				UFModule.PutItemID(ASKText, "B0", "OK")
				UFModule.PutItemID(ASKText, "B1", "")
				UFModule.PutItemID(ASKText, "B2", "")
				UFModule.PutItemID(ASKText, "B3", "")
				UFModule.PutItemID(ASKText, "B4", "")
				UFModule.PutItemID(ASKText, "B5", "")
				UFModule.PutItemID(ASKText, "BI", "F")
				DollarStatus = 0
				ASK()
			End Try
			iBS_SetStatusText("Positionen speichern...")
			Refresh()
			Try

				daKABPOS.Update(dtKABPOS)

			Catch ex As Exception
				ASKText = ""
				UFModule.PutItemID(ASKText, "T0", "Die aktuelle Position konnte nicht gespeichert werden!")
				UFModule.PutItemID(ASKText, "T1", "")
				UFModule.PutItemID(ASKText, "T2", "")
				UFModule.PutItemID(ASKText, "T3", "")
				UFModule.PutItemID(ASKText, "T4", "")
				UFModule.PutItemID(ASKText, "T5", "")

				UFModule.PutItemID(ASKText, "B0", "OK")
				UFModule.PutItemID(ASKText, "B1", "")
				UFModule.PutItemID(ASKText, "B2", "")
				UFModule.PutItemID(ASKText, "B3", "")
				UFModule.PutItemID(ASKText, "B4", "")
				UFModule.PutItemID(ASKText, "B5", "")
				UFModule.PutItemID(ASKText, "BI", "F")
				DollarStatus = 0
				ASK()
			End Try

			' Needs the project row loaded by L_HOLE_PR; only a whole-project run sets the total.
			If OZ = "" And Position_Von = "" And Not (Nachtrag_Von > 0 And Nachtrag_Bis > 0) Then
				dtKABPRO.Rows(0)("KALKULIERT") = PR_GES_B
			End If
			Try

				daKABPRO.Update(dtKABPRO)

			Catch ex As Exception

				Dim StackTrace As New StackTrace
				Dim Exception As Exception = ex
				Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
			Finally

			End Try


			iBS_SetStatusText("")
			Refresh()
			Cursor.Current = Cursors.Arrow
			L_PB_ANZ("AUS", 0)
			Cursor.Current = Cursors.Arrow

        ' The protocol is offered before Close, while the project row that L_ANZFE prints is still
        ' loaded.
        If AnzahlFehler > 0 Then
            L_ANZFE()
        End If


        ' The form closes itself when the run is done, and FormClosed then closes both
        ' connections.
        Me.Close()

    End Sub
    ''' <summary>
    ''' Prices one position from its KABTL rows and their KABEKT cost entries. For each entry it
    ''' builds an overall factor from the factors and performances of the KABTL row and the entry.
    ''' It then looks up the cost type and adds hours and costs to that cost type's row in dtKABKOA
    ''' according to KABZG220_MH. _std, _epk and _kos return per-unit sums that L_NR stores as
    ''' STD_VOR, EP_KAL and EP_KOS. _lvm is the quantity for the cost-type totals; when it is 0,
    ''' _lvm_nep supplies the quantity for the NEP columns instead.
    ''' </summary>
    Private Sub L_NR_OZ(ByRef _oz As String, ByRef _std As Decimal, ByRef _epk As Decimal, ByRef _kos As Decimal, ByRef _lvm As Decimal, ByVal _pfa As Decimal, ByRef _lvm_nep As Decimal)
        ' The outputs start at 0, so a position without KABTL rows, or one whose read fails,
        ' returns zeros.
        _std = 0
        _epk = 0
        _kos = 0

        Dim FAKg As Decimal
        Dim FAKe As Decimal
        Dim LEg As Decimal
        Dim LVMe As Decimal
        Dim LVMG As Decimal
        Dim KFAKg As Decimal
        Dim MLg As Decimal
        Dim STDs As Decimal
        Dim KFAKa As Decimal
        Dim ZFAKa As Decimal
        Dim BFAKa As Decimal
        Dim FAa As String
        Dim Lei_a As String
        Dim FAe As String
        Dim Lei_e As String
        Dim STDa As Decimal
        Dim STDanep As Decimal
        Dim KOSa As Decimal
        Dim KOSanep As Decimal
        Dim EPKa As Decimal
        Dim EPKs As Decimal
        Dim STDt As Decimal
        Dim EPKt As Decimal
        Dim KOSt As Decimal


        Dim MIT_FAK As String = "T"
        Dim MIT_LEI As String = "T"
        Dim ARA As String = ""
        Dim KAa As String = ""
        Dim TL_K As String = ""

        '********************************************************************************************
        '*                                                                                          *
        '*               Teilleistungen einlesen und einzeln abrechnen                              *
        '*                                                                                          *
        '********************************************************************************************
        Dim cmdKABTL As New Odbc.OdbcCommand
        Dim cmdKABEKT As New Odbc.OdbcCommand
        Dim iKO As Int32
        Try
            cmdKABTL.Connection = cnnPGMKAIBS
            ' KABTL rows of this position, in NR order. daKABTL.SelectCommand is replaced for each
            ' position, while its save commands still come from L_START.
            cmdKABTL.CommandText = "SELECT * FROM KABTL " & _
                                    "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? " & _
                                    "ORDER BY NR ASC"
            cmdKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmdKABTL.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmdKABTL
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            If dtKABTL.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim StackTrace As New StackTrace
            Dim Exception As Exception = ex
            Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
            Return

        Finally
            cmdKABTL.Dispose()

        End Try


        ''''''''''''''''''''''''''''''''''''''
        ' Summenfelder zurücksetzen
        ''''''''''''''''''''''''''''''''''''''
        AnzahlTL += dtKABTL.Rows.Count

        STDa = 0
        KOSa = 0
        EPKs = 0
        iKO = 0

        ' For each KABTL row, STDt, EPKt and KOSt sum its entries; afterwards they are written to
        ' the row's STD, KOS and FOR_01 columns.
        For k = 0 To dtKABTL.Rows.Count - 1
            STDt = 0
            EPKt = 0
            KOSt = 0

            ' The factor formula in RAF is evaluated into LEg; an empty formula keeps the stored
            ' FAK.
            LEg = iBSDec(dtKABTL.Rows(k)("FAK"))
            FAa = iBSStr(dtKABTL.Rows(k)("RAF")).Trim
            L_FOVAR(_oz, FAa, LEg)
            dtKABTL.Rows(k)("FAK") = LEg
            ' The performance formula in RAL is evaluated into LVMG, and the formula text may be
            ' rewritten in Lei_a.
            LVMG = iBSDec(dtKABTL.Rows(k)("LEI"))
            Lei_a = iBSStr(dtKABTL.Rows(k)("RAL")).Trim
            L_FOVAR(_oz, Lei_a, LVMG)
            ' A zero result becomes 1 so it can later divide FAKg. Otherwise LVMG takes the stored
            ' LEI rather than the formula result.
            If LVMG = 0 Then
                LVMG = 1
			Else
                LVMG = iBSDec(dtKABTL.Rows(k)("LEI"))
			End If
			dtKABTL.Rows(k)("LEI") = LVMG

            ''''''''''''''''''''''''''''''''''''''
            ' Kostenarten zur Teilleistung, lesen
            ''''''''''''''''''''''''''''''''''''''

            Try
                cmdKABEKT.Parameters.Clear()
                cmdKABEKT.Connection = cnnPGMKAIBS
                ' Cost entries of this KABTL row, matched by TL equal to the row's NR and ordered
                ' by NR.
                cmdKABEKT.CommandText = "SELECT * FROM KABEKT " & _
                                        "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? " & _
										"ORDER BY NR ASC"
                cmdKABEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdKABEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdKABEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                cmdKABEKT.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSInt(dtKABTL.Rows(k)("NR"))
                cmdKABEKT.CommandType = CommandType.Text
                daKABEKT.SelectCommand = cmdKABEKT
                dtKABEKT = New DataTable
                daKABEKT.Fill(dtKABEKT)

            Catch ex As Exception
                Dim StackTrace As New StackTrace
                Dim Exception As Exception = ex
                Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
                ' A failed read leaves the loop over KABTL rows, so the remaining rows of this
                ' position are neither priced nor saved.
                Exit For

            Finally
                cmdKABEKT.Dispose()

            End Try

            If dtKABEKT.Rows.Count > 0 Then
				AnzahlEK += dtKABEKT.Rows.Count
				For k1 = 0 To dtKABEKT.Rows.Count - 1
					KAa = iBSStr(dtKABEKT.Rows(k1)("KA")).Trim
					' Finds the cost type by the position's group and the entry's KA number; the
					' row index comes back in iKO.
					L_LEKA(ka_gruppe, KAa, iKO)
                    ' When no match is found, the entry loop is left after the message, because
                    ' iKO then equals the row count and would index past dtKABKOA. The KABTL row
                    ' still receives the sums of the entries priced before it.
                    If DollarStatus < 0 Then
                        ASKText = ""
						UFModule.PutItemID(ASKText, "T0", "Die Kostenart '" & KAa & "' [Gruppe=" & ka_gruppe & "] 'ist nicht vorhanden!")
						UFModule.PutItemID(ASKText, "T1", "Position: " & _oz)
						UFModule.PutItemID(ASKText, "T2", "")
                        UFModule.PutItemID(ASKText, "T3", "")
                        UFModule.PutItemID(ASKText, "T4", "")
                        UFModule.PutItemID(ASKText, "T5", "")

                        UFModule.PutItemID(ASKText, "B0", "OK")
                        UFModule.PutItemID(ASKText, "B1", "")
                        UFModule.PutItemID(ASKText, "B2", "")
                        UFModule.PutItemID(ASKText, "B3", "")
                        UFModule.PutItemID(ASKText, "B4", "")
                        UFModule.PutItemID(ASKText, "B5", "")
                        UFModule.PutItemID(ASKText, "BI", "F")
                        DollarStatus = 0
						ASK()
                        Exit For
                    End If

                    ' Cost-type data: the rate ML and the factors KFAK, ZFAK and BFAK. STDs, ML
                    ' times BFAK, turns hours into the BFAK-based amount in the hours branch.
                    ARA = iBSStr(dtKABKOA.Rows(iKO)("ART")).Trim
                    MLg = iBSDec(dtKABKOA.Rows(iKO)("ML"))
                    KFAKa = iBSDec(dtKABKOA.Rows(iKO)("KFAK"))
                    ZFAKa = iBSDec(dtKABKOA.Rows(iKO)("ZFAK"))
                    BFAKa = iBSDec(dtKABKOA.Rows(iKO)("BFAK"))

                    AnzahlMO += 1
                    STDs = Math.Round(MLg * BFAKa, 2, MidpointRounding.AwayFromZero)

                    ''''''''''''''''''''''''''''''''''''''
                    ' Faktor zur Teilleistung, rechnen
                    ''''''''''''''''''''''''''''''''''''''
                    FAKe = iBSDec(dtKABEKT.Rows(k1)("FAK"))
                    ' Entry factor: the result of the RAF formula, or the stored FAK when the
                    ' formula is empty.
                    FAe = iBSStr(dtKABEKT.Rows(k1)("RAF")).Trim
                    L_FOVAR(_oz, FAe, FAKe)

                    ' The entry's performance formula is evaluated only for its text in Lei_e,
                    ' which may be written back. The value of LVMe is re-read from the stored LEI
                    ' below.
                    LVMe = iBSDec(dtKABEKT.Rows(k1)("LEI"))
                    Lei_e = iBSStr(dtKABEKT.Rows(k1)("RAL")).Trim
                    L_FOVAR(_oz, Lei_e, LVMe)
                    If LVMe = 0 Then LVMe = 1


                    ''''''''''''''''''''''''''''''''''''''''''''''
                    ' Komplexe Kostenart mit LEI und FAK -> P108
                    ''''''''''''''''''''''''''''''''''''''''''''''
                    If iBSStr(dtKABEKT.Rows(k1)("KOF")) = "" Then
                        ' An empty KOF counts as multiplier 1.
                        KFAKg = 1
                    Else
                        KFAKg = iBSDec(dtKABEKT.Rows(k1)("KOF"))
                    End If
                    ' LVMe is the stored LEI, with 0 taken as 1 so the divisor of FAKg is never
                    ' zero.
                    LVMe = iBSDec(dtKABEKT.Rows(k1)("LEI"))
                    If LVMe = 0 Then
                        LVMe = 1
                    End If

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' Die Vorfaktoren als Faktor beibehalten -> P108
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    MIT_FAK = "T"
                    ' A cost type with MIT_FAK false ignores the KABTL factor (LEg becomes 1).
                    ' With MIT_LEI false it ignores the KABTL performance (LVMG becomes 1).
                    If Not GL.iBSBool(dtKABKOA.Rows(iKO)("MIT_FAK")) Then
                        MIT_FAK = "F"
                    End If
                    MIT_LEI = "T"
                    If Not GL.iBSBool(dtKABKOA.Rows(iKO)("MIT_LEI")) Then
                        MIT_LEI = "F"
                    End If
                    If MIT_FAK = "F" Then
                        LEg = 1
                    End If
                    If MIT_LEI = "F" Then
                        LVMG = 1
                    End If
                    AnzahlMO += 1
                    ' Overall factor = KABTL factor times entry factor times KOF, divided by KABTL
                    ' performance times entry performance, rounded to 10 decimals. For example,
                    ' LEg 2, FAKe 1.5, KOF 1, LVMG 4 and LVMe 1 give 0.75; with MIT_LEI false the
                    ' divisor becomes 1 and the result is 3.
                    FAKg = Math.Round((LEg * FAKe * KFAKg) / (LVMG * LVMe), 10, MidpointRounding.AwayFromZero)
                    ' A zero overall factor is logged only when the company description contains
                    ' the fixed substring tested here. Otherwise it passes silently, and the entry
                    ' adds zero hours and zero cost.
                    If FAKg = 0 Then
                        If AppVar.BEZ_FIRMA.ToLower.IndexOf("jung") >= 0 Then

                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = G_DROZ & ": Bei der Teilleistung '" & iBSInt(dtKABEKT.Rows(k1)("TL")) & "/" & iBSInt(dtKABEKT.Rows(k1)("NR")) & "' ist der Gesamtfaktor = 0!. Bitte überprüfen!!"
                            dtPROTO.Rows.Add(drPROTO)
                            AnzahlFehler += 1
                        End If
                    End If

                    ''''''''''''''''''''''''''''''''''''''''''''''
                    ' Die Leistung wieder zurück setzen -> P108
                    ''''''''''''''''''''''''''''''''''''''''''''''
                    LEg = iBSDec(dtKABTL.Rows(k)("FAK"))

                    ' LEg and LVMG are restored from the KABTL row because the MIT_FAK/MIT_LEI
                    ' overrides apply only to the current cost type. The next entry must start
                    ' from the row's own values.
                    If iBSDec(dtKABTL.Rows(k)("LEI")) = 0 Then
						LVMG = 1
					Else
                        LVMG = iBSDec(dtKABTL.Rows(k)("LEI"))
					End If

					' Positionsfaktoren berücksichtigen '''''''''''''''''''''''''''''''''''''''''''''
					If VerbindungsOffizier = "Mit Positionsfaktoren" Then
						' A zero position factor leaves FAKg unchanged instead of zeroing it. For
						' example, FAKg 0.75 with SCHUETTELN 1.2 becomes 0.9, rounded to 6
						' decimals.
						If _pfa = 0 Then
						Else
							AnzahlMO += 1
							FAKg = Math.Round(FAKg * _pfa, 6, MidpointRounding.AwayFromZero)
						End If
					End If


					' Cost types of ART "S" are hour-based: the entry's STD hours are scaled by
					' the factor and priced at the rate ML.
					If ARA = "S" Then
						AnzahlMO += 4
						' Example: STD 0.5 and FAKg 0.75 give STDa 0.375. With ML 40 and quantity
						' 10, KOSa is 150.00; with ZFAK 1.1 and KFAK 1, EPKa is 16.50; with BFAK
						' 1.2, STDs is 48.00 and EPKs 18.00.
						STDa = Math.Round(iBSDec(dtKABEKT.Rows(k1)("STD")) * FAKg, 4, MidpointRounding.AwayFromZero)
						KOSa = Math.Round(STDa * MLg * _lvm, 2, MidpointRounding.AwayFromZero)
                        KOSanep = 0
                        STDanep = 0

                        ' Both conditions hold only for NEP or ENTFAELLT positions, because L_NR
                        ' passes a nonzero NEP quantity only together with quantity 0.
                        If _lvm = 0 And _lvm_nep <> 0 Then
							KOSanep = Math.Round(STDa * MLg * _lvm_nep, 2, MidpointRounding.AwayFromZero)
							STDanep = Math.Round(STDa * _lvm_nep, 2, MidpointRounding.AwayFromZero)
						End If

						EPKa = Math.Round(STDa * MLg * ZFAKa * KFAKa, 2, MidpointRounding.AwayFromZero)
						EPKs = Math.Round(STDa * STDs, 2, MidpointRounding.AwayFromZero)

						' Each mode fills its own column set. In "FA" mode, NEP costs and hours
						' join the FA columns; in "VA" mode they are not booked at all. Otherwise
						' KOS_U and KOS_D both receive KOSa, NEP costs go to KOS_NEP, and STUNDEN
						' gets no NEP hours.
						If KABZG220_MH = "FA" Then
							dtKABKOA.Rows(iKO)("KOS_FA") = iBSDec(dtKABKOA.Rows(iKO)("KOS_FA")) + KOSa + KOSanep
							dtKABKOA.Rows(iKO)("STD_FA") = iBSDec(dtKABKOA.Rows(iKO)("STD_FA")) + Math.Round(STDanep + STDa * _lvm, 2, MidpointRounding.AwayFromZero)
							AnzahlMO += 1
						ElseIf KABZG220_MH = "VA" Then
							dtKABKOA.Rows(iKO)("KOS_VA") = iBSDec(dtKABKOA.Rows(iKO)("KOS_VA")) + KOSa
							AnzahlMO += 1
							dtKABKOA.Rows(iKO)("STD_VA") = iBSDec(dtKABKOA.Rows(iKO)("STD_VA")) + Math.Round(STDa * _lvm, 2, MidpointRounding.AwayFromZero)
						Else
							dtKABKOA.Rows(iKO)("KOS_U") = iBSDec(dtKABKOA.Rows(iKO)("KOS_U")) + KOSa
							AnzahlMO += 2
							dtKABKOA.Rows(iKO)("STUNDEN") = iBSDec(dtKABKOA.Rows(iKO)("STUNDEN")) + Math.Round(STDa * _lvm, 2, MidpointRounding.AwayFromZero)
							dtKABKOA.Rows(iKO)("KOS_D") = iBSDec(dtKABKOA.Rows(iKO)("KOS_D")) + KOSa
							dtKABKOA.Rows(iKO)("KOS_NEP") = iBSDec(dtKABKOA.Rows(iKO)("KOS_NEP")) + KOSanep
						End If

					Else
						' Other cost types carry an amount KOS per unit instead of hours. STDa is
						' 0, the cost is KOS times FAKg times the quantity, EPKa uses KFAK only,
						' and EPKs uses BFAK. For example, KOS 20, FAKg 0.75 and quantity 10 give
						' KOSa 150.00, and with KFAK 1.1 EPKa is 16.50.
						STDa = 0
						AnzahlMO += 3
						KOSa = Math.Round(iBSDec(dtKABEKT.Rows(k1)("KOS")) * FAKg * _lvm, 2, MidpointRounding.AwayFromZero)
						EPKa = Math.Round(iBSDec(dtKABEKT.Rows(k1)("KOS")) * FAKg * KFAKa, 2, MidpointRounding.AwayFromZero)
						EPKs = Math.Round(iBSDec(dtKABEKT.Rows(k1)("KOS")) * FAKg * BFAKa, 2, MidpointRounding.AwayFromZero)
						KOSanep = 0
						If _lvm = 0 And _lvm_nep <> 0 Then
							KOSanep = Math.Round(iBSDec(dtKABEKT.Rows(k1)("KOS")) * FAKg * _lvm_nep, 2, MidpointRounding.AwayFromZero)
						End If

						If KABZG220_MH = "FA" Then
							dtKABKOA.Rows(iKO)("KOS_FA") = iBSDec(dtKABKOA.Rows(iKO)("KOS_FA")) + KOSa + KOSanep
						ElseIf KABZG220_MH = "VA" Then
							dtKABKOA.Rows(iKO)("KOS_VA") = iBSDec(dtKABKOA.Rows(iKO)("KOS_VA")) + KOSa
						Else
							dtKABKOA.Rows(iKO)("KOS_U") = iBSDec(dtKABKOA.Rows(iKO)("KOS_U")) + KOSa
							dtKABKOA.Rows(iKO)("KOS_D") = iBSDec(dtKABKOA.Rows(iKO)("KOS_D")) + KOSa
							dtKABKOA.Rows(iKO)("KOS_NEP") = iBSDec(dtKABKOA.Rows(iKO)("KOS_NEP")) + KOSanep
						End If
					End If

					' The returned sums are per unit and do not include the quantity: _std sums
					' hours, _epk the BFAK-based amounts and _kos the other amounts.
					_std += STDa
					_epk += EPKs
					_kos += EPKa
					KOSt += EPKa
					EPKt += EPKs
					STDt += STDa

					' The entry is written back only when its evaluated factor differs from the
					' stored FAK, or when its stored LEI was 0 (LVMe is then 1). Each write saves
					' dtKABEKT at once, and a failed save ends this position's pricing with the
					' sums reached so far.
					If FAKe = iBSDec(dtKABEKT.Rows(k1)("FAK")) And
						 LVMe = iBSDec(dtKABEKT.Rows(k1)("LEI")) Then
					Else
						dtKABEKT.Rows(k1)("FAK") = FAKe
						dtKABEKT.Rows(k1)("RAF") = FAe
						dtKABEKT.Rows(k1)("LEI") = LVMe
						dtKABEKT.Rows(k1)("RAL") = Lei_e
						Try
							daKABEKT.Update(dtKABEKT)
						Catch ex As Exception
							Dim StackTrace As New StackTrace
							Dim Exception As Exception = ex
							Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
							Return
						End Try
					End If

				Next
			End If

			' The KABTL row stores the sum of EPKs as KOS and its hours as STD. The sum of EPKa
			' goes into FOR_01 as text.
			dtKABTL.Rows(k)("KOS") = EPKt
			dtKABTL.Rows(k)("STD") = STDt
			dtKABTL.Rows(k)("FOR_01") = KOSt.ToString("######0.00")
			' FOR_01 holds at most 10 characters: 9999999.99 fits, but 10000000.00 has 11 and is
			' cleared with a counted protocol line.
			If dtKABTL.Rows(k)("FOR_01").length > 10 Then
				dtKABTL.Rows(k)("FOR_01") = ""
				drPROTO = dtPROTO.NewRow
				drPROTO("TEXT") = G_DROZ & ": " & "Bei der Teilleistung '" & dtKABTL.Rows(k)("NR") & "' ist der TL Betrag eventuell zu hoch [>1000000.00 €]!"
				dtPROTO.Rows.Add(drPROTO)
				AnzahlFehler += 1
			End If

			' P109
            dtKABTL.Rows(k)("FAK") = LEg
            ' Writes back the KABTL factor and performance, together with the formula texts as
            ' L_FOVAR returned them, which may now end in "=result" plus a remark.
            dtKABTL.Rows(k)("RAF") = FAa
            dtKABTL.Rows(k)("RAF") = FAa
            dtKABTL.Rows(k)("LEI") = LVMG
            dtKABTL.Rows(k)("RAL") = Lei_a

            ' Formula texts longer than 80 characters are cut at the first "=", which drops the
            ' appended result and any remark; for example, a text starting "2*3=6.0000" keeps
            ' "2*3". The original and shortened texts both go to the protocol, but only the first
            ' line is counted.
            If FAa.Length > 80 Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & ": " & "Bei der Teilleistung '" & dtKABTL.Rows(k)("NR") & "' wurde der Ansatz für Faktor zu lang [>80 Stellen]!"
                dtPROTO.Rows.Add(drPROTO)
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "-->" & FAa
                dtPROTO.Rows.Add(drPROTO)
                Dim Rechner() As String = FAa.Split("="c)
                FAa = Rechner(0)
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Geändert in -->" & FAa
                dtPROTO.Rows.Add(drPROTO)
                dtKABTL.Rows(k)("RAF") = FAa
                AnzahlFehler += 1
            End If
            If Lei_a.Length > 80 Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & ": " & "Bei der Teilleistung '" & dtKABTL.Rows(k)("NR") & "' wird der Rechenansatz für Leistung zu lang [>80 Stellen]!"
                dtPROTO.Rows.Add(drPROTO)
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "-->" & Lei_a
                dtPROTO.Rows.Add(drPROTO)
                Dim Rechner() As String = Lei_a.Split("="c)
                Lei_a = Rechner(0)
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Geändert in -->" & Lei_a
                dtPROTO.Rows.Add(drPROTO)
                dtKABTL.Rows(k)("RAL") = Lei_a
                AnzahlFehler += 1
            End If
            ' Saves the KABTL table after each row. A failure is only reported, and the loop goes
            ' on.
            Try
                daKABTL.Update(dtKABTL)
            Catch ex As Exception
                Dim StackTrace As New StackTrace
                Dim Exception As Exception = ex
                Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Asks whether to show the protocol; a DollarStatus above 1 after the question ends here.
    ''' Otherwise it writes a text file in TMPDIR named after the user, with a header of time, user
    ''' name, project number and KUBEZ1, then one line per protocol entry, and opens it in Notepad.
    ''' </summary>
    Private Sub L_ANZFE()


        ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Es sind '" & AnzahlFehler & "' Fehler und|oder Warnungen aufgelistet worden!")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")

        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "Nicht anzeigen")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()

        If DollarStatus > 1 Then
            Exit Sub
        End If

        ' File.CreateText overwrites an earlier protocol file of the same user.
        Dim FileNAme As String = TMPDIR & "\Nachrechnung_" & AppVar.BENUTZER & ".txt"

		Dim Datei As System.IO.StreamWriter = System.IO.File.CreateText(FileNAme)
		Datei.Write("Protokoll Projektnachrechnung Teilleistungen: " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf)
        ' Reads the project row that L_HOLE_PR loaded into dtKABPRO.
        Datei.Write("Projekt: " & iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim & vbCrLf & vbCrLf)

		For Each dr As DataRow In dtPROTO.Rows
			Datei.Write(dr("TEXT") & vbCrLf)
		Next
		Datei.Close()
		' Notepad is started without waiting, so L_NR goes on to close the form.
		Process.Start("notepad.exe", FileNAme)

	End Sub
    ''' <summary>
    ''' Evaluates a factor or performance entry. _ein holds a formula, optionally followed by
    ''' "=result", with a remark after the first space; _erg receives the result rounded to 4
    ''' decimals. _ein is rebuilt as the formula, then "=result" when the formula has an operator,
    ''' then the remark. An empty entry leaves both unchanged; a variable error or an evaluation
    ''' error leaves _erg at its incoming value.
    ''' </summary>
    Private Sub L_FOVAR(ByRef _oz As String, ByRef _ein As String, ByRef _erg As Decimal)
        '*********************************************************************
        '*                                                                   *
        '*  - Formel oder Variable prüfen                                    *
        '*  - prüfen ob Variable vorhanden                                   *
        '*  - Formeln auswerten                                              *
        '*  - ungültige Formeln melden                                       *
        '*                                                                   *
        '*********************************************************************

        If _ein = "" Then
            Exit Sub
        End If

        Dim ErgAlt As Decimal
        Dim einspl() As String
        Dim einspl_v() As String
        Dim AdaAlt As String

        If _ein <> "" Then
            ' Decimal commas without a leading digit get a 0 so the evaluator sees a number:
            ' ",5*2" becomes "0,5*2", and "3+,25" becomes "3+0,25".
            If _ein.Substring(0, 1) = "," Then
                _ein = "0" & _ein
            End If
            Dim sb As New System.Text.StringBuilder
            sb.Append(_ein)
            sb.Replace("+,", "+0,")
            sb.Replace("-,", "-0,")
            sb.Replace("*,", "*0,")
            sb.Replace("/,", "/0,")
            sb.Replace(":,", ":0,")
            sb.Replace("(,", "(0,")
            sb.Replace("),", ")0,")
            _ein = sb.ToString()
        End If

		' The incoming value is kept so that any failure below can restore it.
		ErgAlt = _erg
		Dim ECPLUS() As String
		' einspl splits at the first space into formula and remark, and einspl_v splits at every
		' "=". With an "=", the formula is the text before the first one; otherwise it is the text
		' before the first space. For example, "2*3=6.0000 Rest" yields formula "2*3" and remark
		' "Rest".
		einspl = _ein.Split(New Char() {" "c}, 2)
		einspl_v = _ein.Split("="c)
		If _ein.IndexOf("=") < 0 Then
            einspl_v(0) = einspl(0)
        End If
        _ein = einspl_v(0)
        ' AdaAlt keeps the formula as it stood before the KAS210.FOVAR call. Evaluation uses _ein
        ' after that call, while the text written back is rebuilt from AdaAlt.
        AdaAlt = _ein
		' KAS210.FOVAR receives the formula, and its outcome is read from DollarStatus below.
		KAS210.FOVAR(_oz, "", _ein, "")

		' -2 is reported as more than ten variables, and the entry keeps its incoming value.
		If DollarStatus = -2 Then
			ASKText = ""
			UFModule.PutItemID(ASKText, "T0", "Sie haben mehr als '10' Variable eingegeben!")
			UFModule.PutItemID(ASKText, "T1", "")
			UFModule.PutItemID(ASKText, "T2", "")
			UFModule.PutItemID(ASKText, "T3", "")
			UFModule.PutItemID(ASKText, "T4", "")
			UFModule.PutItemID(ASKText, "T5", "")

			UFModule.PutItemID(ASKText, "B0", "OK")
			UFModule.PutItemID(ASKText, "B1", "")
			UFModule.PutItemID(ASKText, "B2", "")
			UFModule.PutItemID(ASKText, "B3", "")
			UFModule.PutItemID(ASKText, "B4", "")
			UFModule.PutItemID(ASKText, "B5", "")
			UFModule.PutItemID(ASKText, "BI", "F")
			DollarStatus = 0
			ASK()
			Exit Sub
		End If

		' -9 ends without a message and also keeps the incoming value.
		If DollarStatus = -9 Then
			Exit Sub
		End If

		rechner1 = New rechnen
		' An entry that is empty after KAS210.FOVAR counts as factor 1.
		If _ein = "" Then
			_erg = 1
			Exit Sub
		End If

		' Only the text up to the first space is evaluated, and it is cut again at any "=" that is
		' not the first character.
		ECPLUS = _ein.Split(" "c)
        Try
            If ECPLUS(0).IndexOf("=") > 0 Then
                einspl_v = ECPLUS(0).Split("="c)
                ECPLUS(0) = einspl_v(0)
            End If
            AnzahlMO += 1
            ' The result is rounded to the same 4 decimals that L_ANZ_YY prints.
            _erg = Math.Round(rechner1.Eval(ECPLUS(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
            ECPLUS(0) = AdaAlt

            ' Rebuilds _ein from AdaAlt, appending "=result" only when it is a formula.
            L_ANZ_YY(ECPLUS(0), CDbl(_erg), _ein)

            ' Reattaches the remark. When the input had no space, einspl has one element, the
            ' index error is swallowed, and no remark is added.
            Try
                _ein = _ein & " " & einspl(1)
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' The protocol shows the text that failed, and _erg falls back to the caller's value.
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = G_DROZ & ": " & "Fehler bei der Auswertung von '" & ECPLUS(0) & "'. Bitte überprüfen!!"
            dtPROTO.Rows.Add(drPROTO)
            AnzahlFehler += 1
            _erg = ErgAlt
        End Try
        Exit Sub

	End Sub
    ''' <summary>
    ''' Builds the text stored for an evaluated entry: a formula gets "=" and the result with four
    ''' decimals appended, a plain number stays as entered, and empty input gives empty output.
    ''' </summary>
    Private Sub L_ANZ_YY(ByVal _ye As String, ByVal _erg As Double, ByRef _ya As String)
        Dim pore As Int32 = 0
        Dim rund As Int32 = 0

        _ya = ""

        '*********************************************************************
        '*                                                                   *
        '*  - prüfen ob eine Zahl eingegeben wurde. Wenn ja = keine Formel!  *
        '*                                                                   *
        '*********************************************************************
        If _ye = "" Then
            _ya = ""
            Exit Sub
        Else

            ' An operator counts only after the first character, so a leading sign is ignored:
            ' "-5" stays "-5", while "2*3" becomes "2*3=6.0000" with separators as the current
            ' culture formats them.
            pore = _ye.IndexOf("+")
            If pore > 0 Then
                rund = rund + pore
            End If
            pore = _ye.IndexOf("-")
            If pore > 0 Then
                rund = rund + pore
            End If
            pore = _ye.IndexOf("*")
            If pore > 0 Then
                rund = rund + pore
            End If
            pore = _ye.IndexOf("/")
            If pore > 0 Then
                rund = rund + pore
            End If
            pore = _ye.IndexOf("^")
            If pore > 0 Then
                rund = rund + pore
            End If

            ' The summed positions serve only to detect whether any operator is present.
            If rund = 0 Then
                _ya = _ye
                Exit Sub

            Else
                _ya = _ye & "=" & _erg.ToString("###,###,###,##0.0000")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns the measured quantity of a position in _lv. It first sums ERG over matching KABMED
    ''' lines on KABMEK sheets flagged AKTIV_KZ with MKZ 3, skipping lines marked "H" or "*". If no
    ''' such line exists, it sums NEU over the KABKTM rows with KTR "0". Any matching KABMED line,
    ''' even one that sums to zero, prevents the fallback, and a failed query is reported and ends
    ''' with the sum reached so far.
    ''' </summary>
    Public Sub L_KABMED(ByVal _oz As String, ByRef _lv As Decimal)
        _lv = 0
        Dim cmdKABMED As New Odbc.OdbcCommand
        cmdKABMED.Parameters.Clear()

        '***************************************************************
        '*                                                             *
        '*  Mengen aus Massenermittlung berechnen                      *
        '*                                                             *
        '***************************************************************
        Try
            cmdKABMED.Connection = cnnPGMKAIBS
            ' Joins each KABMED line to its KABMEK sheet by BLATT. DISTINCT removes duplicate
            ' joined rows, and the ordering has no effect on the sum.
            cmdKABMED.CommandText = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01 " &
                                    "FROM KABMED, KABMEK " &
                                    "WHERE KABMEK.FIRMA = ? AND KABMEK.PROJEKT = ? " &
                                    "AND KABMED.FIRMA = ? AND KABMED.PROJEKT = ? AND KABMEK.BLATT = KABMED.BLATT " &
                                    "AND KABMED.OZ = ? AND KABMEK.AKTIV_KZ = ? AND KABMED.MKZ = ? " &
                                    "ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"
            ' Parameters follow the ? order: sheet firm and project, line firm and project, OZ,
            ' the active flag, then MKZ.
            cmdKABMED.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABMED.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABMED.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABMED.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABMED.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            DBZugriff.MacheCmdParameterBool(cmdKABMED, "AKTIV_KZ", True)
            cmdKABMED.Parameters.Add("MKZ", Odbc.OdbcType.Int).Value = 3
            cmdKABMED.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdKABMED
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count > 0 Then
                For i = 0 To dtKABMED.Rows.Count - 1
                    If iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "H" Or iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "*" Then
                        Continue For
                    End If
                    _lv += iBSDec(dtKABMED.Rows(i)("ERG"))
                Next
                Exit Sub
            End If
        Catch ex As Exception
            Dim StackTrace As New StackTrace
            Dim Exception As Exception = ex
            Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
            Exit Sub

        Finally
            cmdKABMED.Dispose()

        End Try

        Dim cmdKABKTM As New Odbc.OdbcCommand
        cmdKABKTM.Parameters.Clear()
        '***************************************************************
        '*                                                             *
        '*  Mengen aus Mengenteiler holen                              *
        '*                                                             *
        '***************************************************************
        Try
            cmdKABKTM.Connection = cnnPGMKAIBS
            ' Fallback from KABKTM, restricted to KTR "0" and this OZ.
            cmdKABKTM.CommandText = "SELECT * FROM KABKTM " & _
                                    "WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND OZ = ? " & _
                                    "ORDER BY BLATT ASC"
            cmdKABKTM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABKTM.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABKTM.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = "0"
            cmdKABKTM.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmdKABKTM.CommandType = CommandType.Text
            daKABKTM.SelectCommand = cmdKABKTM
            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)

            If dtKABKTM.Rows.Count > 0 Then
                For i = 0 To dtKABKTM.Rows.Count - 1
                    _lv += iBSDec(dtKABKTM.Rows(i)("NEU"))
                Next
                Exit Sub
            End If

        Catch ex As Exception
            Dim StackTrace As New StackTrace
            Dim Exception As Exception = ex
            Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
            Return

        Finally
            cmdKABKTM.Dispose()

        End Try

	End Sub


    '*****************************************************************************
    '*                                                                           *
    '*                      Toolbar und MenueItems Aktionen                      *
    '*                                                                           *
    '*****************************************************************************
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' No key is handled here; every key goes to the base class.
        Select Case keyData
            Case Keys.Control
            Case Keys.F2
            Case Keys.Enter

        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    ''' <summary>
    ''' Enter is turned into Tab only when the message's LParam equals the fixed value checked here,
    ''' and that keystroke is then consumed. Every other key goes to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
	End Function

	''' <summary>
	''' Loads the project row and sets the global OZ level widths, G_OZST5 through G_OZIND, that
	''' KAS113.KAS113_LSHIFT receives. Returns False when the project is missing or the read fails.
	''' Fill adds to dtKABPRO without clearing it first, and Rows(0) is then read as the project.
	''' </summary>
	Private Function InitPGM() As Boolean

		Dim Befehl As Odbc.OdbcCommand = New Odbc.OdbcCommand
		Try
			'**************************************************************
			' Auftrag lesen
			'**************************************************************
			Befehl.Connection = cnnPGMKAIBS
			Befehl.CommandText = "SELECT * FROM KABPRO " &
								 "WHERE FIRMA = ? AND NUMMER = ?"
			Befehl.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
			Befehl.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
			Befehl.CommandType = CommandType.Text
			daKABPRO.SelectCommand = Befehl
			daKABPRO.Fill(dtKABPRO)
			If dtKABPRO.Rows.Count = 0 Then
				ASKText = ""
				UFModule.PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
				UFModule.PutItemID(ASKText, "T1", "")
				UFModule.PutItemID(ASKText, "T2", "")
				UFModule.PutItemID(ASKText, "T3", "")
				UFModule.PutItemID(ASKText, "T4", "")
				UFModule.PutItemID(ASKText, "T5", "")

				UFModule.PutItemID(ASKText, "B0", "OK")
				UFModule.PutItemID(ASKText, "B1", "")
				UFModule.PutItemID(ASKText, "B2", "")
				UFModule.PutItemID(ASKText, "B3", "")
				UFModule.PutItemID(ASKText, "B4", "")
				UFModule.PutItemID(ASKText, "B5", "")
				UFModule.PutItemID(ASKText, "BI", "F")
				DollarStatus = 0
				ASK()
				Return False
			End If

			Dim _auf As String = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
			Dim _ben As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
			Dim _kab1 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
			Dim _kab2 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim


			G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
			G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
			G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
			G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
			G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
			G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
			G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
			Return False
		Finally
			Befehl.Dispose()
		End Try

		Return True


	End Function
	''' <summary>
	''' A DBNull field converts to an empty string, so a null value clears the combo; any other
	''' value must convert with CInt.
	''' </summary>
	Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
		' Nach INTEGER Prüfen, abhängig von der DB-Struktur!
		If ue_dr(ue_FeldName).ToString <> "" Then ue_UCBO.Value = CInt(ue_dr(ue_FeldName)) Else ue_UCBO.Value = Nothing
	End Sub
	''' <summary>
	''' Both null and zero show as 0 in the editor.
	''' </summary>
	Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
		' Nach DOUBLE Prüfen, abhängig von der DB-Struktur!
		If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
			ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
		Else
			ue_UNE.Value = 0
		End If
	End Sub
	''' <summary>
	''' Both null and zero leave the editor empty (Nothing).
	''' </summary>
	Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
		' Nach Integer Prüfen, abhängig von der DB-Struktur!
		If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
			ue_UNE.Value = CInt(ue_dr(ue_FeldName))
		Else
			ue_UNE.Value = Nothing
		End If
	End Sub
	''' <summary>
	''' Same rule with Long values: null and zero leave the editor empty.
	''' </summary>
	Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
		' Nach Integer Prüfen, abhängig von der DB-Struktur!
		If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
			ue_UNE.Value = CLng(ue_dr(ue_FeldName))
		Else
			ue_UNE.Value = Nothing
		End If
	End Sub
	''' <summary>
	''' A combo without a value stores DBNull when ue_DBNull is set, and the default ue_Wert
	''' otherwise.
	''' </summary>
	Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
		' Nach DOUBLE Prüfen, abhängig von der DB-Struktur!
		If ue_UCBO.Value IsNot Nothing Then ue_dr(ue_FeldName) = CInt(ue_UCBO.Value) _
		Else If ue_DBNull Then ue_dr(ue_FeldName) = DBNull.Value _
		Else ue_dr(ue_FeldName) = ue_Wert
	End Sub
	''' <summary>
	''' Nothing, empty text and 0 all count as no value and store DBNull or ue_Wert.
	''' </summary>
	Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
		' Nach DOUBLE Prüfen, abhängig von der DB-Struktur!
		If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then ue_dr(ue_FeldName) = CDbl(ue_UNE.Value) _
		Else If ue_DBNull Then ue_dr(ue_FeldName) = DBNull.Value _
		Else ue_dr(ue_FeldName) = ue_Wert
	End Sub
	''' <summary>
	''' The zero test uses CDbl, so 0.4 counts as a value yet is stored as CInt(0.4) = 0. CInt
	''' rounds halves to even, so 2.5 is stored as 2.
	''' </summary>
	Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
		' Nach DOUBLE Prüfen, abhängig von der DB-Struktur!
		If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then ue_dr(ue_FeldName) = CInt(ue_UNE.Value) _
		Else If ue_DBNull Then ue_dr(ue_FeldName) = DBNull.Value _
		Else ue_dr(ue_FeldName) = ue_Wert
	End Sub
	''' <summary>
	''' Here the zero test uses CLng, so 0.4 already counts as no value and stores DBNull or
	''' ue_Wert.
	''' </summary>
	Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
		' Nach DOUBLE Prüfen, abhängig von der DB-Struktur!
		If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then ue_dr(ue_FeldName) = CLng(ue_UNE.Value) _
		Else If ue_DBNull Then ue_dr(ue_FeldName) = DBNull.Value _
		Else ue_dr(ue_FeldName) = ue_Wert
	End Sub
	Private Sub KABNR220_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		L_START()
	End Sub
    ''' <summary>
    ''' Linear search of dtKABKOA for a cost type by trimmed GRUPPE and NUMMER; on a match, _i holds
    ''' its index and DollarStatus is 0. Without a match DollarStatus becomes -1, and _i ends at the
    ''' row count, one past the last index, so callers must test DollarStatus before using _i.
    ''' </summary>
    Public Sub L_LEKA(ByVal _gr As String, ByVal _ka As String, ByRef _i As Int32)

        For _i = 0 To dtKABKOA.Rows.Count - 1
            If iBSStr(dtKABKOA.Rows(_i)("GRUPPE")).Trim = _gr And iBSStr(dtKABKOA.Rows(_i)("NUMMER")).Trim = _ka Then
				DollarStatus = 0
				Exit Sub
			End If
		Next
		DollarStatus = -1
	End Sub
	''' <summary>
	''' "AUS" hides the bar; any other value resets it and sets a maximum that matches the step
	''' interval L_NR uses for the same count. Below 50 rows the maximum is the count itself;
	''' otherwise it is the count divided by the interval, minus 1, rounded half away from zero. For
	''' example, 75 rows give round(6.5) = 7, matching the steps at rows 10 through 70.
	''' </summary>
	Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Int32)
		If ART = "AUS" Then
			UPB.Hide()
		Else
			UPB.Value = 0
			UPB.Show()
			If V_MAX < 50 Then
			ElseIf V_MAX < 100 Then
				V_MAX = Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero)
			ElseIf V_MAX < 500 Then
				V_MAX = Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero)
			ElseIf V_MAX < 1000 Then
				V_MAX = Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero)
			ElseIf V_MAX < 2000 Then
				V_MAX = Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero)
			ElseIf V_MAX < 3000 Then
				V_MAX = Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero)
			ElseIf V_MAX < 4000 Then
				V_MAX = Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero)
			ElseIf V_MAX < 5000 Then
				V_MAX = Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero)
			Else
				V_MAX = Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero)
			End If

			UPB.Maximum = V_MAX
			' UPB_WiN keeps the themed look; otherwise the bar is drawn opaque in the UPB_FARBE
			' colours.
			If UPB_WiN Then
				UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
			Else
				UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
				UPB.FillAppearance.ForeColor = UPB_FARBE_V
				UPB.FillAppearance.BackColor = UPB_FARBE_H
			End If

			UPB.Step = 1
		End If
	End Sub
	''' <summary>
	''' Loads the cost types of group ka_gruppe, adds text columns for display, computes each cost
	''' type's surcharge chain and binds the table to ZFANZ and KAANZ. Each surcharge applies to the
	''' running sum before it, and the factors are stored as multipliers, so 1.1 adds 10 %. Amounts
	''' of zero show as empty cells.
	''' </summary>
	Private Sub L_HOLE_KA()
		' BAR_37 & BAR_35
		ZFANZ.DataSource = Nothing
		KAANZ.DataSource = Nothing
		ZFANZ.DisplayLayout.ValueLists.Clear()
		KAANZ.DisplayLayout.ValueLists.Clear()
		Dim Befehl As Odbc.OdbcCommand = New Odbc.OdbcCommand
		Try
			Befehl.Parameters.Clear()
			Befehl.Connection = cnnPGMKAIBS
			Befehl.CommandText = "SELECT * FROM KABKOA " & _
								"WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? " &
								 "ORDER BY NUMMER"
			' Positional binding: the third parameter fills GRUPPE = ? whatever name it is given.
			Befehl.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
			Befehl.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
			Befehl.Parameters.Add("GRUPPR", Odbc.OdbcType.Char).Value = ka_gruppe
			Befehl.CommandType = CommandType.Text
			daKABKOA.SelectCommand = Befehl
			dtKABKOA = New DataTable
			daKABKOA.Fill(dtKABKOA)
			If dtKABKOA.Rows.Count = 0 Then
				ASKText = ""
				UFModule.PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
				UFModule.PutItemID(ASKText, "T1", "")
				UFModule.PutItemID(ASKText, "T2", "")
				UFModule.PutItemID(ASKText, "T3", "")
				UFModule.PutItemID(ASKText, "T4", "")
				UFModule.PutItemID(ASKText, "T5", "")

				UFModule.PutItemID(ASKText, "B0", "OK")
				UFModule.PutItemID(ASKText, "B1", "")
				UFModule.PutItemID(ASKText, "B2", "")
				UFModule.PutItemID(ASKText, "B3", "")
				UFModule.PutItemID(ASKText, "B4", "")
				UFModule.PutItemID(ASKText, "B5", "")
				UFModule.PutItemID(ASKText, "BI", "F")
				DollarStatus = 0
				ASK()
				Exit Sub
			End If
		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
			Exit Sub

		Finally
			Befehl.Dispose()

		End Try

		HITS = dtKABKOA.Rows.Count

		' Display-only text columns on this in-memory table. L_NR later loads a fresh table
		' without them before anything is saved.
		dtKABKOA.Columns.Add("MLA", GetType(String))
		dtKABKOA.Columns.Add("MLB", GetType(String))
		dtKABKOA.Columns.Add("STD", GetType(String))
		dtKABKOA.Columns.Add("NET", GetType(String))
		dtKABKOA.Columns.Add("GEM", GetType(String))

		dtKABKOA.Columns.Add("BGA", GetType(String))
		dtKABKOA.Columns.Add("AGA", GetType(String))
		dtKABKOA.Columns.Add("WUA", GetType(String))
		dtKABKOA.Columns.Add("SUM", GetType(String))
		dtKABKOA.Columns.Add("UPR", GetType(String))

		Dim ART As String
		Dim MLe As Decimal
		Dim STDe As Decimal
		Dim KFAKe As Decimal
		Dim ZFAKe As Decimal
		Dim BFAKe As Decimal
		Dim NETe As Decimal
		Dim GEMe As Decimal
		Dim BGKe As Decimal
		Dim AGKe As Decimal
		Dim WUGe As Decimal
		Dim SUMe As Decimal
		Dim UPRe As Decimal
		Dim KOSp As Decimal

		Try
			For i As Integer = 0 To dtKABKOA.Rows.Count - 1
				ART = iBSStr(dtKABKOA.Rows(i)("ART")).Trim


				dtKABKOA.Rows(i)("NUMMER") = iBSStr(dtKABKOA.Rows(i)("NUMMER")).Trim
				' MLA shows the rate ML, and MLB shows ML times BFAK; both are blanked for cost
				' types other than "S".
				dtKABKOA.Rows(i)("MLA") = iBSDec(dtKABKOA.Rows(i)("ML")).ToString("###,###,##0.00")
				MLe = iBSDec(dtKABKOA.Rows(i)("ML"))
				BFAKe = iBSDec(dtKABKOA.Rows(i)("BFAK"))
				AnzahlMO += 1
				dtKABKOA.Rows(i)("MLB") = Math.Round(MLe * BFAKe, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
				If ART = "S" Then

				Else
					dtKABKOA.Rows(i)("MLA") = ""
					dtKABKOA.Rows(i)("MLB") = ""
				End If
				KFAKe = iBSDec(dtKABKOA.Rows(i)("KFAK"))
				ZFAKe = iBSDec(dtKABKOA.Rows(i)("ZFAK"))
				BGKe = iBSDec(dtKABKOA.Rows(i)("BGK"))
				AGKe = iBSDec(dtKABKOA.Rows(i)("AGK"))
				WUGe = iBSDec(dtKABKOA.Rows(i)("WUG"))

				dtKABKOA.Rows(i)("NUMMER") = iBSStr(dtKABKOA.Rows(i)("NUMMER")).Trim
				dtKABKOA.Rows(i)("STD") = iBSDec(dtKABKOA.Rows(i)("STUNDEN")).ToString("###,###,##0.00")
				STDe = iBSDec(dtKABKOA.Rows(i)("STUNDEN"))
				KOSp = iBSDec(dtKABKOA.Rows(i)("KOS_D"))
				' NET is the rate times the accumulated STUNDEN for "S", and the accumulated KOS_D
				' amount otherwise.
				If ART = "S" Then
					AnzahlMO += 1
					NETe = Math.Round(MLe * STDe, 2, MidpointRounding.AwayFromZero)
					dtKABKOA.Rows(i)("NET") = NETe.ToString("###,###,##0.00")
				Else
					dtKABKOA.Rows(i)("STD") = ""
					dtKABKOA.Rows(i)("NET") = iBSDec(dtKABKOA.Rows(i)("KOS_D")).ToString("###,###,##0.00")
					NETe = KOSp
				End If
				If dtKABKOA.Rows(i)("NET") = 0 Then
					dtKABKOA.Rows(i)("NET") = ""
				End If

				AnzahlMO += 5
				' Example with ML 40, 10 hours, KFAK 1, ZFAK 1.1, BGK 1.05, AGK 1.1 and WUG 1.02:
				' NET 400.00, GEM 40.00, BGA 22.00 on 440.00, AGA 46.20 on 462.00, WUA 10.16 on
				' 508.20, and SUM 518.36.
				NETe = Math.Round(NETe * KFAKe, 2, MidpointRounding.AwayFromZero)
				GEMe = Math.Round(NETe * (ZFAKe - 1), 2, MidpointRounding.AwayFromZero)
				SUMe = Math.Round(NETe + GEMe, 2, MidpointRounding.AwayFromZero)
				dtKABKOA.Rows(i)("GEM") = GEMe.ToString("###,###,##0.00")
				If GEMe = 0 Then
					dtKABKOA.Rows(i)("GEM") = ""
				End If

				SUMe = Math.Round(NETe + GEMe, 2, MidpointRounding.AwayFromZero)
				' BGKe, AGKe and WUGe are overwritten with their amounts once they have been used
				' as factors.
				BGKe = Math.Round(SUMe * (BGKe - 1), 2, MidpointRounding.AwayFromZero)
				dtKABKOA.Rows(i)("BGA") = BGKe.ToString("###,###,##0.00")
				If BGKe = 0 Then
					dtKABKOA.Rows(i)("BGA") = ""
				End If

				AnzahlMO += 2
				SUMe = Math.Round(NETe + GEMe + BGKe, 2, MidpointRounding.AwayFromZero)
				AGKe = Math.Round(SUMe * (AGKe - 1), 2, MidpointRounding.AwayFromZero)
				dtKABKOA.Rows(i)("AGA") = AGKe.ToString("###,###,##0.00")
				If AGKe = 0 Then
					dtKABKOA.Rows(i)("AGA") = ""
				End If

				AnzahlMO += 2
				SUMe = Math.Round(NETe + GEMe + BGKe + AGKe, 2, MidpointRounding.AwayFromZero)
				WUGe = Math.Round(SUMe * (WUGe - 1), 2, MidpointRounding.AwayFromZero)
				dtKABKOA.Rows(i)("WUA") = WUGe.ToString("###,###,##0.00")
				If WUGe = 0 Then
					dtKABKOA.Rows(i)("WUA") = ""
				End If

				AnzahlMO += 1
				SUMe = Math.Round(NETe + GEMe + BGKe + AGKe + WUGe, 2, MidpointRounding.AwayFromZero)
				dtKABKOA.Rows(i)("SUM") = SUMe.ToString("###,###,##0.00")
				If SUMe = 0 Then
					dtKABKOA.Rows(i)("SUM") = ""
				End If

				' UPR is the cost type's share of PR_GES_B in percent, and it stays empty while
				' PR_GES_B is 0.
				If PR_GES_B = 0 Then
					UPRe = 0
				Else
					AnzahlMO += 1
					UPRe = Math.Round(SUMe * 100 / PR_GES_B, 2, MidpointRounding.AwayFromZero)
				End If
				dtKABKOA.Rows(i)("UPR") = UPRe.ToString("##0.00")
				If UPRe = 0 Then
					dtKABKOA.Rows(i)("UPR") = ""
				End If

			Next

			' Both grids bind the same table instance.
			ZFANZ.DataSource = dtKABKOA
			KAANZ.DataSource = dtKABKOA

		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")

		End Try


	End Sub
	''' <summary>
	''' Reads the project row, the decimal setting for unit prices and the project status, and
	''' signals through DollarStatus whether L_START may recalculate. The value is -1 when the
	''' status is archived (shown with a warning) or when the user's "MENUE" entry in KAVOR sets
	''' KAL_L to "T" (no message). A missing project shows a message but leaves DollarStatus at 0.
	''' </summary>
	Private Sub L_HOLE_PR()

        DollarStatus = 0
        Dim cmdKABPRO As New Odbc.OdbcCommand
        cmdKABPRO.Parameters.Clear()
        Try
            cmdKABPRO.Connection = cnnPGMKAIBS
            cmdKABPRO.CommandText = "SELECT * FROM KABPRO " & _
                                    "WHERE FIRMA = ? AND NUMMER = ?"
            cmdKABPRO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPRO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABPRO.CommandType = CommandType.Text
            ' The table is cleared before Fill so that Rows(0) is this project; L_NR and L_ANZFE
            ' read that row.
            dtKABPRO.Clear()
            daKABPRO.SelectCommand = cmdKABPRO
            daKABPRO.Fill(dtKABPRO)
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")

                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

            ' From here on, IstAuftrag is True only if the status lookup below finds category "A".
            IstAuftrag = False

            Try
                NK_EP = iBSInt(dtKABPRO.Rows(0)("NK_EP"))
                If NK_EP = 0 Then NK_EP = 2
            Catch ex As Exception
                NK_EP = 2
            End Try

            ' An empty status returns here, so IstAuftrag stays False and the KAVOR preference
            ' check below is skipped as well.
            If iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim = "" Then
                Exit Sub
            End If

            Dim cmdKASPST As New Odbc.OdbcCommand
            Try
                cmdKASPST.Connection = cnnPGMKAIBS
                cmdKASPST.CommandText = "SELECT * FROM KASPST " & _
                                        "WHERE FIRMA = ? AND STATUS = ?"
                ' The status table is read with ST_FIRMA, not with the project's PR_FIRMA.
                cmdKASPST.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ST_FIRMA
                cmdKASPST.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim
                cmdKASPST.CommandType = CommandType.Text
                daKASPST.SelectCommand = cmdKASPST
                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)
                If dtKASPST.Rows.Count = 0 Then
                    Exit Sub
                End If
            Catch ex As Exception
                Dim StackTrace As New StackTrace
                Dim Exception As Exception = ex
                Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")
            Finally
                cmdKASPST.Dispose()
            End Try

            If iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "A" Then
                IstAuftrag = True
            End If

            ' ARCHIV "T" protects the project: the warning is shown, and DollarStatus -1 makes
            ' L_START close the form.
            If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Die Zuschläge und Kosten dieses Projektes sind geschützt [-->Projektstatus]!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")

                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()

                DollarStatus = -1
            End If


        Catch ex As Exception
            Dim StackTrace As New StackTrace
            Dim Exception As Exception = ex
            Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")

        Finally


        End Try

        Dim cmdKAVOR As New Odbc.OdbcCommand
		cmdKAVOR.Parameters.Clear()
		Try
			cmdKAVOR.Connection = cnnPGMKAIBS
			cmdKAVOR.CommandText = "SELECT * FROM KAVOR " & _
									"WHERE PROGRAMM = ? and BENUTZER = ?"

			cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
			cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
			cmdKAVOR.CommandType = CommandType.Text
			daKAVOR.SelectCommand = cmdKAVOR
			dtKAVOR.Clear()
			daKAVOR.Fill(dtKAVOR)

			Dim KAVOR_P00 As String = ""
			If dtKAVOR.Rows.Count > 0 Then
				KAVOR_P00 = iBSStr(dtKAVOR.Rows(0)("DRVOR")).Trim
				' A KAL_L item set to "T" in the user's MENUE preferences also yields -1, without
				' a message, overriding any earlier 0.
				If iBSStr(UFModule.GetItemID(KAVOR_P00, "KAL_L")).Trim = "T" Then
					DollarStatus = -1
				End If
			End If
		Catch ex As Exception
			Dim StackTrace As New StackTrace
			Dim Exception As Exception = ex
			Dim b As New GL.Fehlermeldung(StackTrace, Exception, False, "")

		Finally
			cmdKAVOR.Dispose()

		End Try

	End Sub
	Private Sub KABNR220_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        '******************************************************************************
        '*                                                                            *
        '*              Aktionen in diesem Formular abgeschlossen                     *
        '*                                                                            *
        '******************************************************************************

        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()
		' Both connections opened in L_START are closed whenever the form closes, including the
		' early Close paths in L_START.
		cnnPGMDBIBS.Close()
		cnnPGMKAIBS.Close()
	End Sub
	Private Sub KABNR220_Activated(sender As Object, e As EventArgs) Handles Me.Activated
		'******************************************************************************
		'*                                                                            *
		'*              Aktionen in diesem Formular aktiv                             *
		'*                                                                            *
		'******************************************************************************

	End Sub
	Private Sub KABNR220_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
		'******************************************************************************
		'*                                                                            *
		'*              Aktionen wenn Bildschirm Layout neu gerechnet wird            *
		'*                                                                            *
		'******************************************************************************

	End Sub
	''' <summary>
	''' Only the first Paint after L_START clears StartMerker; later paints return at once.
	''' </summary>
	Private Sub KABNR220_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
		If StartMerker = False Then Exit Sub
		StartMerker = False

	End Sub
End Class
