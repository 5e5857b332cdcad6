' Prepares the data layer and grids of a form that merges duplicate addresses into one main
' address, and reads one address and its dependent rows for that merge. InitPGM gives each
' involved table a shared ODBC adapter, whose select on a -1 key mainly loads the column layout,
' and attaches builder-made insert or update commands. It then loads the address list, reads
' database users and the attached modules, and prepares module tables only for attached modules.
' The Lese functions later swap a shared adapter's SelectCommand for a parameterized one and
' append rows to the shared DataTables, so InitPGM must run first.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinEditors

Partial Public Class GLADRESSENVERDICHTEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Initialisierung des Programms"

    ''' <summary>
    ''' Returns False as soon as any table setup fails or an exception is logged, and True only when
    ''' every required table for the attached modules was prepared.
    ''' </summary>
    Private Function InitPGM() As Boolean

        ' One command variable is reused for each table; it is disposed after each Fill and once
        ' more in Finally, which covers a failure in the middle of a block.
        Dim Odb_Cmd_GLIBS As OdbcCommand = Nothing
        Dim Oda_GLIBS As OdbcDataAdapter = Nothing
        Dim dtVerfahrenHPM As New DataTable

        Try

            '---------------------------------------------------------------------------------
            'Nach Möglichkeit den DB-User aus den Aufrufparametern holen
            If iBSVariable.GLDLLVar.GEIBS_USER <> "" Then DBUSER_GEIBS = iBSVariable.GLDLLVar.GEIBS_USER

            'Anlegen Odbc_Command für GLIBS
            Odb_Cmd_GLIBS = New OdbcCommand()

            'Odbc_Command an Connection anbinden
            Odb_Cmd_GLIBS.Connection = cnnPGM

            'Text für die Insert-Tabelleanweisung zuweisen

            'Tabelle GLADRESSENVERD
            '----------------------
            ' Statement für die selecteten Datensätze
            'Für Suchergebnis
            Odb_Cmd_GLIBS.CommandText() = "SELECT * FROM GLADRESSENVERD WHERE VIDENT = -1"
            ' Filling from this select gives dtGLADRESSENVERD the column layout of GLADRESSENVERD,
            ' plus any rows whose VIDENT is -1.
            Odb_Cmd_GLIBS.CommandType = CommandType.Text

            daGLADRESSENVERD = New OdbcDataAdapter(Odb_Cmd_GLIBS)
            ' The command builder derives SQL from the adapter's select; True makes the generated
            ' parameters use column names. Only an insert command is taken, so GLADRESSENVERD rows
            ' can be added but not updated through this adapter.
            Dim ocb As OdbcCommandBuilder = New OdbcCommandBuilder(daGLADRESSENVERD)
            daGLADRESSENVERD.InsertCommand = ocb.GetInsertCommand(True)
            daGLADRESSENVERD.Fill(dtGLADRESSENVERD)

            Odb_Cmd_GLIBS.Dispose()

            'Tabelle GLADRES
            '---------------
            ' Statement für die selecteten Datensätze
            'Für Suchergebnis
            Odb_Cmd_GLIBS = New OdbcCommand()
            Odb_Cmd_GLIBS.Connection = cnnPGM
            Odb_Cmd_GLIBS.CommandText() = "SELECT * FROM GLADRES WHERE IDENT = -1"
            Odb_Cmd_GLIBS.CommandType = CommandType.Text

            ' GLADRES gets an update command instead of an insert, so changed rows in dtGLADRES,
            ' such as the STATUS set in LeseAdressen, can be written back through daGLADRES.
            daGLADRES = New OdbcDataAdapter(Odb_Cmd_GLIBS)
            Dim lockcb As OdbcCommandBuilder = New OdbcCommandBuilder(daGLADRES)
            daGLADRES.UpdateCommand = lockcb.GetUpdateCommand(True)
            daGLADRES.Fill(dtGLADRES)

            Odb_Cmd_GLIBS.Dispose()

            'Tabelle GLADAP Begin
            '--------------------
            'Für Suchergebnis
            Odb_Cmd_GLIBS = New OdbcCommand()
            Odb_Cmd_GLIBS.Connection = cnnPGM
            Odb_Cmd_GLIBS.CommandText() = "SELECT * FROM GLADAP WHERE IDENT = -1"
            Odb_Cmd_GLIBS.CommandType = CommandType.Text

            ' GLADAP, GLBANKVERB, GLFREISTELLUNG and GLBESCHEINIGUNG follow the same pattern with
            ' insert commands, so dependent rows of the merged addresses can be added as new rows.
            daGLADAP = New OdbcDataAdapter(Odb_Cmd_GLIBS)
            Dim GLADAPcb As OdbcCommandBuilder = New OdbcCommandBuilder(daGLADAP)
            daGLADAP.InsertCommand = GLADAPcb.GetInsertCommand(True)
            daGLADAP.Fill(dtGLADAP)

            Odb_Cmd_GLIBS.Dispose()

            'Tabelle GLBANKVERB Begin
            '--------------------
            'Für Suchergebnis
            Odb_Cmd_GLIBS = New OdbcCommand()
            Odb_Cmd_GLIBS.Connection = cnnPGM
            Odb_Cmd_GLIBS.CommandText() = "SELECT * FROM GLBANKVERB WHERE IDENT = -1"
            Odb_Cmd_GLIBS.CommandType = CommandType.Text

            daGLBANKVERB = New OdbcDataAdapter(Odb_Cmd_GLIBS)
            Dim GLBANKVERBcb As OdbcCommandBuilder = New OdbcCommandBuilder(daGLBANKVERB)
            daGLBANKVERB.InsertCommand = GLBANKVERBcb.GetInsertCommand(True)
            daGLBANKVERB.Fill(dtGLBANKVERB)

            Odb_Cmd_GLIBS.Dispose()

            'Tabelle GLFREISTELLUNG Begin
            '--------------------
            'Für Suchergebnis
            Odb_Cmd_GLIBS = New OdbcCommand()
            Odb_Cmd_GLIBS.Connection = cnnPGM
            Odb_Cmd_GLIBS.CommandText() = "SELECT * FROM GLFREISTELLUNG WHERE IDENT = -1"
            Odb_Cmd_GLIBS.CommandType = CommandType.Text

            daGLFREISTELLUNG = New OdbcDataAdapter(Odb_Cmd_GLIBS)
            Dim GLFREISTELLUNGcb As OdbcCommandBuilder = New OdbcCommandBuilder(daGLFREISTELLUNG)
            daGLFREISTELLUNG.InsertCommand = GLFREISTELLUNGcb.GetInsertCommand(True)
            daGLFREISTELLUNG.Fill(dtGLFREISTELLUNG)

            Odb_Cmd_GLIBS.Dispose()

            'Tabelle GLBESCHEINIGUNG Begin
            '--------------------
            'Für Suchergebnis
            Odb_Cmd_GLIBS = New OdbcCommand()
            Odb_Cmd_GLIBS.Connection = cnnPGM
            Odb_Cmd_GLIBS.CommandText() = "SELECT * FROM GLBESCHEINIGUNG WHERE IDENT = -1"
            Odb_Cmd_GLIBS.CommandType = CommandType.Text

            daGLBESCHEINIGUNG = New OdbcDataAdapter(Odb_Cmd_GLIBS)
            Dim GLBESCHEINIGUNGcb As OdbcCommandBuilder = New OdbcCommandBuilder(daGLBESCHEINIGUNG)
            daGLBESCHEINIGUNG.InsertCommand = GLBESCHEINIGUNGcb.GetInsertCommand(True)
            daGLBESCHEINIGUNG.Fill(dtGLBESCHEINIGUNG)
            '--------------------

            Odb_Cmd_GLIBS.Dispose()

            ' Clone copies only the GLADRES columns, not rows. The added X columns exist only in
            ' memory; the XANZ ones receive values in LadeGLADRES because its subquery aliases
            ' have the same names and Fill maps result columns by name.
            dtAdressen = dtGLADRES.Clone
            dtAdressen.Columns.Add("XMAIN", GetType(System.Boolean))
            dtAdressen.Columns.Add("XVERDI", GetType(System.Boolean))
            dtAdressen.Columns.Add("XMIT_SDS", GetType(System.String))
            dtAdressen.Columns.Add("XANZ_FIPERS", GetType(System.Int32))
            dtAdressen.Columns.Add("XANZ_BANKVERB", GetType(System.Int32))
            dtAdressen.Columns.Add("XANZ_GLADAP", GetType(System.Int32))
            dtAdressen.Columns.Add("XANZ_GLFREISTELLUNG", GetType(System.Int32))
            dtAdressen.Columns.Add("XANZ_GLBESCHEINIGUNG", GetType(System.Int32))
            ugAdressen.DataSource = dtAdressen

            ' The view reads dtAdressen live, so ticking XMAIN or XVERDI on a row in ugAdressen
            ' makes it appear in ugVerdichten without reloading.
            dvVerdichten = New DataView(dtAdressen)
            dvVerdichten.RowFilter = "XMAIN=True OR XVERDI=True"
            ugVerdichten.DataSource = dvVerdichten

            ' The address list is loaded before the database users are read; LadeGLADRES only uses
            ' cnnPGM and does not depend on them.
            LadeGLADRES()

            'DB-Benutzer GeiBS ermitteln
            Dim drGLPARAM1 As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ADR_VL", "*")
            If Not drGLPARAM1 Is Nothing Then
                ' A nonblank value in the DATEN text of the ADR_VL parameter row overrides the
                ' user taken from the call parameters above; when both are blank, DBUSER_GEIBS
                ' keeps its earlier value.
                If UFModule.GetItemID(GLModule.iBSStr(drGLPARAM1.Item("DATEN")), "DBUSER_GEIBS").Trim <> "" Then DBUSER_GEIBS = UFModule.GetItemID(GLModule.iBSStr(drGLPARAM1.Item("DATEN")), "DBUSER_GEIBS").Trim
                If UFModule.GetItemID(GLModule.iBSStr(drGLPARAM1.Item("DATEN")), "DBUSER_KAIBS").Trim <> "" Then DBUSER_KAIBS = UFModule.GetItemID(GLModule.iBSStr(drGLPARAM1.Item("DATEN")), "DBUSER_KAIBS").Trim
            End If

            'Ermitteln welche Verfahren angeschlossen sind
            Odb_Cmd_GLIBS = New OdbcCommand()
            Odb_Cmd_GLIBS.Connection = cnnPGM
            ' Lists each user and company entry for the modules BV, FI, GE and KA; the joins are
            ' left outer joins, so entries without a matching user or company still appear with
            ' empty names.
            Odb_Cmd_GLIBS.CommandText = "SELECT ADFAUSER.VERFAHREN, ADFAUSER.BENUTZER, ADFAUSER.FIRMA, ADUSER.NAME AS ADUSER_NAME, GLFIRMA.BEZ1 AS GLFIRMA_BEZ1 FROM ADFAUSER LEFT OUTER JOIN ADUSER ON ADUSER.BENUTZER = ADFAUSER.BENUTZER LEFT OUTER JOIN GLFIRMA ON GLFIRMA.FIRMA = ADFAUSER.FIRMA WHERE ADFAUSER.VERFAHREN IN ('BV', 'FI', 'GE', 'KA') ORDER BY ADFAUSER.VERFAHREN, ADFAUSER.BENUTZER, ADFAUSER.FIRMA"
            Odb_Cmd_GLIBS.CommandType = CommandType.Text
            Oda_GLIBS = New OdbcDataAdapter(Odb_Cmd_GLIBS)
            Oda_GLIBS.Fill(dtVerfahrenHPM)
            ugVerfahren.DataSource = dtVerfahrenHPM
            ' Each row sets the flag of its module, so a module with several user or company
            ' entries sets it repeatedly. FI needs no flag because FIPERS is prepared in every
            ' case below.
            For Each dr As DataRow In dtVerfahrenHPM.Rows
                Select Case GLModule.iBSStr(dr("VERFAHREN")).TrimEnd
                    Case "FI"
                    Case "BV"
                        MitBV = True
                        ulblHinweisBV.Text = "Bürgschaft angeschlossen"
                    Case "GE"
                        MitGE = True
                        ulblHinweisGE.Text = "Geräteabrechnung angeschlossen; Datenbankbenutzer: " & DBUSER_GEIBS
                    Case "KA"
                        MitKA = True
                        ulblHinweisKA.Text = "Kalkulation angeschlossen; Datenbankbenutzer: " & DBUSER_KAIBS
                    Case Else
                        ' The merge tab is disabled and the general tab activated before the
                        ' message is shown; this runs once for each row that takes this branch.
                        utcPGM.Tabs("VERDICHTEN").Enabled = False
                        utcPGM.Tabs("ALLGEMEIN").Active = True
                        utcPGM.ActiveTab.Selected = True
                        MessageBox.Show("Es sind andere Verfahren als die Finanzbuchhaltung/Kalkulation angeschlossen. Verdichten noch nicht möglich!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select
            Next

            ' FIPERS is prepared whatever modules are attached; a failure aborts InitPGM with
            ' False.
            If InitPGM_DBIBSTabellen("FIPERS", daFIPERS, dtFIPERS) = False Then
                Return False
            End If

            If MitBV Then
                If InitPGM_DBIBSTabellen("BV_AVAL", daBV_AVAL, dtBV_AVAL) = False Then
                    Return False
                End If
                If InitPGM_DBIBSTabellen("BV_BUERG", daBV_BUERG, dtBV_BUERG) = False Then
                    Return False
                End If
            End If

            If MitGE Then
                ' Runs only after the DBUSER values were settled above, because the GE and KA
                ' setups prefix the table name with that user.
                If InitPGM_GEIBSTabellen("GETDGDAT", daGETDGDAT, dtGETDGDAT) = False Then
                    Return False
                End If
            End If

            If MitKA Then
                If InitPGM_KAIBSTabellen("KABPRO", daKABPRO, dtKABPRO) = False Then
                    Return False
                End If
                If InitPGM_KAIBSTabellen("KABRKO", daKABRKO, dtKABRKO) = False Then
                    Return False
                End If
                ' The KA setup returns True even when an optional table is missing, leaving its
                ' DataTable without columns; a zero column count therefore switches off the
                ' matching MitKAB flag. KABPRO and KASGEW have no such flag because their absence
                ' already made the setup return False.
                If dtKABRKO.Columns.Count = 0 Then MitKABRKO = False
                If InitPGM_KAIBSTabellen("KABBIE", daKABBIE, dtKABBIE) = False Then
                    Return False
                End If
                If dtKABBIE.Columns.Count = 0 Then MitKABBIE = False
                If InitPGM_KAIBSTabellen("KABGOZ", daKABGOZ, dtKABGOZ) = False Then
                    Return False
                End If
                If dtKABGOZ.Columns.Count = 0 Then MitKABGOZ = False
                If InitPGM_KAIBSTabellen("KABKOS", daKABKOS, dtKABKOS) = False Then
                    Return False
                End If
                If dtKABKOS.Columns.Count = 0 Then MitKABKOS = False
                If InitPGM_KAIBSTabellen("KABKTR", daKABKTR, dtKABKTR) = False Then
                    Return False
                End If
                If dtKABKTR.Columns.Count = 0 Then MitKABKTR = False
                If InitPGM_KAIBSTabellen("KABLIE", daKABLIE, dtKABLIE) = False Then
                    Return False
                End If
                If dtKABLIE.Columns.Count = 0 Then MitKABLIE = False
                If InitPGM_KAIBSTabellen("KABPRI", daKABPRI, dtKABPRI) = False Then
                    Return False
                End If
                If dtKABPRI.Columns.Count = 0 Then MitKABPRI = False
                If InitPGM_KAIBSTabellen("KABPRN", daKABPRN, dtKABPRN) = False Then
                    Return False
                End If
                If dtKABPRN.Columns.Count = 0 Then MitKABPRN = False
                If InitPGM_KAIBSTabellen("KABRAB", daKABRAB, dtKABRAB) = False Then
                    Return False
                End If
                If dtKABRAB.Columns.Count = 0 Then MitKABRAB = False
                If InitPGM_KAIBSTabellen("KASGEW", daKASGEW, dtKASGEW) = False Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        Finally
            If Oda_GLIBS IsNot Nothing Then Oda_GLIBS.Dispose()
            If Odb_Cmd_GLIBS IsNot Nothing Then Odb_Cmd_GLIBS.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' The adapter and table are passed ByRef, so the caller's field receives the newly created
    ''' adapter and the table keeps the filled columns.
    ''' </summary>
    Private Function InitPGM_DBIBSTabellen(ByVal ue_TabellenName As String, ByRef ue_DataAdapter As OdbcDataAdapter, ByRef ue_DataTable As DataTable) As Boolean

        Dim Odb_Cmd As OdbcCommand = Nothing

        Try

            Odb_Cmd = New OdbcCommand()
            Odb_Cmd.Connection = cnnPGM
            Select Case ue_TabellenName
                Case "BV_AVAL"
                    ' BV_AVAL is filtered on its text column NR_AVAL; every other table here is
                    ' filtered on FIRMA = -1.
                    Odb_Cmd.CommandText = "SELECT * FROM " & ue_TabellenName & " WHERE NR_AVAL = '**IBS**'"
                Case Else
                    Odb_Cmd.CommandText = "SELECT * FROM " & ue_TabellenName & " WHERE FIRMA = -1"
            End Select

            Odb_Cmd.CommandType = CommandType.Text

            'dataadapter für updaterecords zum nachführen der versionsnummer und status bei rückschreiben
            ue_DataAdapter = New OdbcDataAdapter(Odb_Cmd)
            Dim lockcb As OdbcCommandBuilder = New OdbcCommandBuilder(ue_DataAdapter)
            ' Only an update command is built, so these tables can have existing rows changed and
            ' written back, not new rows inserted.
            ue_DataAdapter.UpdateCommand = lockcb.GetUpdateCommand(True)
            ue_DataAdapter.Fill(ue_DataTable)

            Return True

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, "Tabelle " & ue_TabellenName)
            Return False
        Finally
            If Odb_Cmd IsNot Nothing Then Odb_Cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Same setup as InitPGM_DBIBSTabellen, but the table is qualified with the GE database user;
    ''' with DBUSER_GEIBS as GEUSR the text becomes SELECT * FROM GEUSR.GETDGDAT WHERE FIRMA = -1.
    ''' </summary>
    Private Function InitPGM_GEIBSTabellen(ByVal ue_TabellenName As String, ByRef ue_DataAdapter As OdbcDataAdapter, ByRef ue_DataTable As DataTable) As Boolean

        Dim Odb_Cmd As OdbcCommand = Nothing

        Try

            Odb_Cmd = New OdbcCommand()
            Odb_Cmd.Connection = cnnPGM
            Odb_Cmd.CommandText = "SELECT * FROM " & DBUSER_GEIBS & "." & ue_TabellenName & " WHERE FIRMA = -1"
            Odb_Cmd.CommandType = CommandType.Text

            'dataadapter für updaterecords zum nachführen der versionsnummer und status bei rückschreiben
            ue_DataAdapter = New OdbcDataAdapter(Odb_Cmd)
            Dim lockcb As OdbcCommandBuilder = New OdbcCommandBuilder(ue_DataAdapter)
            ue_DataAdapter.UpdateCommand = lockcb.GetUpdateCommand(True)
            ue_DataAdapter.Fill(ue_DataTable)

            Return True

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, "Tabelle " & ue_TabellenName)
            Return False
        Finally
            If Odb_Cmd IsNot Nothing Then Odb_Cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Same setup for KA tables, qualified with DBUSER_KAIBS, but with its own error handling that
    ''' leaves the error unlogged.
    ''' </summary>
    Private Function InitPGM_KAIBSTabellen(ByVal ue_TabellenName As String, ByRef ue_DataAdapter As OdbcDataAdapter, ByRef ue_DataTable As DataTable) As Boolean

        Dim Odb_Cmd As OdbcCommand = Nothing

        Try

            Odb_Cmd = New OdbcCommand()
            Odb_Cmd.Connection = cnnPGM
            Odb_Cmd.CommandText = "SELECT * FROM " & DBUSER_KAIBS & "." & ue_TabellenName & " WHERE FIRMA = -1"
            Odb_Cmd.CommandType = CommandType.Text

            'dataadapter für updaterecords zum nachführen der versionsnummer und status bei rückschreiben
            ue_DataAdapter = New OdbcDataAdapter(Odb_Cmd)
            Dim lockcb As OdbcCommandBuilder = New OdbcCommandBuilder(ue_DataAdapter)
            ue_DataAdapter.UpdateCommand = lockcb.GetUpdateCommand(True)
            ue_DataAdapter.Fill(ue_DataTable)

            Return True

        Catch ex As Exception
            ' Only KABPRO and KASGEW are required: their failure shows a message and returns
            ' False. Any other KA table failing returns True, and InitPGM recognizes that case
            ' from the empty column set.
            Select Case ue_TabellenName
                Case "KABPRO", "KASGEW"
                    MessageBox.Show("Tabelle " & ue_TabellenName & " fehlt.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Case Else
                    Return True
            End Select
        Finally
            If Odb_Cmd IsNot Nothing Then Odb_Cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Reloads the address list shown in ugAdressen, with counts of the dependent rows of each
    ''' address, and resets all merge markers.
    ''' </summary>
    Private Function LadeGLADRES() As Boolean

        Dim Odb_Cmd As OdbcCommand = Nothing

        Try

            ' Clearing first keeps a reload from appending a second copy of every address.
            dtAdressen.Rows.Clear()

            Odb_Cmd = New OdbcCommand()
            Odb_Cmd.Connection = cnnPGM
            ' Each correlated subquery counts the rows of one dependent table for the current
            ' address; for an address with two FIPERS rows and no bank links, XANZ_FIPERS is 2 and
            ' XANZ_BANKVERB is 0. STATUS is compared as text against K, so the order follows the
            ' database collation.
            Odb_Cmd.CommandText = "SELECT GLADRES.*, " _
                & "(SELECT COUNT(*) FROM FIPERS WHERE FIPERS.IDENT_ADRESSE = GLADRES.IDENT) AS XANZ_FIPERS, " _
                & "(SELECT COUNT(*) FROM GLBANKVERB WHERE GLBANKVERB.IDENT = GLADRES.IDENT) AS XANZ_BANKVERB, " _
                & "(SELECT COUNT(*) FROM GLADAP WHERE GLADAP.IDENT = GLADRES.IDENT) AS XANZ_GLADAP, " _
                & "(SELECT COUNT(*) FROM GLFREISTELLUNG WHERE GLFREISTELLUNG.IDENT = GLADRES.IDENT) AS XANZ_GLFREISTELLUNG, " _
                & "(SELECT COUNT(*) FROM GLBESCHEINIGUNG WHERE GLBESCHEINIGUNG.IDENT = GLADRES.IDENT) AS XANZ_GLBESCHEINIGUNG " _
                & "FROM GLADRES " _
                & "WHERE STATUS <= 'K'"
            Odb_Cmd.CommandType = CommandType.Text

            ' daGLADRES keeps this command as its select until LeseAdressen sets its own; the
            ' update command built in InitPGM stays in place.
            daGLADRES.SelectCommand = Odb_Cmd
            daGLADRES.Fill(dtAdressen)
            ' Fill leaves the marker columns empty, so both are set to False; this keeps every row
            ' out of dvVerdichten until the user marks it.
            For Each dr As DataRow In dtAdressen.Rows
                dr("XMAIN") = False
                dr("XVERDI") = False
                ' XMIT_SDS is set to ja only for rows with this LOCK_ID value; other rows keep it
                ' empty.
                If GLModule.iBSInt(dr("LOCK_ID")) = 836883 Then dr("XMIT_SDS") = "ja"
            Next

            ' Clearing the selection and active row stops a row chosen before the reload from
            ' staying selected in the grid.
            If ugAdressen.Rows.Count > 0 Then
                ugAdressen.Selected.Rows.Clear()
                ugAdressen.ActiveRow = Nothing
            End If

            Return True

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Appends the GLADRES rows for the given IDENT to dtGLADRES with a parameterized select, then
    ''' marks them with status Z for writing back through daGLADRES.
    ''' </summary>
    Private Function LeseAdressen(ByVal ue_IDENT As Long) As Boolean

        Dim Odb_Cmd As OdbcCommand = Nothing

        Try

            'Anlegen Odbc_Command für GLADRES
            Odb_Cmd = New OdbcCommand()

            'Odbc_Command an Connection anbinden
            Odb_Cmd.Connection = cnnPGM
            ' The question mark is a positional ODBC parameter, filled by the single parameter
            ' added below regardless of its name.
            Odb_Cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            Odb_Cmd.CommandType = CommandType.Text

            Odb_Cmd.Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_IDENT

            daGLADRES.SelectCommand = Odb_Cmd

            daGLADRES.Fill(dtGLADRES)
            ' The loop covers every row in dtGLADRES, so addresses appended by earlier calls are
            ' set to Z again along with the new one.
            For Each dr As DataRow In dtGLADRES.Rows
                dr("STATUS") = "Z"
            Next

            Return True

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' For the main address, its bank links are loaded straight into dtGLBANKVERB. For a duplicate,
    ''' its links are read into a local table and only those not already in dtGLBANKVERB are copied
    ''' over, keyed to the main address. The main address should therefore be read first, with
    ''' IDENT_HAUPTADRESSE set.
    ''' </summary>
    Private Function LeseAdressenBankverbindung(ByVal ue_IDENT As Long, ByVal ue_IstHauptadresse As Boolean) As Boolean

        Dim Odb_Cmd As OdbcCommand = Nothing
        Dim dtGLBANKVERB2 As New DataTable
        Dim WhereBankverbindung As String = ""
        Dim LastLFDNR As Integer = 0

        Try

            'Anlegen Odbc_Command für GLBANKVERB
            Odb_Cmd = New OdbcCommand()

            'Odbc_Command an Connection anbinden
            Odb_Cmd.Connection = cnnPGM
            Odb_Cmd.CommandText = "SELECT * FROM GLBANKVERB WHERE IDENT = ?"
            Odb_Cmd.CommandType = CommandType.Text

            Odb_Cmd.Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_IDENT

            daGLBANKVERB.SelectCommand = Odb_Cmd

            If ue_IstHauptadresse Then

                daGLBANKVERB.Fill(dtGLBANKVERB)

                Return True

            Else

                'Die GLBankverbindungen der Duplik. ausschließen
                daGLBANKVERB.Fill(dtGLBANKVERB2)
                ' The check for an existing link runs against dtGLBANKVERB, which includes links
                ' added in earlier passes, so a link that occurs twice for the duplicate is copied
                ' once.
                For lauf As Integer = 0 To dtGLBANKVERB2.Rows.Count - 1
                    'Sämtliche Daten der Bankverbindung aufbauen
                    WhereBankverbindung = ""
                    ' BLZ joins the filter only when it converts to a positive number; KONTO, BIC
                    ' and IBAN join it only when they are not blank.
                    If GLModule.iBSInt(dtGLBANKVERB2.Rows(lauf)("BLZ")) > 0 Then
                        WhereBankverbindung &= " AND BLZ='" & GLModule.iBSStr(dtGLBANKVERB2.Rows(lauf)("BLZ")) & "'"
                    End If

                    If GLModule.iBSStr(dtGLBANKVERB2.Rows(lauf)("KONTO")).Trim <> "" Then
                        ' An apostrophe would end the string literal in the filter expression, so
                        ' apostrophes in KONTO are replaced by spaces before the comparison.
                        WhereBankverbindung &= " AND KONTO='" & GLModule.iBSStr(dtGLBANKVERB2.Rows(lauf)("KONTO")).Replace("'", " ") & "'"
                    End If

                    If GLModule.iBSStr(dtGLBANKVERB2.Rows(lauf)("BIC")).Trim <> "" Then
                        WhereBankverbindung &= " AND BIC='" & GLModule.iBSStr(dtGLBANKVERB2.Rows(lauf)("BIC")) & "'"
                    End If

                    If GLModule.iBSStr(dtGLBANKVERB2.Rows(lauf)("IBAN")).Trim <> "" Then
                        WhereBankverbindung &= " AND IBAN='" & GLModule.iBSStr(dtGLBANKVERB2.Rows(lauf)("IBAN")) & "'"
                    End If

                    'Nachschauen, ob bereits die Bankverbindung in dtGLBANKVERB vorhanden ist.
                    dtGLBANKVERB.DefaultView.RowFilter = Mid(WhereBankverbindung, 6)

                    'Wenn die Bankverbindung nicht in dtGLBANKVERB vorhanden ist, Bankverbindung ergänzen
                    If dtGLBANKVERB.DefaultView.Count = 0 Then
                        dtGLBANKVERB.DefaultView.RowFilter = ""

                        ' Sorting descending puts the highest LFDNR first; with links numbered 1
                        ' to 3 the new link gets 4, and with no links it gets 1.
                        dtGLBANKVERB.DefaultView.Sort = "LFDNR DESC"
                        If dtGLBANKVERB.DefaultView.Count >= 1 Then
                            LastLFDNR = GLModule.iBSInt(dtGLBANKVERB.DefaultView(0).Item("LFDNR"))
                        Else
                            LastLFDNR = 0
                        End If

                        Dim drGLBANKVERB As DataRow = dtGLBANKVERB.NewRow

                        ' Both tables come from the same GLBANKVERB select, so every column name
                        ' of dtGLBANKVERB also exists in the local table. Only IDENT and LFDNR are
                        ' replaced; all other values are copied unchanged.
                        For Each dc As DataColumn In dtGLBANKVERB.Columns
                            Select Case dc.ColumnName.ToUpper
                                Case "IDENT"
                                    drGLBANKVERB.Item("IDENT") = IDENT_HAUPTADRESSE
                                Case "LFDNR"
                                    drGLBANKVERB.Item("LFDNR") = LastLFDNR + 1
                                Case Else
                                    drGLBANKVERB.Item(dc.ColumnName) = dtGLBANKVERB2.Rows(lauf).Item(dc.ColumnName)
                            End Select
                        Next

                        'Stellt die Bankverbindung in dtGLBANKVERB ein.
                        dtGLBANKVERB.Rows.Add(drGLBANKVERB)

                    End If
                Next

                Return True

            End If

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        Finally
            'Suchstring initialisieren
            dtGLBANKVERB.DefaultView.RowFilter = ""
            If Odb_Cmd IsNot Nothing Then Odb_Cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Appends the FIPERS rows of the given address to dtFIPERS, then reassigns every row in that
    ''' table to the main address.
    ''' </summary>
    Private Function LeseFibu(ByVal ue_IDENT As Long) As Boolean

        Dim Odb_Cmd As OdbcCommand = Nothing

        Try

            'Anlegen Odbc_Command für FIPERS
            Odb_Cmd = New OdbcCommand()

            'Odbc_Command an Connection anbinden
            Odb_Cmd.Connection = cnnPGM
            Odb_Cmd.CommandText = "SELECT * FROM FIPERS WHERE IDENT_ADRESSE = ?"
            Odb_Cmd.CommandType = CommandType.Text

            Odb_Cmd.Parameters.Add("IDENT_ADRESSE", OdbcType.Numeric).Value = ue_IDENT

            daFIPERS.SelectCommand = Odb_Cmd

            daFIPERS.Fill(dtFIPERS)
            ' The loop covers every row in dtFIPERS, including rows from earlier calls that
            ' already hold IDENT_HAUPTADRESSE, and passes each one with the current ue_IDENT.
            For Each dr As DataRow In dtFIPERS.Rows
                ' Called before the key is overwritten, so MacheGLADRESSENVERD receives the row
                ' while it still holds its original IDENT_ADRESSE.
                Call MacheGLADRESSENVERD(ue_IDENT, "FIPERS", "IDENT_ADRESSE", dr)
                dr("IDENT_ADRESSE") = IDENT_HAUPTADRESSE
            Next

            Return True

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        Finally
            If Odb_Cmd IsNot Nothing Then Odb_Cmd.Dispose()
        End Try

    End Function

#End Region

End Class
