' Runs the startup sequence of the KABPO113 form. It checks access first, opens two ODBC
' connections and loads settings and lookup data through the L_HOLE_* helpers while advancing the
' UPB progress bar. It then gives each position table's adapter a select command and generated
' insert, update and delete commands, loads the current project's positions into dtKABPOS, builds
' the reference-project tree and logs in. Finally it picks a start position, lays out the controls
' and sums the project. The form stays disabled with a wait cursor until the loading is done, and
' state is shared through BAR_Global fields, DollarStatus and the da/dt/cb table fields.
Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Only the access check and the login can end startup early. Every other failure is caught
    ''' locally, so the remaining steps still run with whatever data loaded.
    ''' </summary>
    Public Sub L_START()

        ' When "113" is found in BAR_Global.VerboteneVarianten, the user sees a refusal prompt and
        ' the form closes before any connection or table is touched.
        If BAR_Global.VerboteneVarianten.IndexOf("113") >= 0 Then
            ' ASKText is cleared first so no items from an earlier prompt remain. PutItemID then
            ' fills it key by key: T0 to T5 hold text lines, B0 to B5 hold button captions, and BI
            ' is set too. Only T0 and B0 get non-empty values.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "!")
            DollarStatus = 0
            BAR_Subs.ASK()
            ' Close does not stop this method, so Exit Sub is needed to keep the rest of startup
            ' from running on a closing form.
            Me.Close()
            Exit Sub
        End If

        KASOUT.START_INI()

        L_SCHRIST()
        PALAB(Me)
        StartMerker = True
        ' Records this program as the last one started in the shared field LetztesProgramm. The
        ' wait cursor set next stays until loading ends further down.
        LetztesProgramm = "KABPO113"
        Cursor = Cursors.WaitCursor

        ' The order matters. CB_ZWISU takes CB_MAS_AUS's position before CB_MAS_AUS itself moves
        ' onto MW_AUS's position, so reversing these lines would put both controls on the same
        ' spot.
        CB_ZWISU.Location = New Point(CB_MAS_AUS.Location.X, CB_MAS_AUS.Location.Y)
        CB_MAS_AUS.Location = New Point(MW_AUS.Location.X, MW_AUS.Location.Y)

        tsm_TEXT.BackColor = HeaderFarbe

        SUEIN.Visible = False
        SUEIN.Width = 10
        SUEIN.Appearance.BackColor = HeaderFarbe

        TXANZ.Hide()
        ' A failed open only sets DollarStatus to -999 and startup continues. Every later query on
        ' these connections then fails and is caught in its own block.
        Try
            ' All table adapters below use cnnPGMKAIBS. cnnPGMDBIBS is only opened here.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        ' The three display panels are docked to fill their containers but stay hidden. ROANZ and
        ' REANZ are shown after the start position is chosen, and OZANZ only when HITS > 0.
        OZANZ.Hide()
        OZANZ.Dock = DockStyle.Fill
        ROANZ.Hide()
        ROANZ.Dock = DockStyle.Fill
        REANZ.Hide()
        REANZ.Dock = DockStyle.Fill
        DRANZ.Hide()
        POAUS_Panel.Hide()

        Me.Text = Me_Text
        Me.AutoScroll = True

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' On short screens the form height is cut to fit, and the panels anchor right so they
        ' stretch horizontally. For example, SCREEN_VER 768 gives a form height of 718.
        If SCREEN_VER < 1024 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            PANEL_RTF.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        ' RTF_AKTIV decides here whether the RTF panel or H_LANG is shown. The KAVOR lookup at the
        ' end can still switch RTF_AKTIV on, but that happens after this choice and does not
        ' repeat it.
        If RTF_AKTIV Then
            H_LANG.Hide()
            PANEL_RTF.Show()
            PANEL_RTF.Height = 730
        Else
            H_LANG.Show()
            PANEL_RTF.Hide()
        End If

        iBS_SetStatusText("Lesen der Benutzervorgaben...")
        Refresh()
        ' User defaults are read before the form is shown. The form is then made visible but
        ' disabled, so nothing can be clicked while the rest loads; it is re-enabled only after
        ' the start position is displayed.
        L_HOLE_VG()
        Me.Visible = True
        Me.Enabled = False

        ' The progress bar is switched on here and advanced with UPB.PerformStep after each
        ' loading stage. It is switched off with L_PB_ANZ("AUS", 0) after login.
        L_PB_ANZ("EIN", 10)
        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Bauakte...")
        Refresh()
        L_HOLE_BA()

        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Zuschlagsgruppen...")
        Refresh()
        L_HOLE_GR()

        UPB.PerformStep()

        iBS_SetStatusText("Lesen der Stammgewerke...")
        Refresh()
        L_HOLE_GW()

        UPB.PerformStep()

        iBS_SetStatusText("Lesen und Prüfen der Projektpositionsarten...")
        Refresh()
        ' L_TEST_PA runs before L_HOLE_PA. StartMerker is set True again between them, and once
        ' more before the table setup, so it is True at those points whatever the loaders did with
        ' it.
        L_TEST_PA()
        StartMerker = True
        L_HOLE_PA()

        UPB.PerformStep()

        L_HOLE_TX()

        UPB.PerformStep()

        L_TAB()

        ' With no reference project chosen, the current project serves as the reference, and
        ' PROJEKT_REO gets the same value. A reference already set is left untouched.
        If PROJEKT_REF = "" Then
            PROJEKT_REF = PROJEKT_NR
            PROJEKT_REO = PROJEKT_REF
        End If

        ' The units list is bound with ME as both the shown text and the value. When tsm_ME_WE is
        ' checked the binding is dropped again, although Lese_Mengeneinheiten has already run.
        H_ME.DataSource = Lese_Mengeneinheiten()
        H_ME.DisplayMember = "ME"
        H_ME.ValueMember = "ME"

        If tsm_ME_WE.Checked = True Then
            H_ME.DataSource = Nothing
        End If

        iBS_SetStatusText("Tabellen initialisieren...")
        Refresh()
        UPB.PerformStep()

        StartMerker = True

        ' *** KAPOKA ***

        Dim cmdKABPRO As New Odbc.OdbcCommand

        ' Each table block follows the same two steps. First a select filtered on FIRMA = -1 is
        ' set as the adapter's SelectCommand and filled, which gives the DataTable the table's
        ' columns. Then an OdbcCommandBuilder derives the insert, update and delete commands from
        ' that SelectCommand, so the select must be assigned before the builder is created.
        cmdKABPRO.Parameters.Clear()

        Try

            cmdKABPRO.Connection = cnnPGMKAIBS
            cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
            cmdKABPRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdKABPRO
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            ' The exception and the current StackTrace go to GL.Fehlermeldung, and a message box
            ' names the table. Startup then moves on to the next step.
            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an KABPRO!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        Try

            ' The builder runs even if the fill above failed. A failure here gets its own message,
            ' and the adapter keeps whatever commands it had. Passing True to the Get*Command
            ' calls makes the generated parameters use column names.
            cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an KABPRO!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        ' *** KAPRZ ***

        Dim cmdKABPRZ As New Odbc.OdbcCommand

        ' Same select-then-builder pattern for KABPRZ.
        cmdKABPRZ.Parameters.Clear()

        Try

            cmdKABPRZ.Connection = cnnPGMKAIBS
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an KABPRZ!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        Try

            cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an KABPRZ!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        ' *** KAPOSI ***

        Dim cmdKABPOS As New Odbc.OdbcCommand

        ' KABPOS is prepared here for the command builder; its select command is reused further
        ' down to load the project's positions.
        cmdKABPOS.Parameters.Clear()

        Try

            cmdKABPOS.Connection = cnnPGMKAIBS
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an KABPOS!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        Try

            cbKABPOS = New Odbc.OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an KABPOS!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        ' *** OKAPOS ***

        Dim cmdOKABPOS As New Odbc.OdbcCommand

        ' Same pattern for OKABPOS.
        cmdOKABPOS.Parameters.Clear()

        Try

            cmdOKABPOS.Connection = cnnPGMKAIBS
            cmdOKABPOS.CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = -1"
            cmdOKABPOS.CommandType = CommandType.Text
            daOKABPOS.SelectCommand = cmdOKABPOS
            dtOKABPOS = New DataTable
            daOKABPOS.Fill(dtOKABPOS)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an OKABPOS!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try


        Try

            cbOKABPOS = New Odbc.OdbcCommandBuilder(daOKABPOS)
            daOKABPOS.InsertCommand = cbOKABPOS.GetInsertCommand(True)
            daOKABPOS.UpdateCommand = cbOKABPOS.GetUpdateCommand(True)
            daOKABPOS.DeleteCommand = cbOKABPOS.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an OKABPOS!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        ' *** KAPOKA ***

        Dim cmdKABPOA As New Odbc.OdbcCommand

        ' Same pattern for KABPOA.
        cmdKABPOA.Parameters.Clear()

        Try

            cmdKABPOA.Connection = cnnPGMKAIBS
            cmdKABPOA.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = -1"
            cmdKABPOA.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmdKABPOA
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an KABPOA!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try


        Try

            cbKABPOA = New Odbc.OdbcCommandBuilder(daKABPOA)
            daKABPOA.InsertCommand = cbKABPOA.GetInsertCommand(True)
            daKABPOA.UpdateCommand = cbKABPOA.GetUpdateCommand(True)
            daKABPOA.DeleteCommand = cbKABPOA.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an KABPOA!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        ' *** KAPOTL ***

        Dim cmdKABTL As New Odbc.OdbcCommand

        ' Same pattern for KABTL.
        cmdKABTL.Parameters.Clear()

        Try

            cmdKABTL.Connection = cnnPGMKAIBS
            cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
            cmdKABTL.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmdKABTL
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an KABTL!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        Try

            cbKABTL = New Odbc.OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an KABTL!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try


        ' *** KAPOEK ***

        Dim cmdKABEKT As New Odbc.OdbcCommand

        ' Same pattern for KABEKT.
        cmdKABEKT.Parameters.Clear()

        Try

            cmdKABEKT.Connection = cnnPGMKAIBS
            cmdKABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
            cmdKABEKT.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmdKABEKT
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an KABEKT!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try


        Try

            cbKABEKT = New Odbc.OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an KABEKT!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try


        ' *** KAPOMK ***

        Dim cmdKABMEK As New Odbc.OdbcCommand

        ' Same pattern for KABMEK.
        cmdKABMEK.Parameters.Clear()

        Try

            cmdKABMEK.Connection = cnnPGMKAIBS
            cmdKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"
            cmdKABMEK.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmdKABMEK
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an KABMEK!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        Try

            cbKABMEK = New Odbc.OdbcCommandBuilder(daKABMEK)
            daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
            daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
            daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an KABMEK!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try


        ' *** KAPOMD ***

        Dim cmdKABMED As New Odbc.OdbcCommand

        ' Same pattern for KABMED.
        cmdKABMED.Parameters.Clear()

        Try

            cmdKABMED.Connection = cnnPGMKAIBS
            cmdKABMED.CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"
            cmdKABMED.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdKABMED
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an KABMED!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try


        Try

            cbKABMED = New Odbc.OdbcCommandBuilder(daKABMED)
            daKABMED.InsertCommand = cbKABMED.GetInsertCommand(True)
            daKABMED.UpdateCommand = cbKABMED.GetUpdateCommand(True)
            daKABMED.DeleteCommand = cbKABMED.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an KABMED!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        ' *** KAPOMZ4 ***

        Dim cmdKABME4 As New Odbc.OdbcCommand

        ' Same pattern for KABME4, except both catch blocks are empty, so failures on this table
        ' produce no message and no GL.Fehlermeldung call.
        cmdKABME4.Parameters.Clear()

        Try

            cmdKABME4.Connection = cnnPGMKAIBS
            cmdKABME4.CommandText = "SELECT * FROM KABME4 WHERE FIRMA = -1"
            cmdKABME4.CommandType = CommandType.Text
            daKABME4.SelectCommand = cmdKABME4
            dtKABME4 = New DataTable
            daKABME4.Fill(dtKABME4)

        Catch ex As Exception


        End Try


        Try

            cbKABME4 = New Odbc.OdbcCommandBuilder(daKABME4)
            daKABME4.InsertCommand = cbKABME4.GetInsertCommand(True)
            daKABME4.UpdateCommand = cbKABME4.GetUpdateCommand(True)
            daKABME4.DeleteCommand = cbKABME4.GetDeleteCommand(True)

        Catch ex As Exception


        End Try


        ' *** KAPOZP ***

        Dim cmdKABGOZ As New Odbc.OdbcCommand

        ' Same pattern for KABGOZ.
        cmdKABGOZ.Parameters.Clear()

        Try

            cmdKABGOZ.Connection = cnnPGMKAIBS
            cmdKABGOZ.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = -1"
            cmdKABGOZ.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = cmdKABGOZ
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an KABGOZ!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        Try

            cbKABGOZ = New Odbc.OdbcCommandBuilder(daKABGOZ)
            daKABGOZ.InsertCommand = cbKABGOZ.GetInsertCommand(True)
            daKABGOZ.UpdateCommand = cbKABGOZ.GetUpdateCommand(True)
            daKABGOZ.DeleteCommand = cbKABGOZ.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an KABGOZ!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try


        ' *** KAPOVZ ***

        Dim cmdKABPOV As New Odbc.OdbcCommand

        ' Same pattern for KABPOV.
        cmdKABPOV.Parameters.Clear()

        Try

            cmdKABPOV.Connection = cnnPGMKAIBS
            cmdKABPOV.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = -1"
            cmdKABPOV.CommandType = CommandType.Text
            daKABPOV.SelectCommand = cmdKABPOV
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an KABPOV!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        Try

            cbKABPOV = New Odbc.OdbcCommandBuilder(daKABPOV)
            daKABPOV.InsertCommand = cbKABPOV.GetInsertCommand(True)
            daKABPOV.UpdateCommand = cbKABPOV.GetUpdateCommand(True)
            daKABPOV.DeleteCommand = cbKABPOV.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an KABPOV!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        ' *** KAPOTI ***

        Dim cmdKABPON As New Odbc.OdbcCommand

        ' Same pattern for KABPON.
        cmdKABPON.Parameters.Clear()

        Try

            cmdKABPON.Connection = cnnPGMKAIBS
            cmdKABPON.CommandText = "SELECT * FROM KABPON WHERE FIRMA = -1"
            cmdKABPON.CommandType = CommandType.Text
            daKABPON.SelectCommand = cmdKABPON
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler an KABPON!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        Try

            cbKABPON = New Odbc.OdbcCommandBuilder(daKABPON)
            daKABPON.InsertCommand = cbKABPON.GetInsertCommand(True)
            daKABPON.UpdateCommand = cbKABPON.GetUpdateCommand(True)
            daKABPON.DeleteCommand = cbKABPON.GetDeleteCommand(True)

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)
            MessageBox.Show("Fehler beim Initialisieren an KABPON!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try


        ' *** KAPOKA ***

        Dim MinOZ As String = "   :   :   :   :   :        :   "
        ' The two bounds share the same blank-and-colon prefix and differ only in the last
        ' segment: blanks in MinOZ, "zzz" in MaxOZ. The OZ range is compared against these
        ' strings.
        Dim MaxOZ As String = "   :   :   :   :   :        :zzz"

        Try

            ' The command object that served as KABPOS's schema select is reused. Clearing its
            ' parameters first keeps earlier ones from being bound to the new markers.
            cmdKABPOS.Parameters.Clear()

            cmdKABPOS.Connection = cnnPGMKAIBS
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
            cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' ODBC binds parameters by position to the ? markers, so repeating the name OZ is
            ' harmless. The lower bound must be added before the upper bound to match OZ >= ? AND
            ' OZ <= ?.
            cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = MinOZ
            cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = MaxOZ
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            ' dtKABPOS is replaced with the current firm's and project's positions, sorted by OZ.
            ' The last-position logic further down relies on that sort order.
            daKABPOS.Fill(dtKABPOS)

            ' B_VB turns green only when the project already has positions. Nothing here resets
            ' its colour when there are none.
            If dtKABPOS.Rows.Count > 0 Then
                B_VB.BackColor = Color.GreenYellow
            End If

        Catch ex As Exception

            Dim StackTrace As New StackTrace

            Dim AktFehler As New GL.Fehlermeldung(StackTrace, ex, False)

        Finally

            ' The command is disposed whether or not the load succeeded.
            If cmdKABPOS IsNot Nothing Then
                cmdKABPOS.Dispose()
            End If

        End Try

        ' *** Referenzprojekt ***

        iBS_SetStatusText("Lesen Referenzprojekt...")
        Refresh()

        ' The reference tree is built for PROJEKT_REF. If BAR_Global.DollarStatus is -1
        ' afterwards, the reference falls back to the current project and the tree is built a
        ' second time.
        L_RO_TREE()

        UPB.PerformStep()

        If BAR_Global.DollarStatus = -1 Then
            BAR_Global.PROJEKT_REF = BAR_Global.PROJEKT_NR
            L_RO_TREE()
        End If

        ' *** Anzeigen RLV ***

        iBS_SetStatusText("Anzeigen Referenzprojekt...")
        Refresh()

        L_ZEIGE_RLV()

        ' *** Anmeldeschutz ***

        UPB.PerformStep()

        iBS_SetStatusText("")
        Refresh()

        iBS_SetStatusText("Anmelden...")
        Refresh()
        ' Login runs last among the loading steps. Any negative DollarStatus at this point closes
        ' the form. That includes the -999 from a failed connection open, unless an intervening
        ' call changed DollarStatus.
        L_ANMELDEN()

        iBS_SetStatusText("")
        Refresh()

        If DollarStatus < 0 Then
            Me.Close()
            Exit Sub
        End If


        L_PB_ANZ("AUS", 0)


        ' In this layout LFNR takes H_ME's old position, and H_ME and DD_PA move 40 pixels right.
        ' DD_PA's width is reduced by 40 at two places, so a width of 300 ends at 220.
        If tsm_POLI.Checked Then     ' 06.07.2023
            P_TREE = False
            DD_PA.Width = DD_PA.Width - 40
            LFNR.Visible = True
            LFNR.Appearance.ForeColor = FARBE_ANZ_V
            LFNR.Appearance.BackColor = FARBE_ANZ_H
            LFNR.Location = New Point(H_ME.Location.X, H_ME.Location.Y)
            H_ME.Location = New Point(H_ME.Location.X + 40, H_ME.Location.Y)
            DD_PA.Location = New Point(DD_PA.Location.X + 40, DD_PA.Location.Y)
            DD_PA.Width = DD_PA.Width - 40
        Else
            LFNR.Visible = False
        End If


        ' LEPO is chosen in priority order. VerbindungsOffizier wins over OZZuLetzt. OZZuLetzt
        ' wins over the last loaded position, which is used only when tsm_LEPO is checked. If none
        ' applies, LEPO keeps its earlier value.
        L_OZ_TREE()

        If OZZuLetzt = "" Then

            If tsm_LEPO.Checked = True Then

                Try
                    ' Because dtKABPOS is sorted by OZ, the last row holds the highest OZ in the
                    ' range. With no rows the index is -1, the exception is swallowed, and LEPO is
                    ' unchanged.
                    LEPO = dtKABPOS.Rows(dtKABPOS.Rows.Count - 1)("OZ")
                Catch ex As Exception

                End Try

            End If


        Else
            LEPO = OZZuLetzt
        End If

        If VerbindungsOffizier <> "" Then
            ' VerbindungsOffizier is used once and then cleared, so a later start of the form does
            ' not jump to the same position again.
            LEPO = VerbindungsOffizier
            VerbindungsOffizier = ""
        End If

        L_ANZ_OZ(LEPO)

        ' The reference panels are shown here and hidden again below if tsm_REF_AUS is checked.
        ROANZ.Show()
        REANZ.Show()

        ' H_ST1 to H_ST5, H_POS and H_IND all get the same FARBE_WIF colour pair; SCHRITT gets the
        ' FARBE_HIL pair.
        H_ST5.Appearance.ForeColor = FARBE_WIF_V
        H_ST5.Appearance.BackColor = FARBE_WIF_H

        H_ST4.Appearance.ForeColor = FARBE_WIF_V
        H_ST4.Appearance.BackColor = FARBE_WIF_H

        H_ST3.Appearance.ForeColor = FARBE_WIF_V
        H_ST3.Appearance.BackColor = FARBE_WIF_H

        H_ST2.Appearance.ForeColor = FARBE_WIF_V
        H_ST2.Appearance.BackColor = FARBE_WIF_H

        H_ST1.Appearance.ForeColor = FARBE_WIF_V
        H_ST1.Appearance.BackColor = FARBE_WIF_H

        H_POS.Appearance.ForeColor = FARBE_WIF_V
        H_POS.Appearance.BackColor = FARBE_WIF_H

        H_IND.Appearance.ForeColor = FARBE_WIF_V
        H_IND.Appearance.BackColor = FARBE_WIF_H

        SCHRITT.ForeColor = FARBE_HIL_V
        SCHRITT.BackColor = FARBE_HIL_H

        ' Tooltips end up enabled only when TOOLTIP_EIN is set and tsm_TT is checked. When
        ' TOOLTIP_EIN is off, the menu item is also unchecked so it matches.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then
                UTOOLTIP.Enabled = False
            End If

        End If

        ' L_SCHALTEN runs with ebene set to 1.
        ebene = 1
        L_SCHALTEN()

        If HITS > 0 Then
            OZANZ.Show()
        End If

        iBS_SetStatusText("Fertig")
        Refresh()

        Me.Enabled = True
        Cursor = Cursors.Default

        If POSUCH_OZ = "" Then
        Else
            ' A pending POSUCH_OZ is displayed after the form is re-enabled and then cleared, so
            ' it applies to this start only.
            L_ANZ_OZ(POSUCH_OZ)
            POSUCH_OZ = ""
        End If

        Cursor = Cursors.Default

        ' Hiding both reference panels goes together with moving the splitter to 1000.
        If tsm_REF_AUS.Checked Then
            ROANZ.Hide()
            REANZ.Hide()
            SPLITTER_HLI.SplitterDistance = 1000
        End If

        ' With no hits, focus goes to the deepest level whose G_OZSTn is above zero. For example,
        ' G_OZST5 = 0 and G_OZST4 = 3 focuses H_ST4. If none of G_OZST2 to G_OZST5 is above zero,
        ' H_ST1 gets focus. With hits, H_POS gets focus.
        If HITS = 0 Then

            If G_OZST5 > 0 Then
                H_ST5.Focus()
            Else
                If G_OZST4 > 0 Then
                    H_ST4.Focus()
                Else
                    If G_OZST3 > 0 Then
                        H_ST3.Focus()
                    Else
                        If G_OZST2 > 0 Then
                            H_ST2.Focus()
                        Else
                            H_ST1.Focus()
                        End If
                    End If
                End If
            End If
        Else
            H_POS.Focus()
        End If


        ' dtPROTO is recreated on every start as a single-column TEXT table.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))


        If tsm_SCHRITT.Checked Then
            SCHRITT.Value = 0
        End If

        ' When RTF is not already active, the GLOBAL/ALLE row in KAVOR can switch it on. This code
        ' only ever sets RTF_AKTIV to True.
        If Not RTF_AKTIV Then

            Dim cmdKAVOR As New Odbc.OdbcCommand

            Try

                cmdKAVOR.Parameters.Clear()

                cmdKAVOR.Connection = cnnPGMKAIBS
                cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                cmdKAVOR.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR
                ' dtKAVOR is cleared before the fill so rows from an earlier fill do not pile up.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim DRVOR As String = ""

                If dtKAVOR.Rows.Count > 0 Then
                    ' Only the first row is read. Its DRVOR field is an item string, and the RTF
                    ' item must equal "T" after trimming. A DBNull DRVOR fails the String
                    ' assignment and ends up in the empty catch, leaving RTF_AKTIV unchanged.
                    DRVOR = dtKAVOR.Rows(0)("DRVOR")

                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "RTF")).Trim = "T" Then
                        RTF_AKTIV = True
                    End If

                End If

            Catch ex As Exception

            Finally

                If cmdKAVOR IsNot Nothing Then
                    cmdKAVOR.Dispose()
                End If

            End Try

        End If


        GESAMT_B.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_B.Appearance.BackColor = FARBE_WIF_H

        ' The project sum is computed last, after the position tables are set up and the start
        ' position is displayed.
        L_SUMME_PROJEKT()

    End Sub


End Class
