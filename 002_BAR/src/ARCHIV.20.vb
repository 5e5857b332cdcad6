' Sets up and starts one of two runs of the ARCHIV form: archiving a single project or restoring
' archived data. L_START opens the DBIBS and KAIBS ODBC connections, checks TMPDIR and then
' branches on AR_ART. The archive branch reads the project row from KABPRO, builds a folder-safe
' name from NUMMER and KUBEZ1, may append it to AR_DAT and calls L_ARCHIV. The restore branch
' gives each table a new empty DataTable, a FIRMA = -1 SELECT and, unless flagged in its *_fehlt
' field, builder-made write commands. It then calls L_REARCHIV with these form-level adapters,
' tables and flags still set.
Imports System.Data.Odbc
Imports GL

Partial Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Entry point of the form. It opens both ODBC connections and then branches on AR_ART. "A" or
    ''' "X" reads one project from KABPRO and runs L_ARCHIV. Any other value loads every table with
    ''' empty results and generated write commands, then runs L_REARCHIV. The form closes itself
    ''' only when one of those two calls is reached; every early exit leaves it open.
    ''' </summary>
    Public Sub L_START()

        ' START_INI is called before the status strip, the window and the connections are touched.
        ' Whatever state it prepares is therefore in place when the connection strings, TMPDIR and
        ' AR_ART are read further down.
        Call START_INI()

        ' The status text width and both status colours are set before Show. The strip therefore
        ' already has its final layout and colours when the window is first painted.
        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' Dpi scaling is chosen before Show, so the form is laid out for the screen's DPI before
        ' its first paint rather than being rescaled after it appears.
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        ' The work below runs synchronously on this thread. Show followed by Refresh paints the
        ' window before it starts; without Refresh it could stay blank until the work ends.
        Me.Show()
        Me.Refresh()
        Me.Icon = My.Resources.Icon.Space_Bits_Cosmo

        ' StartMerker is set before any connection or table work, so it is already True on every
        ' way out of L_START. That includes the early exits through ASK and through Exit Sub.
        StartMerker = True

        Dim cnnAdapter, cnnAdapterKAIBS As System.Data.Odbc.OdbcConnection

        cnnAdapter = cnnPGMDBIBS
        cnnAdapterKAIBS = cnnPGMKAIBS


        Try
            ' Both Open calls and both adapter setups share one Try and run in this order. If the
            ' DBIBS Open throws, KAIBS is not opened and neither OpenAdapter nor OpenAdapterKAIBS
            ' runs. If the KAIBS Open throws, DBIBS is left open but both adapter setups are
            ' skipped. A later Fill on a closed connection opens it for that call and closes it
            ' again, so a connection error can surface again inside the table Catches below.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

            OpenAdapter()
            OpenAdapterKAIBS()
        Catch ex As Exception
            ' A connection error only sets the status. The method goes on to the TMPDIR check and
            ' the table reads, each of which handles its own failure in its own Catch.
            DollarStatus = BAR_cDollar_Statusmeldung.Datenbankfehler
        End Try

        ' L_PB_ANZ is called with "AUS" and 0 on every path. The call comes after the connection
        ' step, whether or not that step succeeded, and before the TMPDIR check decides whether
        ' any work is done.
        Call L_PB_ANZ("AUS", 0)

        ' Without a temp folder neither archiving nor restoring is attempted. Only the message is
        ' shown, and the form is not closed here.
        If TMPDIR = "" Then
            ' 'TMP' Laufwerk nicht vorhanden!
            ASKText = ""
            ' ASKText was reset to "" on the line above, so no item from an earlier message
            ' remains. Every key from T0 to T5 and from B0 to B5 is then written, the unused ones
            ' as "", and BI comes last. Only T0 carries text and only B0 a caption, so the message
            ' offers a single OK button. The project-not-found message below is built the same
            ' way.
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis existiert nicht!")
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
            ' Setting zu_ARCHIV here replaces a Datenbankfehler value that the connection step may
            ' have stored. After this message, DollarStatus no longer shows a connection error.
            DollarStatus = BAR_cDollar_Statusmeldung.zu_ARCHIV
            ' After ASK returns, control falls through to End Sub. Neither L_ARCHIV nor L_REARCHIV
            ' runs, and the form stays open.
            ASK()
        Else

            ' TMPDIR and the user name are joined without a separator. Example: "C:\TMP\" plus
            ' "USER1" gives "C:\TMP\USER1". TMPDIR must therefore end with its own separator if a
            ' subfolder is intended.
            TMP_DAT = TMPDIR & BENUTZER

            ' Both commands are created before the branch on AR_ART. cmdKAIBS carries the project
            ' query in archive mode and the KABPRO read in restore mode. cmdDB is touched only in
            ' the restore branch, where its parameter list is cleared.
            Dim cmdDB, cmdKAIBS As OdbcCommand
            Dim objTrans As OdbcTransaction
            cmdDB = New OdbcCommand
            cmdKAIBS = New OdbcCommand

            '-------------------------------------------------------------------------------
            ' Archivverzeichnis für Archivierung erzeugen
            '-------------------------------------------------------------------------------
            Dim ArchivName As String
            Dim intLen As Integer
            Dim strZeichen As String

            ' "A" and "X" both archive a single project; they differ only in whether AR_DAT gets
            ' the project name appended below. Every other AR_ART value takes the restore path.
            If AR_ART = "A" Or AR_ART = "X" Then

                ' The caption is changed before the project lookup. It stays visible during the
                ' query, during any message from ASK and while L_ARCHIV runs.
                Me.Text = "Archivierung aktiv..."

                Try
                    ' The query uses the KAIBS connection opened at the top. A connection error
                    ' from there surfaces again on Fill below and is handled by this Try's Catch,
                    ' not by a message box.
                    cmdKAIBS.Connection = cnnPGMKAIBS
                    ' ODBC binds "?" placeholders by position, not by name. The two Parameters.Add
                    ' calls must stay in the same order as FIRMA and NUMMER in the WHERE clause.
                    cmdKAIBS.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                    ' FIRMA is bound as an integer and NUMMER as a character value, matching how
                    ' the two columns are compared in the query.
                    cmdKAIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmdKAIBS.Parameters.Add("NUMMER", OdbcType.Char).Value = PRO_NR
                    cmdKAIBS.CommandType = CommandType.Text

                    daKABPRO.SelectCommand = cmdKAIBS
                    ' Fill adds every row that matches FIRMA and NUMMER to dtKABPRO. Only Rows(0)
                    ' is read further down, so if more than one row matched, the others have no
                    ' effect on the archive name.
                    daKABPRO.Fill(dtKABPRO)

                    If dtKABPRO.Rows.Count = 0 Then
                        ASKText = ""
                        ' The message text shows PROJEKT_NR, while the lookup above is keyed on
                        ' PR_FIRMA and PRO_NR.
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
                        DollarStatus = BAR_cDollar_Statusmeldung.zu_ARCHIV
                        ' ASK runs inside the Try. When it returns, the Finally disposes cmdKAIBS
                        ' and the zero-row check after the Try ends the method.
                        ASK()
                    End If

                Catch ex As Exception
                    ' myF is not read again; constructing it is the whole step.
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                Finally
                    ' cmdKAIBS is disposed on every outcome of the archive query. The restore path
                    ' below reuses the same variable and does not dispose it.
                    If cmdKAIBS IsNot Nothing Then cmdKAIBS.Dispose()
                End Try

                ' Both a project that was not found and a failed query leave zero rows here. The
                ' method ends without calling L_ARCHIV and without closing the form. In the
                ' failure case the only report is the Fehlermeldung above.
                If dtKABPRO.Rows.Count = 0 Then
                    Exit Sub
                End If

                ' The archive name is the project number and KUBEZ1, each trimmed and joined by
                ' "_". It always comes from the first row of dtKABPRO.
                ArchivName = CStr(iBSStr(dtKABPRO.Rows(0)("NUMMER"))).Trim & "_" & CStr(iBSStr(dtKABPRO.Rows(0)("KUBEZ1"))).Trim

                ' ArchivName always holds at least the "_" joiner, so intLen is at least 1 and the
                ' loop runs at least once. ArchivName is not changed inside the loop, so the bound
                ' taken here stays valid throughout.
                intLen = ArchivName.Length
                ' strZeichen collects the result. It ends up exactly as long as ArchivName,
                ' because each character is either kept or replaced by a single "_".
                strZeichen = ""

                ' Builds a folder-safe name one character at a time. Digits, letters, Ä, ä, Ö, ö,
                ' Ü, ü and ß are kept; every other character becomes "_", including spaces, dots,
                ' slashes and the "_" itself. Example: "4711" and "Haus Süd / Bau" give "4711_Haus
                ' Süd / Bau", which becomes "4711_Haus_Süd___Bau". The range tests are string
                ' comparisons, so they follow the Option Compare setting in effect.
                For i = 0 To intLen - 1
                    If ArchivName(i) >= "0" And ArchivName(i) <= "9" Then
                        strZeichen = strZeichen & ArchivName(i)
                    ElseIf ArchivName(i) >= "A" And ArchivName(i) <= "Z" Then
                        strZeichen = strZeichen & ArchivName(i)
                    ElseIf ArchivName(i) >= "a" And ArchivName(i) <= "z" Then
                        strZeichen = strZeichen & ArchivName(i)
                    ElseIf ArchivName(i) = "Ä" Then
                        ' The umlauts and ß are tested one by one because their character codes
                        ' lie above "z" under binary comparison, outside the three ranges above.
                        ' Each is kept as the same character.
                        strZeichen = strZeichen & "Ä"
                    ElseIf ArchivName(i) = "ä" Then
                        strZeichen = strZeichen & "ä"
                    ElseIf ArchivName(i) = "Ö" Then
                        strZeichen = strZeichen & "Ö"
                    ElseIf ArchivName(i) = "ö" Then
                        strZeichen = strZeichen & "ö"
                    ElseIf ArchivName(i) = "Ü" Then
                        strZeichen = strZeichen & "Ü"
                    ElseIf ArchivName(i) = "ü" Then
                        strZeichen = strZeichen & "ü"
                    ElseIf ArchivName(i) = "ß" Then
                        strZeichen = strZeichen & "ß"
                    Else
                        ' Under binary comparison, letters with other diacritics, such as é, also
                        ' fall through to this branch and become "_".
                        strZeichen = strZeichen & "_"
                    End If
                Next
                ' Trim only strips leading and trailing underscores; inner runs stay. Example: an
                ' empty KUBEZ1 gives "4711_", which becomes "4711". If both fields are empty the
                ' name is "", and AR_DAT is left unchanged.
                ArchivName = strZeichen.Trim("_"c)
                ' Only mode "A" appends the project name to AR_DAT; mode "X" archives to AR_DAT as
                ' it stands. No separator is added, so AR_DAT must already end where the name
                ' should start. Example: "D:\ARCHIV\" plus "4711_Haus" gives
                ' "D:\ARCHIV\4711_Haus".
                If AR_ART = "A" Then
                    AR_DAT = AR_DAT & ArchivName
                End If
                '-------------------------------------------------------------------------------

                L_ARCHIV()

                ' Set after L_ARCHIV has run, so it carries AR_DAT as that call left it, and
                ' before Close, so it is in place when the form goes away.
                VerbindungsOffizier = AR_DAT

                ' No Try surrounds L_ARCHIV, the VerbindungsOffizier assignment or this Close. An
                ' exception thrown out of L_ARCHIV would skip both and leave L_START without
                ' closing the form.
                Me.Close()

            Else

                ' From here on, each table is set up in the same order: a command on a connection,
                ' a SELECT filtered on FIRMA = -1, a new DataTable, Fill, then an
                ' OdbcCommandBuilder with the three Get calls. Required tables end the method on
                ' any error. Optional ones set their flag when the read fails.
                cmdDB.Parameters.Clear()

                '-------------------------------------------------------------------------------
                ' KABPRO einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Try
                    ' KABPRO reuses cmdKAIBS, while every later table gets its own new command. An
                    ' adapter holds its command object as its SelectCommand. Sharing one object
                    ' would let a later CommandText change what an earlier adapter selects and
                    ' what its builder derives from.
                    cmdKAIBS.Connection = cnnPGMKAIBS

                    ' The filter FIRMA = -1 loads the column layout of KABPRO without the
                    ' company's data, which is all the command builder below needs. Any rows that
                    ' do carry FIRMA -1 would be loaded too. This is a required table: if the read
                    ' fails, the error is reported and the method ends before L_REARCHIV.
                    cmdKAIBS.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
                    cmdKAIBS.CommandType = CommandType.Text

                    daKABPRO.SelectCommand = cmdKAIBS
                    ' A new DataTable is created before Fill, so no rows from an earlier read
                    ' carry over into the restore set. Every table below does the same.
                    dtKABPRO = New DataTable
                    ' Even when no rows match, Fill adds the result's columns to the new table by
                    ' default. dtKABPRO therefore gets KABPRO's column layout without any data.
                    daKABPRO.Fill(dtKABPRO)

                Catch ex As Exception
                    ' The StackTrace is created inside the Catch, so it describes the call stack
                    ' at this handler. The stack of the failing call travels in myEx.
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    ' Every Fehlermeldung in this method is called with False and an empty
                    ' MyTitle, so all reported errors use the same settings.
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                    Exit Sub
                Finally

                End Try

                Try
                    ' OdbcCommandBuilder derives INSERT, UPDATE and DELETE from the SELECT set on
                    ' the adapter just above. That SELECT has to stay a single-table query. UPDATE
                    ' and DELETE need a primary key or unique column in the result, or
                    ' GetUpdateCommand/GetDeleteCommand throw. Passing True takes the parameter
                    ' names from the column names.
                    cbKABPRO = New OdbcCommandBuilder(daKABPRO)
                    ' The three Get calls assign the insert, update and delete commands in that
                    ' order. If one throws, the adapter keeps the commands already assigned and
                    ' the method ends through the Catch.
                    daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
                    daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
                    daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)
                Catch ex As Exception
                    ' A builder failure for KABPRO is reported and ends the method. No later table
                    ' is read, and L_REARCHIV is not called.
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                    Exit Sub
                Finally

                End Try

                '-------------------------------------------------------------------------------
                ' KABPRA einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABPRA As OdbcCommand
                ' KABPRA is the first optional table. A failed read only sets kabpra_fehlt. A
                ' failure in its builder step below still reports the error and ends the whole
                ' method, just as for a required table.
                cmdKABPRA = New OdbcCommand

                cmdKABPRA.Parameters.Clear()
                Try
                    cmdKABPRA.Connection = cnnPGMKAIBS
                    ' The FIRMA = -1 filter needs a FIRMA column in KABPRA too. If the column is
                    ' missing, the query fails and the table is flagged as missing.
                    cmdKABPRA.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = -1"
                    cmdKABPRA.CommandType = CommandType.Text

                    daKABPRA.SelectCommand = cmdKABPRA
                    ' dtKABPRA is replaced before Fill. Even when Fill throws, the field already
                    ' refers to the new table and not to one left from an earlier run.
                    dtKABPRA = New DataTable
                    daKABPRA.Fill(dtKABPRA)

                Catch ex As Exception

                    ' A failed read only marks KABPRA as missing and skips its write commands, so
                    ' restore setup goes on without it. Every optional table below follows this
                    ' same pattern. The flag is only ever set to True in this method, never
                    ' cleared. A table is therefore set up only if its flag is False when L_START
                    ' begins.
                    kabpra_fehlt = True

                End Try

                ' When the flag is True, the builder block is skipped and daKABPRA keeps whatever
                ' insert, update and delete commands it already had. Nothing here clears them.
                If kabpra_fehlt = False Then
                    Try
                        cbKABPRA = New OdbcCommandBuilder(daKABPRA)
                        daKABPRA.InsertCommand = cbKABPRA.GetInsertCommand(True)
                        daKABPRA.UpdateCommand = cbKABPRA.GetUpdateCommand(True)
                        daKABPRA.DeleteCommand = cbKABPRA.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        ' An error here ends L_START before any later table is read. The tables
                        ' after KABPRA keep the state they had before this run, and L_REARCHIV is
                        ' not called.
                        Exit Sub
                    Finally

                    End Try
                End If

                '-------------------------------------------------------------------------------
                ' KABPRB einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABPRB As OdbcCommand
                ' KABPRB repeats the KABPRA pattern on the KAIBS connection: a failed read sets
                ' kabprb_fehlt, and a failed builder step ends the method.
                cmdKABPRB = New OdbcCommand

                cmdKABPRB.Parameters.Clear()
                Try
                    cmdKABPRB.Connection = cnnPGMKAIBS
                    cmdKABPRB.CommandText = "SELECT * FROM KABPRB WHERE FIRMA = -1"
                    cmdKABPRB.CommandType = CommandType.Text

                    daKABPRB.SelectCommand = cmdKABPRB
                    dtKABPRB = New DataTable
                    daKABPRB.Fill(dtKABPRB)

                Catch ex As Exception

                    ' No message is shown for a failed KABPRB read. Within this method, the flag
                    ' is the only trace of the failure.
                    kabprb_fehlt = True

                End Try

                If kabprb_fehlt = False Then
                    Try
                        cbKABPRB = New OdbcCommandBuilder(daKABPRB)
                        daKABPRB.InsertCommand = cbKABPRB.GetInsertCommand(True)
                        daKABPRB.UpdateCommand = cbKABPRB.GetUpdateCommand(True)
                        daKABPRB.DeleteCommand = cbKABPRB.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If

                '-------------------------------------------------------------------------------
                ' KABPRI einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABPRI As OdbcCommand
                ' The SELECT text, adapter, table, builder and flag of each block must all name
                ' the same table. A block copied for a new table that kept one old name would wire
                ' that table's commands to another table's adapter.
                cmdKABPRI = New OdbcCommand

                cmdKABPRI.Parameters.Clear()
                Try
                    cmdKABPRI.Connection = cnnPGMKAIBS
                    cmdKABPRI.CommandText = "SELECT * FROM KABPRI WHERE FIRMA = -1"
                    cmdKABPRI.CommandType = CommandType.Text

                    daKABPRI.SelectCommand = cmdKABPRI
                    dtKABPRI = New DataTable
                    daKABPRI.Fill(dtKABPRI)

                Catch ex As Exception
                    ' Any exception from Fill counts as a missing table, whether KABPRI does not
                    ' exist or the connection failed. The code does not tell these causes apart.
                    kabpri_fehlt = True
                End Try

                If kabpri_fehlt = False Then
                    Try
                        cbKABPRI = New OdbcCommandBuilder(daKABPRI)
                        daKABPRI.InsertCommand = cbKABPRI.GetInsertCommand(True)
                        daKABPRI.UpdateCommand = cbKABPRI.GetUpdateCommand(True)
                        daKABPRI.DeleteCommand = cbKABPRI.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally
                    End Try
                End If

                '-------------------------------------------------------------------------------
                ' KABPRN einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABPRN As OdbcCommand
                ' As for every optional table, the KABPRN read is attempted even when kabprn_fehlt
                ' is already True on entry. Only the builder step depends on the flag.
                cmdKABPRN = New OdbcCommand

                cmdKABPRN.Parameters.Clear()
                Try
                    cmdKABPRN.Connection = cnnPGMKAIBS
                    cmdKABPRN.CommandText = "SELECT * FROM KABPRN WHERE FIRMA = -1"
                    cmdKABPRN.CommandType = CommandType.Text

                    daKABPRN.SelectCommand = cmdKABPRN
                    dtKABPRN = New DataTable
                    daKABPRN.Fill(dtKABPRN)

                Catch ex As Exception
                    kabprn_fehlt = True
                End Try

                If kabprn_fehlt = False Then
                    Try
                        cbKABPRN = New OdbcCommandBuilder(daKABPRN)
                        daKABPRN.InsertCommand = cbKABPRN.GetInsertCommand(True)
                        daKABPRN.UpdateCommand = cbKABPRN.GetUpdateCommand(True)
                        daKABPRN.DeleteCommand = cbKABPRN.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If

                '-------------------------------------------------------------------------------
                ' KABPRT einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABPRT As OdbcCommand
                ' KABPRT, like every KAB table, is read through cnnPGMKAIBS, so the commands the
                ' builder derives for it run on that connection too.
                cmdKABPRT = New OdbcCommand

                cmdKABPRT.Parameters.Clear()
                Try
                    cmdKABPRT.Connection = cnnPGMKAIBS
                    cmdKABPRT.CommandText = "SELECT * FROM KABPRT WHERE FIRMA = -1"
                    cmdKABPRT.CommandType = CommandType.Text

                    daKABPRT.SelectCommand = cmdKABPRT
                    dtKABPRT = New DataTable
                    daKABPRT.Fill(dtKABPRT)

                Catch ex As Exception
                    kabprt_fehlt = True
                End Try

                If kabprt_fehlt = False Then
                    Try
                        cbKABPRT = New OdbcCommandBuilder(daKABPRT)
                        daKABPRT.InsertCommand = cbKABPRT.GetInsertCommand(True)
                        daKABPRT.UpdateCommand = cbKABPRT.GetUpdateCommand(True)
                        daKABPRT.DeleteCommand = cbKABPRT.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If

                '-------------------------------------------------------------------------------
                ' KABPRZ einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABPRZ As OdbcCommand
                ' Example for an optional table: if the KABPRZ read throws, kabprz_fehlt becomes
                ' True and the builder block below is skipped. The method then goes on with KABPOA
                ' without showing any message.
                cmdKABPRZ = New OdbcCommand

                cmdKABPRZ.Parameters.Clear()
                Try
                    cmdKABPRZ.Connection = cnnPGMKAIBS
                    cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
                    cmdKABPRZ.CommandType = CommandType.Text

                    daKABPRZ.SelectCommand = cmdKABPRZ
                    dtKABPRZ = New DataTable
                    daKABPRZ.Fill(dtKABPRZ)

                Catch ex As Exception
                    kabprz_fehlt = True
                End Try

                If kabprz_fehlt = False Then
                    Try
                        cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
                        daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
                        daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
                        daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If


                '-------------------------------------------------------------------------------
                ' KABPOA einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABPOA As OdbcCommand
                ' KABPOA is optional. An error in its builder step, unlike a failed read, is
                ' reported through Fehlermeldung and ends the method before KABKOA is read.
                cmdKABPOA = New OdbcCommand

                cmdKABPOA.Parameters.Clear()
                Try
                    cmdKABPOA.Connection = cnnPGMKAIBS
                    cmdKABPOA.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = -1"
                    cmdKABPOA.CommandType = CommandType.Text

                    daKABPOA.SelectCommand = cmdKABPOA
                    dtKABPOA = New DataTable
                    daKABPOA.Fill(dtKABPOA)

                Catch ex As Exception
                    kabpoa_fehlt = True
                End Try

                If kabpoa_fehlt = False Then
                    Try
                        cbKABPOA = New OdbcCommandBuilder(daKABPOA)
                        daKABPOA.InsertCommand = cbKABPOA.GetInsertCommand(True)
                        daKABPOA.UpdateCommand = cbKABPOA.GetUpdateCommand(True)
                        daKABPOA.DeleteCommand = cbKABPOA.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If

                '-------------------------------------------------------------------------------
                ' KABKOA einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABKOA As OdbcCommand
                ' KABKOA is optional and is handled exactly like KABPOA, on the same KAIBS
                ' connection.
                cmdKABKOA = New OdbcCommand

                cmdKABKOA.Parameters.Clear()
                Try
                    cmdKABKOA.Connection = cnnPGMKAIBS
                    cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
                    cmdKABKOA.CommandType = CommandType.Text

                    daKABKOA.SelectCommand = cmdKABKOA
                    dtKABKOA = New DataTable
                    daKABKOA.Fill(dtKABKOA)

                Catch ex As Exception
                    kabkoa_fehlt = True
                End Try

                If kabkoa_fehlt = False Then
                    Try
                        cbKABKOA = New OdbcCommandBuilder(daKABKOA)
                        daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
                        daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
                        daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If

                '-------------------------------------------------------------------------------
                ' KABKTR einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABKTR As OdbcCommand
                ' KABKTR is optional. Its flag kabktr_fehlt is set only in the Catch below and is
                ' never reset in this method.
                cmdKABKTR = New OdbcCommand

                cmdKABKTR.Parameters.Clear()
                Try
                    cmdKABKTR.Connection = cnnPGMKAIBS
                    cmdKABKTR.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = -1"
                    cmdKABKTR.CommandType = CommandType.Text

                    daKABKTR.SelectCommand = cmdKABKTR
                    dtKABKTR = New DataTable
                    daKABKTR.Fill(dtKABKTR)

                Catch ex As Exception
                    kabktr_fehlt = True
                End Try

                If kabktr_fehlt = False Then
                    Try
                        cbKABKTR = New OdbcCommandBuilder(daKABKTR)
                        daKABKTR.InsertCommand = cbKABKTR.GetInsertCommand(True)
                        daKABKTR.UpdateCommand = cbKABKTR.GetUpdateCommand(True)
                        daKABKTR.DeleteCommand = cbKABKTR.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If

                '-------------------------------------------------------------------------------
                ' KABULV einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABULV As OdbcCommand
                ' KABULV is the last optional table before the required KABPOS block.
                cmdKABULV = New OdbcCommand

                cmdKABULV.Parameters.Clear()
                Try
                    cmdKABULV.Connection = cnnPGMKAIBS
                    cmdKABULV.CommandText = "SELECT * FROM KABULV WHERE FIRMA = -1"
                    cmdKABULV.CommandType = CommandType.Text

                    daKABULV.SelectCommand = cmdKABULV
                    dtKABULV = New DataTable
                    daKABULV.Fill(dtKABULV)

                Catch ex As Exception
                    kabulv_fehlt = True
                End Try

                If kabulv_fehlt = False Then
                    Try
                        cbKABULV = New OdbcCommandBuilder(daKABULV)
                        daKABULV.InsertCommand = cbKABULV.GetInsertCommand(True)
                        daKABULV.UpdateCommand = cbKABULV.GetUpdateCommand(True)
                        daKABULV.DeleteCommand = cbKABULV.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If
                '-------------------------------------------------------------------------------
                ' KABPOS einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABPOS As OdbcCommand
                ' KABPOS is required. No flag exists for it, and a failed read or builder step is
                ' reported and ends the method. The tables handled before it, from KABPRO to
                ' KABULV, then keep their new tables, commands and flags, but L_REARCHIV is not
                ' called.
                cmdKABPOS = New OdbcCommand

                cmdKABPOS.Parameters.Clear()
                Try
                    cmdKABPOS.Connection = cnnPGMKAIBS
                    cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
                    cmdKABPOS.CommandType = CommandType.Text

                    daKABPOS.SelectCommand = cmdKABPOS
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)

                Catch ex As Exception
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                    Exit Sub
                Finally

                End Try

                Try
                    cbKABPOS = New OdbcCommandBuilder(daKABPOS)
                    ' Builder errors for KABPOS end the method just as a failed read does. No path
                    ' continues without KABPOS write commands.
                    daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
                    daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
                    daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
                Catch ex As Exception
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                    Exit Sub
                Finally
                End Try

                '-------------------------------------------------------------------------------
                ' OKABPOS einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdOKABPOS As OdbcCommand
                ' OKABPOS is required like KABPOS and follows the same read-then-build sequence,
                ' without a flag.
                cmdOKABPOS = New OdbcCommand

                cmdOKABPOS.Parameters.Clear()
                Try
                    cmdOKABPOS.Connection = cnnPGMKAIBS
                    cmdOKABPOS.CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = -1"
                    cmdOKABPOS.CommandType = CommandType.Text

                    daOKABPOS.SelectCommand = cmdOKABPOS
                    dtOKABPOS = New DataTable
                    ' A failed OKABPOS read ends the method here, after KABPOS has already been
                    ' given its commands.
                    daOKABPOS.Fill(dtOKABPOS)

                Catch ex As Exception
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                    Exit Sub
                Finally

                End Try

                Try
                    cbOKABPOS = New OdbcCommandBuilder(daOKABPOS)
                    daOKABPOS.InsertCommand = cbOKABPOS.GetInsertCommand(True)
                    daOKABPOS.UpdateCommand = cbOKABPOS.GetUpdateCommand(True)
                    daOKABPOS.DeleteCommand = cbOKABPOS.GetDeleteCommand(True)
                Catch ex As Exception
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                    Exit Sub
                Finally
                End Try

                '-------------------------------------------------------------------------------
                ' KABPON einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABPON As OdbcCommand
                ' KABPON starts a run of three optional tables, KABPON, KABPOT and KABPOV, each
                ' with its own *_fehlt flag.
                cmdKABPON = New OdbcCommand

                cmdKABPON.Parameters.Clear()
                Try
                    cmdKABPON.Connection = cnnPGMKAIBS
                    cmdKABPON.CommandText = "SELECT * FROM KABPON WHERE FIRMA = -1"
                    cmdKABPON.CommandType = CommandType.Text

                    daKABPON.SelectCommand = cmdKABPON
                    dtKABPON = New DataTable
                    daKABPON.Fill(dtKABPON)

                Catch ex As Exception
                    kabpon_fehlt = True
                End Try

                If kabpon_fehlt = False Then
                    Try
                        cbKABPON = New OdbcCommandBuilder(daKABPON)
                        daKABPON.InsertCommand = cbKABPON.GetInsertCommand(True)
                        daKABPON.UpdateCommand = cbKABPON.GetUpdateCommand(True)
                        daKABPON.DeleteCommand = cbKABPON.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If


                '-------------------------------------------------------------------------------
                ' KABPOT einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABPOT As OdbcCommand
                ' KABPOT is optional. A failed read sets kabpot_fehlt without showing a message.
                cmdKABPOT = New OdbcCommand

                cmdKABPOT.Parameters.Clear()
                Try
                    cmdKABPOT.Connection = cnnPGMKAIBS
                    cmdKABPOT.CommandText = "SELECT * FROM KABPOT WHERE FIRMA = -1"
                    cmdKABPOT.CommandType = CommandType.Text

                    daKABPOT.SelectCommand = cmdKABPOT
                    dtKABPOT = New DataTable
                    daKABPOT.Fill(dtKABPOT)

                Catch ex As Exception
                    kabpot_fehlt = True
                End Try

                If kabpot_fehlt = False Then
                    Try
                        cbKABPOT = New OdbcCommandBuilder(daKABPOT)
                        daKABPOT.InsertCommand = cbKABPOT.GetInsertCommand(True)
                        daKABPOT.UpdateCommand = cbKABPOT.GetUpdateCommand(True)
                        daKABPOT.DeleteCommand = cbKABPOT.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If


                '-------------------------------------------------------------------------------
                ' KABPOV einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABPOV As OdbcCommand
                ' KABPOV is optional. It is the last table before the required KABTL and KABEKT
                ' blocks.
                cmdKABPOV = New OdbcCommand

                cmdKABPOV.Parameters.Clear()
                Try
                    cmdKABPOV.Connection = cnnPGMKAIBS
                    cmdKABPOV.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = -1"
                    cmdKABPOV.CommandType = CommandType.Text

                    daKABPOV.SelectCommand = cmdKABPOV
                    dtKABPOV = New DataTable
                    daKABPOV.Fill(dtKABPOV)

                Catch ex As Exception
                    kabpov_fehlt = True
                End Try

                If kabpov_fehlt = False Then

                    Try
                        cbKABPOV = New OdbcCommandBuilder(daKABPOV)
                        daKABPOV.InsertCommand = cbKABPOV.GetInsertCommand(True)
                        daKABPOV.UpdateCommand = cbKABPOV.GetUpdateCommand(True)
                        daKABPOV.DeleteCommand = cbKABPOV.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try

                End If

                '-------------------------------------------------------------------------------
                ' KABTL einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABTL As OdbcCommand
                ' KABTL is required, and so is KABEKT after it. A read or builder error in either
                ' is reported and ends the method without setting any flag.
                cmdKABTL = New OdbcCommand

                cmdKABTL.Parameters.Clear()
                Try
                    cmdKABTL.Connection = cnnPGMKAIBS
                    cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
                    cmdKABTL.CommandType = CommandType.Text

                    daKABTL.SelectCommand = cmdKABTL
                    dtKABTL = New DataTable
                    daKABTL.Fill(dtKABTL)

                Catch ex As Exception
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                    Exit Sub
                Finally

                End Try

                Try
                    cbKABTL = New OdbcCommandBuilder(daKABTL)
                    daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
                    daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
                    daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)
                Catch ex As Exception
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                    Exit Sub
                Finally
                End Try

                '-------------------------------------------------------------------------------
                ' KABEKT einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABEKT As OdbcCommand
                ' KABEKT follows the same required pattern as KABTL. A failure here leaves every
                ' earlier table set up or flagged, and every later one untouched.
                cmdKABEKT = New OdbcCommand

                cmdKABEKT.Parameters.Clear()
                Try
                    cmdKABEKT.Connection = cnnPGMKAIBS
                    cmdKABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
                    cmdKABEKT.CommandType = CommandType.Text

                    daKABEKT.SelectCommand = cmdKABEKT
                    dtKABEKT = New DataTable
                    daKABEKT.Fill(dtKABEKT)

                Catch ex As Exception
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                    Exit Sub
                Finally

                End Try

                Try
                    cbKABEKT = New OdbcCommandBuilder(daKABEKT)
                    daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
                    daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
                    daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
                Catch ex As Exception
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                    Exit Sub
                Finally

                End Try

                '-------------------------------------------------------------------------------
                ' KABMEK einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABMEK As OdbcCommand
                ' KABMEK begins a group of optional tables on the KAIBS connection: KABMEK,
                ' KABMET, KABMED and KABME4.
                cmdKABMEK = New OdbcCommand

                cmdKABMEK.Parameters.Clear()
                Try
                    cmdKABMEK.Connection = cnnPGMKAIBS
                    cmdKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"
                    cmdKABMEK.CommandType = CommandType.Text

                    daKABMEK.SelectCommand = cmdKABMEK
                    dtKABMEK = New DataTable
                    daKABMEK.Fill(dtKABMEK)

                Catch ex As Exception
                    kabmek_fehlt = True
                End Try

                If kabmek_fehlt = False Then

                    Try
                        cbKABMEK = New OdbcCommandBuilder(daKABMEK)
                        daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
                        daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
                        daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If

                '-------------------------------------------------------------------------------
                ' KABMET einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABMET As OdbcCommand
                ' KABMET is optional and handled like KABMEK: a failed read sets kabmet_fehlt, and
                ' a failed builder step ends the method.
                cmdKABMET = New OdbcCommand

                cmdKABMET.Parameters.Clear()
                Try
                    cmdKABMET.Connection = cnnPGMKAIBS
                    cmdKABMET.CommandText = "SELECT * FROM KABMET WHERE FIRMA = -1"
                    cmdKABMET.CommandType = CommandType.Text

                    daKABMET.SelectCommand = cmdKABMET
                    dtKABMET = New DataTable
                    daKABMET.Fill(dtKABMET)


                Catch ex As Exception
                    kabmet_fehlt = True
                End Try

                If kabmet_fehlt = False Then
                    Try
                        cbKABMET = New OdbcCommandBuilder(daKABMET)
                        daKABMET.InsertCommand = cbKABMET.GetInsertCommand(True)
                        daKABMET.UpdateCommand = cbKABMET.GetUpdateCommand(True)
                        daKABMET.DeleteCommand = cbKABMET.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try
                End If

                '-------------------------------------------------------------------------------
                ' KABMED einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABMED As OdbcCommand
                ' KABMED is optional. Failing to read it does not stop KABME4 and the tables after
                ' it from being set up.
                cmdKABMED = New OdbcCommand

                cmdKABMED.Parameters.Clear()
                Try
                    cmdKABMED.Connection = cnnPGMKAIBS
                    cmdKABMED.CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"
                    cmdKABMED.CommandType = CommandType.Text

                    daKABMED.SelectCommand = cmdKABMED
                    dtKABMED = New DataTable
                    daKABMED.Fill(dtKABMED)

                Catch ex As Exception
                    kabmed_fehlt = True
                End Try

                If kabmed_fehlt = False Then

                    Try
                        cbKABMED = New OdbcCommandBuilder(daKABMED)
                        daKABMED.InsertCommand = cbKABMED.GetInsertCommand(True)
                        daKABMED.UpdateCommand = cbKABMED.GetUpdateCommand(True)
                        daKABMED.DeleteCommand = cbKABMED.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try

                End If

                '-------------------------------------------------------------------------------
                ' KABME4 einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABME4 As OdbcCommand
                ' KABME4 is read exactly like the other optional tables. The only difference lies
                ' in the empty Catch of its builder step below.
                cmdKABME4 = New OdbcCommand

                cmdKABME4.Parameters.Clear()
                Try
                    cmdKABME4.Connection = cnnPGMKAIBS
                    cmdKABME4.CommandText = "SELECT * FROM KABME4 WHERE FIRMA = -1"
                    cmdKABME4.CommandType = CommandType.Text

                    daKABME4.SelectCommand = cmdKABME4
                    dtKABME4 = New DataTable
                    daKABME4.Fill(dtKABME4)

                Catch ex As Exception
                    kabme4_fehlt = True
                End Try

                If kabme4_fehlt = False Then
                    Try
                        cbKABME4 = New OdbcCommandBuilder(daKABME4)
                        ' The Get calls stop at the first one that throws. Example: if
                        ' GetUpdateCommand throws, daKABME4 keeps the new insert command while its
                        ' update and delete commands stay as they were. The method then continues
                        ' with KABKTM.
                        daKABME4.InsertCommand = cbKABME4.GetInsertCommand(True)
                        daKABME4.UpdateCommand = cbKABME4.GetUpdateCommand(True)
                        ' Unlike the other optional tables, an error while building the KABME4
                        ' commands is dropped without a message. kabme4_fehlt stays False, so the
                        ' adapter can remain without write commands while the table still counts
                        ' as present.
                        daKABME4.DeleteCommand = cbKABME4.GetDeleteCommand(True)
                    Catch ex As Exception
                    Finally
                    End Try
                End If

                '-------------------------------------------------------------------------------
                ' KABKTM einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABKTM As OdbcCommand
                ' KABKTM is optional. Unlike KABME4 before it, a builder error here is reported
                ' and ends the method.
                cmdKABKTM = New OdbcCommand

                cmdKABKTM.Parameters.Clear()
                Try
                    cmdKABKTM.Connection = cnnPGMKAIBS
                    cmdKABKTM.CommandText = "SELECT * FROM KABKTM WHERE FIRMA = -1"
                    cmdKABKTM.CommandType = CommandType.Text

                    daKABKTM.SelectCommand = cmdKABKTM
                    dtKABKTM = New DataTable
                    daKABKTM.Fill(dtKABKTM)

                Catch ex As Exception
                    kabktm_fehlt = True
                End Try

                If kabktm_fehlt = False Then

                    Try
                        cbKABKTM = New OdbcCommandBuilder(daKABKTM)
                        daKABKTM.InsertCommand = cbKABKTM.GetInsertCommand(True)
                        daKABKTM.UpdateCommand = cbKABKTM.GetUpdateCommand(True)
                        daKABKTM.DeleteCommand = cbKABKTM.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try

                End If

                '-------------------------------------------------------------------------------
                ' KABAUS einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABAUS As OdbcCommand
                ' KABAUS is optional and follows the standard pattern: its flag is set on a failed
                ' read, and a failed builder step is reported and ends the method.
                cmdKABAUS = New OdbcCommand

                cmdKABAUS.Parameters.Clear()
                Try
                    cmdKABAUS.Connection = cnnPGMKAIBS
                    cmdKABAUS.CommandText = "SELECT * FROM KABAUS WHERE FIRMA = -1"
                    cmdKABAUS.CommandType = CommandType.Text

                    daKABAUS.SelectCommand = cmdKABAUS
                    dtKABAUS = New DataTable
                    daKABAUS.Fill(dtKABAUS)

                Catch ex As Exception
                    kabaus_fehlt = True
                End Try

                If kabaus_fehlt = False Then

                    Try
                        cbKABAUS = New OdbcCommandBuilder(daKABAUS)
                        daKABAUS.InsertCommand = cbKABAUS.GetInsertCommand(True)
                        daKABAUS.UpdateCommand = cbKABAUS.GetUpdateCommand(True)
                        daKABAUS.DeleteCommand = cbKABAUS.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try

                End If

                '-------------------------------------------------------------------------------
                ' KABGOZ einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABGOZ As OdbcCommand
                ' KABGOZ is optional and follows the same standard pattern as KABAUS.
                cmdKABGOZ = New OdbcCommand

                cmdKABGOZ.Parameters.Clear()
                Try
                    cmdKABGOZ.Connection = cnnPGMKAIBS
                    cmdKABGOZ.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = -1"
                    cmdKABGOZ.CommandType = CommandType.Text

                    daKABGOZ.SelectCommand = cmdKABGOZ
                    dtKABGOZ = New DataTable
                    daKABGOZ.Fill(dtKABGOZ)

                Catch ex As Exception
                    kabgoz_fehlt = True
                End Try

                If kabgoz_fehlt = False Then

                    Try
                        cbKABGOZ = New OdbcCommandBuilder(daKABGOZ)
                        daKABGOZ.InsertCommand = cbKABGOZ.GetInsertCommand(True)
                        daKABGOZ.UpdateCommand = cbKABGOZ.GetUpdateCommand(True)
                        daKABGOZ.DeleteCommand = cbKABGOZ.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim MyStackTrace As New StackTrace
                        Dim myEx As Exception = ex
                        Dim MyTitle As String = ""
                        Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                        Exit Sub
                    Finally

                    End Try

                End If

                '-------------------------------------------------------------------------------
                ' KABBIE einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdKABBIE As OdbcCommand
                ' KABBIE is optional. Its read follows the standard pattern, while its builder
                ' step, like that of KABME4, has an empty Catch.
                cmdKABBIE = New OdbcCommand

                cmdKABBIE.Parameters.Clear()
                Try
                    cmdKABBIE.Connection = cnnPGMKAIBS
                    cmdKABBIE.CommandText = "SELECT * FROM KABBIE WHERE FIRMA = -1"
                    cmdKABBIE.CommandType = CommandType.Text

                    daKABBIE.SelectCommand = cmdKABBIE
                    dtKABBIE = New DataTable
                    daKABBIE.Fill(dtKABBIE)

                Catch ex As Exception
                    kabbie_fehlt = True
                End Try

                If kabbie_fehlt = False Then

                    Try
                        cbKABBIE = New OdbcCommandBuilder(daKABBIE)
                        ' If a Get call throws here, the later assignments are skipped and the
                        ' method goes on with FIBUCH.
                        daKABBIE.InsertCommand = cbKABBIE.GetInsertCommand(True)
                        daKABBIE.UpdateCommand = cbKABBIE.GetUpdateCommand(True)
                        ' As with KABME4, a builder error for KABBIE is ignored and kabbie_fehlt
                        ' stays False.
                        daKABBIE.DeleteCommand = cbKABBIE.GetDeleteCommand(True)
                    Catch ex As Exception

                    Finally

                    End Try

                End If

                '-------------------------------------------------------------------------------
                ' FIBUCH einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdFIBUCH As OdbcCommand
                ' FIBUCH is optional and is the only flagged table read through the DBIBS
                ' connection.
                cmdFIBUCH = New OdbcCommand

                cmdFIBUCH.Parameters.Clear()
                Try
                    ' FIBUCH is read through the DBIBS connection, unlike the KAB tables, which
                    ' all use KAIBS. Its generated commands therefore write through DBIBS as well.
                    cmdFIBUCH.Connection = cnnPGMDBIBS
                    cmdFIBUCH.CommandText = "SELECT * FROM FIBUCH WHERE FIRMA = -1"
                    cmdFIBUCH.CommandType = CommandType.Text

                    daFIBUCH.SelectCommand = cmdFIBUCH
                    dtFIBUCH = New DataTable
                    daFIBUCH.Fill(dtFIBUCH)

                Catch ex As Exception
                    ' Any Fill error sets FIBUCH_fehlt, including a DBIBS connection error. If the
                    ' DBIBS Open at the top failed, this is where that failure shows up for
                    ' FIBUCH.
                    FIBUCH_fehlt = True
                End Try

                If FIBUCH_fehlt = False Then

                    Try
                        cbFIBUCH = New OdbcCommandBuilder(daFIBUCH)
                        daFIBUCH.InsertCommand = cbFIBUCH.GetInsertCommand(True)
                        daFIBUCH.UpdateCommand = cbFIBUCH.GetUpdateCommand(True)
                        ' As with KABME4, a builder error for FIBUCH is ignored and FIBUCH_fehlt
                        ' stays False.
                        daFIBUCH.DeleteCommand = cbFIBUCH.GetDeleteCommand(True)
                    Catch ex As Exception

                    Finally

                    End Try

                End If

                '-------------------------------------------------------------------------------
                ' GLADRES einlesen und fortschreiben
                '-------------------------------------------------------------------------------
                Dim cmdGLADRES As OdbcCommand
                ' GLADRES is the last table and has no *_fehlt flag. It must be readable on one of
                ' the two connections, and a builder error for it ends the method like a required
                ' table.
                cmdGLADRES = New OdbcCommand

                cmdGLADRES.Parameters.Clear()
                Try
                    ' GLADRES is tried on the DBIBS connection first.
                    cmdGLADRES.Connection = cnnPGMDBIBS
                    cmdGLADRES.CommandText = "SELECT * FROM GLADRES WHERE FIRMA = -1"
                    cmdGLADRES.CommandType = CommandType.Text

                    daGLADRES.SelectCommand = cmdGLADRES
                    dtGLADRES = New DataTable
                    ' If this Fill succeeds, the Catch is skipped and GLADRES stays on the DBIBS
                    ' connection for its reads and writes.
                    daGLADRES.Fill(dtGLADRES)

                Catch ex As Exception
                    ' Fallback: the same query runs on the KAIBS connection instead. This retry
                    ' has no Catch of its own, so an error here propagates out of L_START
                    ' uncaught.
                    cmdGLADRES.Parameters.Clear()
                    ' The retry rebinds the same command object to KAIBS. daGLADRES still refers
                    ' to it, so its SelectCommand now reads from KAIBS.
                    cmdGLADRES.Connection = cnnPGMKAIBS
                    cmdGLADRES.CommandText = "SELECT * FROM GLADRES WHERE FIRMA = -1"
                    cmdGLADRES.CommandType = CommandType.Text

                    daGLADRES.SelectCommand = cmdGLADRES
                    dtGLADRES = New DataTable
                    ' dtGLADRES is replaced again before the retry, so the second Fill starts from
                    ' an empty table.
                    daGLADRES.Fill(dtGLADRES)

                    ' On the fallback path these commands are built again by the Try below, and
                    ' the second builder replaces this one.
                    cbGLADRES = New OdbcCommandBuilder(daGLADRES)
                    daGLADRES.InsertCommand = cbGLADRES.GetInsertCommand(True)
                    daGLADRES.UpdateCommand = cbGLADRES.GetUpdateCommand(True)
                    daGLADRES.DeleteCommand = cbGLADRES.GetDeleteCommand(True)
                End Try

                ' Runs on both paths, so the GLADRES write commands always match whichever
                ' connection the last successful Fill used.
                Try
                    cbGLADRES = New OdbcCommandBuilder(daGLADRES)
                    daGLADRES.InsertCommand = cbGLADRES.GetInsertCommand(True)
                    daGLADRES.UpdateCommand = cbGLADRES.GetUpdateCommand(True)
                    daGLADRES.DeleteCommand = cbGLADRES.GetDeleteCommand(True)
                Catch ex As Exception
                    Dim MyStackTrace As New StackTrace
                    Dim myEx As Exception = ex
                    Dim MyTitle As String = ""
                    Dim myF As New Fehlermeldung(MyStackTrace, myEx, False, MyTitle)
                    ' This is the last early exit of the restore branch. Once past this Try, the
                    ' caption changes and L_REARCHIV runs with every table as set up above.
                    Exit Sub
                Finally

                End Try

                ' Reached only when every required table has been read and given write commands.
                ' Every optional table is at this point either set up or flagged as missing.
                Me.Text = "Rearchivierung aktiv..."

                ' L_REARCHIV receives the empty tables, their adapters and the *_fehlt flags
                ' exactly as set above.
                L_REARCHIV()

                ' Closed only after L_REARCHIV returns; any Exit Sub above leaves the form open.
                Me.Close()

            End If


        End If

    End Sub


End Class
