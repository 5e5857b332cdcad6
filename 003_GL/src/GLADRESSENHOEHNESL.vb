' Lists every address and every contact person assigned to group 9 in a read-only grid, with one
' extra column per subgroup that holds "ja" where the entry belongs to that subgroup, and exports
' this list to an Excel workbook. Load opens the ODBC connection in cnnDBIBS and calls InitPGM.
' InitPGM builds the fixed columns of dtDaten, adds one UG9 column per subgroup, calls LeseDaten
' to fill the rows, and then binds dtDaten to ugDaten. LeseDaten first adds one AD row per address
' and then one AP row per contact person, so the subgroup columns must exist before it runs. The
' export button writes the whole grid to the first sheet and then, filtering the grid one subgroup
' column at a time, adds one sheet per subgroup.
Imports iBSWindowsControls2
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Partial Public Class GLADRESSENHOEHNESL

    ''' <summary>
    ''' Opened in Load and closed in FormClosing; every command of the form runs on this one
    ''' connection.
    ''' </summary>
    Private cnnDBIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' Group description read from the first header row in InitPGM; it names the first worksheet of
    ''' the export and stays empty if no header row was read.
    ''' </summary>
    Private AktGruppenText As String = ""

    ''' <summary>
    ''' Table bound to ugDaten: fixed columns plus one string column per subgroup, keyed "UG9"
    ''' followed by the subgroup number. AD rows leave LFDNR empty, AP rows carry the contact's
    ''' number.
    ''' </summary>
    Private dtDaten As New Data.DataTable

    ''' <summary>
    ''' Starts True and is set to False in the Finally of Load, whether or not loading succeeded.
    ''' </summary>
    Private KeineEvents As Boolean = True


#Region " Steuer - Tasten "

    ' ***********************************************************************************************
    ' Funktion:    ProcessDialogKey
    ' Parameter:   keyData
    ' Rückgabewert Boolean (True => kein weiterer Event-Handler wird aufgerufen, False => weitere)
    ' Beschreibung:Bearbeitung von Funktionstasten (auch bei gesperrter Tastatur im Formular)
    ' ***********************************************************************************************
    ''' <summary>
    ''' Bearbeitung von Funktionstasten
    ''' </summary>
    ''' <param name="keyData">keyData</param>
    ''' <returns>Boolean (True => kein weiterer Event-Handler wird aufgerufen, False => weitere)</returns>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = System.Windows.Forms.Keys.F1 Then
            ' __________________________________________
            '          Hilfe - Taste 
            Dim objGlobal As telleRioGlobal = New telleRioGlobal()
            ' The form's Name is passed so that the help opens for this form.
            objGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True

        ElseIf keyData = System.Windows.Forms.Keys.F7 OrElse _
               keyData = System.Windows.Forms.Keys.Escape Then
            ' ______________________________________________
            '          Ende - Taste (entweder F7 oder Esc)
            btnEnde.PerformClick()

            ' Clicking btnEnde closes the form, which also runs FormClosing and closes the
            ' database connection.
            Return True

        Else
            ' alle anderen Funktionstasten an normale Ereignisbehandlung weitergeben 
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

#End Region

#Region " Liesen der Daten "


#Region " Vorbereitung "



    ''' <summary>
    ''' Builds the structure of dtDaten, reads the subgroup headers, fills the rows and binds the
    ''' grid. It adds columns without checking for existing ones, so it is called once, from Load.
    ''' Any error is reported through Fehlermeldung and leaves the grid unbound.
    ''' </summary>
    Private Sub InitPGM()

        Dim cmdDBIBS As Odbc.OdbcCommand = Nothing
        Dim rdrDBIBS As Odbc.OdbcDataReader = Nothing
        Dim strHinweis As String = ""
        Try
            ' Initialisierung

            dtDaten.Columns.Add("ART", GetType(String))

            ' ART holds "AD" for an address row or "AP" for a contact row. The blank caption
            ' leaves its grid header empty, and InitializeRow colours rows by this value.
            dtDaten.Columns("ART").Caption() = ""
            ' IDENT is Int64 and LFDNR is Int32, so the RowFilter expressions in LeseDaten compare
            ' numbers, not text.
            dtDaten.Columns.Add("IDENT", GetType(Int64))
            dtDaten.Columns("IDENT").Caption() = "Adress-Nr."
            dtDaten.Columns.Add("LFDNR", GetType(Int32))
            dtDaten.Columns("LFDNR").Caption() = "AP-Nr."
            dtDaten.Columns.Add("NAME1", GetType(String))
            dtDaten.Columns("NAME1").Caption() = "Name1 (AD)"
            dtDaten.Columns.Add("NAME2", GetType(String))
            dtDaten.Columns("NAME2").Caption() = "Name2 (AD) / Vorname Nachname (AP)"
            dtDaten.Columns.Add("STR", GetType(String))
            dtDaten.Columns("STR").Caption() = "Straße aus AD"
            dtDaten.Columns.Add("LKZ", GetType(String))
            dtDaten.Columns("LKZ").Caption() = "LKz."
            dtDaten.Columns.Add("PLZ_STR", GetType(String))
            dtDaten.Columns("PLZ_STR").Caption() = "PLZ aus AD"
            dtDaten.Columns.Add("ORT", GetType(String))
            dtDaten.Columns("ORT").Caption() = "Ort aus AD"
            dtDaten.Columns.Add("EMAIL1", GetType(String))
            dtDaten.Columns("EMAIL1").Caption() = "Email"
            dtDaten.Columns.Add("STATUS", GetType(String))
            dtDaten.Columns("STATUS").Caption() = "Status aus AD"

            ' Kopfdaten einer Listgruppe aus DBIBS lesen
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS

            ' Each GLADKLW row of group 9 is a subgroup. The LEFT JOIN adds the group description
            ' from GLADTEXT, so the subgroup is still returned when no text row exists. Sorting by
            ' BEZ orders both the hint text and the subgroup columns alphabetically.
            cmdDBIBS.CommandText = "SELECT GLADKLW.NR_GLADTEXT, GLADKLW.LFDNR, RTRIM(GLADKLW.BEZ) AS GLADKLW_BEZ, RTRIM(GLADTEXT.BEZ) AS GLADTEXT_BEZ " & _
                                   "FROM GLADKLW LEFT JOIN GLADTEXT ON GLADTEXT.FIRMA=0 AND GLADTEXT.VERFAHREN='**' AND GLADTEXT.BENUTZER='GLUSER' AND GLADTEXT.NR=1 AND GLADTEXT.LFDNR=GLADKLW.NR_GLADTEXT AND GLADTEXT.SPRACHE='D' " & _
                                   "WHERE GLADKLW.NR_GLADTEXT=9 " & _
                                   "ORDER BY GLADKLW.BEZ ASC"
            cmdDBIBS.CommandType = CommandType.Text
            rdrDBIBS = cmdDBIBS.ExecuteReader()
            ' Lesen in Tabelle
            While rdrDBIBS.Read()
                ' Only the first row's group text is kept; the join ties every row to the same
                ' GLADTEXT entry.
                If AktGruppenText = "" Then
                    AktGruppenText = GLModule.iBSStr(rdrDBIBS("GLADTEXT_BEZ"))
                End If

                ' Builds the hint line as group text, a colon, then the subgroup names joined by "
                ' / ". With group text T and subgroups A and B, the first row gives "T:A" and the
                ' second gives "T:A / B".
                If strHinweis = "" Then
                    strHinweis = GLModule.iBSStr(rdrDBIBS("GLADTEXT_BEZ")) & ":"
                Else
                    strHinweis &= " / "
                End If
                strHinweis &= GLModule.iBSStr(rdrDBIBS("GLADKLW_BEZ"))

                ' The column key is "UG9" plus the subgroup's LFDNR (LFDNR 3 gives UG93), and the
                ' caption is the subgroup name. LeseDaten and the export find the columns by this
                ' key. A repeated LFDNR raises a duplicate-column error and ends InitPGM in the
                ' catch.
                dtDaten.Columns.Add("UG9" & GLModule.iBSStr(rdrDBIBS("LFDNR")), GetType(String))
                dtDaten.Columns("UG9" & GLModule.iBSStr(rdrDBIBS("LFDNR"))).Caption() = GLModule.iBSStr(rdrDBIBS("GLADKLW_BEZ"))

            End While
            rdrDBIBS.Close()
            rdrDBIBS = Nothing
            cmdDBIBS.Dispose()

            uteHinweis.Text = strHinweis

            ' Rows are filled before the grid is bound, so InitializeLayout sees every column,
            ' including the UG9 ones, with data present when it sorts and sizes them.
            Call LeseDaten()

            ugDaten.DataSource = dtDaten

        Catch exp As Exception
            Dim st As New StackTrace()
            Dim f As Fehlermeldung = New Fehlermeldung(st, exp)
        Finally
            ' Covers the case where an exception left the reader open.
            If rdrDBIBS IsNot Nothing Then
                If Not rdrDBIBS.IsClosed Then rdrDBIBS.Close()
                rdrDBIBS = Nothing
            End If
            If cmdDBIBS IsNot Nothing Then
                cmdDBIBS.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears dtDaten and refills it in two passes: first one AD row per address of group 9, then
    ''' one AP row per contact person, each marked "ja" in its subgroups. The two assignment tables
    ''' are loaded first and searched through their DefaultView filters, so no extra query runs per
    ''' row.
    ''' </summary>
    Private Sub LeseDaten()
        Dim cmdDBIBS As Odbc.OdbcCommand = Nothing
        Dim adpDBIBS As Odbc.OdbcDataAdapter = Nothing
        Dim dtDBAnschriften As New Data.DataTable
        Dim dtDBApplikation As New Data.DataTable
        Dim dtDBVerteiler As New Data.DataTable
        Dim dtDBUnterGruppen As New Data.DataTable

        Dim datZeile As Data.DataRow = Nothing

        Try
            ' Daten lesen
            Cursor = Cursors.WaitCursor
            ' Lets the wait cursor appear before the queries block the UI thread.
            Application.DoEvents()

            ' neu aufbauen
            dtDaten.Rows.Clear()

            ' Kopfdaten einer Listgruppe aus DBIBS lesen
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS

            ' Lesen der Unter-Gruppen
            cmdDBIBS.CommandText = "SELECT NR_UGRUPPE, IDENT, AP_LFDNR FROM GLADGRPZUORD WHERE NR_GRUPPE = 9 ORDER BY IDENT ASC, AP_LFDNR ASC, NR_UGRUPPE ASC"
            cmdDBIBS.CommandType = CommandType.Text
            adpDBIBS = New Odbc.OdbcDataAdapter(cmdDBIBS)
            adpDBIBS.Fill(dtDBUnterGruppen)
            adpDBIBS.Dispose()
            cmdDBIBS.Dispose()

            ' Verteiler
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS
            ' Subgroup assignments of addresses, keyed by IDENT; the first pass uses them.
            cmdDBIBS.CommandText = "SELECT NR_GLADKLW, IDENT FROM GLADKLZW WHERE NR_GLADTEXT = 9 ORDER BY IDENT ASC, NR_GLADKLW ASC"
            cmdDBIBS.CommandType = CommandType.Text
            adpDBIBS = New Odbc.OdbcDataAdapter(cmdDBIBS)
            adpDBIBS.Fill(dtDBVerteiler)
            adpDBIBS.Dispose()
            cmdDBIBS.Dispose()

            ' Lesen der Adressen mit Verteiler
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS
            ' The RIGHT OUTER JOIN returns one row per GLADKLZW assignment, so an address that is
            ' in three subgroups comes back three times. The loop below merges these rows into
            ' one.
            cmdDBIBS.CommandText = "SELECT GLADRES.IDENT, " & _
                                       "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " & _
                                       "RTRIM(GLADRES.NAME2) AS GLADRES_NAME2, " & _
                                       "RTRIM(GLADRES.E_MAIL1) AS GLADRES_E_MAIL1, " & _
                                       "RTRIM(GLADRES.STR) AS GLADRES_STR, " & _
                                       "RTRIM(GLADRES.LKZ) AS GLADRES_LKZ, " & _
                                       "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, " & _
                                       "RTRIM(GLADRES.ORT) AS GLADRES_ORT, " & _
                                       "GLADRES.STATUS AS GLADRES_STATUS, " & _
                                       "GLADKLZW.NR_GLADKLW, " & _
                                       "GLADKLZW.ANZAHL AS GLADKLZW_ANZAHL " & _
                                   "FROM GLADRES " & _
                                     "RIGHT OUTER JOIN GLADKLZW " & _
                                        "ON GLADKLZW.IDENT=GLADRES.IDENT " & _
                                   "WHERE GLADKLZW.NR_GLADTEXT=9 " & _
                                   "ORDER BY GLADRES.IDENT ASC, " & _
                                            "GLADKLZW.NR_GLADKLW ASC"
            cmdDBIBS.CommandType = CommandType.Text
            adpDBIBS = New Odbc.OdbcDataAdapter(cmdDBIBS)
            adpDBIBS.Fill(dtDBAnschriften)

            ' Lesen in Tabelle
            For Each zeile As Data.DataRow In dtDBAnschriften.Rows

                ' Looks for an existing row with this IDENT. AP rows are only added in the second
                ' pass, so here the filter can only match an AD row. When IDENT 42 comes back a
                ' second time, the row from its first occurrence is found and reused.
                dtDaten.DefaultView.RowFilter = "IDENT=" & GLModule.iBSLng(zeile("IDENT"))
                If dtDaten.DefaultView.Count = 0 Then
                    ' nicht vorhanden, neue Zeile

                    datZeile = dtDaten.NewRow
                    datZeile("ART") = "AD"
                    datZeile("IDENT") = GLModule.iBSLng(zeile("IDENT"))
                    datZeile("NAME1") = GLModule.iBSStr(zeile("GLADRES_NAME1"))
                    datZeile("NAME2") = GLModule.iBSStr(zeile("GLADRES_NAME2"))
                    datZeile("STR") = GLModule.iBSStr(zeile("GLADRES_STR"))
                    datZeile("LKZ") = GLModule.iBSStr(zeile("GLADRES_LKZ"))
                    datZeile("PLZ_STR") = GLModule.iBSStr(zeile("GLADRES_PLZ_STR"))
                    datZeile("ORT") = GLModule.iBSStr(zeile("GLADRES_ORT"))
                    datZeile("EMAIL1") = GLModule.iBSStr(zeile("GLADRES_E_MAIL1"))
                    datZeile("STATUS") = GLModule.iBSStr(zeile("GLADRES_STATUS"))

                    dtDaten.Rows.Add(datZeile)
                Else
                    ' Existing entry, which receives the subgroup marks below.
                    datZeile = dtDaten.DefaultView(0).Row
                End If

                ' Marks every subgroup the address is assigned to, not only the one in the current
                ' query row, so repeated rows set the same cells again. Each NR_GLADKLW must match
                ' a column created in InitPGM, or the indexer throws and the catch ends the load.
                dtDBVerteiler.DefaultView.RowFilter = "IDENT=" & GLModule.iBSLng(zeile("IDENT"))
                For intZlr As Integer = 0 To dtDBVerteiler.DefaultView.Count - 1
                    datZeile("UG9" & GLModule.iBSStr(dtDBVerteiler.DefaultView(intZlr)("NR_GLADKLW"))) = "ja"
                Next
            Next
            adpDBIBS.Dispose()
            cmdDBIBS.Dispose()

            ' Lesen der Anschriftspartner mit Verteiler
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS
            ' Returns one row per GLADGRPZUORD assignment of group 9, with its contact person and,
            ' through the LEFT JOIN, the fields of the owning address. The WHERE conditions on
            ' GLADAP columns drop assignment rows that have no matching contact.
            cmdDBIBS.CommandText = "SELECT GLADAP.IDENT, " & _
                                       "GLADAP.LFDNR, " & _
                                       "RTRIM(GLADAP.NAME) AS GLADAP_NAME, " & _
                                       "RTRIM(GLADAP.VORNAME) AS GLADAP_VORNAME, " & _
                                       "RTRIM(GLADAP.EMAIL1) AS GLADAP_EMAIL1, " & _
                                       "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1, " & _
                                       "RTRIM(GLADRES.STR) AS GLADRES_STR, " & _
                                       "RTRIM(GLADRES.LKZ) AS GLADRES_LKZ, " & _
                                       "RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR, " & _
                                       "RTRIM(GLADRES.ORT) AS GLADRES_ORT, " & _
                                       "RTRIM(GLADRES.STATUS) AS GLADRES_STATUS, " & _
                                       "GLADGRPZUORD.NR_UGRUPPE, " & _
                                       "GLADGRPZUORD.ANZAHL AS GLADGRPZUORD_ANZAHL " & _
                                   "FROM GLADAP " & _
                                      "LEFT JOIN GLADRES " & _
                                        "ON GLADRES.IDENT = GLADAP.IDENT " & _
                                     "RIGHT OUTER JOIN GLADGRPZUORD " & _
                                        "ON GLADGRPZUORD.IDENT=GLADAP.IDENT " & _
                                       "AND GLADGRPZUORD.AP_LFDNR=GLADAP.LFDNR " & _
                                  "WHERE GLADAP.VERFAHREN='**' " & _
                                    "  AND GLADAP.BENUTZER='GLUSER' " & _
                                    "  AND GLADGRPZUORD.NR_GRUPPE=9 " & _
                                  "ORDER BY GLADAP.IDENT ASC, " & _
                                           "GLADAP.LFDNR ASC, " & _
                                           "GLADGRPZUORD.NR_UGRUPPE ASC"
            cmdDBIBS.CommandType = CommandType.Text
            adpDBIBS = New Odbc.OdbcDataAdapter(cmdDBIBS)
            adpDBIBS.Fill(dtDBApplikation)

            ' Lesen in Tabelle
            For Each zeile As Data.DataRow In dtDBApplikation.Rows

                ' Matches on IDENT and LFDNR. AD rows have no LFDNR, and a comparison with an
                ' empty value is false in a DataView filter, so only an AP row of the same contact
                ' can match.
                dtDaten.DefaultView.RowFilter = "IDENT=" & GLModule.iBSLng(zeile("IDENT")) & " AND LFDNR=" & GLModule.iBSInt(zeile("LFDNR"))
                If dtDaten.DefaultView.Count = 0 Then
                    ' nicht vorhanden, neue Zeile

                    datZeile = dtDaten.NewRow
                    datZeile("ART") = "AP"
                    datZeile("IDENT") = GLModule.iBSLng(zeile("IDENT"))
                    datZeile("LFDNR") = GLModule.iBSInt(zeile("LFDNR"))
                    datZeile("NAME1") = GLModule.iBSStr(zeile("GLADRES_NAME1"))
                    ' NAME2 becomes the first name, a space and the last name; without a first
                    ' name it is only the last name, with no leading space.
                    If GLModule.iBSStr(zeile("GLADAP_VORNAME")) <> "" Then
                        datZeile("NAME2") = GLModule.iBSStr(zeile("GLADAP_VORNAME")) & " " & GLModule.iBSStr(zeile("GLADAP_NAME"))
                    Else
                        datZeile("NAME2") = GLModule.iBSStr(zeile("GLADAP_NAME"))
                    End If
                    datZeile("STR") = GLModule.iBSStr(zeile("GLADRES_STR"))
                    datZeile("LKZ") = GLModule.iBSStr(zeile("GLADRES_LKZ"))
                    datZeile("PLZ_STR") = GLModule.iBSStr(zeile("GLADRES_PLZ_STR"))
                    datZeile("ORT") = GLModule.iBSStr(zeile("GLADRES_ORT"))
                    datZeile("EMAIL1") = GLModule.iBSStr(zeile("GLADAP_EMAIL1"))
                    datZeile("STATUS") = GLModule.iBSStr(zeile("GLADRES_STATUS"))
                    dtDaten.Rows.Add(datZeile)
                Else
                    datZeile = dtDaten.DefaultView(0).Row
                End If

                ' Marks the contact's subgroups the same way as for addresses. Each NR_UGRUPPE
                ' value must match a column key created in InitPGM.
                dtDBUnterGruppen.DefaultView.RowFilter = "IDENT=" & GLModule.iBSLng(zeile("IDENT")) & " AND AP_LFDNR=" & GLModule.iBSLng(zeile("LFDNR"))
                For intZlr As Integer = 0 To dtDBUnterGruppen.DefaultView.Count - 1
                    datZeile("UG9" & GLModule.iBSStr(dtDBUnterGruppen.DefaultView(intZlr)("NR_UGRUPPE"))) = "ja"
                Next
            Next

        Catch exp As Exception
            Dim st As New StackTrace()
            Dim f As Fehlermeldung = New Fehlermeldung(st, exp)
        Finally
            Cursor = Cursors.Default
            ' The grid is bound to dtDaten, and its DefaultView served as the lookup above.
            ' Clearing the filter here makes every row visible again, also after an error.
            dtDaten.DefaultView.RowFilter = ""
            ' The helper tables are needed only during the fill.
            dtDBAnschriften.Dispose()
            dtDBVerteiler.Dispose()
            dtDBUnterGruppen.Dispose()
            If adpDBIBS IsNot Nothing Then
                adpDBIBS = Nothing
            End If
            If cmdDBIBS IsNot Nothing Then
                cmdDBIBS.Dispose()
            End If
        End Try
    End Sub

#End Region

#End Region

#Region " EINSTGEEIN Ereignisse "

    ' ***********************************************************************************************
    ' Procedure:    EINSTGEEIN Event - Handler
    ' Shared:       nein
    ' Parameter:    Objekt, EventArgs 
    ' Returncode:   keiner
    ' ***********************************************************************************************
    ''' <remarks>
    '''   <para>Verbindung zu DBIBS aufbauen</para>
    ''' </remarks>
    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Load
        Try
            ' Only non-modal forms started from the menu program take over the stored start
            ' position.
            If Me.Modal Then
                ' kein LE auf Dialog-Fenstern ausführen! (führt zu Fehlern bei sync. mit Eltern-Formular)
            ElseIf iBSVariable.GLDLLVar.MitMenueProgramm Then
                ' Formular-Position übernehmen
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If


            tipFTaste.SetToolTip(btnEnde, "F7")

            ' DB-IBS
            cnnDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' If opening fails, the catch reports it and InitPGM is never reached, so the grid
            ' stays empty.
            cnnDBIBS.Open()

            ' Daten laden
            InitPGM()

        Catch exp As Exception
            Dim st As New StackTrace()
            Dim f As Fehlermeldung = New Fehlermeldung(st, exp)
        Finally
            KeineEvents = False
        End Try
    End Sub


    ' ***********************************************************************************************
    ' Procedure:    EINSTGEEIN_FormClosing Event - Handler
    ' Shared:       nein
    ' Parameter:    Objekt, EventArgs 
    ' Returncode:   keiner
    ' ***********************************************************************************************
    ''' <remarks>
    '''   <para>Datenbank-Verbindungen schließen.</para>
    ''' </remarks>
    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing


        ' DB-IBS
        cnnDBIBS.Close()
    End Sub

    ''' <summary>
    ''' Single close path, used both by the button and by F7/Esc in ProcessDialogKey.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnEnde.Click

        Me.Close()
    End Sub

#End Region

#Region " Ereignisse leIBS "

    ''' <summary>
    ''' Sets the grid up for viewing only: no adding, deleting or editing, single-cell selection,
    ''' per-column filters and fixed headers. It also sorts by IDENT and then LFDNR, so each address
    ''' sits next to its contacts.
    ''' </summary>
    Private Sub ugDaten_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
        Handles ugDaten.InitializeLayout

        Try

            e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            e.Layout.UseFixedHeaders = True
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem

            ' *************************************************************
            '           Steuerung der Benutzeraktionen
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

            ' Sortieren/Filtern
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            ' A column filter applies to all rows of the band; the export relies on this when it
            ' filters one subgroup column at a time.
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand

            ' Anzeige - Steuerung
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText

            ' Zeilenkennung
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ExtendFirstColumn

            ' Selektions - Steuerung (
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None

            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            ' gerade erst angeklickte Row / Zelle einfärben
            e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
            e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)

            ' Filtern in einzelnen Spalten
            Call iBSuGrid_InitializeFilterRow(ugDaten)

            ' False means ascending. IDENT groups each address with its contacts, and LFDNR orders
            ' the contacts within that group.
            e.Layout.Bands(0).SortedColumns.Add("IDENT", False)
            e.Layout.Bands(0).SortedColumns.Add("LFDNR", False)

            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                ' Sizes each column to fit its header and the rows currently visible.
                column.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, True)
            Next

        Catch exp As Exception
            Dim st As New StackTrace()
            Dim f As Fehlermeldung = New Fehlermeldung(st, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Called by the grid for each row it initializes. Address rows are coloured green and contact
    ''' rows yellow; any other value keeps the default look.
    ''' </summary>
    Private Sub ugDaten_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) _
        Handles ugDaten.InitializeRow
        Try

            If iBSStr(e.Row.Cells("ART").Value) = "AD" Then
                e.Row.Appearance.BackColor = Color.LightGreen
            ElseIf iBSStr(e.Row.Cells("ART").Value) = "AP" Then
                e.Row.Appearance.BackColor = Color.LightYellow
            End If

        Catch exp As Exception
            Dim st As New StackTrace()
            Dim f As Fehlermeldung = New Fehlermeldung(st, exp)
        End Try
    End Sub

#End Region

#Region " an Excel übergeben "

    ''' <summary>
    ''' Builds a workbook with the full list on the first sheet and one sheet per subgroup holding
    ''' only the rows marked "ja" in that subgroup. It then saves the workbook as a temporary file
    ''' and opens it with the program registered for that file type.
    ''' </summary>
    Private Sub btnArbeitsliste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnArbeitsliste.Click

        Dim workbook As New Workbook(WorkbookFormat.Excel2007)
        Dim Worksheet As Worksheet = Nothing

        Try
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Alle Spalten ausgeben
            xlsAusgabe.Export(ugDaten, workbook)

            ' The first sheet is named after the group text, or gets a fixed name when no group
            ' text was read.
            If AktGruppenText <> "" Then
                workbook.Worksheets(0).Name = AktGruppenText
            Else
                workbook.Worksheets(0).Name = "Sonderliste EDV Valnolio"
            End If

            ' Alle Untergruppen darstellen
            For Each colUntergruppe As Infragistics.Win.UltraWinGrid.UltraGridColumn In ugDaten.DisplayLayout.Bands(0).Columns
                ' Only the subgroup columns built in InitPGM carry the UG9 prefix.
                If colUntergruppe.Key.StartsWith("UG9") Then
                    ' Clearing first leaves only the current subgroup's filter active, so each
                    ' sheet shows exactly the rows marked in that column.
                    ugDaten.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                    ugDaten.DisplayLayout.Bands(0).ColumnFilters.Item(colUntergruppe).FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, "ja")


                    ' The sheet takes the subgroup's caption as its name, and the export writes
                    ' the grid as it is currently filtered.
                    Worksheet = workbook.Worksheets.Add(colUntergruppe.Header.Caption)
                    xlsAusgabe.Export(ugDaten, Worksheet)

                    Worksheet = Nothing

                End If
            Next
            ' Restores the unfiltered grid view once every sheet is written.
            ugDaten.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()

            ' GetTempFileName creates an empty .tmp file, which is deleted again. The workbook is saved next to it under
            ' the same base name, for example tmp1A2B.tmp becomes tmp1A2B.XLSX.
            Dim strDateiname As String = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(strDateiname)
            strDateiname = System.IO.Path.GetDirectoryName(strDateiname) & "\" & System.IO.Path.GetFileNameWithoutExtension(strDateiname) & ".XLSX"
            workbook.Save(strDateiname)

            ' Opens the saved file with the program associated with .XLSX; the file stays in the
            ' temp folder.
            Process.Start(strDateiname)

        Catch exp As Exception
            Dim st As New StackTrace()
            Dim f As Fehlermeldung = New Fehlermeldung(st, exp)
        Finally
            ' Repeated here so that an error during the export does not leave a subgroup filter on
            ' the grid.
            ugDaten.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
            Worksheet = Nothing
            workbook = Nothing
            Cursor = Cursors.Default
        End Try
    End Sub


#End Region

End Class
