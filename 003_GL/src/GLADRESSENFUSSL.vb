' Shows a read-only grid of GLADRES rows (ART "AD") and GLADAP rows (ART "AP"), each marked with
' its GLADKLW entries of GLADTEXT 3 and given counts for those of GLADTEXT 5. The Load handler
' opens the shared ODBC connection and calls InitPGM. InitPGM builds the fixed columns of dtDaten
' plus one UG3 or UG5 column per GLADKLW entry, then calls LeseDaten to fill the rows and binds
' the table to ugDaten. LeseDaten runs again when the variant switches to ZUORD or btnAnzeigen is
' clicked, and KeineEvents keeps the variant handler idle until loading ends. btnArbeitsliste
' exports the grid into a workbook of filtered sheets.
Partial Public Class GLADRESSENFUSSL


    ''' <summary>
    ''' One ODBC connection used by every query on the form; it is opened only in EINSTGEEIN_Load
    ''' before InitPGM runs and closed only in EINSTGEEIN_FormClosing, so the query methods assume
    ''' it is already open.
    ''' </summary>
    Private cnnDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Table behind ugDaten. InitPGM creates its columns once, and LeseDaten only clears and
    ''' refills its rows, so the column set stays fixed for the life of the form.
    ''' </summary>
    Private dtDaten As New DataTable
    ''' <summary>
    ''' Starts True so that uosVariante_ValueChanged ignores the value InitPGM assigns while
    ''' loading; EINSTGEEIN_Load sets it False in its Finally, even when loading failed.
    ''' </summary>
    Private KeineEvents As Boolean = True


    ''' <summary>
    ''' F1 opens the help for this form's name, and F7 or Escape act like a click on btnEnde;
    ''' returning True marks those keys as handled so the base class does not process them as well,
    ''' while all other keys go to the base implementation.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = System.Windows.Forms.Keys.F1 Then
            Dim objGlobal As New telleRioGlobal
            objGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, MyBase.Name)
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F7 Or keyData = System.Windows.Forms.Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function


    ''' <summary>
    ''' Meant to run once, from EINSTGEEIN_Load: a second call would make Columns.Add throw because
    ''' the column names already exist. It builds the dtDaten schema, reads the GLADKLW entries of
    ''' GLADTEXT 3 and 5 to add one dynamic column for each, fills the hint line, loads the rows and
    ''' only then binds the table to the grid.
    ''' </summary>
    Private Sub InitPGM()
        Dim objCommand As Odbc.OdbcCommand = Nothing
        Dim objDataReader As Odbc.OdbcDataReader = Nothing
        Dim strHinweis1 As String = ""
        Dim strHinweis2 As String = ""

        Try
            ' Setting the variant here raises ValueChanged, which does nothing yet because
            ' KeineEvents is still True; clearing the start date means LeseDaten applies no date
            ' filter until the user enters one.
            uosVariante.Value = "ZUORD"
            udteAB.Value = Nothing

            ' Fixed columns; their order is the order the grid shows, and each caption becomes its
            ' header.
            dtDaten.Columns.Add("ART", GetType(String))
            dtDaten.Columns("ART").Caption = ""
            dtDaten.Columns.Add("IDENT", GetType(Long))
            dtDaten.Columns("IDENT").Caption = "Adress-Nr."
            dtDaten.Columns.Add("LFDNR", GetType(Integer))
            dtDaten.Columns("LFDNR").Caption = "AP-Nr."
            dtDaten.Columns.Add("NAME1", GetType(String))
            dtDaten.Columns("NAME1").Caption = "Name1 (AD)"
            dtDaten.Columns.Add("NAME2", GetType(String))
            dtDaten.Columns("NAME2").Caption = "Name2 (AD) / Vorname Nachname (AP)"
            dtDaten.Columns.Add("STR", GetType(String))
            dtDaten.Columns("STR").Caption = "Straße aus AD"
            dtDaten.Columns.Add("LKZ", GetType(String))
            dtDaten.Columns("LKZ").Caption = "LKz."
            dtDaten.Columns.Add("PLZ_STR", GetType(String))
            dtDaten.Columns("PLZ_STR").Caption = "PLZ aus AD"
            dtDaten.Columns.Add("ORT", GetType(String))
            dtDaten.Columns("ORT").Caption = "Ort aus AD"
            dtDaten.Columns.Add("DAT_ANL", GetType(Date))
            dtDaten.Columns("DAT_ANL").Caption = "angelegt"
            dtDaten.Columns.Add("STATUS", GetType(String))
            dtDaten.Columns("STATUS").Caption = "Status aus AD"

            objCommand = New Odbc.OdbcCommand
            objCommand.Connection = cnnDBIBS
            ' Each GLADKLW row of GLADTEXT 3 becomes a text column named UG3 plus its LFDNR, so
            ' LFDNR 7 gives UG37, captioned with the entry's BEZ; the LEFT JOIN adds the GLADTEXT
            ' title to each row so the hint can start with it.
            objCommand.CommandText = "SELECT GLADKLW.NR_GLADTEXT, GLADKLW.LFDNR, " & _
                                            "RTRIM(GLADKLW.BEZ) AS GLADKLW_BEZ, " & _
                                            "RTRIM(GLADTEXT.BEZ) AS GLADTEXT_BEZ " & _
                                     "FROM GLADKLW " & _
                                     "LEFT JOIN GLADTEXT ON GLADTEXT.FIRMA=0 " & _
                                                       "AND GLADTEXT.VERFAHREN='**' " & _
                                                       "AND GLADTEXT.BENUTZER='GLUSER' " & _
                                                       "AND GLADTEXT.NR=1 " & _
                                                       "AND GLADTEXT.LFDNR=GLADKLW.NR_GLADTEXT " & _
                                                       "AND GLADTEXT.SPRACHE='D' " & _
                                     "WHERE GLADKLW.NR_GLADTEXT=3 " & _
                                     "ORDER BY GLADKLW.BEZ ASC"
            objCommand.CommandType = CommandType.Text
            objDataReader = objCommand.ExecuteReader
            Do While objDataReader.Read
                ' The first row starts the hint with the title and a colon, and later rows add a
                ' separator, so title X with entries A and B, sorted by BEZ, gives "X:A / B".
                If strHinweis1 = "" Then
                    strHinweis1 = iBSStr(objDataReader("GLADTEXT_BEZ")) & ":"
                Else
                    strHinweis1 = strHinweis1 & " / "
                End If
                strHinweis1 = strHinweis1 & iBSStr(objDataReader("GLADKLW_BEZ"))
                ' LeseDaten addresses these columns by the NR_GLADKLW or NR_UGRUPPE values it
                ' reads, so each such value needs a column from this loop; otherwise the column
                ' indexer throws and the load ends in the Catch.
                dtDaten.Columns.Add("UG3" & iBSStr(objDataReader("LFDNR")), GetType(String))
                dtDaten.Columns("UG3" & iBSStr(objDataReader("LFDNR"))).Caption = iBSStr(objDataReader("GLADKLW_BEZ"))
            Loop
            ' The reader is closed before the next command runs on the same connection.
            objDataReader.Close()
            objDataReader = Nothing
            objCommand.Dispose()

            objCommand = New Odbc.OdbcCommand
            objCommand.Connection = cnnDBIBS
            ' Same query for GLADTEXT 5; these entries become Integer columns named UG5 plus
            ' LFDNR, and LeseDaten fills them with counts instead of a mark.
            objCommand.CommandText = "SELECT GLADKLW.NR_GLADTEXT, GLADKLW.LFDNR, " & _
                                            "RTRIM(GLADKLW.BEZ) AS GLADKLW_BEZ, " & _
                                            "RTRIM(GLADTEXT.BEZ) AS GLADTEXT_BEZ " & _
                                     "FROM GLADKLW " & _
                                     "LEFT JOIN GLADTEXT ON GLADTEXT.FIRMA=0 " & _
                                                       "AND GLADTEXT.VERFAHREN='**' " & _
                                                       "AND GLADTEXT.BENUTZER='GLUSER' " & _
                                                       "AND GLADTEXT.NR=1 " & _
                                                       "AND GLADTEXT.LFDNR=GLADKLW.NR_GLADTEXT " & _
                                                       "AND GLADTEXT.SPRACHE='D' " & _
                                     "WHERE GLADKLW.NR_GLADTEXT=5 " & _
                                     "ORDER BY GLADKLW.BEZ ASC"
            objCommand.CommandType = CommandType.Text
            objDataReader = objCommand.ExecuteReader
            Do While objDataReader.Read
                ' Built the same way as strHinweis1.
                If strHinweis2 = "" Then
                    strHinweis2 = iBSStr(objDataReader("GLADTEXT_BEZ")) & ":"
                Else
                    strHinweis2 = strHinweis2 & " / "
                End If
                strHinweis2 = strHinweis2 & iBSStr(objDataReader("GLADKLW_BEZ"))
                dtDaten.Columns.Add("UG5" & iBSStr(objDataReader("LFDNR")), GetType(Integer))
                dtDaten.Columns("UG5" & iBSStr(objDataReader("LFDNR"))).Caption = iBSStr(objDataReader("GLADKLW_BEZ"))
            Loop

            ' Both hint parts appear on one line, joined by a fixed marker.
            uteHinweis.Text = strHinweis1 & "      |||||      " & strHinweis2

            ' Rows are loaded before the table is bound, so the grid's InitializeLayout sees every
            ' column and can size each one to the loaded contents.
            LeseDaten()
            ugDaten.DataSource = dtDaten

        Catch ex As Exception
            ' A failure while building columns or loading is passed to Fehlermeldung, and the
            ' columns added up to that point remain.
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            ' Runs on success and failure alike, so a reader left open by an exception is closed
            ' and the last command is disposed.
            If Not objDataReader Is Nothing Then
                If Not objDataReader.IsClosed Then objDataReader.Close()
                objDataReader = Nothing
            End If
            If Not objCommand Is Nothing Then objCommand.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds all rows of dtDaten. It first reads the GLADTEXT 3 assignments of GLADAP and
    ''' GLADRES entries into helper tables. It then adds one AD row per GLADRES IDENT and one AP row
    ''' per GLADAP IDENT and LFDNR, marks UG3 cells from the helper tables and writes UG5 counts
    ''' from the joined query rows. It needs the columns from InitPGM and the open connection.
    ''' </summary>
    Private Sub LeseDaten()
        Dim objCommand As Odbc.OdbcCommand = Nothing
        Dim objDataAdapter As Odbc.OdbcDataAdapter = Nothing
        Dim dtGLADRES As New DataTable
        Dim dtGLADAP As New DataTable
        Dim dtGLADGRPZUORD_3 As New DataTable
        Dim dtGLADKLZW As New DataTable
        Dim drGLADTEMP As DataRow = Nothing

        Try
            ' DoEvents lets the wait cursor appear before the queries block the UI thread.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' Clearing first makes each call start fresh, so repeated loads never duplicate rows.
            dtDaten.Rows.Clear()

            '*** GLADGRPZUORD_3
            objCommand = New Odbc.OdbcCommand
            objCommand.Connection = cnnDBIBS
            ' GLADTEXT 3 assignments of GLADAP entries, keyed by IDENT and AP_LFDNR; they are read
            ' once so the AP loop below can filter this table in memory instead of querying once
            ' per row.
            objCommand.CommandText = "SELECT NR_UGRUPPE, IDENT, AP_LFDNR " & _
                                     "FROM GLADGRPZUORD WHERE NR_GRUPPE = 3 " & _
                                     "ORDER BY IDENT ASC, AP_LFDNR ASC, NR_UGRUPPE ASC"
            objCommand.CommandType = CommandType.Text
            objDataAdapter = New Odbc.OdbcDataAdapter(objCommand)
            objDataAdapter.Fill(dtGLADGRPZUORD_3)
            objDataAdapter.Dispose()
            objCommand.Dispose()

            '*** GLADKLZW 3
            objCommand = New Odbc.OdbcCommand
            objCommand.Connection = cnnDBIBS
            ' GLADTEXT 3 assignments of GLADRES entries, keyed by IDENT, used in the same way by
            ' the AD loop.
            objCommand.CommandText = "SELECT NR_GLADKLW, IDENT FROM GLADKLZW " & _
                                     "WHERE NR_GLADTEXT = 3 " & _
                                     "ORDER BY IDENT ASC, NR_GLADKLW ASC"
            objCommand.CommandType = CommandType.Text
            objDataAdapter = New Odbc.OdbcDataAdapter(objCommand)
            objDataAdapter.Fill(dtGLADKLZW)
            objDataAdapter.Dispose()
            objCommand.Dispose()

            '*** GLADRES
            objCommand = New Odbc.OdbcCommand
            objCommand.Connection = cnnDBIBS
            Select Case iBSStr(uosVariante.Value)
                Case "ZUORD"
                    ' ZUORD lists only addresses with at least one GLADTEXT 5 assignment, because
                    ' the right join plus the WHERE on GLADKLZW drops the rest. An address with
                    ' several assignments returns one row for each, and the ORDER BY keeps those
                    ' rows adjacent.
                    objCommand.CommandText = "SELECT GLADRES.IDENT, " & _
                                                    "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " & _
                                                    "RTRIM(GLADRES.NAME2) AS GLADRES_NAME2, " & _
                                                    "RTRIM(GLADRES.STR) AS GLADRES_STR, " & _
                                                    "RTRIM(GLADRES.LKZ) AS GLADRES_LKZ, " & _
                                                    "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, " & _
                                                    "RTRIM(GLADRES.ORT) AS GLADRES_ORT, " & _
                                                    "GLADRES.DAT_ANL AS GLADRES_DAT_ANL, " & _
                                                    "GLADRES.STATUS AS GLADRES_STATUS, " & _
                                                    "GLADKLZW.NR_GLADKLW, " & _
                                                    "GLADKLZW.ANZAHL AS GLADKLZW_ANZAHL " & _
                                             "FROM GLADRES " & _
                                             "RIGHT OUTER JOIN GLADKLZW ON GLADKLZW.IDENT=GLADRES.IDENT " & _
                                             "WHERE GLADKLZW.NR_GLADTEXT=5 " & _
                                             "ORDER BY GLADRES.IDENT ASC, GLADKLZW.NR_GLADKLW ASC"

                Case "AB"
                    ' AB lists every address: the NR_GLADTEXT=5 test sits in the ON clause, so an
                    ' address without an assignment still appears once, with no NR_GLADKLW.
                    objCommand.CommandText = "SELECT GLADRES.IDENT, " & _
                                                    "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " & _
                                                    "RTRIM(GLADRES.NAME2) AS GLADRES_NAME2, " & _
                                                    "RTRIM(GLADRES.STR) AS GLADRES_STR, " & _
                                                    "RTRIM(GLADRES.LKZ) AS GLADRES_LKZ, " & _
                                                    "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, " & _
                                                    "RTRIM(GLADRES.ORT) AS GLADRES_ORT, " & _
                                                    "GLADRES.DAT_ANL AS GLADRES_DAT_ANL, " & _
                                                    "GLADRES.STATUS AS GLADRES_STATUS, " & _
                                                    "GLADKLZW.NR_GLADKLW, " & _
                                                    "GLADKLZW.ANZAHL AS GLADKLZW_ANZAHL " & _
                                             "FROM GLADRES " & _
                                             "LEFT OUTER JOIN GLADKLZW ON GLADKLZW.IDENT=GLADRES.IDENT " & _
                                                                         "AND GLADKLZW.NR_GLADTEXT=5"
                    ' With a start date, only addresses created on or after it are read. This
                    ' query has no WHERE yet, so one is started here, and ODBC binds the ?
                    ' placeholder to the parameter by position.
                    If Not udteAB.Value Is Nothing Then
                        objCommand.CommandText = objCommand.CommandText & " WHERE  GLADRES.DAT_ANL >= ?"
                        objCommand.Parameters.Add("DAT_ANL", Odbc.OdbcType.DateTime).Value = udteAB.DateTime
                    End If
                    objCommand.CommandText = objCommand.CommandText & " ORDER BY GLADRES.IDENT ASC, GLADKLZW.NR_GLADKLW ASC"
            End Select
            objCommand.CommandType = CommandType.Text
            objDataAdapter = New Odbc.OdbcDataAdapter(objCommand)
            objDataAdapter.Fill(dtGLADRES)
            ' At this point dtDaten holds only AD rows, since it was cleared and AP rows come
            ' later, so a filter on IDENT alone finds the row an earlier query row created for
            ' this address.
            For Each drRES As DataRow In dtGLADRES.Rows
                dtDaten.DefaultView.RowFilter = "IDENT=" & iBSLng(drRES("IDENT"))
                If dtDaten.DefaultView.Count = 0 Then
                    drGLADTEMP = dtDaten.NewRow
                    drGLADTEMP("ART") = "AD"
                    drGLADTEMP("IDENT") = iBSLng(drRES("IDENT"))
                    drGLADTEMP("NAME1") = iBSStr(drRES("GLADRES_NAME1"))
                    drGLADTEMP("NAME2") = iBSStr(drRES("GLADRES_NAME2"))
                    drGLADTEMP("STR") = iBSStr(drRES("GLADRES_STR"))
                    drGLADTEMP("LKZ") = iBSStr(drRES("GLADRES_LKZ"))
                    drGLADTEMP("PLZ_STR") = iBSStr(drRES("GLADRES_PLZ_STR"))
                    drGLADTEMP("ORT") = iBSStr(drRES("GLADRES_ORT"))
                    ' DAT_ANL is set only when the source value is not empty, and .Date drops the
                    ' time so the column holds just the creation day.
                    If iBSStr(drRES("GLADRES_DAT_ANL")) <> "" Then drGLADTEMP("DAT_ANL") = iBSDate(drRES("GLADRES_DAT_ANL")).Date
                    drGLADTEMP("STATUS") = iBSStr(drRES("GLADRES_STATUS"))
                    dtDaten.Rows.Add(drGLADTEMP)
                Else
                    ' A repeated IDENT, from an address with several GLADTEXT 5 assignments,
                    ' reuses the existing row, so all its counts end up on one line.
                    drGLADTEMP = dtDaten.DefaultView(0).Row
                End If
                ' Each GLADKLZW entry of GLADTEXT 3 for this address marks its UG3 column with
                ' "ja"; repeating this for a repeated IDENT sets the same cells again and changes
                ' nothing.
                dtGLADKLZW.DefaultView.RowFilter = "IDENT=" & iBSLng(drRES("IDENT"))
                For intI As Integer = 0 To dtGLADKLZW.DefaultView.Count - 1
                    drGLADTEMP("UG3" & iBSStr(dtGLADKLZW.DefaultView(intI)("NR_GLADKLW"))) = "ja"
                Next
                ' An empty NR_GLADKLW leaves every UG5 cell of the row unset. Otherwise the cell
                ' gets ANZAHL when it is above zero and 1 when it is not, so ANZAHL 4 shows 4 and
                ' ANZAHL 0 shows 1.
                If iBSStr(drRES("NR_GLADKLW")) = "" Then
                ElseIf iBSInt(drRES("GLADKLZW_ANZAHL")) > 0 Then
                    drGLADTEMP("UG5" & iBSStr(drRES("NR_GLADKLW"))) = iBSInt(drRES("GLADKLZW_ANZAHL"))
                Else
                    drGLADTEMP("UG5" & iBSStr(drRES("NR_GLADKLW"))) = 1
                End If
            Next
            objDataAdapter.Dispose()
            objCommand.Dispose()

            '*** GLADAP
            objCommand = New Odbc.OdbcCommand
            objCommand.Connection = cnnDBIBS
            Select Case iBSStr(uosVariante.Value)
                Case "ZUORD"
                    ' Same pattern for GLADAP. In ZUORD, the right join and the NR_GRUPPE=5 test
                    ' in WHERE keep only entries that have a group-5 assignment, returning one row
                    ' per assignment. Name1, street and place come from the GLADRES row with the
                    ' same IDENT.
                    objCommand.CommandText = "SELECT GLADAP.IDENT, GLADAP.LFDNR, " & _
                                                       "RTRIM(GLADAP.NAME) AS GLADAP_NAME, " & _
                                                       "RTRIM(GLADAP.VORNAME) AS GLADAP_VORNAME, " & _
                                                       "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " & _
                                                       "RTRIM(GLADRES.STR) AS GLADRES_STR, " & _
                                                       "RTRIM(GLADRES.LKZ) AS GLADRES_LKZ, " & _
                                                       "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, " & _
                                                       "RTRIM(GLADRES.ORT) AS GLADRES_ORT, " & _
                                                       "RTRIM(GLADRES.STATUS) AS GLADRES_STATUS, " & _
                                                       "GLADAP.DAT_ANL AS GLADAP_DAT_ANL, " & _
                                                       "GLADGRPZUORD.NR_UGRUPPE, " & _
                                                       "GLADGRPZUORD.ANZAHL AS GLADGRPZUORD_ANZAHL " & _
                                                "FROM GLADAP " & _
                                                "LEFT JOIN GLADRES ON GLADRES.IDENT = GLADAP.IDENT " & _
                                                "RIGHT OUTER JOIN GLADGRPZUORD ON GLADGRPZUORD.IDENT=GLADAP.IDENT " & _
                                                                                "AND GLADGRPZUORD.AP_LFDNR=GLADAP.LFDNR " & _
                                                "WHERE GLADAP.VERFAHREN='**'   AND GLADAP.BENUTZER='GLUSER'   AND GLADGRPZUORD.NR_GRUPPE=5 " & _
                                                "ORDER BY GLADAP.IDENT ASC, GLADAP.LFDNR ASC, GLADGRPZUORD.NR_UGRUPPE ASC"

                Case "AB"
                    ' In AB the NR_GRUPPE test sits in the ON clause, so every GLADAP entry with
                    ' the given VERFAHREN and BENUTZER appears at least once.
                    objCommand.CommandText = "SELECT GLADAP.IDENT, GLADAP.LFDNR, " & _
                                                       "RTRIM(GLADAP.NAME) AS GLADAP_NAME, " & _
                                                       "RTRIM(GLADAP.VORNAME) AS GLADAP_VORNAME, " & _
                                                       "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " & _
                                                       "RTRIM(GLADRES.STR) AS GLADRES_STR, " & _
                                                       "RTRIM(GLADRES.LKZ) AS GLADRES_LKZ, " & _
                                                       "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, " & _
                                                       "RTRIM(GLADRES.ORT) AS GLADRES_ORT, " & _
                                                       "RTRIM(GLADRES.STATUS) AS GLADRES_STATUS, " & _
                                                       "GLADAP.DAT_ANL AS GLADAP_DAT_ANL, " & _
                                                       "GLADGRPZUORD.NR_UGRUPPE, " & _
                                                       "GLADGRPZUORD.ANZAHL AS GLADGRPZUORD_ANZAHL " & _
                                                "FROM GLADAP " & _
                                                "LEFT JOIN GLADRES ON GLADRES.IDENT = GLADAP.IDENT " & _
                                                "LEFT OUTER JOIN GLADGRPZUORD ON GLADGRPZUORD.IDENT=GLADAP.IDENT " & _
                                                                                "AND GLADGRPZUORD.AP_LFDNR=GLADAP.LFDNR " & _
                                                                                " AND GLADGRPZUORD.NR_GRUPPE=5 " & _
                                                "WHERE GLADAP.VERFAHREN='**' " & _
                                                "  AND GLADAP.BENUTZER='GLUSER'"
                    ' This query already has a WHERE, so the date condition is appended with AND,
                    ' unlike the GLADRES query above.
                    If Not udteAB.Value Is Nothing Then
                        objCommand.CommandText = objCommand.CommandText & " AND GLADAP.DAT_ANL >= ?"
                        objCommand.Parameters.Add("DAT_ANL", Odbc.OdbcType.DateTime).Value = udteAB.DateTime
                    End If
                    objCommand.CommandText = objCommand.CommandText & " ORDER BY GLADAP.IDENT ASC, GLADAP.LFDNR ASC, GLADGRPZUORD.NR_UGRUPPE ASC"
            End Select
            objCommand.CommandType = CommandType.Text
            objDataAdapter = New Odbc.OdbcDataAdapter(objCommand)
            objDataAdapter.Fill(dtGLADAP)
            For Each drAP As DataRow In dtGLADAP.Rows
                ' AD rows have no LFDNR, so this filter matches only an AP row created earlier for
                ' the same IDENT and LFDNR.
                dtDaten.DefaultView.RowFilter = "IDENT=" & iBSLng(drAP("IDENT")) & " AND LFDNR=" & iBSInt(drAP("LFDNR"))
                If dtDaten.DefaultView.Count = 0 Then
                    drGLADTEMP = dtDaten.NewRow
                    drGLADTEMP("ART") = "AP"
                    drGLADTEMP("IDENT") = iBSLng(drAP("IDENT"))
                    drGLADTEMP("LFDNR") = iBSInt(drAP("LFDNR"))
                    drGLADTEMP("NAME1") = iBSStr(drAP("GLADRES_NAME1"))
                    ' NAME2 becomes VORNAME, a space and NAME; an empty VORNAME leaves NAME alone,
                    ' with no leading space.
                    If iBSStr(drAP("GLADAP_VORNAME")) <> "" Then
                        drGLADTEMP("NAME2") = iBSStr(drAP("GLADAP_VORNAME")) & " " & iBSStr(drAP("GLADAP_NAME"))
                    Else
                        drGLADTEMP("NAME2") = iBSStr(drAP("GLADAP_NAME"))
                    End If
                    drGLADTEMP("STR") = iBSStr(drAP("GLADRES_STR"))
                    drGLADTEMP("LKZ") = iBSStr(drAP("GLADRES_LKZ"))
                    drGLADTEMP("PLZ_STR") = iBSStr(drAP("GLADRES_PLZ_STR"))
                    drGLADTEMP("ORT") = iBSStr(drAP("GLADRES_ORT"))
                    If iBSStr(drAP("GLADAP_DAT_ANL")) <> "" Then drGLADTEMP("DAT_ANL") = iBSDate(drAP("GLADAP_DAT_ANL")).Date
                    drGLADTEMP("STATUS") = iBSStr(drAP("GLADRES_STATUS"))
                    dtDaten.Rows.Add(drGLADTEMP)
                Else
                    drGLADTEMP = dtDaten.DefaultView(0).Row
                End If
                ' AP rows take their UG3 marks from the group-3 GLADGRPZUORD rows that match both
                ' IDENT and AP_LFDNR.
                dtGLADGRPZUORD_3.DefaultView.RowFilter = "IDENT=" & iBSLng(drAP("IDENT")) & " AND AP_LFDNR=" & iBSLng(drAP("LFDNR"))
                For intI As Integer = 0 To dtGLADGRPZUORD_3.DefaultView.Count - 1
                    drGLADTEMP("UG3" & iBSStr(dtGLADGRPZUORD_3.DefaultView(intI)("NR_UGRUPPE"))) = "ja"
                Next
                ' Same count rule as for AD rows: an empty NR_UGRUPPE leaves UG5 unset, an ANZAHL
                ' above zero is written as is, and anything else becomes 1.
                If iBSStr(drAP("NR_UGRUPPE")) = "" Then
                ElseIf iBSInt(drAP("GLADGRPZUORD_ANZAHL")) > 0 Then
                    drGLADTEMP("UG5" & iBSStr(drAP("NR_UGRUPPE"))) = iBSInt(drAP("GLADGRPZUORD_ANZAHL"))
                Else
                    drGLADTEMP("UG5" & iBSStr(drAP("NR_UGRUPPE"))) = 1
                End If
            Next

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' The grid is bound to dtDaten, which shows through its default view, so without this
            ' reset it would display only the row that was looked up last.
            dtDaten.DefaultView.RowFilter = ""
            ' Only the local helper tables are disposed; dtDaten stays alive for the grid.
            dtGLADRES.Dispose()
            dtGLADKLZW.Dispose()
            dtGLADGRPZUORD_3.Dispose()
            If Not objDataAdapter Is Nothing Then objDataAdapter = Nothing
            If Not objCommand Is Nothing Then objCommand.Dispose()
        End Try
    End Sub


    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A modal form keeps its default position; otherwise, when MitMenueProgramm is set,
            ' the form moves to the start position from the base class.
            If MyBase.Modal = True Then
            ElseIf iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                MyBase.SetDesktopLocation(MyBase.StartPosX, MyBase.StartPosY)
            End If
            tipFTaste.SetToolTip(btnEnde, "F7")

            cnnDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' The connection must be open before InitPGM, since every query uses it; if opening
            ' fails, InitPGM is skipped and the error goes to Fehlermeldung.
            cnnDBIBS.Open()

            InitPGM()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            ' Setting the flag in Finally lets the variant handler work even after a failed load.
            KeineEvents = False
        End Try
    End Sub


    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closes the connection opened in EINSTGEEIN_Load.
        cnnDBIBS.Close()
    End Sub


    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        MyBase.Close()
    End Sub


    Private Sub ugDaten_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugDaten.InitializeLayout
        Try
            ' The grid is display-only: adding, deleting and updating are switched off, so a click
            ' can select a cell's text but not change it.
            e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            e.Layout.UseFixedHeaders = True
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.ListIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
            e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)

            ' Sorting by IDENT, then LFDNR, both ascending, keeps each address together with its
            ' GLADAP rows, whatever order the rows were added in.
            e.Layout.Bands(0).SortedColumns.Add("IDENT", False)
            e.Layout.Bands(0).SortedColumns.Add("LFDNR", False)

            ' Each column is sized to the rows currently visible, so widths follow the data loaded
            ' before binding.
            For Each objUGridCol As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                objUGridCol.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
            Next

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        End Try
    End Sub


    Private Sub ugDaten_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugDaten.InitializeRow
        Try
            ' AD rows are shown light green and AP rows light yellow; any other ART keeps the
            ' default look.
            If iBSStr(e.Row.Cells("ART").Value) = "AD" Then
                e.Row.Appearance.BackColor = Color.LightGreen
            ElseIf iBSStr(e.Row.Cells("ART").Value) = "AP" Then
                e.Row.Appearance.BackColor = Color.LightYellow
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        End Try
    End Sub


    ''' <summary>
    ''' Builds the workbook by setting grid filters and exporting once per sheet. The first sheet
    ''' holds the unfiltered grid, then comes one sheet per UG3 column with only the rows marked
    ''' "ja" there, and last a sheet with the rows that carry no UG3 mark at all. The file is saved
    ''' under a temporary name and opened.
    ''' </summary>
    Private Sub btnArbeitsliste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArbeitsliste.Click
        Dim xlsWorkbook As New Infragistics.Documents.Excel.Workbook
        Dim xlsWorksheet As Infragistics.Documents.Excel.Worksheet = Nothing
        Dim strDatei As String

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
            ' The first sheet is exported before any filter is set, so it holds the whole grid.
            xlsAusgabe.Export(ugDaten, xlsWorkbook)
            xlsWorkbook.Worksheets(0).Name = "Sonderliste MuP"
            For Each ugCol As Infragistics.Win.UltraWinGrid.UltraGridColumn In ugDaten.DisplayLayout.Bands(0).Columns
                If ugCol.Key.StartsWith("UG3") Then
                    ' Filters are cleared before each column so that each sheet filters on a
                    ' single UG3 column; the sheet is named after that column's caption.
                    ugDaten.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                    ugDaten.DisplayLayout.Bands(0).ColumnFilters(ugCol).FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, "ja")
                    xlsWorksheet = xlsWorkbook.Worksheets.Add(ugCol.Header.Caption)
                    xlsAusgabe.Export(ugDaten, xlsWorksheet)
                    xlsWorksheet = Nothing
                End If
            Next
            ugDaten.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
            ' Unlike the per-column sheets, these conditions are added together, so a row passes
            ' only when every UG3 column is empty.
            For Each ugCol As Infragistics.Win.UltraWinGrid.UltraGridColumn In ugDaten.DisplayLayout.Bands(0).Columns
                If ugCol.Key.StartsWith("UG3") Then
                    ugDaten.DisplayLayout.Bands(0).ColumnFilters(ugCol).FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, DBNull.Value)
                End If
            Next
            xlsWorksheet = xlsWorkbook.Worksheets.Add("ohne Zuordnung")
            xlsAusgabe.Export(ugDaten, xlsWorksheet)
            xlsWorksheet = Nothing

            ugDaten.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()

            ' GetTempFileName creates an empty .tmp file, which is deleted again. The workbook is written beside it with
            ' the same name and an .XLS extension, so tmp1234.tmp becomes tmp1234.XLS in the same
            ' folder.
            strDatei = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(strDatei)
            strDatei = System.IO.Path.GetDirectoryName(strDatei) & "\" & System.IO.Path.GetFileNameWithoutExtension(strDatei) & ".XLS"
            xlsWorkbook.Save(strDatei, Nothing)
            ' Process.Start hands the path to the shell, which opens it in the program registered
            ' for the .XLS extension.
            System.Diagnostics.Process.Start(strDatei)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            ' Filters are cleared here as well, so the grid shows all rows again even when the
            ' export failed.
            ugDaten.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
            xlsWorksheet = Nothing
            xlsWorkbook = Nothing
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' ZUORD locks the start date and reloads at once. AB unlocks the date and only empties the
    ''' grid, so the user enters a date and loads with btnAnzeigen.
    ''' </summary>
    Private Sub uosVariante_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uosVariante.ValueChanged
        Try
            If KeineEvents = True Then Exit Sub

            dtDaten.Rows.Clear()

            Select Case iBSStr(uosVariante.Value)
                Case "ZUORD"
                    udteAB.ReadOnly = True
                    udteAB.TabStop = False

                    LeseDaten()

                Case "AB"
                    udteAB.ReadOnly = False
                    udteAB.TabStop = True

            End Select

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        End Try
    End Sub

    ''' <summary>
    ''' Reloads with the current variant and, in AB, the current start date.
    ''' </summary>
    Private Sub btnAnzeigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnzeigen.Click
        Try
            LeseDaten()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        End Try
    End Sub

End Class
