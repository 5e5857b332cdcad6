' Runs a fixed series of Oracle schema changes, data backfills and table probes against the two
' ODBC connections cnnDBIBS and cnnKAIBS, and reports progress through LB_ANZ and UPB while it
' works. One OdbcCommand is reused for every step. Each step sets its connection, text and type,
' executes, and discards any error, so the steps are independent except where a later one relies
' on an earlier one. Two examples are the GLSL_UST and ADPG backfills, which need their new
' columns, and the KABPRO date repairs, which need the session date format set just before them.
' Six read probes stand apart: five use cnnKAIBS and one uses cnnDBIBS, and each hands over to its
' own L_ routine when the read throws. The method opens and closes the progress display through
' L_PB_ANZ around the whole run.
Imports System.Data.Odbc
Imports iBSWindowsControls2.iBSWinControls
Imports iBSGLModule

Partial Public Class iBSLOGIN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Brings both databases up to the current schema at sign-in. Each statement sits in its own
    ''' Try with an empty Catch, so one failure never stops the statements after it. Most failures
    ''' come from a change that is already in place, which is why the whole run can repeat at every
    ''' login.
    ''' </summary>
    Private Sub L_CHECK_DB_ORA()
        ' This step count goes to L_PB_ANZ before any statement runs. Below, UPB only moves
        ' through PerformStep, so revisit this figure when adding or removing steps.
        Dim pb As Integer = 167
        L_PB_ANZ("EIN", pb)
        LB_ANZ.Text = "Datenbank 'ORACLE' prüfen..."
        ' The statements that follow block until they finish, so Refresh paints the status text
        ' now rather than after the whole run.
        Refresh()
        ' Sleep pauses the calling thread for 10 milliseconds and processes no window messages, so
        ' the status text is painted by the Refresh above and not by this pause.
        System.Threading.Thread.Sleep(10)
        ' One command object serves every step. Connection and CommandText are set again each
        ' time, and Parameters is cleared because one step below adds a bound parameter.
        Dim cmd As New OdbcCommand

        ' On a newly created command the Parameters collection is empty, so this first Clear
        ' removes nothing and only matches the shape of every later step.
        cmd.Parameters.Clear()
        ' ALTER TABLE ... ADD fails in Oracle once the column exists, and that error is swallowed
        ' here. Changing the type in an existing ADD line therefore never reaches databases that
        ' already have the column; such a change needs its own MODIFY step.
        Try
            ' cnnDBIBS and cnnKAIBS point at different databases. A statement sent over the wrong
            ' one fails on the missing table, and that failure is swallowed like any other.
            cmd.Connection = cnnDBIBS
            ' NUMBER(10, 6) keeps 6 digits after the point and 4 before it, so the largest value
            ' is 9999.999999. Oracle refuses to lower precision or scale on a column that holds
            ' data, and that refusal is swallowed too.
            cmd.CommandText = "ALTER TABLE FIBUCH MODIFY FW_KURS NUMBER(10, 6)"
            ' CommandType.Text is already the default for a new OdbcCommand, so this and every
            ' later assignment only restates it. The SQL is sent to the driver exactly as written.
            cmd.CommandType = CommandType.Text
            ' ExecuteNonQuery needs an open connection. If cnnDBIBS or cnnKAIBS is closed when
            ' this method runs, every step on it throws, the Catch hides it, and that database is
            ' left unchanged. The returned row count is not used anywhere in the method.
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        ' Because this call sits after End Try, the bar advances whether the statement above
        ' succeeded or threw, so the bar's position reflects steps attempted, not steps applied.
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' In Oracle each ALTER TABLE commits any open transaction on the session and cannot be
            ' rolled back, so every column added here is permanent at once. Existing ADUSER rows
            ' get NULL in the new column because no default is given.
            cmd.CommandText = "ALTER TABLE ADUSER ADD KEINEADRESSENVERWALTEN VARCHAR2(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' VARCHAR2 stores values without trailing padding, so 'AB' written to ARCHIV_NAME
            ' reads back as 'AB'. Existing GLFIRMA rows hold NULL here until other code fills
            ' them.
            cmd.CommandText = "ALTER TABLE GLFIRMA ADD ARCHIV_NAME VARCHAR2(50)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            ' This is the first step on cnnKAIBS. Because each step assigns its own connection,
            ' moving a step to another position never carries the previous step's connection into
            ' it.
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABRKO ADD KZ_RECHNUNG CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' Like ARCHIV_NAME in GLFIRMA, this column is VARCHAR2(50). A value longer than the
            ' column width is rejected by Oracle with an error when it is inserted or updated, not
            ' cut short.
            cmd.CommandText = "ALTER TABLE FIBANK ADD BANKKTO_AUSZUG VARCHAR2(50)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' NUMBER(2) with no scale holds whole numbers from -99 to 99. A fractional value is
            ' rounded on storage, so 7.6 is stored as 8, and 100 raises an error.
            cmd.CommandText = "ALTER TABLE FIBANK ADD SL_BL NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' NUMBER(3) holds whole numbers of up to three digits, so 999 fits and 1000 is
            ' rejected. KZ_VERFAHREN in the next step has the same range.
            cmd.CommandText = "ALTER TABLE FIBANK ADD KZ_VERARB NUMBER(3)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' Nothing advances UPB after this step, so KZ_VERFAHREN, BEGINN_PFAD_DATENTRAEGER and
            ' API_AEND together move the bar only once, at the PerformStep after the API_AEND
            ' step.
            cmd.CommandText = "ALTER TABLE FIBANK ADD KZ_VERFAHREN NUMBER(3)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE FIBANK ADD BEGINN_PFAD_DATENTRAEGER VARCHAR2(35)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' API_AEND and API_DAT_AEND are two separate statements, so a database that already
            ' has one of them still gets the other.
            cmd.CommandText = "ALTER TABLE GLADRES ADD API_AEND VARCHAR2(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' Oracle DATE keeps year to second with no fractional seconds and no time zone. Code
            ' that writes a .NET DateTime here loses any part below one second.
            cmd.CommandText = "ALTER TABLE GLADRES ADD API_DAT_AEND DATE"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE FIBUCH MODIFY FW_KURS NUMBER(10, 6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' NUMBER(20, 6) leaves 14 digits before the point, so values up to
            ' 99999999999999.999999 fit.
            cmd.CommandText = "ALTER TABLE FIBUTA MODIFY WAEHR_KURS NUMBER(20, 6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' The scale of 6 rounds on storage: 1.123456 is stored as given, while 1.1234567
            ' becomes 1.123457.
            cmd.CommandText = "ALTER TABLE FIEINMAL MODIFY FW_KURS NUMBER(10, 6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' KURS_EURO here and in GLFW_CODE, and FW_KURS in FIBUCH, FIEINMAL, FIZADA and FIZDTA,
            ' are all given NUMBER(10, 6), so a rate that fits one of these columns fits the
            ' others.
            cmd.CommandText = "ALTER TABLE FIEUKURS MODIFY KURS_EURO NUMBER(10, 6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' Each MODIFY on the rate columns is its own statement. A refusal on one table leaves
            ' the other tables' changes in place.
            cmd.CommandText = "ALTER TABLE FIZADA MODIFY FW_KURS NUMBER(10, 6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE FIZDTA MODIFY FW_KURS NUMBER(10, 6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE GLFW_CODE MODIFY KURS_EURO NUMBER(10, 6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' MODIFY to a shorter length fails if any stored value is longer. The column then
            ' keeps its old size without notice.
            cmd.CommandText = "ALTER TABLE GLZB MODIFY BEZ CHAR(50)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            ' LSTAND is NUMBER(14,2), so it holds magnitudes up to 999999999999.99 and rounds to
            ' two places: 3.005 is stored as 3.01.
            cmd.Connection = cnnKAIBS
            ' The parenthesised form adds exactly the same way as the bare ADD used in the other
            ' steps.
            cmd.CommandText = "ALTER TABLE KABPRA ADD (LSTAND NUMBER(14,2))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' CLOB holds text beyond the VARCHAR2 column limit. Oracle does not allow it in ORDER
            ' BY, GROUP BY or a plain = comparison, so queries on DATEN have to treat it as a
            ' large object.
            cmd.CommandText = "ALTER TABLE KABKTR ADD DATEN CLOB"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' VARCHAR2(16) caps MULTILINE_AUFTRAGGEBER at 16. A longer value makes the insert or
            ' update that writes it fail rather than shortening it.
            cmd.CommandText = "ALTER TABLE FIBANK ADD MULTILINE_AUFTRAGGEBER VARCHAR2(16)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' NUMBER(10) allows values up to 9999999999, more than a .NET Integer can hold
            ' (2147483647). Code that reads SAKO into an Integer can overflow on large values.
            cmd.CommandText = "ALTER TABLE KABKTR ADD (SAKO NUMBER(10))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' ANLAGE is added to KABRKO on cnnKAIBS. KABMED gets a GRAFIK column of the same
            ' VARCHAR2(255) type in the next step.
            cmd.CommandText = "ALTER TABLE KABRKO ADD ANLAGE VARCHAR2(255)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' KABMEK receives a GRAFIK column with this same type further down, so both tables can
            ' hold the same values.
            cmd.CommandText = "ALTER TABLE KABMED ADD GRAFIK VARCHAR2(255)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()

        ' The column has to exist before the two updates below can fill it. When it already
        ' exists, this ADD fails quietly and the updates still run.
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE GLSL_UST ADD KZ_UST VARCHAR2(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        ' No PerformStep sits between the ADD and the two UPDATEs, so the column addition and both
        ' backfills move the bar once, after the second UPDATE.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' Only rows where KZ_UST is still NULL are touched, so values set later are never
            ' overwritten on a repeat run. Rows with ART 1 get 'M'.
            cmd.CommandText = "UPDATE GLSL_UST SET KZ_UST = 'M' WHERE KZ_UST IS NULL AND ART = 1"
            ' A row with ART 1 and KZ_UST NULL becomes 'M'. A row with ART 1 and KZ_UST already
            ' 'V' keeps 'V', because the NULL filter excludes it.
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' Rows with ART 2, 3 or 4 get 'V'. Any other ART value leaves KZ_UST as NULL.
            cmd.CommandText = "UPDATE GLSL_UST SET KZ_UST = 'V' WHERE KZ_UST IS NULL AND ART IN (2,3,4)"
            ' The two UPDATEs touch disjoint sets of ART values, so their order has no effect on
            ' the result. A row with ART NULL matches neither filter and keeps KZ_UST NULL.
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()

        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' Another single-character column on ADUSER. Like KEINEADRESSENVERWALTEN, it starts as
            ' NULL on every existing user row.
            cmd.CommandText = "ALTER TABLE ADUSER ADD ELO_KEINEMELDUNG VARCHAR2(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try

        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' RAB_PRO is NUMBER(10,2), so magnitudes up to 99999999.99 fit, and 12.345 is stored
            ' as 12.35.
            cmd.CommandText = "ALTER TABLE KASGEW ADD RAB_PRO NUMBER(10,2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' BKR_FIBU_R to BKR_FIBU_T are five separate ADDs, unlike the grouped ADDs further
            ' down. One already present column therefore does not stop the others, and the five
            ' together move the bar only once, after BKR_FIBU_T.
            cmd.CommandText = "ALTER TABLE KASBKR ADD BKR_FIBU_R NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KASBKR ADD BKR_FIBU_G NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KASBKR ADD BKR_FIBU_A NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KASBKR ADD BKR_FIBU_S NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KASBKR ADD BKR_FIBU_T NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' CHAR(1) holds exactly one character. An empty string written from code is stored by
            ' Oracle as NULL, not as a blank.
            cmd.CommandText = "ALTER TABLE KABRKO ADD KZ_BAULEITER CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' USER_01 to USER_05 are CHAR(20), so a shorter value is padded with blanks. 'ABC'
            ' reads back as 'ABC' followed by 17 spaces, and code comparing these values has to
            ' trim them first. The five columns share one progress step.
            cmd.CommandText = "ALTER TABLE KASBKR ADD USER_01 CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KASBKR ADD USER_02 CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KASBKR ADD USER_03 CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KASBKR ADD USER_04 CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KASBKR ADD USER_05 CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' EMAIL in BBTEXTE has the same VARCHAR2(60) width as FAKT_E_MAIL in KABRKO and FIPERS
            ' further down.
            cmd.CommandText = "ALTER TABLE BBTEXTE ADD EMAIL VARCHAR2(60)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' SYSTEM_BENUTZER, ELO_RUNAS, SMTP_BENUTZER and SMTP_PASSWORT are four separate
            ' statements that share one progress step, after SMTP_PASSWORT.
            cmd.CommandText = "ALTER TABLE ADUSER ADD SYSTEM_BENUTZER VARCHAR2(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE ADUSER ADD ELO_RUNAS VARCHAR2(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE ADUSER ADD SMTP_BENUTZER VARCHAR2(50)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' At VARCHAR2(500), this is the widest column added to ADUSER in this method.
            cmd.CommandText = "ALTER TABLE ADUSER ADD SMTP_PASSWORT VARCHAR2(500)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' KZ_VOR_BG_PAR17 and KZ_VOR_VST_PAR17 are both NUMBER(2), whole numbers from -99 to
            ' 99, and each one moves the bar on its own.
            cmd.CommandText = "ALTER TABLE GLSL_UST ADD KZ_VOR_BG_PAR17 NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE GLSL_UST ADD KZ_VOR_VST_PAR17 NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' NUMBER(1) holds a single digit, -9 to 9. Storing 10 raises an error, and 2.5 is
            ' rounded to 3.
            cmd.CommandText = "ALTER TABLE KABPRO ADD NK_EP NUMBER(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try

        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' GLADKLZW ANZAHL holds whole numbers up to 999. Existing rows start as NULL, not 0.
            cmd.CommandText = "ALTER TABLE GLADKLZW ADD ANZAHL NUMBER(3)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' GLSL_UST gains several one-character columns in this method: KZ_UST,
            ' KZ_VOR_NUR_GRUNDLAGE and, further down, FUER_KASSENBUCH and ZM_UMSATZART.
            cmd.CommandText = "ALTER TABLE GLSL_UST ADD KZ_VOR_NUR_GRUNDLAGE VARCHAR2(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' 4000 is the usual upper limit for VARCHAR2 in a table column. Longer text needs a
            ' CLOB, as used for DATEN in KABKTR.
            cmd.CommandText = "ALTER TABLE KABRKO ADD DATEN VARCHAR2(4000)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' CHAR(4) pads shorter values, so '90' is stored and read back as '90' with two
            ' trailing blanks.
            cmd.CommandText = "ALTER TABLE KABPOS ADD GRAFIK_GRAD CHAR(4)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' LDATUM and UNSER_ZEICHEN in the next step are separate statements that share one
            ' progress step.
            cmd.CommandText = "ALTER TABLE KABRKO ADD LDATUM DATE"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABRKO ADD UNSER_ZEICHEN VARCHAR2(255)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' PL_ANREDE through PL_ORT are nine separate statements with one shared progress step
            ' after PL_ORT. A database that lacks only some of these columns gets exactly those.
            cmd.CommandText = "ALTER TABLE KABRKO ADD PL_ANREDE VARCHAR2(10)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABRKO ADD PL_NAME1 VARCHAR2(40)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABRKO ADD PL_NAME2 VARCHAR2(40)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABRKO ADD PL_NAME3 VARCHAR2(40)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABRKO ADD PL_NAME4 VARCHAR2(40)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABRKO ADD PL_STR VARCHAR2(40)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' The leading zero in VARCHAR2(03) has no effect; the column holds up to 3, the same
            ' as VARCHAR2(3).
            cmd.CommandText = "ALTER TABLE KABRKO ADD PL_LKZ VARCHAR2(03)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' VARCHAR2(09) is the same as VARCHAR2(9). A ten-character value is rejected when it
            ' is written.
            cmd.CommandText = "ALTER TABLE KABRKO ADD PL_PLZ VARCHAR2(09)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABRKO ADD PL_ORT VARCHAR2(40)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' FAKT_E_MAIL in KABRKO uses cnnKAIBS. The FIPERS column of the same name further down
            ' uses cnnDBIBS and lives in the other database.
            cmd.CommandText = "ALTER TABLE KABRKO ADD FAKT_E_MAIL VARCHAR2(60)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' KASFIT BAUAKTE uses the same VARCHAR2(255) width as ANLAGE and BRIEFBOGEN in KABRKO.
            cmd.CommandText = "ALTER TABLE KASFIT ADD BAUAKTE VARCHAR2(255)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' DMS_BEZEICHNUNG is added to GLFIRMA on cnnDBIBS. GLFIRMA also receives FARBE,
            ' AUSSCHLUSS_ARCHIV, KUERZEL and GLAEUBIGER_ID further down, each in its own
            ' statement.
            cmd.CommandText = "ALTER TABLE GLFIRMA ADD DMS_BEZEICHNUNG VARCHAR2(50)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' KAUSER is reached through cnnKAIBS. An error here, for example a missing table, is
            ' hidden like any other.
            cmd.CommandText = "ALTER TABLE KAUSER ADD LKA VARCHAR2(10)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABRKO ADD WE VARCHAR2(10)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' NUMBER(9) holds up to 999999999, which fits a .NET Integer. INSTITUTIONSKENNZEICHEN
            ' further down has the same type.
            cmd.CommandText = "ALTER TABLE FIBANK ADD INSTITUTIONSKENNZEICHEN2 NUMBER(9)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' KZ_M03, KZ_M06 and KZ_M12 are three CHAR(1) columns added in three statements, each
            ' with its own progress step.
            cmd.CommandText = "ALTER TABLE KABRKO ADD KZ_M03 CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABRKO ADD KZ_M06 CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABRKO ADD KZ_M12 CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' The GRAFIK column matches KABMED's GRAFIK added earlier, both VARCHAR2(255).
            cmd.CommandText = "ALTER TABLE KABMEK ADD GRAFIK VARCHAR2(255)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' FIPERS receives FAKT_E_MAIL, FAKT_ANZ_RNG_DRUCKE, FAKT_ADR_PF and, further down,
            ' BEMERKUNG, each as its own statement and progress step.
            cmd.CommandText = "ALTER TABLE FIPERS ADD FAKT_E_MAIL VARCHAR2(60)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' FAKT_ANZ_RNG_DRUCKE is NUMBER(2), so values above 99 are rejected.
            cmd.CommandText = "ALTER TABLE FIPERS ADD FAKT_ANZ_RNG_DRUCKE NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE FIPERS ADD FAKT_ADR_PF VARCHAR2(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' USER_ANL VARCHAR2(14) with DAT_ANL DATE, and USER_AEND with DAT_AEND, match the
            ' types of the same four columns in the GLADGRPZUORD table created further down.
            cmd.CommandText = "ALTER TABLE GLADAP ADD USER_ANL VARCHAR2(14)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE GLADAP ADD DAT_ANL DATE"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE GLADAP ADD USER_AEND VARCHAR2(14)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE GLADAP ADD DAT_AEND DATE"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' KZ_ZFREI is one of several CHAR(1) columns added to KABPOS, alongside KZ_ZWISU, KZLT
            ' and KZ_MAS_AUS further down.
            cmd.CommandText = "ALTER TABLE KABPOS ADD KZ_ZFREI CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' FIPERS and FISACH each receive a BEMERKUNG CLOB in separate statements, so one
            ' failure does not affect the other table.
            cmd.CommandText = "ALTER TABLE FIPERS ADD BEMERKUNG CLOB"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE FISACH ADD BEMERKUNG CLOB"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' VARCHAR2(2) caps ROHDEDMS_BANKVERB_INDEX at two. A three-character value fails on
            ' write.
            cmd.CommandText = "ALTER TABLE FIBANK ADD ROHDEDMS_BANKVERB_INDEX VARCHAR2(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' BARCODE holds up to 15 without padding, unlike the CHAR columns on KABRKO, such as
            ' ART_TEXT.
            cmd.CommandText = "ALTER TABLE KABRKO ADD BARCODE VARCHAR2(15)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' NUMBER(10,0) is the same as NUMBER(10): whole numbers of up to ten digits, with
            ' fractions rounded away.
            cmd.CommandText = "ALTER TABLE KABRKO ADD KSTR NUMBER(10,0)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' NUMBER(3,0) is the same as NUMBER(3), as used for NK_EP's neighbours. 12.5 is stored
            ' as 13.
            cmd.CommandText = "ALTER TABLE KABRKO ADD GEWERK_NR NUMBER(3,0)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' NAME3 and NAME4 are two steps with the same VARCHAR2(35) type, so either one can be
            ' added without the other.
            cmd.CommandText = "ALTER TABLE GLADRES ADD NAME3 VARCHAR2(35)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE GLADRES ADD NAME4 VARCHAR2(35)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' ID_DATENGUT is sized at VARCHAR2(32). Longer values are rejected when written.
            cmd.CommandText = "ALTER TABLE GLADRES ADD ID_DATENGUT VARCHAR2(32)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' BELKR_AZV and NDL_AZV share the NUMBER(2) type of the other two-digit FIBANK columns
            ' such as SL_BL and NDL_BUCHEN.
            cmd.CommandText = "ALTER TABLE FIBANK ADD BELKR_AZV NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE FIBANK ADD NDL_AZV NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' NL_AB02 is NUMBER(11,2): up to 999999999.99, with amounts rounded to cents.
            cmd.CommandText = "ALTER TABLE KABPRO ADD NL_AB02 NUMBER(11,2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' SK_PRO and LN_PRO are NUMBER(9,2), so the largest magnitude is 9999999.99. 12.5 is
            ' stored as 12.50.
            cmd.CommandText = "ALTER TABLE KASKOA ADD SK_PRO NUMBER(9,2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KASKOA ADD LN_PRO NUMBER(9,2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' FARBE is added to GLFIRMA as VARCHAR2(50), the same width as ARCHIV_NAME and
            ' DMS_BEZEICHNUNG.
            cmd.CommandText = "ALTER TABLE GLFIRMA ADD FARBE VARCHAR2(50)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' Changing a VARCHAR2 column to a greater width leaves every stored value as it was.
            ' Only a narrower width can fail on existing data.
            cmd.CommandText = "ALTER TABLE ADUSER MODIFY BEARBEITER_EMAIL VARCHAR2(255)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE FIBANK ADD INSTITUTIONSKENNZEICHEN NUMBER(9)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' NDL_BUCHEN is NUMBER(2), in line with the other two-digit FIBANK columns.
            cmd.CommandText = "ALTER TABLE FIBANK ADD NDL_BUCHEN NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' FUER_KASSENBUCH starts as NULL on every GLSL_UST row. Unlike KZ_UST, no backfill
            ' follows it here.
            cmd.CommandText = "ALTER TABLE GLSL_UST ADD FUER_KASSENBUCH VARCHAR2(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' Several columns in one ADD form a single statement. If any one of them already
            ' exists, the whole statement fails and none of the others are added. A new column for
            ' this table therefore needs its own step, not a place in this list.
            cmd.CommandText = "ALTER TABLE KABKTR ADD (ZB NUMBER(3), ZB_SR NUMBER(3))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' This select is only a probe for whether KABPOV can be read; a filter of -1 keeps it
            ' small. Any error lands in the Catch, not only a missing table, including a lost
            ' connection or missing rights.
            cmd.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            ' The adapter keeps a reference to this same command object. Later steps overwrite its
            ' text and connection, so a later Fill through daKABPOV would run whatever cmd was
            ' last given, unless SelectCommand is replaced first.
            daKABPOV.SelectCommand = cmd
            ' A new DataTable replaces whatever dtKABPOV held before. Fill then creates the
            ' result's columns in it even when no row matches, so an empty but readable KABPOV
            ' leaves a table with columns and zero rows.
            dtKABPOV = New DataTable
            ' DataAdapter.Fill opens the connection itself when it is closed and closes it again
            ' afterwards. A connection that was already open is left open.
            daKABPOV.Fill(dtKABPOV)
        Catch Excep As Exception
            ' L_KABPOV is reached only when the probe above throws.
            L_KABPOV()
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' NUMBER(4,2) holds magnitudes up to 99.99. Storing 100 or more raises an error.
            cmd.CommandText = "ALTER TABLE KABKTR ADD PROZENT NUMBER(4,2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' PLANER is CHAR(40), so a 10-character name is stored with 30 trailing blanks.
            cmd.CommandText = "ALTER TABLE KABPRO ADD PLANER CHAR(40)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' BGK_AUS is added to KASKOA here and to KABKOA in the next step, as two separate
            ' statements.
            cmd.CommandText = "ALTER TABLE KASKOA ADD BGK_AUS CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABKOA ADD BGK_AUS CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' KZ_ZWISU is another single-character column on KABPOS. Existing positions get NULL.
            cmd.CommandText = "ALTER TABLE KABPOS ADD KZ_ZWISU CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' DOK_PFAD accepts up to 80. A longer value makes the write fail rather than being
            ' cut.
            cmd.CommandText = "ALTER TABLE FIEINMAL ADD DOK_PFAD VARCHAR2(80)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' EPAUF_VER is CHAR(10), so shorter values come back padded to ten with blanks.
            cmd.CommandText = "ALTER TABLE KABPRO ADD EPAUF_VER CHAR(10)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' This RTF_TEXT belongs to KABRKO. The DROP COLUMN further down names KABPOS, so it
            ' does not touch this column.
            cmd.CommandText = "ALTER TABLE KABRKO ADD (RTF_TEXT CLOB)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' LOESCHSPERRE, KZLT and KZI in the next steps are each CHAR(1) with their own
            ' progress step.
            cmd.CommandText = "ALTER TABLE KABPRO ADD LOESCHSPERRE CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABPOS ADD KZLT CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABPRO ADD KZI CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' TEXT in KABPRA is set to CHAR(100), the same width that ADMEN TEXT gets on both
            ' connections further down.
            cmd.CommandText = "ALTER TABLE KABPRA MODIFY TEXT CHAR(100)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' LKZ, SCHRITT and ANGEBOTSART are added to KABPRO as CHAR(3), CHAR(3) and CHAR(1) in
            ' three separate steps.
            cmd.CommandText = "ALTER TABLE KABPRO ADD LKZ CHAR(3)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABPRO ADD SCHRITT CHAR(3)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABPRO ADD ANGEBOTSART CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            ' The primary key makes the four key columns unique only as a combination and forbids
            ' NULL in them. Rows (1, 2, 3, 1) and (1, 2, 3, 2) can both exist, but a second (1, 2,
            ' 3, 1) is rejected.
            cmd.Connection = cnnDBIBS
            ' CREATE TABLE fails once the table exists, and that error is swallowed. Later edits
            ' to this column list or to the four-column primary key never reach existing
            ' databases; they need ALTER steps of their own.
            cmd.CommandText = "CREATE TABLE GLADGRPZUORD (NR_GRUPPE NUMBER(10) NOT NULL, NR_UGRUPPE NUMBER(10) NOT NULL, IDENT NUMBER(10) NOT NULL, AP_LFDNR NUMBER(10) NOT NULL, DAT_ANL DATE, USER_ANL VARCHAR2(14), DAT_AEND DATE, USER_AEND VARCHAR2(14), CONSTRAINT GLADGRPZUORD_PR PRIMARY KEY(NR_GRUPPE, NR_UGRUPPE, IDENT, AP_LFDNR))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' ORT in GLADAP is set to CHAR(35), so stored values come back padded with blanks to
            ' 35.
            cmd.CommandText = "ALTER TABLE GLADAP MODIFY ORT CHAR(35)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' GLME gains USER_AEND and DAT_AEND as two statements, with the same types as the
            ' GLADAP pair above.
            cmd.CommandText = "ALTER TABLE GLME ADD USER_AEND VARCHAR2(14)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE GLME ADD DAT_AEND DATE"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' BENUTZER in KASBKR is set to CHAR(100). Values read from it are padded to 100
            ' characters.
            cmd.CommandText = "ALTER TABLE KASBKR MODIFY BENUTZER CHAR(100)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' ABSOLUT uses NUMBER(11,2), the same range as NL_AB02: up to 999999999.99.
            cmd.CommandText = "ALTER TABLE KABPRI ADD ABSOLUT NUMBER(11,2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' This must run before the KABPRO date updates below. They compare DATE columns with
            ' text literals, and Oracle converts those literals through the session's date format.
            cmd.CommandText = "ALTER SESSION SET NLS_Date_Format = 'DD.MM.YYYY HH24:MI:SS'"
            ' The setting holds for the rest of the session on cnnKAIBS, including statements that
            ' other code sends over it later. The session behind cnnDBIBS keeps its own format.
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' Any date before 31.12.1899 is set to 01.01.1900. For example, 15.06.1850 becomes
            ' 01.01.1900.
            cmd.CommandText = "UPDATE KABPRO SET AUFTRAGVOM = '01.01.1900' WHERE AUFTRAGVOM < '31.12.1899'"
            ' With the format set above, '31.12.1899' reads as 31 Dec 1899 00:00:00. A value of
            ' 30.12.1899 becomes 01.01.1900, while 31.12.1899 10:00 and NULL are not less than it
            ' and stay unchanged.
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' The same rule as for AUFTRAGVOM, applied to BAUBEGINN.
            cmd.CommandText = "UPDATE KABPRO SET BAUBEGINN = '01.01.1900' WHERE BAUBEGINN < '31.12.1899'"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        ' No Clear precedes this step or the next one. None is needed, because no parameter has
        ' been added to cmd at this point; the only bound parameter comes with the KAASK probe.
        Try
            cmd.Connection = cnnKAIBS
            ' Again the same rule, applied to BAUENDE, and in the steps below to DAT_ANL, DAT_AEN
            ' and SUBMISSION.
            cmd.CommandText = "UPDATE KABPRO SET BAUENDE = '01.01.1900' WHERE BAUENDE < '31.12.1899'"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        Try
            cmd.Connection = cnnKAIBS
            ' If the ALTER SESSION above had thrown, these literals are read in whatever date
            ' format the session has. A mismatch then makes the UPDATE throw, and the Catch hides
            ' it.
            cmd.CommandText = "UPDATE KABPRO SET DAT_ANL = '01.01.1900' WHERE DAT_ANL < '31.12.1899'"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "UPDATE KABPRO SET DAT_AEN = '01.01.1900' WHERE DAT_AEN < '31.12.1899'"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' SUBMISSION is the last of the six KABPRO date columns repaired with the same cut-off
            ' and replacement.
            cmd.CommandText = "UPDATE KABPRO SET SUBMISSION = '01.01.1900' WHERE SUBMISSION < '31.12.1899'"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' KABMED ARNR holds whole numbers up to 999. Existing rows start as NULL.
            cmd.CommandText = "ALTER TABLE KABMED ADD ARNR NUMBER(3)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' USTNR_SR, EPIWO and GRUPPE are added to KABPRO one per step, so each one is present
            ' or absent on its own.
            cmd.CommandText = "ALTER TABLE KABPRO ADD USTNR_SR NUMBER(3)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABPRO ADD EPIWO CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABPRO ADD GRUPPE VARCHAR2(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' AUSSCHLUSS_ARCHIV and KUERZEL are two separate GLFIRMA steps. KUERZEL allows up to
            ' six.
            cmd.CommandText = "ALTER TABLE GLFIRMA ADD AUSSCHLUSS_ARCHIV VARCHAR2(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE GLFIRMA ADD KUERZEL VARCHAR2(6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' ZM_UMSATZART is one more single-character GLSL_UST column. No backfill follows it
            ' here.
            cmd.CommandText = "ALTER TABLE GLSL_UST ADD ZM_UMSATZART VARCHAR2(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' This is the cnnDBIBS half of the ADMEN TEXT change. The same statement follows on
            ' cnnKAIBS.
            cmd.CommandText = "ALTER TABLE ADMEN MODIFY TEXT CHAR(100)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' The same statement runs on cnnKAIBS after cnnDBIBS. Each connection changes only the
            ' ADMEN in its own database, and a failure on one leaves the other untouched.
            cmd.CommandText = "ALTER TABLE ADMEN MODIFY TEXT CHAR(100)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            'Parameter anlegen
            cmd.CommandText = "SELECT * FROM KAASK WHERE BEZ = ?"
            ' This parameter stays on cmd until the Clear after this step. Without that Clear, the
            ' next statement would carry a parameter it has no marker for.
            cmd.Parameters.Add("BEZ", OdbcType.Char).Value = "xxxx"

            ' The ODBC provider matches parameters to ? markers by position, not by name. The
            ' single parameter added above binds to the single marker, and the name "BEZ" is not
            ' used for matching.
            cmd.CommandType = CommandType.Text
            daKAASK.SelectCommand = cmd
            dtKAASK = New DataTable
            ' dtKAASK is replaced by a new table each run. Any rows that match the bound value end
            ' up in it along with the column schema.
            daKAASK.Fill(dtKAASK)
        Catch Excep As Exception
            ' L_KAASK is reached only when the probe above throws, for whatever reason.
            L_KAASK()
        End Try
        UPB.PerformStep()
        ' This Clear removes the KAASK parameter before cmd is used for plain statements again.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' KZ_MAS_AUS is CHAR(1) on KABPOS and is added in its own statement.
            cmd.CommandText = "ALTER TABLE KABPOS ADD KZ_MAS_AUS CHAR(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' ART_TEXT is CHAR(255), so a one-letter value reads back as that letter followed by
            ' 254 blanks.
            cmd.CommandText = "ALTER TABLE KABRKO ADD ART_TEXT CHAR(255)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' BABZUG is NUMBER(11,2), holding up to 999999999.99.
            cmd.CommandText = "ALTER TABLE KABRKO ADD BABZUG NUMBER(11,2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' RNR15 is CHAR(15). Values shorter than 15 are blank-padded on storage.
            cmd.CommandText = "ALTER TABLE KASBKR ADD RNR15 CHAR(15)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' Another probe with a -1 filter, for KABKOE. Any failure hands over to L_KABKOE.
            cmd.CommandText = "SELECT * FROM KABKOE WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daKABKOE.SelectCommand = cmd
            dtKABKOE = New DataTable
            daKABKOE.Fill(dtKABKOE)
        Catch Excep As Exception
            ' Each fallback call, including L_KABPOV, L_KAASK, L_KABPOT, L_KABKTM and
            ' L_GLFREISTELLUNG, runs inside a Catch with no Try of its own. An exception thrown by
            ' the fallback leaves this method and skips every later step and the reset at the end.
            L_KABKOE()
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE ADANMELD MODIFY VERFAHREN VARCHAR2(6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' The same column is widened in ADANMELD, ADFAUSER, ADMEN, ADPROTO, ADULOG and DRKOPF.
            ' Some tables use VARCHAR2 and others CHAR, and each table keeps the type given for it
            ' here.
            cmd.CommandText = "ALTER TABLE ADFAUSER MODIFY VERFAHREN CHAR(6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' VERFLEVEL is a new CHAR(6) column on ADFAUSER, the same width that VERFAHREN is
            ' given in the step before.
            cmd.CommandText = "ALTER TABLE ADFAUSER ADD VERFLEVEL CHAR(6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE ADMEN MODIFY VERFAHREN CHAR(6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' PROGRAMM becomes CHAR(20) in ADMEN, ADPG, ADPROTO and ADULOG, one statement per
            ' table. A value such as 'ABC' reads back padded to 20.
            cmd.CommandText = "ALTER TABLE ADMEN MODIFY PROGRAMM CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE ADPG MODIFY PROGRAMM CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' AUFRUF_PROGRAMM in ADPG gets the same CHAR(20) width as PROGRAMM.
            cmd.CommandText = "ALTER TABLE ADPG MODIFY AUFRUF_PROGRAMM CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' AUFRUF_TYP must exist before the backfill further down fills it.
            cmd.CommandText = "ALTER TABLE ADPG ADD AUFRUF_TYP CHAR(10)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' ASSEMBLY is CHAR(20), so shorter values come back padded to 20.
            cmd.CommandText = "ALTER TABLE ADPG ADD ASSEMBLY CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE ADPROTO MODIFY VERFAHREN CHAR(6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE ADPROTO MODIFY PROGRAMM CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE ADULOG MODIFY VERFAHREN CHAR(6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE ADULOG MODIFY PROGRAMM CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE DRKOPF MODIFY VERFAHREN CHAR(6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' BEZNR in DRKOPF is set to CHAR(20) in a step of its own, after DRKOPF VERFAHREN.
            cmd.CommandText = "ALTER TABLE DRKOPF MODIFY BEZNR CHAR(20)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' GLREL VERFAHREN and ART both become VARCHAR2(6), in two separate statements.
            cmd.CommandText = "ALTER TABLE GLREL MODIFY VERFAHREN VARCHAR2(6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE GLREL MODIFY ART VARCHAR2(6)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' Only NULL rows are filled, so values set by other code are kept on repeat runs. This
            ' runs after the ADD of AUFRUF_TYP above; if that ADD had never succeeded, this update
            ' fails without notice.
            cmd.CommandText = "UPDATE ADPG SET AUFRUF_TYP = 'UNIFACE' WHERE AUFRUF_TYP IS NULL"
            ' 'UNIFACE' has seven characters and AUFRUF_TYP is CHAR(10), so the stored value is
            ' 'UNIFACE' followed by three blanks. A comparison against it from code has to allow
            ' for that padding.
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' A probe for KABPOT that falls back to L_KABPOT on any error.
            cmd.CommandText = "SELECT * FROM KABPOT WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daKABPOT.SelectCommand = cmd
            dtKABPOT = New DataTable
            ' Like the other probes, this Fill leaves a column-only table in dtKABPOT when the
            ' read succeeds and no row has FIRMA -1.
            daKABPOT.Fill(dtKABPOT)
        Catch Excep As Exception
            L_KABPOT()
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' ZB_SR in KABPRO is NUMBER(3), the same type as ZB_SR in KABKTR added earlier.
            cmd.CommandText = "ALTER TABLE KABPRO ADD ZB_SR NUMBER(3)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' BRIEFBOGEN is added to KABRKO here and to KABPRO in the next step. The double space
            ' in the next statement has no effect on how Oracle reads it.
            cmd.CommandText = "ALTER TABLE KABRKO ADD BRIEFBOGEN VARCHAR2(255)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "ALTER TABLE KABPRO ADD BRIEFBOGEN  VARCHAR2(255)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' BELKR_BUCHEN is NUMBER(2), the same as BELKR_AZV.
            cmd.CommandText = "ALTER TABLE FIBANK ADD BELKR_BUCHEN NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' KTRA in KABMEK holds up to ten characters without padding.
            cmd.CommandText = "ALTER TABLE KABMEK ADD KTRA VARCHAR2(10)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' A probe for KABKTM that falls back to L_KABKTM on any error.
            cmd.CommandText = "SELECT * FROM KABKTM WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daKABKTM.SelectCommand = cmd
            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)
        Catch Excep As Exception
            L_KABKTM()
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' This probe goes through cnnDBIBS and filters on IDENT rather than FIRMA. Any error
            ' falls back to L_GLFREISTELLUNG.
            cmd.CommandText = "SELECT * FROM GLFREISTELLUNG WHERE IDENT = -1"
            cmd.CommandType = CommandType.Text
            daGLFREISTELLUNG.SelectCommand = cmd
            dtGLFREISTELLUNG = New DataTable
            daGLFREISTELLUNG.Fill(dtGLFREISTELLUNG)
        Catch Excep As Exception
            L_GLFREISTELLUNG()
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE FIBANK ADD BELKR_BUCHEN NUMBER(2)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' SEPA_UEBERWEISUNG and SEPA_LASTSCHRIFT are both VARCHAR2(35) and are added in
            ' separate statements.
            cmd.CommandText = "ALTER TABLE FIBANK ADD SEPA_UEBERWEISUNG VARCHAR2(35)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE FIBANK ADD SEPA_LASTSCHRIFT  VARCHAR2(35)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' GLAEUBIGER_ID uses the same VARCHAR2(35) width as the two FIBANK columns just before
            ' it.
            cmd.CommandText = "ALTER TABLE GLFIRMA ADD GLAEUBIGER_ID VARCHAR2(35)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' IST_PRUEFER is VARCHAR2(1) on ADUSER. Existing users get NULL here.
            cmd.CommandText = "ALTER TABLE ADUSER ADD IST_PRUEFER VARCHAR2(1)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' GUELTIG_VON and GUELTIG_BIS are separate DATE columns, and both start as NULL for
            ' every existing user.
            cmd.CommandText = "ALTER TABLE ADUSER ADD GUELTIG_VON DATE"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            cmd.CommandText = "ALTER TABLE ADUSER ADD GUELTIG_BIS DATE"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' Five columns added in one statement. If any one exists, none are added, so a sixth
            ' column needs a separate step.
            cmd.CommandText = "ALTER TABLE KASGEW ADD (SUB06 NUMBER(10,0),SUB07 NUMBER(10,0),SUB08 NUMBER(10,0),SUB09 NUMBER(10,0),SUB10 NUMBER(10,0))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' NUMBER(12,4) holds magnitudes up to 99999999.9999. The MODIFY fails when existing
            ' data would lose precision or scale.
            cmd.CommandText = "ALTER TABLE KABPOS MODIFY PROZENT NUMBER(12,4)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' The parenthesised MODIFY works like the bare form. VARCHAR2(4000) is the same width
            ' as DATEN on KABRKO.
            cmd.CommandText = "ALTER TABLE KABRKO MODIFY (TEXT_01 VARCHAR2(4000))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' The explicit BYTE fixes the length in bytes whatever the session's length setting.
            ' Plain CHAR(n) elsewhere in this method follows that setting.
            cmd.CommandText = "ALTER TABLE KABPOS MODIFY GRAFIK CHAR(255 BYTE)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' All four columns succeed or fail together.
            cmd.CommandText = "ALTER TABLE KABKTR ADD (BEZ2 CHAR(80 BYTE),BEZ3 CHAR(80 BYTE),BEZ4 CHAR(80 BYTE),BEZ5 CHAR(80 BYTE))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' HINWEIS reaches the VARCHAR2 width limit noted for KABRKO DATEN. Longer text would
            ' need a CLOB such as RTF_LANG.
            cmd.CommandText = "ALTER TABLE KABPON ADD (HINWEIS VARCHAR2(4000))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' RTF_LANG is added before RTF_TEXT is dropped in the next step.
            cmd.CommandText = "ALTER TABLE KABPOS ADD (RTF_LANG CLOB)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' Dropping removes the column together with its contents. Once the column is gone,
            ' every later run fails here and the error is swallowed.
            cmd.CommandText = "ALTER TABLE KABPOS DROP COLUMN RTF_TEXT"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' CHAR(10 BYTE) counts bytes, so in a multi-byte database character set fewer than ten
            ' characters may fit when some of them take more than one byte.
            cmd.CommandText = "ALTER TABLE KABPRI ADD (WIVO CHAR(10 BYTE))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' EP_KOS is NUMBER(14,2), with the same range as LSTAND in KABPRA.
            cmd.CommandText = "ALTER TABLE KABPOS ADD (EP_KOS NUMBER(14,2))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' Nineteen columns in one statement. If any one of them already exists, none of them
            ' are added.
            cmd.CommandText = "ALTER TABLE KABPRA ADD (ABNR NUMBER(3,0),ZSUM_1 NUMBER(14,2),SSUM_1 NUMBER(14,2),ZVOM_1 DATE,ZSUM_2 NUMBER(14,2),SSUM_2 NUMBER(14,2),ZVOM_2 DATE,ZSUM_3 NUMBER(14,2),SSUM_3 NUMBER(14,2),ZVOM_3 DATE,ZSUM_4 NUMBER(14,2),SSUM_4 NUMBER(14,2),ZVOM_4 DATE,ZSUM_5 NUMBER(14,2),SSUM_5 NUMBER(14,2),ZVOM_5 DATE,LVOM DATE,AUSF CHAR(80 BYTE),UZEI CHAR(40 BYTE))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' NUMBER(10,0) holds whole numbers of up to 10 digits.
            cmd.CommandText = "ALTER TABLE KABPRA MODIFY AZNR NUMBER(10,0)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnKAIBS
            ' KABPRN gets its own RTF_TEXT CLOB. The DROP COLUMN on KABPOS above does not affect
            ' it.
            cmd.CommandText = "ALTER TABLE KABPRN ADD RTF_TEXT CLOB"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        End Try
        UPB.PerformStep()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnDBIBS
            ' ANREDE in GLADAP is VARCHAR2(10), the same width as PL_ANREDE in KABRKO.
            cmd.CommandText = "ALTER TABLE GLADAP ADD ANREDE VARCHAR2(10)"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch Excep As Exception
        Finally
            ' This Finally releases the command after the last statement whether it succeeded or
            ' threw. Disposing a command does not close cnnDBIBS or cnnKAIBS, which stay as they
            ' were.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        ' Every database statement sits in its own Try, so a failing statement does not keep the
        ' status line and progress bar from being reset here.
        LB_ANZ.Text = ""
        ' This second Refresh paints the emptied status label at once instead of waiting for the
        ' next idle repaint.
        Refresh()
        ' "AUS" with 0 is the counterpart of the "EIN" call at the start of this method.
        L_PB_ANZ("AUS", 0)

    End Sub

End Class
