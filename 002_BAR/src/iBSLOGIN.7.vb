' Brings the tables behind two ODBC connections, cnnDBIBS and cnnKAIBS, to the layout the rest of
' the program reads and writes. It does this by running a fixed list of ALTER TABLE, CREATE TABLE
' and UPDATE statements, top to bottom, through one reused OdbcCommand. Each statement has its own
' Try with an empty Catch, so a statement that fails is skipped and the next one still runs. A
' column that already exists is one such failure, which is why the routine can be run again on a
' database it has already changed. A few tables are instead probed with a SELECT into a DataTable,
' and only a probe that throws calls the matching L_ routine. The label LB_ANZ and the progress
' bar UPB show progress while all of this blocks the calling thread.
#Region "Imports"
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports iBSGLModule
#End Region

Partial Public Class iBSLOGIN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs the schema statements strictly in the written order and returns nothing. The only
    ''' results are the changed tables and the UI feedback. Some steps rely on earlier ones: the
    ''' GLSL_UST and ADPG UPDATEs fill columns that are added just before them. Errors from the ODBC
    ''' blocks never leave the method, because each is caught and dropped. An exception raised
    ''' inside a Catch, for example by an L_ routine, is not covered by that Try. Such an exception
    ''' would leave the method and the statements after it would not run.
    ''' </summary>
    Private Sub L_CHECK_DB_MSS()
        ' Set before any database work, so the user sees which check is running while the form is
        ' otherwise busy.
        LB_ANZ.Text = "Datenbank 'MSS' prüfen..."
        ' Refresh repaints the form at once. All the following work runs on the calling thread,
        ' and no paint message is processed until the sub returns, so without this the new label
        ' text would not appear.
        Me.Refresh()
        ' A short pause after the repaint, before the first blocking database call. At ten
        ' milliseconds it adds almost nothing to the total run time.
        System.Threading.Thread.Sleep(10)
        ' The single command object for every block. Each block sets Connection, CommandText and
        ' CommandType again and clears Parameters first, because nothing from the previous block
        ' may carry over. Any new block must follow the same pattern.
        Dim sqlmssCom As New OdbcCommand
        ' The bar moves only at some blocks, so it tracks groups of changes, not single
        ' statements. Adding or removing a PerformStep changes how far the bar gets by the end.
        UPB.PerformStep()
        ' On a fresh command this Clear has nothing to remove. It matters after the KAASK probe,
        ' which is the only block that adds a parameter.
        sqlmssCom.Parameters.Clear()
        ' Pattern used by every block: the Catch binds ex but never reads it, and the Finally is
        ' empty. A failing statement therefore leaves no message, no log entry and no change to
        ' the flow.
        Try
            With sqlmssCom
                ' The choice of connection depends on where the table lives. ADUSER and the GL and
                ' FI tables go through cnnDBIBS, and the KA tables through cnnKAIBS. If a block
                ' points at the wrong connection, nothing visible happens here: the table is not
                ' found there, and the statement falls into the empty Catch.
                .Connection = cnnDBIBS
                ' ADD with no default and no NOT NULL gives every existing row NULL in the new
                ' column. Code reading it must handle NULL as well as a stored value.
                .CommandText = "ALTER TABLE ADUSER ADD KEINEADRESSENVERWALTEN VARCHAR(1)"
                .CommandType = CommandType.Text
                ' The affected-row count returned by ExecuteNonQuery is discarded. The statement's
                ' success is never checked except through whether it throws.
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Adds a fifty-character name column to GLFIRMA. A second run fails because the
                ' column exists, and that failure is ignored like any other.
                .CommandText = "ALTER TABLE GLFIRMA ADD ARCHIV_NAME VARCHAR(50)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                ' First block on the second connection. If cnnKAIBS is not open, this block and
                ' every other cnnKAIBS block throw and are skipped, while the cnnDBIBS blocks
                ' still run.
                .Connection = cnnKAIBS
                ' CHAR(1) differs from the VARCHAR(1) flags elsewhere: SQL Server stores an empty
                ' string in CHAR(1) as a single space. A check for an empty value can therefore
                ' behave differently on this column.
                .CommandText = "ALTER TABLE KABRKO ADD KZ_RECHNUNG CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Adds a fifty-character text column to FIBANK. The FIBANK columns added further
                ' down each have their own block, so one can succeed while another already exists.
                .CommandText = "ALTER TABLE FIBANK ADD BANKKTO_AUSZUG VARCHAR(50)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        ' No PerformStep precedes this block or the following GLADRES and FI blocks. They run
        ' under the progress value reached by the FIBANK step.
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' API_AEND and API_DAT_AEND are added in two separate statements. A database that
                ' already has one of them still receives the other.
                .CommandText = "ALTER TABLE GLADRES ADD API_AEND VARCHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' DATETIME column. Existing GLADRES rows get NULL here as well, so a stored change
                ' time exists only for rows written after the column is in place.
                .CommandText = "ALTER TABLE GLADRES ADD API_DAT_AEND DATETIME"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Changes the type of an existing column instead of adding one. NUMERIC(10,6)
                ' leaves four digits before the decimal point, so the largest value is
                ' 9999.999999. If any row holds a larger value, such as 12345.5, the conversion
                ' fails, the column keeps its old type, and the error is ignored.
                .CommandText = "ALTER TABLE FIBUCH ALTER COLUMN FW_KURS NUMERIC(10, 6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' WAEHR_KURS gets NUMERIC(20,6), which allows fourteen digits before the point, so
                ' it can hold values that the (10,6) rate columns cannot. A value with more than
                ' six decimals is rounded to six during the conversion.
                .CommandText = "ALTER TABLE FIBUTA ALTER COLUMN WAEHR_KURS NUMERIC(20, 6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Same (10,6) layout as FIBUCH.FW_KURS. FIEINMAL, FIZADA, FIZDTA, FIEUKURS and
                ' GLFW_CODE all end up with the same range, which avoids overflow when values move
                ' between these tables.
                .CommandText = "ALTER TABLE FIEINMAL ALTER COLUMN FW_KURS NUMERIC(10, 6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' KURS_EURO in FIEUKURS gets the (10,6) type. Any stored rate of 10000 or more
                ' blocks the change, and the column stays as it was.
                .CommandText = "ALTER TABLE FIEUKURS ALTER COLUMN KURS_EURO NUMERIC(10, 6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' One of the (10,6) rate changes. Each runs in its own statement, so a failure on
                ' one table leaves the others unaffected.
                .CommandText = "ALTER TABLE FIZADA ALTER COLUMN FW_KURS NUMERIC(10, 6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' FIZDTA.FW_KURS gets the shared rate type. Like every ALTER COLUMN here, it runs
                ' again on every call and simply reapplies the same type once that type is in
                ' place.
                .CommandText = "ALTER TABLE FIZDTA ALTER COLUMN FW_KURS NUMERIC(10, 6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' GLFW_CODE.KURS_EURO uses the same range as FIEUKURS.KURS_EURO, so a rate copied
                ' from one to the other fits.
                .CommandText = "ALTER TABLE GLFW_CODE ALTER COLUMN KURS_EURO NUMERIC(10, 6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' CHAR(50) pads shorter values with spaces, so 'ABC' reads back as ABC followed by
                ' 47 spaces. If the column was wider and a row holds more than 50 characters, SQL
                ' Server rejects the change and the column stays as it was.
                .CommandText = "ALTER TABLE GLZB ALTER COLUMN BEZ CHAR(50)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABPRA: LSTAND NUMERIC(14,2)
        UPB.PerformStep()
        ' NUMERIC(14,2) allows twelve digits before the point, up to 999,999,999,999.99.
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPRA ADD LSTAND NUMERIC(14,2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABKTR: DATEN VARCHAR(MAX)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' VARCHAR(MAX) has no fixed length limit in SQL Server, unlike the VARCHAR(4000)
                ' DATEN column added to KABRKO further down. The two DATEN columns therefore
                ' differ in how much text they can hold.
                .CommandText = "ALTER TABLE KABKTR ADD DATEN VARCHAR(MAX)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'FIBANK: MULTILINE_AUFTRAGGEBER VARCHAR(16)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Adds a sixteen-character column to FIBANK. It shares a step with nothing else,
                ' so the bar moves once for this single statement.
                .CommandText = "ALTER TABLE FIBANK ADD MULTILINE_AUFTRAGGEBER VARCHAR(16)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABKTR: SAKO NUMERIC(10)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' NUMERIC(10) has no scale, so SAKO holds whole numbers only, up to 9,999,999,999.
                .CommandText = "ALTER TABLE KABKTR ADD SAKO NUMERIC(10)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: ANLAGE VARCHAR(255)
        sqlmssCom.Parameters.Clear()
        ' No progress step here: the ANLAGE column counts under the step taken for KABKTR.SAKO.
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD ANLAGE VARCHAR(255)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABMED: GRAFIK VARCHAR(255)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' KABMED gets a 255-character GRAFIK column. KABMEK later gets a column of the
                ' same name and size in its own statement.
                .CommandText = "ALTER TABLE KABMED ADD GRAFIK VARCHAR(255)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLSL_UST
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Must run before the two UPDATEs that follow, since they write into KZ_UST. On a
                ' database where the column already exists, this ADD fails, but the UPDATEs still
                ' run and touch only rows whose KZ_UST is still NULL.
                .CommandText = "ALTER TABLE GLSL_UST ADD KZ_UST VARCHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Fills only rows not yet set, so values already stored are never overwritten on a
                ' later run. For example, a row with ART 1 and KZ_UST NULL becomes 'M', while a
                ' row with ART 1 and KZ_UST 'V' is left alone.
                .CommandText = "UPDATE GLSL_UST SET KZ_UST = 'M' WHERE KZ_UST IS NULL AND ART = 1"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Covers ART values 2, 3 and 4. A row with ART 5, or with ART NULL, keeps KZ_UST
                ' as NULL, since neither UPDATE matches it.
                .CommandText = "UPDATE GLSL_UST SET KZ_UST = 'V' WHERE KZ_UST IS NULL AND ART IN (2,3,4)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'ADUSER: ELO_KEINEMELDUNG VARCHAR(1)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Another one-character flag on ADUSER. Existing users start with NULL, not with
                ' any particular letter.
                .CommandText = "ALTER TABLE ADUSER ADD ELO_KEINEMELDUNG VARCHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KASGEW: RAB_PRO NUMERIC(10,2)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' NUMERIC(10,2) leaves eight digits before the point, so RAB_PRO ranges up to
                ' 99,999,999.99.
                .CommandText = "ALTER TABLE KASGEW ADD RAB_PRO NUMERIC(10,2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' First of five BKR_FIBU_ columns, which share this single progress step. Each is
                ' NUMERIC(2), holding whole numbers from -99 to 99.
                .CommandText = "ALTER TABLE KASBKR ADD BKR_FIBU_R NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Separate statement for the next suffix, so an existing BKR_FIBU_R does not stop
                ' BKR_FIBU_G from being added.
                .CommandText = "ALTER TABLE KASBKR ADD BKR_FIBU_G NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KASBKR ADD BKR_FIBU_A NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KASBKR ADD BKR_FIBU_S NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KASBKR ADD BKR_FIBU_T NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: KZ_BAULEITER VARCHAR(1)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD KZ_BAULEITER VARCHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KASBKR: USER_01 VARCHAR(20),USER_02 VARCHAR(20),USER_03 VARCHAR(20),USER_04 VARCHAR(20),USER_05 VARCHAR(20)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' First of five USER_ columns on KASBKR, all VARCHAR(20), added in separate
                ' statements under one progress step.
                .CommandText = "ALTER TABLE KASBKR ADD USER_01 VARCHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KASBKR ADD USER_02 VARCHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KASBKR ADD USER_03 VARCHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KASBKR ADD USER_04 VARCHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KASBKR ADD USER_05 VARCHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'BBTEXTE: EMAIL VARCHAR(60)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' BBTEXTE is reached through cnnDBIBS, although the surrounding blocks mostly
                ' target cnnKAIBS tables.
                .CommandText = "ALTER TABLE BBTEXTE ADD EMAIL VARCHAR(60)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'ADUSER: SYSTEM_BENUTZER VARCHAR(20),ELO_RUNAS VARCHAR(20),SMTP_BENUTZER VARCHAR(50),SMTP_PASSWORT VARCHAR(500)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Starts a group of four ADUSER columns sharing one progress step. Each is added
                ' independently, so a partial set can exist if some were present before.
                .CommandText = "ALTER TABLE ADUSER ADD SYSTEM_BENUTZER VARCHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE ADUSER ADD ELO_RUNAS VARCHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE ADUSER ADD SMTP_BENUTZER VARCHAR(50)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Width 500 for this value. Whatever is written to it is stored as given; nothing
                ' in this method reads or transforms it.
                .CommandText = "ALTER TABLE ADUSER ADD SMTP_PASSWORT VARCHAR(500)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' The two PAR17 columns each get their own progress step, unlike the grouped
                ' columns before them. Both are NUMERIC(2), from -99 to 99.
                .CommandText = "ALTER TABLE GLSL_UST ADD KZ_VOR_BG_PAR17 NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE GLSL_UST ADD KZ_VOR_VST_PAR17 NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPRO: NK_EP NUMERIC(1)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' NUMERIC(1) holds a single digit, from -9 to 9. Writing 10 raises an overflow
                ' error on insert or update.
                .CommandText = "ALTER TABLE KABPRO ADD NK_EP NUMERIC(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLADKLZW: ANZAHL NUMERIC(3)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' NUMERIC(3) caps ANZAHL at 999.
                .CommandText = "ALTER TABLE GLADKLZW ADD ANZAHL NUMERIC(3)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLSL_UST: KZ_VOR_NUR_GRUNDLAGE VARCHAR(1)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Third column added to GLSL_UST in this method, after KZ_UST and the PAR17 pair.
                .CommandText = "ALTER TABLE GLSL_UST ADD KZ_VOR_NUR_GRUNDLAGE VARCHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: DATEN VARCHAR(4000)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' VARCHAR(4000), not MAX, so text longer than 4000 characters cannot be stored in
                ' KABRKO.DATEN, while KABKTR.DATEN has no such limit. The later ALTER gives
                ' KABRKO.TEXT_01 the same 4000 width.
                .CommandText = "ALTER TABLE KABRKO ADD DATEN VARCHAR(4000)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPOS: GRAFIK_GRAD VARCHAR(4)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Four characters wide.
                .CommandText = "ALTER TABLE KABPOS ADD GRAFIK_GRAD VARCHAR(4)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: LDATUM
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' DATETIME with no default, so existing KABRKO rows carry NULL for LDATUM until
                ' something writes it.
                .CommandText = "ALTER TABLE KABRKO ADD LDATUM DATETIME"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: UNSER_ZEICHEN VARCHAR(255)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Runs without its own progress step, counted together with LDATUM.
                .CommandText = "ALTER TABLE KABRKO ADD UNSER_ZEICHEN VARCHAR(255)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: PREISLISTE FELDER - PL_ANREDE,PL_NAME1,PL_NAME2,PL_NAME3,PL_NAME4,PL_STR,PL_LKZ,PL_PLZ,PL_ORT
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' First of nine address-style columns on KABRKO, all added under this one progress
                ' step. They use separate statements, so the set can end up partly present if some
                ' columns already existed.
                .CommandText = "ALTER TABLE KABRKO ADD PL_ANREDE VARCHAR(10)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD PL_NAME1 VARCHAR(40)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD PL_NAME2 VARCHAR(40)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD PL_NAME3 VARCHAR(40)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD PL_NAME4 VARCHAR(40)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD PL_STR VARCHAR(40)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' The leading zero in VARCHAR(03) has no effect. It declares the same
                ' three-character width as VARCHAR(3).
                .CommandText = "ALTER TABLE KABRKO ADD PL_LKZ VARCHAR(03)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' VARCHAR(09) is a nine-character column, the same as VARCHAR(9).
                .CommandText = "ALTER TABLE KABRKO ADD PL_PLZ VARCHAR(09)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD PL_ORT VARCHAR(40)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: FAKT_E_MAIL VARCHAR(60)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' KABRKO on cnnKAIBS gets FAKT_E_MAIL here. A column of the same name and width
                ' goes to FIPERS on cnnDBIBS further down; the two are unrelated columns in
                ' different databases.
                .CommandText = "ALTER TABLE KABRKO ADD FAKT_E_MAIL VARCHAR(60)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KASFIT: BAUAKTE VARCHAR(255)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' KASFIT gains a 255-character text column.
                .CommandText = "ALTER TABLE KASFIT ADD BAUAKTE VARCHAR(255)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLFIRMA: DMS_BEZEICHNUNG VARCHAR(50)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Another GLFIRMA column. Every GLFIRMA addition in this method is a separate
                ' statement, spread across the method.
                .CommandText = "ALTER TABLE GLFIRMA ADD DMS_BEZEICHNUNG VARCHAR(50)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KAUSER: LKA VARCHAR(10)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' KAUSER is reached via cnnKAIBS.
                .CommandText = "ALTER TABLE KAUSER ADD LKA VARCHAR(10)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: WE VARCHAR(10)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Ten-character column on KABRKO.
                .CommandText = "ALTER TABLE KABRKO ADD WE VARCHAR(10)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'FIBANK: INSTITUTIONSKENNZEICHEN2 NUMERIC(9)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' NUMERIC(9) holds whole numbers up to 999,999,999. The unsuffixed
                ' INSTITUTIONSKENNZEICHEN column is added further down, in its own statement, and
                ' the order of the two does not matter.
                .CommandText = "ALTER TABLE FIBANK ADD INSTITUTIONSKENNZEICHEN2 NUMERIC(9)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: KZ_M03 CHAR(1),KZ_M06 CHAR(1),KZ_M12 CHAR(1)
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' KZ_M03, KZ_M06 and KZ_M12 each get their own progress step, unlike the grouped
                ' columns elsewhere.
                .CommandText = "ALTER TABLE KABRKO ADD KZ_M03 CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD KZ_M06 CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD KZ_M12 CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' The statement ends with a semicolon, which SQL Server accepts as a statement
                ' terminator. The blocks without one behave the same way.
                .CommandText = "ALTER TABLE KABMEK ADD GRAFIK VARCHAR(255);"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Starts three FIPERS additions, each with its own step and each ending in a
                ' semicolon.
                .CommandText = "ALTER TABLE FIPERS ADD FAKT_E_MAIL VARCHAR(60);"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' NUMERIC(2), so the count stored here ranges from -99 to 99.
                .CommandText = "ALTER TABLE FIPERS ADD FAKT_ANZ_RNG_DRUCKE NUMERIC(2);"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE FIPERS ADD FAKT_ADR_PF VARCHAR(1);"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLADAP: USER_ANL VARCHAR(14),DAT_ANL DATETIME,USER_AEND VARCHAR(14),DAT_AEND DATETIME
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' The double space before the type is ignored by the SQL parser.
                .CommandText = "ALTER TABLE GLADAP ADD USER_ANL  VARCHAR(14)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Together with USER_ANL, USER_AEND and DAT_AEND, this gives GLADAP columns for
                ' who created or changed a row and when. None of them is filled here, so existing
                ' rows hold NULL.
                .CommandText = "ALTER TABLE GLADAP ADD DAT_ANL DATETIME"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE GLADAP ADD USER_AEND VARCHAR(14)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE GLADAP ADD DAT_AEND  DATETIME"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' A KABPOS flag, added between GLADAP and FIPERS blocks without a progress step.
                .CommandText = "ALTER TABLE KABPOS ADD KZ_ZFREI CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' VARCHAR(MAX) note field on FIPERS. FISACH receives the same definition next.
                .CommandText = "ALTER TABLE FIPERS ADD BEMERKUNG VARCHAR(MAX)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE FISACH ADD BEMERKUNG VARCHAR(MAX)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Two-character column on FIBANK.
                .CommandText = "ALTER TABLE FIBANK ADD ROHDEDMS_BANKVERB_INDEX VARCHAR(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Fifteen-character text column on KABRKO, added without a progress step.
                .CommandText = "ALTER TABLE KABRKO ADD BARCODE VARCHAR(15)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD KSTR NUMBER(10,0)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD GEWERK_NR NUMBER(3,0)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLADRES: NAME3 VARCHAR(35),NAME4 VARCHAR(35),ID_DATENGUT VARCHAR(32)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' NAME3, NAME4 and ID_DATENGUT are added separately, all without progress steps.
                ' They bring GLADRES to four name columns, with NAME3 and NAME4 being 35
                ' characters wide.
                .CommandText = "ALTER TABLE GLADRES ADD NAME3 VARCHAR(35)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE GLADRES ADD NAME4 VARCHAR(35)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE GLADRES ADD ID_DATENGUT VARCHAR(32)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'FIBANK: BELKR_AZV,NDL_AZV
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' BELKR_AZV and NDL_AZV are both two-digit numeric columns on FIBANK, from -99 to
                ' 99.
                .CommandText = "ALTER TABLE FIBANK ADD BELKR_AZV NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE FIBANK ADD NDL_AZV NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        UPB.PerformStep()
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPRO ADD NL_AB02 NUMBER(11,2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KASKOA: SK_PRO NUMBER(9,2), LN_PRO NUMBER(9,2)
        UPB.PerformStep()
        ' The last block in the method that is preceded by a PerformStep. From the GLFIRMA FARBE
        ' block to the end, the bar stays where this step leaves it while the remaining statements
        ' run.
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KASKOA ADD SK_PRO NUMBER(9,2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KASKOA ADD LN_PRO NUMBER(9,2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLFIRMA
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Fifty-character column on GLFIRMA.
                .CommandText = "ALTER TABLE GLFIRMA ADD FARBE VARCHAR(50)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'ADUSER
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Sets BEARBEITER_EMAIL to VARCHAR(255). If the column was narrower, existing
                ' values keep their content. If it was wider and a value exceeds 255 characters,
                ' the change is rejected and ignored.
                .CommandText = "ALTER TABLE ADUSER ALTER COLUMN BEARBEITER_EMAIL VARCHAR(255)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'FIBANK
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Adds the unsuffixed INSTITUTIONSKENNZEICHEN with the same NUMERIC(9) range as
                ' its suffixed counterpart added earlier.
                .CommandText = "ALTER TABLE FIBANK ADD INSTITUTIONSKENNZEICHEN NUMERIC(9)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Two-digit numeric column.
                .CommandText = "ALTER TABLE FIBANK ADD NDL_BUCHEN NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLSL_UST: FUER_KASSENBUCH VARCHAR(1)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' One-character column on GLSL_UST, added next to the tax columns handled earlier.
                .CommandText = "ALTER TABLE GLSL_UST ADD FUER_KASSENBUCH VARCHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABKTR
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABKTR ADD (ZB NUMBER(3), ZB_SR NUMBER(3))"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABKTR ADD PROZENT NUMBER(4,2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPRO: PLANER CHAR(40)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' CHAR(40) pads values with spaces, so a 10-character name reads back as 40
                ' characters unless the reader trims it.
                .CommandText = "ALTER TABLE KABPRO ADD PLANER CHAR(40)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KASKOA: BGK_AUS CHAR(1)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' BGK_AUS is added to KASKOA here and to KABKOA next, in two independent
                ' statements on the same connection.
                .CommandText = "ALTER TABLE KASKOA ADD BGK_AUS CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABKOA: BGK_AUS CHAR(1) - KASKOA,KABKOA
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABKOA ADD BGK_AUS CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPOS: KZ_ZWISU CHAR(1)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' KZ_ZWISU is a one-character flag on KABPOS.
                .CommandText = "ALTER TABLE KABPOS ADD KZ_ZWISU CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'FIEINMAL: DOK_PFAD VARCHAR(80)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' DOK_PFAD allows 80 characters. Longer values have to be shortened before they
                ' are written to this column.
                .CommandText = "ALTER TABLE FIEINMAL ADD DOK_PFAD VARCHAR(80)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPRO: EPAUF_VER CHAR(10)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' CHAR(10) pads shorter values. For example, 'V1' is stored as V1 followed by
                ' eight spaces.
                .CommandText = "ALTER TABLE KABPRO ADD EPAUF_VER CHAR(10)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABRKO: RTF_TEXT VARCHAR(MAX)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' This RTF_TEXT column is on KABRKO. The later DROP COLUMN removes RTF_TEXT from
                ' KABPOS only, so this column is not touched by it.
                .CommandText = "ALTER TABLE KABRKO ADD RTF_TEXT VARCHAR(MAX)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABPRO: LOESCHSPERRE CHAR(1)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' One-character column on KABPRO.
                .CommandText = "ALTER TABLE KABPRO ADD LOESCHSPERRE CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABPOS: KZLT CHAR(1)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPOS ADD KZLT CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABPRO: KZI CHAR(1)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPRO ADD KZI CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABPRA: ALTER COLUMN TEXT CHAR(100)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Changes the type of KABPRA.TEXT through cnnKAIBS. Existing values longer than
                ' 100 characters make the change fail, and the column keeps its old type.
                .CommandText = "ALTER TABLE KABPRA ALTER COLUMN TEXT CHAR(100)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPRO: LKZ CHAR(3)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Three-character CHAR column on KABPRO.
                .CommandText = "ALTER TABLE KABPRO ADD LKZ CHAR(3)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPRO: SCHRITT CHAR(3)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' A value such as '5' is stored padded as 5 followed by two spaces. SQL Server
                ' ignores trailing spaces in = comparisons, but .NET string comparisons on the
                ' fetched value do not.
                .CommandText = "ALTER TABLE KABPRO ADD SCHRITT CHAR(3)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPRO: ANGEBOTSART CHAR(1)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' One-character column on KABPRO, added like the other KABPRO flags.
                .CommandText = "ALTER TABLE KABPRO ADD ANGEBOTSART CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLADGRPZUORD: NR_GRUPPE NUMERIC(10), NR_UGRUPPE NUMERIC(10), IDENT NUMERIC(10), AP_LFDNR NUMERIC(10), DAT_ANL DATETIME, USER_ANL VARCHAR(14), DAT_AEND DATETIME, USER_AEND VARCHAR(14)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Creates the table only once; every later call fails because it exists, which is
                ' ignored. The four key columns are NOT NULL and together form the primary key. A
                ' second row with NR_GRUPPE 1, NR_UGRUPPE 1, IDENT 100, AP_LFDNR 1 is rejected,
                ' while one that differs only in AP_LFDNR is accepted.
                .CommandText = "CREATE TABLE GLADGRPZUORD (NR_GRUPPE NUMERIC(10) NOT NULL, NR_UGRUPPE NUMERIC(10) NOT NULL, IDENT NUMERIC(10) NOT NULL, AP_LFDNR NUMERIC(10) NOT NULL, DAT_ANL DATETIME, USER_ANL VARCHAR(14), DAT_AEND DATETIME, USER_AEND VARCHAR(14), CONSTRAINT GLADGRPZUORD_PR PRIMARY KEY(NR_GRUPPE, NR_UGRUPPE, IDENT, AP_LFDNR))"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Changes the type of GLADAP.ORT to CHAR(35). Values up to 35 characters are kept
                ' and padded; a longer value blocks the change.
                .CommandText = "ALTER TABLE GLADAP ALTER COLUMN ORT CHAR(35)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'GLME: USER_AEND VARCHAR(14), DATE_AEND DATETIME
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' GLME is given USER_AEND and a date column spelled DATE_AEND, unlike the DAT_AEND
                ' used for GLADAP. Queries against GLME must use this spelling.
                .CommandText = "ALTER TABLE GLME ADD USER_AEND VARCHAR(14)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE GLME ADD DATE_AEND DATETIME"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KASBKR: BENUTZER CHAR(100)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' BENUTZER in KASBKR becomes CHAR(100). Every stored name is padded to 100
                ' characters when read back.
                .CommandText = "ALTER TABLE KASBKR ALTER COLUMN BENUTZER CHAR(100)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABPRI: ABSOLUT NUMERIC(11,2)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' NUMERIC(11,2) allows nine digits before the point, up to 999,999,999.99.
                .CommandText = "ALTER TABLE KABPRI ADD ABSOLUT NUMERIC(11,2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABMED: ARNR NUMERIC(3)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Three-digit whole-number column on KABMED, up to 999.
                .CommandText = "ALTER TABLE KABMED ADD ARNR NUMERIC(3)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' USTNR_SR, EPIWO and GRUPPE are three separate KABPRO additions, with no progress
                ' step between them.
                .CommandText = "ALTER TABLE KABPRO ADD USTNR_SR NUMERIC(3)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPRO ADD EPIWO CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Twenty-character column on KABPRO.
                .CommandText = "ALTER TABLE KABPRO ADD GRUPPE VARCHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLFIRMA
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' AUSSCHLUSS_ARCHIV and KUERZEL extend GLFIRMA in two separate statements. KUERZEL
                ' is limited to six characters.
                .CommandText = "ALTER TABLE GLFIRMA ADD AUSSCHLUSS_ARCHIV VARCHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE GLFIRMA ADD KUERZEL VARCHAR(6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'GLSL_UST: ZM_UMSATZART VARCHAR(1)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' One-character column on GLSL_UST.
                .CommandText = "ALTER TABLE GLSL_UST ADD ZM_UMSATZART VARCHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'ADMEN: TEXT CHAR(100)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Changes ADMEN.TEXT in the database behind cnnDBIBS.
                .CommandText = "ALTER TABLE ADMEN ALTER COLUMN TEXT CHAR(100)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'ADMEN: TEXT CHAR(100)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' The same statement as the block before, sent through cnnKAIBS. Each database's
                ' ADMEN table is changed independently, and a failure on one leaves the other as
                ' already altered.
                .CommandText = "ALTER TABLE ADMEN ALTER COLUMN TEXT CHAR(100)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KAASK
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' A probe, not a change. The query is only there to see whether KAASK can be read;
                ' its rows are never used. ODBC binds the ? placeholder by position, so the name
                ' given to the parameter below is only a label.
                .CommandText = "SELECT * FROM KAASK WHERE BEZ = ?"
                ' The only parameter added anywhere in the method, which is why every following
                ' block starts with Parameters.Clear.
                .Parameters.Add("BEZ", OdbcType.Char).Value = "xxxx"
                .CommandType = CommandType.Text
                ' daKAASK is given this shared command as its SelectCommand, and dtKAASK is
                ' replaced with a new empty table before the fill. Any earlier contents of dtKAASK
                ' are dropped from the field.
                daKAASK.SelectCommand = sqlmssCom
                dtKAASK = New DataTable
                ' Fill returns normally even when no row matches. Only an exception, such as one
                ' raised when KAASK cannot be read, leads into the Catch.
                daKAASK.Fill(dtKAASK)
            End With
        Catch ex As Exception
            ' L_KAASK runs only when the probe throws. If it throws in turn, that exception is
            ' outside this Try, leaves the method, and the remaining statements are not run.
            L_KAASK()
        Finally

        End Try
        'KABPOS: KZ_MAS_AUS CHAR(1)
        sqlmssCom.Parameters.Clear()
        ' This Clear removes the BEZ parameter left on the shared command by the probe, so the
        ' following ALTER is sent without it.
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPOS ADD KZ_MAS_AUS CHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: ART_TEXT CHAR(255),BABZUG NUMERIC(11,2)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' CHAR(255) pads every stored value to 255 characters. BABZUG, added next, is
                ' NUMERIC(11,2), with values up to 999,999,999.99.
                .CommandText = "ALTER TABLE KABRKO ADD ART_TEXT CHAR(255)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABRKO ADD BABZUG NUMERIC(11,2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KASBKR: RNR15 CHAR(15)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Fifteen-character CHAR column on KASBKR.
                .CommandText = "ALTER TABLE KASBKR ADD RNR15 CHAR(15)"
                .CommandType = CommandType.Text

                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABKOE
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' A probe without parameters. As with KAASK, only whether the query throws
                ' matters, and a result with no rows counts as success.
                .CommandText = "SELECT * FROM KABKOE WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABKOE.SelectCommand = sqlmssCom
                dtKABKOE = New DataTable
                daKABKOE.Fill(dtKABKOE)
            End With
        Catch ex As Exception
            ' Runs only when the KABKOE probe throws. Like the other L_ calls, it sits inside the
            ' Catch, so anything it raises ends the method.
            L_KABKOE()
        Finally

        End Try
        'ADANMELD: VERFAHREN VARCHAR(6)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Starts a run of blocks that give VERFAHREN six characters in several tables.
                ' ADANMELD and GLREL use VARCHAR, while ADFAUSER, ADMEN, ADPROTO, ADULOG and
                ' DRKOPF use CHAR. Values fetched from the CHAR tables come back padded with
                ' spaces.
                .CommandText = "ALTER TABLE ADANMELD ALTER COLUMN VERFAHREN VARCHAR(6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'ADFAUSER: VERFAHREN CHAR(6), VERFLEVEL CHAR(6)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' ADFAUSER.VERFAHREN becomes CHAR(6), so a three-letter code reads back with three
                ' trailing spaces.
                .CommandText = "ALTER TABLE ADFAUSER ALTER COLUMN VERFAHREN CHAR(6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Adds VERFLEVEL with the same CHAR(6) width as the VERFAHREN column changed just
                ' before.
                .CommandText = "ALTER TABLE ADFAUSER ADD VERFLEVEL CHAR(6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'ADMEN: VERFAHREN CHAR(6), PROGRAMM CHAR(20)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' ADMEN is altered here only through cnnDBIBS, unlike the TEXT change above, which
                ' ran on both connections.
                .CommandText = "ALTER TABLE ADMEN ALTER COLUMN VERFAHREN CHAR(6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' PROGRAMM becomes CHAR(20) here, and also in ADPG, ADPROTO and ADULOG, all
                ' through cnnDBIBS.
                .CommandText = "ALTER TABLE ADMEN ALTER COLUMN PROGRAMM CHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'ADPG: PROGRAMM CHAR(20), AUFRUF_PROGRAMM CHAR(20)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE ADPG ALTER COLUMN PROGRAMM CHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' AUFRUF_PROGRAMM gets the same CHAR(20) width as PROGRAMM.
                .CommandText = "ALTER TABLE ADPG ALTER COLUMN AUFRUF_PROGRAMM CHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'ADPG: AUFRUF_TYP CHAR(10)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Has to come before the ADPG UPDATE further down, which fills this column. If the
                ' column already exists, this block fails, and the UPDATE still fills only the
                ' rows that are NULL.
                .CommandText = "ALTER TABLE ADPG ADD AUFRUF_TYP CHAR(10)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'ADPG: ASSEMBLY CHAR(20)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Twenty-character CHAR column on ADPG.
                .CommandText = "ALTER TABLE ADPG ADD ASSEMBLY CHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'ADPROTO: VERFAHREN CHAR(6), PROGRAMM CHAR(20)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' ADPROTO gets the same VERFAHREN and PROGRAMM widths as ADMEN.
                .CommandText = "ALTER TABLE ADPROTO ALTER COLUMN VERFAHREN CHAR(6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE ADPROTO ALTER COLUMN PROGRAMM CHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'ADULOG: VERFAHREN CHAR(6), PROGRAMM CHAR(20)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' ADULOG gets the same pair of widths as ADPROTO and ADMEN.
                .CommandText = "ALTER TABLE ADULOG ALTER COLUMN VERFAHREN CHAR(6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE ADULOG ALTER COLUMN PROGRAMM CHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'DRKOPF: VERFAHREN CHAR(6)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE DRKOPF ALTER COLUMN VERFAHREN CHAR(6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' BEZNR on DRKOPF becomes CHAR(20). A stored value longer than 20 characters
                ' blocks the change.
                .CommandText = "ALTER TABLE DRKOPF ALTER COLUMN BEZNR CHAR(20)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLREL: VERFAHREN VARCHAR(6), ART VARCHAR(6)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' GLREL keeps VARCHAR for both columns, so values read from it are not padded with
                ' spaces.
                .CommandText = "ALTER TABLE GLREL ALTER COLUMN VERFAHREN VARCHAR(6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE GLREL ALTER COLUMN ART VARCHAR(6)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Fills AUFRUF_TYP only where it is NULL. Right after the column has been added,
                ' every existing row is NULL and gets the value; rows set since then keep theirs.
                ' In the CHAR(10) column the seven-letter value is stored with three trailing
                ' spaces.
                .CommandText = "UPDATE ADPG SET AUFRUF_TYP = 'UNIFACE' WHERE AUFRUF_TYP IS NULL"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPOT: FIRMA = -1
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Probe on KABPOT. The table is replaced and filled exactly as in the KABKOE
                ' probe.
                .CommandText = "SELECT * FROM KABPOT WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABPOT.SelectCommand = sqlmssCom
                dtKABPOT = New DataTable
                daKABPOT.Fill(dtKABPOT)
            End With
        Catch ex As Exception
            ' Runs only when the KABPOT probe throws.
            L_KABPOT()
        Finally

        End Try

        'KABPRO: ZB_SR NUMERIC(3)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Three-digit whole-number column on KABPRO.
                .CommandText = "ALTER TABLE KABPRO ADD ZB_SR NUMERIC(3)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: BRIEFBOGEN VARCHAR(255)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' BRIEFBOGEN is added to KABRKO here and to KABPRO next, each 255 characters wide
                ' and in separate statements.
                .CommandText = "ALTER TABLE KABRKO ADD BRIEFBOGEN  VARCHAR(255)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPRO: BRIEFBOGEN VARCHAR(255)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPRO ADD BRIEFBOGEN  VARCHAR(255)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'FIBANK: BELKR_BUCHEN NUMERIC(2)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Two-digit numeric column on FIBANK.
                .CommandText = "ALTER TABLE FIBANK ADD BELKR_BUCHEN NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABMEK: KTRA VARCHAR(10)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Ten-character column on KABMEK, which also gained GRAFIK earlier.
                .CommandText = "ALTER TABLE KABMEK ADD KTRA VARCHAR(10)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABKTM: FIRMA = -1
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Probe on KABKTM. Only an exception, not an empty result, leads to L_KABKTM.
                .CommandText = "SELECT * FROM KABKTM WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABKTM.SelectCommand = sqlmssCom
                dtKABKTM = New DataTable
                daKABKTM.Fill(dtKABKTM)
            End With
        Catch ex As Exception
            L_KABKTM()
        Finally

        End Try
        'GLFREISTELLUNG: IDENT = -1
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' The only probe through cnnDBIBS. It filters on IDENT where the other probes
                ' filter on FIRMA, and it otherwise follows the same fill-or-call pattern.
                .CommandText = "SELECT * FROM GLFREISTELLUNG WHERE IDENT = -1"
                .CommandType = CommandType.Text
                daGLFREISTELLUNG.SelectCommand = sqlmssCom
                dtGLFREISTELLUNG = New DataTable
                daGLFREISTELLUNG.Fill(dtGLFREISTELLUNG)
            End With
        Catch ex As Exception
            ' Runs only when the GLFREISTELLUNG probe throws.
            L_GLFREISTELLUNG()
        Finally

        End Try
        'FIBANK
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE FIBANK ADD BELKR_BUCHEN NUMERIC(2)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' SEPA_UEBERWEISUNG and SEPA_LASTSCHRIFT are both VARCHAR(35), added in separate
                ' statements.
                .CommandText = "ALTER TABLE FIBANK ADD SEPA_UEBERWEISUNG VARCHAR(35)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE FIBANK ADD SEPA_LASTSCHRIFT  VARCHAR(35)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLFIRMA: GLAEUBIGER_ID VARCHAR(35)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' VARCHAR(35), the same width as the two SEPA columns on FIBANK.
                .CommandText = "ALTER TABLE GLFIRMA ADD GLAEUBIGER_ID VARCHAR(35)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'ADUSER
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' IST_PRUEFER, GUELTIG_VON and GUELTIG_BIS are added to ADUSER in separate
                ' statements. Existing users get NULL in both date columns.
                .CommandText = "ALTER TABLE ADUSER ADD IST_PRUEFER VARCHAR(1)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE ADUSER ADD GUELTIG_VON DATETIME"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                .CommandText = "ALTER TABLE ADUSER ADD GUELTIG_BIS DATETIME"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KASGEW: SUB06 NUMERIC(10,0), SUB07 NUMERIC(10,0), SUB08 NUMERIC(10,0), SUB09 NUMERIC(10,0), SUB10 NUMERIC(10,0)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Five columns in one statement, which SQL Server applies all or nothing. If SUB06
                ' already exists but SUB07 does not, the whole statement fails and none of the
                ' five is added.
                .CommandText = "ALTER TABLE KASGEW ADD SUB06 NUMERIC(10,0),SUB07 NUMERIC(10,0),SUB08 NUMERIC(10,0),SUB09 NUMERIC(10,0),SUB10 NUMERIC(10,0)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPOS: PROZENT NUMERIC(12,4)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' NUMERIC(12,4) allows eight digits before the point and four after. A stored
                ' 1.23456 becomes 1.2346, and a value of 100000000 or more blocks the change.
                .CommandText = "ALTER TABLE KABPOS ALTER COLUMN PROZENT NUMERIC(12,4)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABRKO: TEXT_01 VARCHAR(4000)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Sets TEXT_01 to the same 4000-character limit as KABRKO.DATEN. Longer existing
                ' text makes the change fail.
                .CommandText = "ALTER TABLE KABRKO ALTER COLUMN TEXT_01 VARCHAR(4000)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPOS ALTER COLUMN GRAFIK CHAR(255 BYTE)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPOS ALTER COLUMN GRAFIK CHAR(255 BYTE)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABKTR: BEZ2 CHAR(80 BYTE),BEZ3 CHAR(80 BYTE),BEZ4 CHAR(80 BYTE),BEZ5 CHAR(80 BYTE);
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABKTR ADD (BEZ2 CHAR(80 BYTE),BEZ3 CHAR(80 BYTE),BEZ4 CHAR(80 BYTE),BEZ5 CHAR(80 BYTE))"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPON: ADD (HINWEIS VARCHAR(4000))
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPON ADD (HINWEIS VARCHAR(4000))"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABPOS: RTF_LANG VARCHAR(MAX)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' RTF_LANG is added before the RTF_TEXT column is dropped in the next block.
                .CommandText = "ALTER TABLE KABPOS ADD RTF_LANG VARCHAR(MAX)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPOS: DROP COLUMN RTF_TEXT
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Removes the column together with everything stored in it. Once this has
                ' succeeded, later runs find no such column and fail into the Catch.
                .CommandText = "ALTER TABLE KABPOS DROP COLUMN RTF_TEXT"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try

        'KABPRI ADD (WIVO CHAR(10 BYTE))
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPRI ADD (WIVO CHAR(10 BYTE))"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPOS ADD (EP_KOS NUMERIC(14,2))
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPOS ADD (EP_KOS NUMERIC(14,2))"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPRA ADD (ABNR NUMERIC(3,0),ZSUM_1 NUMERIC(14,2),SSUM_1 NUMERIC(14,2),ZVOM_1 DATETIME,ZSUM_2 NUMERIC(14,2),SSUM_2 NUMERIC(14,2),ZVOM_2 DATETIME,ZSUM_3 NUMERIC(14,2),SSUM_3 NUMERIC(14,2),ZVOM_3 DATETIME,ZSUM_4 NUMERIC(14,2),SSUM_4 NUMERIC(14,2),ZVOM_4 DATETIME,ZSUM_5 NUMERIC(14,2),SSUM_5 NUMERIC(14,2),ZVOM_5 DATETIME,LVOM DATETIME,AUSF CHAR(80 BYTE),UZEI CHAR(40 BYTE))
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                .CommandText = "ALTER TABLE KABPRA ADD (ABNR NUMERIC(3,0),ZSUM_1 NUMERIC(14,2),SSUM_1 NUMERIC(14,2),ZVOM_1 DATETIME,ZSUM_2 NUMERIC(14,2),SSUM_2 NUMERIC(14,2),ZVOM_2 DATETIME,ZSUM_3 NUMERIC(14,2),SSUM_3 NUMERIC(14,2),ZVOM_3 DATETIME,ZSUM_4 NUMERIC(14,2),SSUM_4 NUMERIC(14,2),ZVOM_4 DATETIME,ZSUM_5 NUMERIC(14,2),SSUM_5 NUMERIC(14,2),ZVOM_5 DATETIME,LVOM DATETIME,AUSF CHAR(80 BYTE),UZEI CHAR(40 BYTE))"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPRA ALTER COLUMN AZNR NUMERIC(10,0)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' Scale 0 keeps whole numbers only; SQL Server rounds stored decimals during the
                ' conversion, so 12.5 becomes 13.
                .CommandText = "ALTER TABLE KABPRA ALTER COLUMN AZNR NUMERIC(10,0)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'KABPRN: RTF_TEXT VARCHAR(MAX)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnKAIBS
                ' KABPRN receives its own VARCHAR(MAX) RTF_TEXT column.
                .CommandText = "ALTER TABLE KABPRN ADD RTF_TEXT VARCHAR(MAX)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        'GLADAP: ANREDE VARCHAR(10)
        sqlmssCom.Parameters.Clear()
        Try
            With sqlmssCom
                .Connection = cnnDBIBS
                ' Ten-character column on GLADAP, added after the audit columns.
                .CommandText = "ALTER TABLE GLADAP ADD ANREDE VARCHAR(10)"
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally

        End Try
        ' Clears the label once every block has run or been skipped. UPB is not reset here and
        ' keeps the value from its last step. Refresh makes the empty label show at once.
        LB_ANZ.Text = ""
        Me.Refresh()
    End Sub
End Class
