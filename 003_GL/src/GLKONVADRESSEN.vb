' Converts address-related data from FIPERS and FIPERW into new GLBANKVERB and GLFREISTELLUNG
' rows, shows them in two grids for checking, and inserts them on request. Load opens the shared
' ODBC connection and runs InitPGM, which builds the in-memory tables, the insert-only adapters
' and the parent/child relations before the grids are bound. The bank button reloads stored
' GLBANKVERB rows, then ErmittleBVausFIPERS merges FIPERS rows into them. The exemption button
' does the same for GLFREISTELLUNG through ErmittleFSBausFIPERW and its Freibetag helper. Loaded
' rows carry XSTATUS DA and created rows NEU, and btnOK writes only the table of the active tab.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLKONVADRESSEN
    Inherits iBSForm

#Region "KlassenVariablen"
    ''' <summary>
    ''' The single connection used by every command in the form. It is opened in Load before InitPGM
    ''' runs and closed in FormClosing, so no data method may be called outside that window.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Holds both result tables together with their account child tables. The two relations added
    ''' here are what give each grid a second band.
    ''' </summary>
    Private dsPGM As New DataSet

    ''' <summary>
    ''' After InitPGM this adapter has a select command and a builder-generated insert command only,
    ''' so btnOK can send only rows in the Added state.
    ''' </summary>
    Private daGLBANKVERB As New OdbcDataAdapter
    Private dtGLBANKVERB As New DataTable
    ''' <summary>
    ''' Child rows that link each FIPERS account (Firma, Kontenart, Konto) to the bank row it
    ''' produced. The link runs through XLFDNR.
    ''' </summary>
    Private dtKontoBV As New DataTable

    ''' <summary>
    ''' Set up like daGLBANKVERB, with a select command and an insert command only.
    ''' </summary>
    Private daGLFREISTELLUNG As New OdbcDataAdapter
    Private dtGLFREISTELLUNG As New DataTable
    ''' <summary>
    ''' A column-for-column clone of dtKontoBV that links FIPERW accounts to exemption rows through
    ''' XLFDNR.
    ''' </summary>
    Private dtKontoFS As New DataTable

    ''' <summary>
    ''' Holds every FIFIRMA row, loaded once in InitPGM. The Freibetag helper filters it by firm to
    ''' find the period end dates.
    ''' </summary>
    Private dtFIFIRMA As New DataTable
    ''' <summary>
    ''' A per-run counter with one row per IDENT that holds the last LFDNR handed out. Both
    ''' numbering functions share it, so each button handler clears it before a run starts.
    ''' </summary>
    Private dtIDENT As New DataTable

    ''' <summary>
    ''' Set by the conversion routines whenever a grid row receives a Hinweis text. The button
    ''' handlers reset it first and read it afterwards to decide whether to show the hint message.
    ''' </summary>
    Private MitHinweis As Boolean = False
#End Region

#Region "Form-Events"
    ''' <summary>
    ''' Starts True and is cleared in Load only after InitPGM has succeeded.
    ''' </summary>
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' F1 creates a telleRioGlobal instance and consumes the key. F7 and Escape close the form
    ''' through btnEnde. F8 saves only while btnOK is enabled, otherwise it falls through to the
    ''' base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If (keyData = Keys.F1) Then
            Dim showHELP As New telleRioGlobal
            Return True
        End If
        If (keyData = Keys.F7) OrElse (keyData = Keys.Escape) Then
            btnEnde.PerformClick()
            Return True
        End If
        If (keyData = Keys.F8) Then
            If btnOK.Enabled Then
                btnOK.PerformClick()
                Return True
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    ''' <summary>
    ''' Only an Enter key whose LParam equals this exact value becomes a Tab. Any other Enter, and
    ''' every other key, goes to the base class unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If (keyData = Keys.Enter) Then
            Dim value As Int32 = CInt(msg.LParam)
            If value = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region

#Region "Private-Funktionen"

    ''' <summary>
    ''' Adds a GLBANKVERB row for each distinct bank connection found in FIPERS, counts how many
    ''' accounts use it, and records every account as a child row. A second pass fills BLZ_LFDNR for
    ''' new rows through PruefeBLZ. Callers must load the stored rows first so that matches against
    ''' them are found. Returns False after reporting any exception.
    ''' </summary>
    Private Function ErmittleBVausFIPERS() As Boolean
        Dim cmdMaster As OdbcCommand = Nothing
        Dim daMaster As OdbcDataAdapter = Nothing
        Dim dtMaster As DataTable = New DataTable
        Dim drMaster As DataRow = Nothing
        Dim drGLBANKVERB As DataRow = Nothing
        Dim strSuchspalten As String = ""
        Dim iCount As Integer = 0

        Try
            cmdMaster = New OdbcCommand
            cmdMaster.Connection = cnnPGMDBIBS
            ' The LEFT JOIN keeps FIPERS rows that have no FIPERW row, and FIPERW.TEXT2 supplies
            ' the IBAN. Sorting by address means the rows of one address are handled together.
            cmdMaster.CommandText = "SELECT FIPERS.FIRMA,FIPERS.KTOA,FIPERS.KTO,FIPERS.IDENT_ADRESSE,FIPERS.BANK,FIPERS.BLZ,FIPERS.BANK_KTO,FIPERS.SWIFT,FIPERW.TEXT2 AS FIPERW_TEXT2 FROM FIPERS LEFT OUTER JOIN FIPERW ON FIPERW.FIRMA = FIPERS.FIRMA AND FIPERW.KTOA = FIPERS.KTOA AND FIPERW.KTO = FIPERS.KTO ORDER BY FIPERS.IDENT_ADRESSE ASC"
            cmdMaster.CommandType = CommandType.Text
            daMaster = New OdbcDataAdapter(cmdMaster)
            daMaster.Fill(dtMaster)
            ' Disabling the form here pairs with Enabled = True in Finally, so the form is enabled
            ' again even when the loop throws.
            Enabled = False
            For Each drMaster In dtMaster.Rows
                iCount += 1
                ' DoEvents keeps the status text painted. The form stays disabled during the
                ' loop, so no user input is handled.
                iBS_SetStatusText(iCount.ToString & " von " & dtMaster.Rows.Count.ToString)
                Application.DoEvents()
                ' A row is taken only when it has an address above 0 and either some bank data or
                ' a non-empty IBAN. Bank data counts as missing when BLZ is empty or "0" and both
                ' account and SWIFT are empty. Example: BLZ "0" with empty account and SWIFT is
                ' skipped unless FIPERW_TEXT2 holds a value.
                If iBSLng(drMaster("IDENT_ADRESSE")) > 0 AndAlso
                   (Not ((drMaster("BLZ").ToString.Trim = "" OrElse drMaster("BLZ").ToString.Trim = "0") AndAlso (drMaster("BANK_KTO").ToString.Trim = "" AndAlso drMaster("SWIFT").ToString.Trim = "")) OrElse drMaster("FIPERW_TEXT2").ToString.Trim <> "") Then

                    ' A BLZ of "0" is turned into DBNull in the fetched row, so the filter below
                    ' leaves BLZ out and the new row stores an empty BLZ.
                    If drMaster("BLZ").ToString.Trim = "0" Then drMaster("BLZ") = DBNull.Value

                    ' The filter always holds IDENT and adds only the fields that are present. The
                    ' KONTO condition depends on BLZ being set. Example: a second account with the
                    ' same address and BLZ/Konto but no IBAN matches an existing row that has an
                    ' IBAN, so it adds to that row's XANZAHL instead of creating a new row.
                    strSuchspalten = "IDENT=" & iBSLng(drMaster("IDENT_ADRESSE"))
                    If iBSStr(drMaster("BLZ")).Trim <> "" Then strSuchspalten &= " AND BLZ='" & drMaster("BLZ").ToString.Trim & "'"
                    If iBSStr(drMaster("BLZ")).Trim <> "" Then strSuchspalten &= " AND KONTO='" & drMaster("BANK_KTO").ToString.Replace("'", " ").Trim & "'"
                    If iBSStr(drMaster("SWIFT")).Trim <> "" Then strSuchspalten &= " AND BIC='" & drMaster("SWIFT").ToString.Trim & "'"
                    If iBSStr(drMaster("FIPERW_TEXT2")).Trim <> "" Then strSuchspalten &= " AND IBAN='" & drMaster("FIPERW_TEXT2").ToString.Trim & "'"
                    dtGLBANKVERB.DefaultView.RowFilter = strSuchspalten

                    ' When no row matches, a new row is created. It gets XSTATUS NEU and BLZ_LFDNR
                    ' 000000 from the defaults set in LeseGLBANKVERB, and XLFDNR comes from the
                    ' auto-increment.
                    If dtGLBANKVERB.DefaultView.Count = 0 Then
                        '--- Satz neu anlegen
                        drGLBANKVERB = dtGLBANKVERB.NewRow
                        drGLBANKVERB("IDENT") = iBSLng(drMaster("IDENT_ADRESSE"))
                        ' The numbering call replaces the view filter with its own IDENT filter.
                        ' This is harmless here because the new row is used directly and the next
                        ' iteration sets the filter again.
                        drGLBANKVERB("LFDNR") = ErmittleBANKVERB_LFDNR(drGLBANKVERB("IDENT"))
                        drGLBANKVERB("BEZ") = drMaster("BANK").ToString.TrimEnd
                        drGLBANKVERB("BLZ") = drMaster("BLZ").ToString.TrimEnd
                        drGLBANKVERB("KONTO") = drMaster("BANK_KTO").ToString.Replace("'", " ").TrimEnd
                        drGLBANKVERB("BIC") = drMaster("SWIFT").ToString.TrimEnd
                        drGLBANKVERB("IBAN") = drMaster("FIPERW_TEXT2").ToString.TrimEnd
                        dtGLBANKVERB.Rows.Add(drGLBANKVERB)
                    Else
                        ' With several matches only the first row of the filtered view receives
                        ' the count and the child row.
                        drGLBANKVERB = dtGLBANKVERB.DefaultView.Item(0).Row
                    End If
                    ' XANZAHL starts at 0 by its column default, so it ends up as the number of
                    ' FIPERS accounts merged into this row.
                    drGLBANKVERB("XANZAHL") = CInt(drGLBANKVERB("XANZAHL")) + 1
                    ' Rows loaded from the database become Modified when XANZAHL is raised.
                    ' AcceptChanges returns them to Unchanged, so the insert-only adapter does not
                    ' try to write them in btnOK. Rows created in this run stay Added.
                    If drGLBANKVERB.RowState <> DataRowState.Added Then drGLBANKVERB.AcceptChanges()

                    ' The child row takes the parent's XLFDNR, which the relation in dsPGM uses to
                    ' show the account under its bank row.
                    Dim drKontoBV As DataRow = dtKontoBV.NewRow
                    drKontoBV("XLFDNR") = drGLBANKVERB("XLFDNR")
                    drKontoBV("Firma") = drMaster("FIRMA")
                    drKontoBV("Kontenart") = drMaster("KTOA").ToString.TrimEnd
                    drKontoBV("Konto") = drMaster("KTO")
                    dtKontoBV.Rows.Add(drKontoBV)
                End If
            Next drMaster
            ' Clearing the filter first lets the grid loop below see every row and not only the
            ' last address filtered.
            dtGLBANKVERB.DefaultView.RowFilter = ""
            Dim ugRow As UltraGridRow
            For Each ugRow In ugBANKVERB.Rows
                ' Rows loaded from the database only get the resolved icon. Only new rows are
                ' looked up in GLBANKDB.
                If ugRow.Cells("XSTATUS").Value.ToString = "DA" Then
                    ugRow.Cells("XBLZ").ButtonAppearance.Image = My.Resources.opts_16
                Else
                    '--BLZ_LFDNR
                    ugRow.Cells("BLZ_LFDNR").Value = PruefeBLZ(ugRow.Cells("BLZ").Value.ToString)
                    '--ist die BLZ_LFDNR in der Tabelle '000000', dann nicht eindeutig zugeordnet
                    If ugRow.Cells("BLZ_LFDNR").Value.ToString.Trim = "" Then ugRow.Cells("BLZ_LFDNR").Value = "000000"
                    If ugRow.Cells("BLZ_LFDNR").Value.ToString <> "000000" Then
                        ' Swaps the stop icon set in InitializeLayout for the resolved icon. The
                        ' cell button then shows that the BLZ has been assigned.
                        ugRow.Cells("XBLZ").ButtonAppearance.Image = My.Resources.opts_16
                    Else
                        ugRow.Cells("XHINWEIS").Value = "Zuordnung nicht möglich"
                        MitHinweis = True
                    End If
                    ' Commits the cell changes of this grid row to the bound data row.
                    ugRow.Update()
                End If
            Next
            Return True
        Catch ex As Exception
            ' Breaks into the debugger only when one is attached. Otherwise the error goes
            ' straight to Fehlermeldung.
            If Debugger.IsAttached Then Stop
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
            Return False
        Finally
            ' Runs on success and on failure alike. It clears the status text, removes the view
            ' filter, re-enables the form and disposes the local ADO.NET objects.
            iBS_SetStatusText("")
            dtGLBANKVERB.DefaultView.RowFilter = ""
            Enabled = True
            dtMaster.Dispose()
            If Not daMaster Is Nothing Then daMaster.Dispose()
            If Not cmdMaster Is Nothing Then cmdMaster.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds GLFREISTELLUNG rows from FIPERW. For each validity period found in the DATEN block it
    ''' creates or reuses an ART J row. For each of the J, VJ and VVJ periods flagged "N" it calls
    ''' the Freibetag helper, which creates or updates an ART N row. Only FIPERW rows whose joined
    ''' FIPERS address is above 0 take part. The grid rows are then checked for impossible periods.
    ''' </summary>
    Private Function ErmittleFSBausFIPERW() As Boolean
        Dim cmdMaster As OdbcCommand = Nothing
        Dim daMaster As OdbcDataAdapter = Nothing
        Dim dtMaster As DataTable = New DataTable
        Dim drMaster As DataRow = Nothing
        Dim drGLFREISTELLUNG As DataRow = Nothing
        Dim iCount As Integer = 0
        Dim strDaten As String = ""
        Dim strGUELTIG As String = ""
        Dim strItem As String = ""

        Try
            cmdMaster = New OdbcCommand
            cmdMaster.Connection = cnnPGMDBIBS
            ' The LEFT JOIN leaves FIPERS_IDENT_ADRESSE empty where no FIPERS row exists. Such
            ' rows then fail the address test below.
            cmdMaster.CommandText = "SELECT FIPERW.*, FIPERS.IDENT_ADRESSE AS FIPERS_IDENT_ADRESSE FROM FIPERW LEFT OUTER JOIN FIPERS ON FIPERS.FIRMA = FIPERW.FIRMA AND FIPERS.KTOA = FIPERW.KTOA AND FIPERS.KTO = FIPERW.KTO"
            cmdMaster.CommandType = CommandType.Text
            daMaster = New OdbcDataAdapter(cmdMaster)
            daMaster.Fill(dtMaster)
            Enabled = False
            For Each drMaster In dtMaster.Rows
                iCount += 1
                iBS_SetStatusText(iCount.ToString & " von " & dtMaster.Rows.Count.ToString)
                Application.DoEvents()

                '--- gibt es eine FIPERS mit IDENT_ADRESSE?
                If iBSLng(drMaster("FIPERS_IDENT_ADRESSE")) > 0 Then
                    '--- Datenblock innerhalb des Blobs ermitteln (VARCHAR(30000))
                    strDaten = Replace(drMaster("DATEN").ToString, Chr(&H15) & Chr(&H1B), Chr(&H15))
                    '--- Gültigkeiten Freistellung/Freibetrag ermitteln
                    strGUELTIG = iBSStr(GetItemID(strDaten, "GUELTIG"))
                    ' Turns the remaining single control characters back into the second
                    ' character, which GetErstesItem is handed as its item list.
                    strGUELTIG = Replace(strGUELTIG, Chr(&H15), Chr(&H1B))
                    ' The loop ends only when strGUELTIG is Nothing or blank. Each GetErstesItem
                    ' call therefore has to consume from strGUELTIG, otherwise the loop does not
                    ' end.
                    While Not strGUELTIG Is Nothing AndAlso strGUELTIG.TrimEnd <> ""
                        '--- Die Daten liegen untereinander in der DATEN-Spalte
                        GetErstesItem(strGUELTIG, "", strItem)
                        If strItem.Trim <> "" Then
                            ' Characters 1 to 10 of the item give the start date and characters 12
                            ' to 21 give the end date. The 11th character is skipped as a
                            ' separator.
                            Dim dtGuelVON As Date = iBSDate(Mid(strItem, 1, 10)).Date
                            Dim dtGuelBIS As Date = iBSDate(Mid(strItem, 12, 10)).Date

                            '--- gibt es schon einen passenden Datensatz in der GLFreistellung?
                            dtGLFREISTELLUNG.DefaultView.RowFilter = "IDENT=" & iBSLng(drMaster("FIPERS_IDENT_ADRESSE")) & " AND ART='J' AND GUELTIG_VON='" & dtGuelVON & "' AND GUELTIG_BIS='" & dtGuelBIS & "'"

                            If dtGLFREISTELLUNG.DefaultView.Count = 0 Then
                                '--- Satz neu anlegen
                                drGLFREISTELLUNG = dtGLFREISTELLUNG.NewRow
                                drGLFREISTELLUNG("IDENT") = iBSLng(drMaster("FIPERS_IDENT_ADRESSE"))
                                ' Shares dtIDENT with the Freibetag path, so J and N rows of one
                                ' address are numbered in a single sequence within the run.
                                drGLFREISTELLUNG("LFDNR") = ErmittleFREISTELLUNG_LFDNR(drGLFREISTELLUNG("IDENT"))
                                drGLFREISTELLUNG("ART") = "J"
                                drGLFREISTELLUNG("GUELTIG_VON") = dtGuelVON
                                drGLFREISTELLUNG("GUELTIG_BIS") = dtGuelBIS
                                drGLFREISTELLUNG("FIN_NR") = iBSLng(drMaster("FIN_NR"))
                                drGLFREISTELLUNG("BUNDESLAND") = ErmittleFSBausFIPERW_Bundesland(drGLFREISTELLUNG("FIN_NR"))
                                drGLFREISTELLUNG("STEUER_NR") = Mid(drMaster("STEUERNR").ToString.TrimEnd, 1, 15)
                                ' TEXT1 is converted to a number before its first 12 digits are
                                ' taken, so any non-numeric content is reduced to what iBSLng
                                ' yields.
                                drGLFREISTELLUNG("SICHERHEITS_NR") = Mid(iBSLng(drMaster("TEXT1")).ToString, 1, 12)
                                drGLFREISTELLUNG("FIRMA") = 0 'Broker-weit gültig
                                drGLFREISTELLUNG("DAT_ANL") = ZeitMarke()
                                drGLFREISTELLUNG("USER_ANL") = GLDLLVar.Benutzer
                                drGLFREISTELLUNG("DAT_AEND") = ZeitMarke()
                                drGLFREISTELLUNG("USER_AEND") = GLDLLVar.Benutzer

                                dtGLFREISTELLUNG.Rows.Add(drGLFREISTELLUNG)
                            Else
                                drGLFREISTELLUNG = dtGLFREISTELLUNG.DefaultView.Item(0).Row
                            End If
                            drGLFREISTELLUNG("XANZAHL") = CInt(drGLFREISTELLUNG("XANZAHL")) + 1
                            ' A zero tax-office number or state code is stored as DBNull and not
                            ' as 0. This is done on every hit, also for rows that were reused.
                            If iBSInt(drGLFREISTELLUNG("FIN_NR")) = 0 Then drGLFREISTELLUNG("FIN_NR") = DBNull.Value
                            If iBSInt(drGLFREISTELLUNG("BUNDESLAND")) = 0 Then drGLFREISTELLUNG("BUNDESLAND") = DBNull.Value
                            ' Keeps rows loaded from the database Unchanged after their count
                            ' changes, so only rows created in this run are inserted.
                            If drGLFREISTELLUNG.RowState <> DataRowState.Added Then drGLFREISTELLUNG.AcceptChanges()

                            Dim drKontoFS As DataRow = dtKontoFS.NewRow
                            drKontoFS("XLFDNR") = drGLFREISTELLUNG("XLFDNR")
                            drKontoFS("Firma") = drMaster("FIRMA")
                            drKontoFS("Kontenart") = drMaster("KTOA").ToString.TrimEnd
                            drKontoFS("Konto") = drMaster("KTO")
                            dtKontoFS.Rows.Add(drKontoFS)
                        End If
                    End While
                End If

                '--- wenn IDENT_ADRESSE>0 steht, dann soll  Freistellungsdaten ermittelt werden
                '--- wenn in FIPERS.IDENT_ADRESSE <>0 steht, dann soll  Freibetragdaten ermittelt werden
                If iBSLng(drMaster("FIPERS_IDENT_ADRESSE")) > 0 Then
                    ' Each flag is tested on its own, so one FIPERW row can produce up to three
                    ' Freibetag rows, one per year.
                    If drMaster("KZ_FREISTELLUNG_J").ToString = "N" Then ErmittleFSBausFIPERW_Freibetag("J", drMaster)
                    If drMaster("KZ_FREISTELLUNG_VJ").ToString = "N" Then ErmittleFSBausFIPERW_Freibetag("VJ", drMaster)
                    If drMaster("KZ_FREISTELLUNG_VVJ").ToString = "N" Then ErmittleFSBausFIPERW_Freibetag("VVJ", drMaster)
                End If
            Next drMaster
            ' The grid loop needs the full table, without the last filter set by the helpers.
            dtGLFREISTELLUNG.DefaultView.RowFilter = ""
            Dim ugRow As UltraGridRow
            For Each ugRow In ugFREISTELLUNG.Rows
                ' Rows whose period fails this test get a Hinweis text and set MitHinweis, so the
                ' button handler asks the user to look at the Hinweis column.
                If iBSDate(ugRow.Cells("GUELTIG_VON").Value) < #12:00:00 AM# OrElse
                       iBSDate(ugRow.Cells("GUELTIG_BIS").Value) < #12:00:00 AM# OrElse
                       iBSDate(ugRow.Cells("GUELTIG_VON").Value) > iBSDate(ugRow.Cells("GUELTIG_BIS").Value) Then
                    ugRow.Cells("XHINWEIS").Value = "Gültigkeitszeitraum ist falsch"
                    ugRow.Update()
                    MitHinweis = True
                End If
            Next

            Return True
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
            Return False
        Finally
            iBS_SetStatusText("")
            dtGLFREISTELLUNG.DefaultView.RowFilter = ""
            Enabled = True
            dtMaster.Dispose()
            If Not daMaster Is Nothing Then daMaster.Dispose()
            If Not cmdMaster Is Nothing Then cmdMaster.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Creates or updates the ART N row of one address for one period. The period code J, VJ or VVJ
    ''' picks the FIFIRMA end-date column and also the FIPERW amount columns through the suffix. It
    ''' does nothing and still returns True unless exactly one FIFIRMA row matches the firm. Any
    ''' other code returns False.
    ''' </summary>
    Private Function ErmittleFSBausFIPERW_Freibetag(ue_Periode As String, ue_drFIPERW As DataRow) As Boolean
        Dim drGLFREISTELLUNG As DataRow = Nothing
        Dim iGueltigVon As Int32 = 0
        Dim dtGuelVON As Date
        Dim dtGuelBIS As Date

        Try
            '--- Daten aus der Firmen-Info beschaffen: bis wann ist gültig?
            dtFIFIRMA.DefaultView.RowFilter = "FIRMA=" & CInt(ue_drFIPERW("FIRMA"))
            If dtFIFIRMA.DefaultView.Count = 1 Then
                '--- welche Periode ist gemeint
                Select Case ue_Periode
                    Case "J"
                        iGueltigVon = iBSDate(dtFIFIRMA.DefaultView.Item(0)("END_JAHR")).Year
                    Case "VJ"
                        iGueltigVon = iBSDate(dtFIFIRMA.DefaultView.Item(0)("END_VJAHR")).Year
                    Case "VVJ"
                        iGueltigVon = iBSDate(dtFIFIRMA.DefaultView.Item(0)("END_VVJAHR")).Year
                    Case Else
                        Return False
                End Select
                dtGuelVON = iBSDate("01.01." & iGueltigVon).Date
                dtGuelBIS = iBSDate("31.12." & iGueltigVon).Date

                '--- gibt es schon einen passenden Datensatz in der GLFreistellung?
                dtGLFREISTELLUNG.DefaultView.RowFilter = "IDENT=" & iBSLng(ue_drFIPERW("FIPERS_IDENT_ADRESSE")) & " AND ART='N' AND GUELTIG_VON='" & dtGuelVON & "' AND GUELTIG_BIS='" & dtGuelBIS & "'"

                If dtGLFREISTELLUNG.DefaultView.Count = 0 Then
                    '--- Satz neu anlegen
                    drGLFREISTELLUNG = dtGLFREISTELLUNG.NewRow
                    drGLFREISTELLUNG("IDENT") = iBSLng(ue_drFIPERW("FIPERS_IDENT_ADRESSE"))
                    drGLFREISTELLUNG("LFDNR") = ErmittleFREISTELLUNG_LFDNR(drGLFREISTELLUNG("IDENT"))
                    drGLFREISTELLUNG("ART") = "N"
                    drGLFREISTELLUNG("GUELTIG_VON") = dtGuelVON
                    drGLFREISTELLUNG("GUELTIG_BIS") = dtGuelBIS
                    drGLFREISTELLUNG("FIN_NR") = iBSInt(ue_drFIPERW("FIN_NR"))
                    drGLFREISTELLUNG("BUNDESLAND") = ErmittleFSBausFIPERW_Bundesland(drGLFREISTELLUNG("FIN_NR"))
                    ' The allowance is taken from FREIBETRAG_J, _VJ or _VVJ and set only when the
                    ' row is created. Later hits do not change it.
                    drGLFREISTELLUNG("FREIBETRAG") = iBSDbl(ue_drFIPERW("FREIBETRAG_" & ue_Periode))
                    drGLFREISTELLUNG("FIRMA") = iBSInt(ue_drFIPERW("FIRMA"))
                    drGLFREISTELLUNG("DAT_ANL") = ZeitMarke()
                    drGLFREISTELLUNG("USER_ANL") = GLDLLVar.Benutzer
                    drGLFREISTELLUNG("DAT_AEND") = ZeitMarke()
                    drGLFREISTELLUNG("USER_AEND") = GLDLLVar.Benutzer
                    dtGLFREISTELLUNG.Rows.Add(drGLFREISTELLUNG)
                Else
                    drGLFREISTELLUNG = dtGLFREISTELLUNG.DefaultView.Item(0).Row
                End If
                drGLFREISTELLUNG("XANZAHL") = CInt(drGLFREISTELLUNG("XANZAHL")) + 1
                If iBSInt(drGLFREISTELLUNG("FIN_NR")) = 0 Then drGLFREISTELLUNG("FIN_NR") = DBNull.Value
                If iBSInt(drGLFREISTELLUNG("BUNDESLAND")) = 0 Then drGLFREISTELLUNG("BUNDESLAND") = DBNull.Value
                ' R_BETRAG, Z_BETRAG and AB_STEUER add up over every account that hits this row.
                ' Example: SUM_BETRAG_J values of 100 and 50 from two accounts give an R_BETRAG of
                ' 150.
                drGLFREISTELLUNG("R_BETRAG") = iBSDbl(drGLFREISTELLUNG("R_BETRAG")) + iBSDbl(ue_drFIPERW("SUM_BETRAG_" & ue_Periode))
                drGLFREISTELLUNG("Z_BETRAG") = iBSDbl(drGLFREISTELLUNG("Z_BETRAG")) + iBSDbl(ue_drFIPERW("SUM_Z_BETRAG_" & ue_Periode))
                drGLFREISTELLUNG("AB_STEUER") = iBSDbl(drGLFREISTELLUNG("AB_STEUER")) + iBSDbl(ue_drFIPERW("AB_STEUER_" & ue_Periode))
                If drGLFREISTELLUNG.RowState <> DataRowState.Added Then drGLFREISTELLUNG.AcceptChanges()

                Dim drKontoFS As DataRow = dtKontoFS.NewRow
                drKontoFS("XLFDNR") = drGLFREISTELLUNG("XLFDNR")
                drKontoFS("Firma") = ue_drFIPERW("FIRMA")
                drKontoFS("Kontenart") = ue_drFIPERW("KTOA").ToString.TrimEnd
                drKontoFS("Konto") = ue_drFIPERW("KTO")
                dtKontoFS.Rows.Add(drKontoFS)

            End If
            Return True
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps the state name (BL) of the tax office to a fixed numeric code, ignoring case and
    ''' trailing blanks. Unknown names give 0. When no FIFIAMT row exists, or an exception occurs,
    ''' the function ends without a Return and so yields 0, the Int32 default.
    ''' </summary>
    Private Function ErmittleFSBausFIPERW_Bundesland(ue_FIN_NR As Int32) As Int32
        Try
            ' Callers pass the FIN_NR they have just set, so a 0 there looks up office 0.
            Dim drFIFIAMT As DataRow = GET_FIFIAMT_1ROW(ue_FIN_NR)
            If Not drFIFIAMT Is Nothing Then
                Select Case iBSStr(drFIFIAMT("BL")).TrimEnd.ToUpper
                    Case "Baden-Württemberg".ToUpper
                        Return 28
                    Case "Bayern".ToUpper
                        Return 90
                    Case "Berlin".ToUpper
                        Return 11
                    Case "Brandenburg".ToUpper
                        Return 30
                    Case "Bremen".ToUpper
                        Return 24
                    Case "Hamburg".ToUpper
                        Return 22
                    Case "Hessen".ToUpper
                        Return 26
                    Case "Mecklenburg-Vorpommern".ToUpper
                        Return 40
                    Case "Niedersachsen".ToUpper
                        Return 23
                    Case "Nordrhein-Westfalen".ToUpper
                        Return 50
                    Case "Rheinland-Pfalz".ToUpper
                        Return 27
                    Case "Saarland".ToUpper
                        Return 10
                    Case "Sachsen".ToUpper
                        Return 32
                    Case "Sachsen-Anhalt".ToUpper
                        Return 31
                    Case "Schleswig-Holstein".ToUpper
                        Return 21
                    Case "Thüringen".ToUpper
                        Return 41
                    Case Else
                        Return 0
                End Select
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Function

    ''' <summary>
    ''' Numbers bank rows per address within one run. The first call for an IDENT starts one above
    ''' the highest LFDNR held for that IDENT, or at 1 if there is none. Later
    ''' calls count on in dtIDENT. Example: no stored rows for an address gives 1, then 2, then 3.
    ''' On an error the result is 0.
    ''' </summary>
    Private Function ErmittleBANKVERB_LFDNR(ue_IDENT As Int64) As Int32
        ' iLfdNr is returned only on the first-call path. On the counting path the function name
        ' carries the result, and after an exception it stays 0.
        Dim iLfdNr As Int32 = 0
        Try
            dtIDENT.DefaultView.RowFilter = "IDENT=" & ue_IDENT
            If dtIDENT.DefaultView.Count = 1 Then
                dtIDENT.DefaultView.Item(0)("LFDNR") = CInt(dtIDENT.DefaultView.Item(0)("LFDNR")) + 1
                ErmittleBANKVERB_LFDNR = CInt(dtIDENT.DefaultView.Item(0)("LFDNR"))
                Exit Try
            End If

            ' The maximum is taken over dtGLBANKVERB, which at this point holds the rows loaded
            ' from the database and those added earlier in the run. New numbers therefore continue
            ' after the stored ones.
            dtGLBANKVERB.DefaultView.RowFilter = "IDENT=" & ue_IDENT
            If dtGLBANKVERB.DefaultView.Count = 0 Then iLfdNr = 1 Else iLfdNr = CInt(dtGLBANKVERB.Compute("MAX(LFDNR)", "IDENT=" & ue_IDENT)) + 1
            ' The row takes IDENT and LFDNR in column order as defined in InitPGM. Later calls for
            ' the same IDENT count on from here.
            dtIDENT.Rows.Add(ue_IDENT, iLfdNr)
            Return iLfdNr
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Function

    ''' <summary>
    ''' Works like ErmittleBANKVERB_LFDNR, but reads the highest number from dtGLFREISTELLUNG. First
    ''' call: one above the stored maximum for the IDENT, or 1. Later calls: the previous number
    ''' plus 1. Errors: 0. It also overwrites the view filter of dtGLFREISTELLUNG.
    ''' </summary>
    Private Function ErmittleFREISTELLUNG_LFDNR(ue_IDENT As Int64) As Int32
        Dim iLfdNr As Int32 = 0
        Try
            dtIDENT.DefaultView.RowFilter = "IDENT=" & ue_IDENT
            If dtIDENT.DefaultView.Count = 1 Then
                dtIDENT.DefaultView.Item(0)("LFDNR") = CInt(dtIDENT.DefaultView.Item(0)("LFDNR")) + 1
                ErmittleFREISTELLUNG_LFDNR = CInt(dtIDENT.DefaultView.Item(0)("LFDNR"))
                Exit Try
            End If

            dtGLFREISTELLUNG.DefaultView.RowFilter = "IDENT=" & ue_IDENT
            If dtGLFREISTELLUNG.DefaultView.Count = 0 Then iLfdNr = 1 Else iLfdNr = CInt(dtGLFREISTELLUNG.Compute("MAX(LFDNR)", "IDENT=" & ue_IDENT)) + 1
            dtIDENT.Rows.Add(ue_IDENT, iLfdNr)
            Return iLfdNr
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns the first FIFIAMT row with the given number, or Nothing when none is found or the
    ''' query fails. The lookup runs through a parameter and does not concatenate the number into
    ''' the SQL.
    ''' </summary>
    Private Function GET_FIFIAMT_1ROW(ue_NR As Integer) As DataRow
        Dim cmdMaster As OdbcCommand = Nothing
        Dim daMaster As OdbcDataAdapter = Nothing
        Dim dtMaster As DataTable = New DataTable

        Try
            cmdMaster = New OdbcCommand
            cmdMaster.Connection = cnnPGMDBIBS
            cmdMaster.CommandText = "SELECT * FROM FIFIAMT WHERE NR = ?"
            cmdMaster.CommandType = CommandType.Text
            cmdMaster.Parameters.Add("NR", OdbcType.Int).Value = ue_NR
            daMaster = New OdbcDataAdapter(cmdMaster)
            daMaster.Fill(dtMaster)
            If dtMaster.Rows.Count > 0 Then
                GET_FIFIAMT_1ROW = dtMaster.Rows(0)
            Else
                GET_FIFIAMT_1ROW = Nothing
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
            GET_FIFIAMT_1ROW = Nothing
        Finally
            dtMaster.Dispose()
            If Not daMaster Is Nothing Then daMaster.Dispose()
            If Not cmdMaster Is Nothing Then cmdMaster.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Prepares all in-memory structures and must run once, after the connection is opened and
    ''' before either button is used. For each of the two result tables it builds an adapter with a
    ''' select and an insert command, adds the X helper columns, relates it to its account table and
    ''' binds it to its grid. Returns False after reporting any error, and Load then closes the
    ''' form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmdMaster As OdbcCommand = Nothing
        Dim daMaster As OdbcDataAdapter = Nothing

        Try
            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel

            '--- Konto-Info
            cmdMaster = New OdbcCommand
            cmdMaster.Connection = cnnPGMDBIBS
            cmdMaster.CommandText = "SELECT * FROM FIFIRMA"
            cmdMaster.CommandType = CommandType.Text
            daMaster = New OdbcDataAdapter(cmdMaster)
            ' FIFIRMA is read only once. Firm data that changes while the form is open is not seen
            ' by the Freibetag helper.
            daMaster.Fill(dtFIFIRMA)
            cmdMaster.Dispose()

            dtKontoBV.Columns.Add("XLFDNR", GetType(Int32))  '-- LfdNr der Bankverbindungen
            dtKontoBV.Columns.Add("Firma", GetType(Int32))
            dtKontoBV.Columns.Add("Kontenart", GetType(String))
            dtKontoBV.Columns.Add("Konto", GetType(Int64))
            ' Clone copies the columns and no rows, so this has to come after the four columns are
            ' added to dtKontoBV.
            dtKontoFS = dtKontoBV.Clone

            '--- GLBANKVERB
            cmdMaster = New OdbcCommand
            cmdMaster.Connection = cnnPGMDBIBS
            ' This select is used to give dtGLBANKVERB the GLBANKVERB columns and to give the
            ' command builder a base for the insert command. LeseGLBANKVERB later swaps in the
            ' full select.
            cmdMaster.CommandText = "SELECT * FROM GLBANKVERB WHERE IDENT = -1"
            cmdMaster.CommandType = CommandType.Text
            daGLBANKVERB.SelectCommand = cmdMaster
            Dim cmdgLBANKVERB As OdbcCommandBuilder = New OdbcCommandBuilder(daGLBANKVERB)
            ' With True the insert parameters are named after the columns. Only the insert command
            ' is set up, so rows that are modified or deleted cannot be written by this adapter.
            daGLBANKVERB.InsertCommand = cmdgLBANKVERB.GetInsertCommand(True)
            daGLBANKVERB.Fill(dtGLBANKVERB)
            ' The X columns are added after the Fill and exist only in memory. XLFDNR
            ' auto-increments from 1 and gives every row, loaded or new, the key for its child
            ' rows.
            dtGLBANKVERB.Columns.Add("XLFDNR", GetType(Int32))
            dtGLBANKVERB.Columns("XLFDNR").AutoIncrement = True
            dtGLBANKVERB.Columns("XLFDNR").AutoIncrementSeed = 1
            dtGLBANKVERB.Columns("XLFDNR").AutoIncrementStep = 1
            dtGLBANKVERB.Columns.Add("XSTATUS", GetType(String))
            dtGLBANKVERB.Columns.Add("XANZAHL", GetType(Int32))
            ' The default of 0 lets the conversion routines add 1 with CInt without checking for
            ' DBNull.
            dtGLBANKVERB.Columns("XANZAHL").DefaultValue = 0
            cmdMaster.Dispose()
            dsPGM.Tables.Add(dtGLBANKVERB)
            dsPGM.Tables.Add(dtKontoBV)
            ' The relation has to exist before the DataSource is set on the next line. The grid's
            ' InitializeLayout then finds Bands(1) and hides its XLFDNR column.
            dsPGM.Relations.Add(dtGLBANKVERB.Columns("XLFDNR"), dtKontoBV.Columns("XLFDNR"))
            ugBANKVERB.DataSource = dtGLBANKVERB

            '--- GLFREISTELLUNG
            cmdMaster = New OdbcCommand
            cmdMaster.Connection = cnnPGMDBIBS
            cmdMaster.CommandText = "SELECT * FROM GLFREISTELLUNG WHERE IDENT = -1"
            cmdMaster.CommandType = CommandType.Text
            daGLFREISTELLUNG.SelectCommand = cmdMaster
            Dim cmdGLFREISTELLUNG As OdbcCommandBuilder = New OdbcCommandBuilder(daGLFREISTELLUNG)
            daGLFREISTELLUNG.InsertCommand = cmdGLFREISTELLUNG.GetInsertCommand(True)
            daGLFREISTELLUNG.Fill(dtGLFREISTELLUNG)
            dtGLFREISTELLUNG.Columns.Add("XLFDNR", GetType(Int32))
            dtGLFREISTELLUNG.Columns("XLFDNR").AutoIncrement = True
            dtGLFREISTELLUNG.Columns("XLFDNR").AutoIncrementSeed = 1
            dtGLFREISTELLUNG.Columns("XLFDNR").AutoIncrementStep = 1
            dtGLFREISTELLUNG.Columns.Add("XSTATUS", GetType(String))
            dtGLFREISTELLUNG.Columns.Add("XANZAHL", GetType(Int32))
            dtGLFREISTELLUNG.Columns("XANZAHL").DefaultValue = 0
            cmdMaster.Dispose()
            dsPGM.Tables.Add(dtGLFREISTELLUNG)
            dsPGM.Tables.Add(dtKontoFS)
            dsPGM.Relations.Add(dtGLFREISTELLUNG.Columns("XLFDNR"), dtKontoFS.Columns("XLFDNR"))
            ugFREISTELLUNG.DataSource = dtGLFREISTELLUNG

            ' IDENT and LFDNR in this column order match the Rows.Add calls in both numbering
            ' functions.
            dtIDENT.Columns.Add("IDENT", GetType(Int64))
            dtIDENT.Columns.Add("LFDNR", GetType(Int32))

            Return True
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
            Return False
        Finally
            If Not daMaster Is Nothing Then daMaster.Dispose()
            If Not cmdMaster Is Nothing Then cmdMaster.Dispose()
        End Try
    End Function

#End Region

#Region "GL-Spezifische-Funktionen"

    ''' <summary>
    ''' Loads every stored GLBANKVERB row into the table. The table is cleared beforehand by the
    ''' button handler.
    ''' </summary>
    Private Function LeseGLBANKVERB() As Boolean
        Dim cmdMaster As OdbcCommand = Nothing

        Try
            ' The column default is "DA" during the Fill, so loaded rows are marked DA. Switched
            ' to "NEU" afterwards, it marks every row created later in the run.
            dtGLBANKVERB.Columns("XSTATUS").DefaultValue = "DA"
            cmdMaster = New OdbcCommand
            cmdMaster.Connection = cnnPGMDBIBS
            cmdMaster.CommandText = "SELECT * FROM GLBANKVERB"
            cmdMaster.CommandType = CommandType.Text
            daGLBANKVERB.SelectCommand = cmdMaster
            daGLBANKVERB.Fill(dtGLBANKVERB)
            dtGLBANKVERB.Columns("XSTATUS").DefaultValue = "NEU"
            ' New rows start with BLZ_LFDNR 000000 until PruefeBLZ or the BLZ search assigns a
            ' value.
            dtGLBANKVERB.Columns("BLZ_LFDNR").DefaultValue = "000000"
            Return True
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
            Return False
        Finally
            If Not cmdMaster Is Nothing Then cmdMaster.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as LeseGLBANKVERB: loaded rows receive XSTATUS DA, and rows created later in
    ''' the run receive NEU.
    ''' </summary>
    Private Function LeseGLFREISTELLUNG() As Boolean
        Dim cmdMaster As OdbcCommand = Nothing

        Try
            dtGLFREISTELLUNG.Columns("XSTATUS").DefaultValue = "DA"
            cmdMaster = New OdbcCommand
            cmdMaster.Connection = cnnPGMDBIBS
            cmdMaster.CommandText = "SELECT * FROM GLFREISTELLUNG"
            cmdMaster.CommandType = CommandType.Text
            daGLFREISTELLUNG.SelectCommand = cmdMaster
            daGLFREISTELLUNG.Fill(dtGLFREISTELLUNG)
            dtGLFREISTELLUNG.Columns("XSTATUS").DefaultValue = "NEU"
            Return True
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
            Return False
        Finally
            If Not cmdMaster Is Nothing Then cmdMaster.Dispose()
        End Try
    End Function

    Private Function PruefeBLZ(ue_BLZ As String) As String
        '==> ***********************************
        '==> Eigene BLZ muss auf 1 sein, so ist gewährleistet, dass die eigenen BLZ zu finden sind
        '==> Als Ergebnis mal der LFDNR zurück oder bei mehre /keine ROWS "000000"
        '==> ************************************************************************

        Dim cmdMaster As OdbcCommand = Nothing
        Dim daMaster As OdbcDataAdapter = Nothing
        Dim dtMaster As DataTable = New DataTable

        Try
            cmdMaster = New OdbcCommand
            cmdMaster.Connection = cnnPGMDBIBS
            ' Passes the BLZ as a parameter and looks only at own-bank rows (KZ_BLZ_EIGEN = 1).
            cmdMaster.CommandText = "SELECT * FROM GLBANKDB WHERE BLZ = ?   AND KZ_BLZ_EIGEN = 1"
            cmdMaster.CommandType = CommandType.Text
            cmdMaster.Parameters.Add("BLZ", OdbcType.Char).Value = ue_BLZ
            daMaster = New OdbcDataAdapter(cmdMaster)
            daMaster.Fill(dtMaster)

            If dtMaster.Rows.Count = 0 Then
                Return "000000"
            End If

            If dtMaster.Rows.Count = 1 Then
                ' Exactly one match returns its LFDNR without trailing blanks. A lookup error also
                ' returns 000000.
                Return dtMaster.Rows.Item(0).Item("LFDNR").ToString.TrimEnd
            End If

            Return "000000"

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
            Return "000000"
        Finally
            dtMaster.Dispose()
            If Not daMaster Is Nothing Then daMaster.Dispose()
            If Not cmdMaster Is Nothing Then cmdMaster.Dispose()
        End Try
    End Function
#End Region

#Region "Steuerelement-Events"

    ''' <summary>
    ''' When the form is not modal and is started from the menu program, it is placed at the stored
    ''' start position.
    ''' </summary>
    Private Sub GLKONVAdressen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Modal Then
        Else
            If GLDLLVar.MitMenueProgramm Then SetDesktopLocation(StartPosX, StartPosY)
        End If

        Text = Text() & " [1.0]"

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")

        '--- Datenbankverbindung muss später geöffnet werden
        '--- da dynamic-sql benötigt wird
        cnnPGMDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
        ' Must be opened before InitPGM, because InitPGM and every later lookup run their commands
        ' on this connection.
        cnnPGMDBIBS.Open()

        ' If initialisation fails the form is closed and disposed straight away, and KeineEvents
        ' stays True.
        If Not InitPGM() Then
            Close()
            Dispose()
        Else
            KeineEvents = False
        End If
    End Sub

    Private Sub GLKONVAdressen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' When not modal, the form reports its Name to the myPGMEnde callback, if one is set,
        ' before the connection is closed.
        If Not Modal AndAlso myPGMEnde IsNot Nothing Then myPGMEnde.Invoke(Name)
        cnnPGMDBIBS.Close()
    End Sub

    Private Sub GLKONVAdressen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Minimising hides the form instead of leaving it on the taskbar.
        If WindowState = FormWindowState.Minimized Then Hide()
    End Sub

#Region "Menüstrip-Befehle"

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click

    End Sub

    ''' <summary>
    ''' The toolbar button and the F7/Escape keys all end up in btnEnde_Click, so closing runs along
    ''' a single path.
    ''' </summary>
    Private Sub tsbEnde_Click(sender As Object, e As EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(sender As Object, e As EventArgs) Handles tsbEnde.MouseEnter
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub

#End Region

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Close()
    End Sub

#Region "Bankverbindungen"
    ''' <summary>
    ''' Rebuilds the bank proposal from scratch. The table and the numbering counter are cleared,
    ''' the stored rows are reloaded, and FIPERS is merged in. Rows that already exist are only
    ''' reported in the message and are kept, so new accounts can be matched against them and
    ''' numbered after them.
    ''' </summary>
    Private Sub btnBANKVERB_Click(sender As Object, e As EventArgs) Handles btnBANKVERB.Click
        Try
            MitHinweis = False
            dtGLBANKVERB.Rows.Clear()
            dtIDENT.Rows.Clear()
            If LeseGLBANKVERB() Then
                If dtGLBANKVERB.Rows.Count > 0 Then
                    MessageBox.Show("Es gibt bereits Bankverbindungen", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ' The return value is not checked here. A failed run has already been reported
                ' inside ErmittleBVausFIPERS.
                ErmittleBVausFIPERS()
                If MitHinweis Then MessageBox.Show("Bitte Spalte 'Hinweis' beachten", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the BLZ search dialog with the BLZ of the active row. On OK with a result row, it
    ''' writes back BLZ and BLZ_LFDNR and marks the cell button as resolved. The dialog is closed
    ''' and disposed in Finally, also when an error occurs.
    ''' </summary>
    Private Sub ugBANKVERB_ClickCellButton(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugBANKVERB.ClickCellButton
        Dim objBLZS As GLBLZSuchen = Nothing
        Try
            Try
                objBLZS = New GLBLZSuchen
                objBLZS.EinSuchArt = "F2"
                objBLZS.EinBLZ = ugBANKVERB.ActiveRow.Cells("BLZ").Value.ToString.Trim
                If objBLZS.ShowDialog = DialogResult.OK Then
                    If Not objBLZS.RueckdrGLBANKDB Is Nothing Then
                        Dim drGLBANKDB As DataRow = objBLZS.RueckdrGLBANKDB
                        ' The cells are NoEdit for the user, but setting their values in code
                        ' still works. This is how a BLZ that could not be assigned is corrected.
                        ugBANKVERB.ActiveRow.Cells("BLZ").Value = drGLBANKDB("BLZ").ToString.TrimEnd
                        ugBANKVERB.ActiveRow.Cells("BLZ_LFDNR").Value = drGLBANKDB("LFDNR").ToString.TrimEnd
                        ugBANKVERB.ActiveRow.Cells("XBLZ").ButtonAppearance.Image = My.Resources.opts_16
                    End If
                End If

            Catch ex As Exception
                Dim myStackTrace As New StackTrace()
                Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
            End Try
        Finally
            If Not objBLZS Is Nothing Then
                objBLZS.Close()
                objBLZS.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds the unbound XBLZ button column and the XHINWEIS column to the top band. Every column is
    ''' made read-only and taken out of the Tab order, the listed columns are shown in a fixed
    ''' order, and all others are hidden. Rows are sorted ascending by address, then by number.
    ''' </summary>
    Private Sub ugBANKVERB_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugBANKVERB.InitializeLayout
        Dim iCount As Int32

        e.Layout.Bands(0).Columns.Add("XBLZ")
        e.Layout.Bands(0).Columns.Add("XHINWEIS")

        e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.True
        e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        ' The False argument sorts ascending, so the rows of one address appear together in LFDNR
        ' order.
        e.Layout.Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns("IDENT"), False)
        e.Layout.Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns("LFDNR"), False)

        For Each column As UltraGridColumn In e.Layout.Bands(0).Columns
            column.CellActivation = Activation.NoEdit '-- nur lesen erlaubt
            column.TabStop = False '-- der TAB-Stop soll übersprungen werden
            Select Case column.Key.ToUpper
                Case "XSTATUS"
                    column.Header.Caption = "Status"
                    column.Width = 50
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "XANZAHL"
                    column.Header.Caption = "#"
                    column.Width = 50
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                Case "IDENT"
                    column.Header.Caption = "Adresse"
                    column.Width = 80
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                Case "LFDNR"
                    column.Header.Caption = "Nr."
                    column.Width = 50
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "BEZ"
                    column.Header.Caption = "Bezeichnung"
                    column.Width = 300
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "BLZ"
                    column.Header.Caption = "BLZ"
                    column.Width = 70
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "XBLZ"
                    column.Header.Caption = ""
                    column.Width = 25
                    column.Style = ColumnStyle.Button
                    column.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always
                    ' Every row starts with the stop icon. ErmittleBVausFIPERS and the BLZ search
                    ' replace it once a BLZ is resolved.
                    column.CellButtonAppearance.Image = My.Resources.stop_16
                    column.CellButtonAppearance.ImageHAlign = HAlign.Center
                    column.Header.Appearance.TextHAlign = HAlign.Center
                    column.Header.ToolTipText = "Bankleitzahl mehrfach vorhanden"
                Case "KONTO"
                    column.Header.Caption = "Konto-Nr."
                    column.Width = 120
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "BIC"
                    column.Header.Caption = "BIC"
                    column.Width = 120
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "IBAN"
                    column.Header.Caption = "IBAN"
                    column.Width = 250
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "XHINWEIS"
                    column.Header.Caption = "Hinweis"
                    column.Width = 250
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    column.Hidden = True
            End Select
        Next
        '--- die Spalten im Grid sortieren
        iCount = 0
        e.Layout.Bands(0).Columns("XSTATUS").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("XANZAHL").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("LFDNR").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("BLZ").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("XBLZ").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("KONTO").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("BIC").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("IBAN").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("XHINWEIS").Header.VisiblePosition = iCount : iCount += 1

        '--- 2. Ebene
        e.Layout.Bands(1).Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        e.Layout.Bands(1).Columns("XLFDNR").Hidden = True

    End Sub

#End Region

    ''' <summary>
    ''' Writes only the table of the active tab. Only Added rows are sent, because loaded rows were
    ''' kept Unchanged and the adapter has only an insert command.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case Is = "BANKVERB"
                    ' With ContinueUpdateOnError a failing row gets a RowError and the rest are
                    ' still tried. HasErrors then chooses between the warning and the success
                    ' message.
                    daGLBANKVERB.ContinueUpdateOnError = True
                    daGLBANKVERB.Update(dtGLBANKVERB)
                    If dtGLBANKVERB.HasErrors Then
                        MessageBox.Show("Banken nicht fehlerfrei geschrieben.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        MessageBox.Show("Banken fehlerfrei geschrieben.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Case Is = "FREISTELLUNG"
                    daGLFREISTELLUNG.ContinueUpdateOnError = True
                    daGLFREISTELLUNG.Update(dtGLFREISTELLUNG)
                    If dtGLFREISTELLUNG.HasErrors Then
                        MessageBox.Show("Freistellungen nicht fehlerfrei geschrieben.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        MessageBox.Show("Freistellungen fehlerfrei geschrieben.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
            End Select
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Works like the bank button: it resets the hint flag and the counters, reloads stored
    ''' GLFREISTELLUNG rows, reports if any exist, and merges FIPERW data into the table.
    ''' </summary>
    Private Sub btnFREISTELLUNG_Click(sender As Object, e As EventArgs) Handles btnFREISTELLUNG.Click
        Try
            MitHinweis = False
            dtGLFREISTELLUNG.Rows.Clear()
            dtIDENT.Rows.Clear()
            If LeseGLFREISTELLUNG() Then
                If dtGLFREISTELLUNG.Rows.Count > 0 Then
                    MessageBox.Show("Es gibt bereits Bauabzugsdaten", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ErmittleFSBausFIPERW()
                If MitHinweis Then MessageBox.Show("Bitte Spalte 'Hinweis' beachten", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Set up like the bank grid, without the BLZ button column. ART is shown through a value list,
    ''' and the dates, numbers and amounts get fixed display formats.
    ''' </summary>
    Private Sub ugFREISTELLUNG_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugFREISTELLUNG.InitializeLayout
        Dim iCount As Int32

        e.Layout.Bands(0).Columns.Add("XHINWEIS")

        e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.True
        e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns("IDENT"), False)
        e.Layout.Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns("LFDNR"), False)

        ' Stored values stay J and N while the grid shows Freistellung and Freibetrag in their
        ' place.
        Dim vlArt As New Infragistics.Win.ValueList
        vlArt.ValueListItems.Add("J", "Freistellung")
        vlArt.ValueListItems.Add("N", "Freibetrag")

        For Each column As UltraGridColumn In e.Layout.Bands(0).Columns
            column.CellActivation = Activation.NoEdit '-- nur lesen erlaubt
            column.TabStop = False '-- der TAB-Stop soll übersprungen werden
            Select Case column.Key.ToUpper
                Case "XSTATUS"
                    column.Header.Caption = "Status"
                    column.Width = 50
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "XANZAHL"
                    column.Header.Caption = "#"
                    column.Width = 50
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                Case "IDENT"
                    column.Header.Caption = "Adresse"
                    column.Width = 80
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                Case "LFDNR"
                    column.Header.Caption = "Nr."
                    column.Width = 50
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "ART"
                    column.Header.Caption = "Art"
                    column.Width = 80
                    column.ValueList = vlArt
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "GUELTIG_VON"
                    column.Header.Caption = "von"
                    column.Width = 80
                    column.Format = "dd.MM.yyyy"
                    column.CellAppearance.TextHAlign = HAlign.Center
                    column.Header.Appearance.TextHAlign = HAlign.Center
                Case "GUELTIG_BIS"
                    column.Header.Caption = "bis"
                    column.Width = 80
                    column.Format = "dd.MM.yyyy"
                    column.CellAppearance.TextHAlign = HAlign.Center
                    column.Header.Appearance.TextHAlign = HAlign.Center
                Case "FIRMA"
                    column.Header.Caption = "Fa."
                    column.Width = 50
                    ' Fixed-digit formats such as "000" show firm numbers with leading zeros. A
                    ' firm 0, which J rows receive, appears as 000.
                    column.Format = "000"
                    column.CellAppearance.TextHAlign = HAlign.Center
                    column.Header.Appearance.TextHAlign = HAlign.Center
                Case "FREIBETRAG"
                    column.Header.Caption = "F-Betrag"
                    column.Width = 80
                    column.Format = "N0"
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                Case "FIN_NR"
                    column.Header.Caption = "F-Amt"
                    column.Width = 60
                    column.Format = "0000"
                    column.CellAppearance.TextHAlign = HAlign.Center
                    column.Header.Appearance.TextHAlign = HAlign.Center
                Case "BUNDESLAND"
                    column.Header.Caption = "BuLand"
                    column.Width = 60
                    column.Format = "00"
                    column.CellAppearance.TextHAlign = HAlign.Center
                    column.Header.Appearance.TextHAlign = HAlign.Center
                Case "STEUER_NR"
                    column.Header.Caption = "Steuer-Nr."
                    column.Width = 150
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "SICHERHEITS_NR"
                    column.Header.Caption = "Sicherheits-Nr."
                    column.Width = 150
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case "R_BETRAG"
                    column.Header.Caption = "R-Betrag"
                    column.Width = 80
                    column.Format = "N2"
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                Case "Z_BETRAG"
                    column.Header.Caption = "Z-Betrag"
                    column.Width = 80
                    column.Format = "N2"
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                Case "AB_STEUER"
                    column.Header.Caption = "Ab-Steuer"
                    column.Width = 80
                    column.Format = "N2"
                    column.CellAppearance.TextHAlign = HAlign.Right
                    column.Header.Appearance.TextHAlign = HAlign.Right
                Case "XHINWEIS"
                    column.Header.Caption = "Hinweis"
                    column.Width = 250
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    column.Hidden = True
            End Select
        Next
        '--- die Spalten im Grid sortieren
        iCount = 0
        e.Layout.Bands(0).Columns("XSTATUS").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("XANZAHL").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("LFDNR").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("GUELTIG_VON").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("GUELTIG_BIS").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("FIRMA").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("FREIBETRAG").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("FIN_NR").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("BUNDESLAND").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("STEUER_NR").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("SICHERHEITS_NR").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("R_BETRAG").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("Z_BETRAG").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("AB_STEUER").Header.VisiblePosition = iCount : iCount += 1
        e.Layout.Bands(0).Columns("XHINWEIS").Header.VisiblePosition = iCount : iCount += 1

        '--- 2. Ebene
        e.Layout.Bands(1).Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        e.Layout.Bands(1).Columns("XLFDNR").Hidden = True

    End Sub

    ''' <summary>
    ''' Exports the grid of the active tab to an XLS file in the temp folder and opens that file
    ''' with its associated program. Any other tab leaves through Exit Sub, which still runs Finally
    ''' and restores the cursor.
    ''' </summary>
    Private Sub btnArbeitsliste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArbeitsliste.Click
        Try
            Cursor = Cursors.WaitCursor
            '--- Grid ermitteln
            Dim ugGRID As UltraGrid = Nothing
            Dim strGRIDDEF As String
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case Is = "BANKVERB" : ugGRID = ugBANKVERB
                Case Is = "FREISTELLUNG" : ugGRID = ugFREISTELLUNG
                Case Else : Exit Sub
            End Select

            '--- Datei-Name besorgen und versuchen diese Datei zu löschen
            '--- ist sie noch vorhanden, dann wird diese von Excel reserviert
            strGRIDDEF = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(strGRIDDEF)
            strGRIDDEF = System.IO.Path.GetDirectoryName(strGRIDDEF) & "\" & System.IO.Path.GetFileNameWithoutExtension(strGRIDDEF) & ".XLS"

            xlsAusgabe.Export(ugGRID, strGRIDDEF)
            Process.Start(strGRIDDEF)
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim objFehler As New Fehlermeldung(myStackTrace, ex, False, "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
