' Starts and prepares the KABGO115 form: it refuses to run when variant 115 is locked, opens two
' ODBC connections, configures six layout-aware grid controls, loads reference data through the
' L_HOLE_ routines and builds data adapters for six KAIBS tables. A failed connection, or a
' negative DollarStatus after the loaders, ends the form through L_ENDE, which also closes both
' connections. Each adapter gets its insert, update and delete commands from OdbcCommandBuilder,
' so its select command must be set and run first. If the KABBIE table cannot be read, L_KABBIE
' creates it in the SQL dialect picked by AppVar.DBIBS_DBTYP and then prepares that adapter
' itself.
Imports Microsoft.VisualBasic.Strings
Imports GL

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'ODBC (Verbindung)




    Public Sub L_START()

        ' Any match for this form's own number "115" shows a single-button notice and closes the
        ' form before any connection is opened.
        If BAR_Global.VerboteneVarianten.IndexOf("115") >= 0 Then
            '------------------------------------------------
            BAR_Global.ASKText = ""
            ' ASK takes its content from ASKText. T0 to T5 are text lines, B0 to B5 are button
            ' captions and BI is a marker. Only T0 and B0 carry text here, and every other slot is
            ' set to an empty string.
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
            BAR_Global.DollarStatus = 0
            ASK()
            ' Close does not stop this method, so the Exit Sub that follows keeps the rest of the
            ' setup from running on a form that is closing.
            Me.Close()
            Exit Sub
            '------------------------------------------------
        End If

        '------------------------------------------------------------------------------------
        KASOUT.START_INI()

        ' The font style is applied before the grids and colours are set up. L_SCHRIST decides
        ' which setting wins.
        Call L_SCHRIST()
        '------------------------------------

        PALAB(Me)

        ' StartMerker is set here and again at the end of L_START, so it is already True while the
        ' loaders below run.
        StartMerker = True
        LetztesProgramm = "KABGO115"
        '-------------------------

        PGANZ.Hide()
        ' The five display grids start hidden and docked to fill their container, so whichever one
        ' is shown later takes the whole area.
        PGANZ.Dock = DockStyle.Fill

        GOANZ.Hide()
        GOANZ.Dock = DockStyle.Fill

        BIANZ.Hide()
        BIANZ.Dock = DockStyle.Fill

        SGANZ.Hide()
        SGANZ.Dock = DockStyle.Fill

        OZANZ.Hide()
        OZANZ.Dock = DockStyle.Fill
        '-------------------------

        PREIN_Panel.Visible = False

        tst_GEWERK_ALT.BackColor = HeaderFarbe
        tst_GEWERK_NEU.BackColor = HeaderFarbe
        tst_SUB_ALT.BackColor = HeaderFarbe
        tst_SUB_NEU.BackColor = HeaderFarbe

        Try
            ' Both connections stay open for the life of the form. The loaders and the adapters
            ' below use them, and only L_ENDE closes them.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' A failed open is reported and ends the form before any of the reference loads run.
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            ' A negative DollarStatus is the same condition that ends the form after the loaders
            ' further down.
            DollarStatus = -999
            Call L_ENDE()
            Exit Sub

        End Try

        '--------------------
        PGANZ.iBSFirma = AppVar.FIRMA
        ' All six grid controls get the same block of settings: company, this form's name, user,
        ' the layout name "STANDARD", the DBIBS connection string and the layout-management flag.
        ' A grid added later needs the same block.
        PGANZ.iBSProgramm = Me.Name
        PGANZ.iBSBenutzer = AppVar.BENUTZER
        PGANZ.iBSLayoutName = "STANDARD"
        PGANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PGANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        SGANZ.iBSFirma = AppVar.FIRMA
        SGANZ.iBSProgramm = Me.Name
        SGANZ.iBSBenutzer = AppVar.BENUTZER
        SGANZ.iBSLayoutName = "STANDARD"
        SGANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        SGANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        GOANZ.iBSFirma = AppVar.FIRMA
        GOANZ.iBSProgramm = Me.Name
        GOANZ.iBSBenutzer = AppVar.BENUTZER
        GOANZ.iBSLayoutName = "STANDARD"
        GOANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        GOANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        BIANZ.iBSFirma = AppVar.FIRMA
        BIANZ.iBSProgramm = Me.Name
        BIANZ.iBSBenutzer = AppVar.BENUTZER
        BIANZ.iBSLayoutName = "STANDARD"
        BIANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BIANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        PREIN.iBSFirma = AppVar.FIRMA
        PREIN.iBSProgramm = Me.Name
        PREIN.iBSBenutzer = AppVar.BENUTZER
        PREIN.iBSLayoutName = "STANDARD"
        PREIN.iBSConnectionString = AppVar.cnnStrgDBIBS
        PREIN.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        '--------------------

        Me.Text = Me_Text

        ' With FIRMA 12 and BEZ_FIRMA "Nord", the caption becomes Me_Text followed by " [12
        ' Nord]". The plain assignment just above is overwritten at once.
        Me.Text = Me_Text & " [" & AppVar.FIRMA & " " & AppVar.BEZ_FIRMA & "]"

        '---------------
        Me.AutoScroll = True
        Call iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        '---------------
        If SCREEN_VER < 1024 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            ' On a screen 768 pixels high the form becomes 718 pixels high. Panel1 is anchored
            ' without a bottom edge, so it keeps its height instead of stretching.
            Me.Height = SCREEN_VER - 50
        End If
        '---------------
        Call L_HOLE_VG()
        Call L_HOLE_BA()
        Call L_HOLE_KA()

        Call L_HOLE_PA()
        Call L_HOLE_SG()
        Call L_HOLE_OZ()

        ' DollarStatus is checked only once, after all six loaders. A loader that fails does not
        ' stop the ones after it, but any negative value left behind ends the form.
        If DollarStatus < 0 Then
            Call L_ENDE()
            Exit Sub
        End If

        Call L_HOLE_PG("")

        ' L_HOLE_GO runs only when L_HOLE_PG leaves DollarStatus at exactly 0, so a positive value
        ' skips it as well.
        If DollarStatus = 0 Then
            Call L_HOLE_GO()
        End If


        '---------------
        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H
        '----------------------------------
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        '----------------------------------
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        '----------------------------------
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H
        '----------------------------------
        F12.Enabled = False

        '------------------------------------------------------
        Dim CMD As New Odbc.OdbcCommand
        '------------------------------------------------------

        CMD.Parameters.Clear()
        Try
            CMD.Connection = cnnPGMKAIBS
            ' OdbcCommandBuilder derives its commands from this select command, so the select must
            ' be assigned before the builder block below. dtKABGOZ is replaced by a new table,
            ' which drops any earlier contents.
            CMD.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = -1"
            CMD.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = CMD
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            ' Leaving here also skips every later adapter and the tooltip settings at the end of
            ' the method, and the form stays open.
            Exit Sub
        Finally
        End Try

        Try
            cbKABGOZ = New Odbc.OdbcCommandBuilder(daKABGOZ)
            ' Passing True makes the generated commands name their parameters after the source
            ' columns instead of using positional markers.
            daKABGOZ.InsertCommand = cbKABGOZ.GetInsertCommand(True)
            daKABGOZ.UpdateCommand = cbKABGOZ.GetUpdateCommand(True)
            daKABGOZ.DeleteCommand = cbKABGOZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        '------------------------------------------------------
        Dim CMD0 As New Odbc.OdbcCommand
        '------------------------------------------------------

        CMD0.Parameters.Clear()
        Try
            CMD0.Connection = cnnPGMKAIBS
            ' KABAUS follows the same select-then-builder order as KABGOZ. A failure at either
            ' step is reported and ends the method.
            CMD0.CommandText = "SELECT * FROM KABAUS WHERE FIRMA = -1"
            CMD0.CommandType = CommandType.Text
            daKABAUS.SelectCommand = CMD0
            dtKABAUS = New DataTable
            daKABAUS.Fill(dtKABAUS)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKABAUS = New Odbc.OdbcCommandBuilder(daKABAUS)
            daKABAUS.InsertCommand = cbKABAUS.GetInsertCommand(True)
            daKABAUS.UpdateCommand = cbKABAUS.GetUpdateCommand(True)
            daKABAUS.DeleteCommand = cbKABAUS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        '------------------------------------------------------
        Dim CMD1 As New Odbc.OdbcCommand
        '------------------------------------------------------

        CMD1.Parameters.Clear()
        Try
            CMD1.Connection = cnnPGMKAIBS
            CMD1.CommandText = "SELECT * FROM KABBIE WHERE FIRMA = -1"
            CMD1.CommandType = CommandType.Text
            daKABBIE.SelectCommand = CMD1
            dtKABBIE = New DataTable
            daKABBIE.Fill(dtKABBIE)
        Catch ex As Exception
            ' This is the only table whose failed read is not reported. The error is taken to mean
            ' the table is missing, and L_KABBIE creates it and prepares daKABBIE.
            Call L_KABBIE()
        Finally
        End Try

        Try
            ' This block also runs after L_KABBIE has already built commands for daKABBIE, so the
            ' builder and all three commands are created once more.
            cbKABBIE = New Odbc.OdbcCommandBuilder(daKABBIE)
            daKABBIE.InsertCommand = cbKABBIE.GetInsertCommand(True)
            daKABBIE.UpdateCommand = cbKABBIE.GetUpdateCommand(True)
            daKABBIE.DeleteCommand = cbKABBIE.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        '------------------------------------------------------
        Dim CMD2 As New Odbc.OdbcCommand
        '------------------------------------------------------

        CMD2.Parameters.Clear()
        Try
            CMD2.Connection = cnnPGMKAIBS
            ' KABTL, KABEKT and KABPOA below repeat the KABGOZ pattern. Any failure is reported
            ' and leaves the method.
            CMD2.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
            CMD2.CommandType = CommandType.Text
            daKABTL.SelectCommand = CMD2
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKABTL = New Odbc.OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        '------------------------------------------------------
        Dim CMD3 As New Odbc.OdbcCommand
        '------------------------------------------------------

        CMD3.Parameters.Clear()
        Try
            CMD3.Connection = cnnPGMKAIBS
            CMD3.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
            CMD3.CommandType = CommandType.Text
            daKABEKT.SelectCommand = CMD3
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKABEKT = New Odbc.OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        '------------------------------------------------------
        Dim CMD4 As New Odbc.OdbcCommand
        '------------------------------------------------------

        CMD4.Parameters.Clear()
        Try
            CMD4.Connection = cnnPGMKAIBS
            CMD4.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = -1"
            CMD4.CommandType = CommandType.Text
            daKABPOA.SelectCommand = CMD4
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKABPOA = New Odbc.OdbcCommandBuilder(daKABPOA)
            daKABPOA.InsertCommand = cbKABPOA.GetInsertCommand(True)
            daKABPOA.UpdateCommand = cbKABPOA.GetUpdateCommand(True)
            daKABPOA.DeleteCommand = cbKABPOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' Tooltips end up on only when TOOLTIP_EIN is True and the tsm_TT menu item is checked.
        ' When TOOLTIP_EIN is False, the menu item is also unchecked.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        '----------------------
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If
        '----------------------

        StartMerker = True


    End Sub

    ''' <summary>
    ''' Sets 8-point Microsoft Sans Serif on the form's direct child controls; the loop does not set
    ''' controls nested in panels directly. Bold is used when SCHRIST is "Bold" or tsm_SCHRIST is
    ''' checked. Regular is used only when SCHRIST is "Regular" and the item is unchecked. Any other
    ''' SCHRIST value with the item unchecked leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            '---------------------------------
            For Each LBLX As Control In Me.Controls
                LBLX.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf tsm_SCHRIST.Checked = True Then
            '---------------------------------
            For Each LBLX As Control In Me.Controls
                LBLX.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        ElseIf SCHRIST = "Regular" Then
            '---------------------------------
            For Each LBLX As Control In Me.Controls
                LBLX.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Creates the KABBIE table, tells the user the outcome through ASK, then reads the table and
    ''' builds daKABBIE's commands in the same way L_START does for the other tables.
    ''' </summary>
    Private Sub L_KABBIE()

        '*****************************************************************************
        '***   Diese Prozedur erstellt die Datei "KABBIE" in der MSDE bzw.        ****
        '***   3-Schicht Datenbank wenn Sie nicht existiert.                      ****
        '*****************************************************************************
        ASKText = ""
        '------------------------------------------------------

        Dim CMD As New Odbc.OdbcCommand

        CMD.Parameters.Clear()

        Try

            CMD.Connection = cnnPGMKAIBS

            ' "MSS" gets SQL Server types (NUMERIC, DATETIME, VARCHAR(MAX)); any other value gets
            ' NUMBER, DATE and LONG. Both versions declare the same columns and the primary key
            ' FIRMA, PROJEKT, NUMMER, so a change to one column list must be made to the other as
            ' well.
            If AppVar.DBIBS_DBTYP = "MSS" Then
                CMD.CommandText = "CREATE TABLE KABBIE " &
                                  "(FIRMA NUMERIC (3) NOT NULL, " &
                                  "PROJEKT CHAR(10) NOT NULL, " &
                                  "NUMMER CHAR(10) NOT NULL," &
                                  "BIETER NUMERIC (10)," &
                                  "AUSGANG DATETIME," &
                                  "EINGANG DATETIME," &
                                  "B1 NUMERIC (10,2)," &
                                  "B2 NUMERIC (10,2)," &
                                  "P1 NUMERIC (10,2)," &
                                  "P2 NUMERIC (10,2)," &
                                  "U_VERSION CHAR(1)," &
                                  "TEXT VARCHAR(MAX), " &
                                  " CONSTRAINT KABBIE_PK PRIMARY KEY (FIRMA,PROJEKT,NUMMER))"
            Else
                CMD.CommandText = "CREATE TABLE KABBIE " &
                                  "(FIRMA NUMBER (3) NOT NULL, " &
                                  "PROJEKT CHAR(10) NOT NULL, " &
                                  "NUMMER CHAR(10) NOT NULL," &
                                  "BIETER NUMBER (10)," &
                                  "AUSGANG DATE," &
                                  "EINGANG DATE," &
                                  "B1 NUMBER (10,2)," &
                                  "B2 NUMBER (10,2)," &
                                  "P1 NUMBER (10,2)," &
                                  "P2 NUMBER (10,2)," &
                                  "U_VERSION CHAR(1)," &
                                  "TEXT LONG, " &
                                  " CONSTRAINT KABBIE_PK PRIMARY KEY (FIRMA,PROJEKT,NUMMER))"
            End If

            CMD.CommandType = CommandType.Text

            ' The statement runs on the KAIBS connection that L_START opened, so it cannot be
            ' called before that connection is open.
            CMD.ExecuteNonQuery()

        Catch ex As Exception
            ASKText = ""
            ' When creation fails, the user sees an error notice with marker F and the exception
            ' is reported. The method then ends before the adapter is read or its commands are
            ' built.
            PutItemID(ASKText, "T0", "Fehler beim Anlegen der Tabelle 'KABBIE'!")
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
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        ASKText = ""
        PutItemID(ASKText, "T0", "Die Tabelle 'KABBIE' wurde neu angelegt!")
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
        '------------------------------------------------------
        CMD.Parameters.Clear()
        Try
            CMD.Connection = cnnPGMKAIBS
            ' The table is read again now that it exists. If this read also fails, L_KABBIE is
            ' entered again and retries CREATE TABLE. If that retry fails, its error path ends
            ' that call.
            CMD.CommandText = "SELECT * FROM KABBIE WHERE FIRMA = -1"
            CMD.CommandType = CommandType.Text
            daKABBIE.SelectCommand = CMD
            dtKABBIE = New DataTable
            daKABBIE.Fill(dtKABBIE)
        Catch ex As Exception

            Call L_KABBIE()

        Finally
        End Try

        Try
            cbKABBIE = New Odbc.OdbcCommandBuilder(daKABBIE)
            daKABBIE.InsertCommand = cbKABBIE.GetInsertCommand(True)
            daKABBIE.UpdateCommand = cbKABBIE.GetUpdateCommand(True)
            daKABBIE.DeleteCommand = cbKABBIE.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs L_SETZE_VG, disposes the form, closes both connections and closes the form. L_START
    ''' reaches it when a connection cannot be opened or when a loader leaves DollarStatus negative.
    ''' </summary>
    Private Sub L_ENDE()
        '---------------------------------
        Call L_SETZE_VG()
        '---------------------------------
        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        Me.Close()

    End Sub

End Class
