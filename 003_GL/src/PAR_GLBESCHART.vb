' Maintains GLBESCHART records, each keyed by ART with a description and an optional SDS_ID_ZUSATZ
' number, together with their per-company assignment rows in GLBESCHARTFA, through one form with a
' read-only list grid and an editable company grid. Load opens the ODBC connection, InitPGM builds
' the adapters and the company helper table, and LadeHIBESCHART fills the list. Activating a list
' row calls LeseGLBESCHART, which loads that record into the mask and marks its companies. The
' field iBSEbene selects the mode (1 browsing, 2 editing, 99 during search), and Ebene enables the
' controls to match. Save and delete each run in one transaction on the shared connection, writing
' the change log before each adapter update, while KeineEvents mutes the change handlers whenever
' code itself fills controls.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms
Imports CYLARIA.ENTW.iBS

Partial Public Class PAR_GLBESCHART
    Inherits iBSForm

    ''' <summary>
    ''' Single ODBC connection, opened in Load and closed in FormClosing; every command and both
    ''' transactions run on it, so it has to stay open for the life of the form.
    ''' </summary>
    Private cnnPGM As New Odbc.OdbcConnection
    Public dsPGM As New DataSet
    ''' <summary>
    ''' Transaction of the current save or delete; a new one is begun each time and assigned to the
    ''' adapter commands before their Update calls.
    ''' </summary>
    Private transPGM As Odbc.OdbcTransaction
    ''' <summary>
    ''' Adapter for GLBESCHART. InitPGM gives it insert, update and delete commands once;
    ''' LadeHIBESCHART and LeseGLBESCHART replace only its SelectCommand, so the same adapter fills
    ''' both the display list and the edit table.
    ''' </summary>
    Private daGLBESCHART As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Holds only the record being edited (zero or one row after LeseGLBESCHART), so Update writes
    ''' just that record.
    ''' </summary>
    Private dtGLBESCHART As New DataTable
    ''' <summary>
    ''' Row currently shown in the mask, set by LeseGLBESCHART or by the new row in
    ''' SchreibeGLBESCHART; Nothing when no single record was found. Deleting works on this row
    ''' directly.
    ''' </summary>
    Private drGLBESCHART As DataRow
    ''' <summary>
    ''' Adapter for GLBESCHARTFA, built like daGLBESCHART; LeseGLBESCHART points its SelectCommand
    ''' at the current ART.
    ''' </summary>
    Private daGLBESCHARTFA As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Assignment rows of the current ART; the DATAROW cells of dtHIFIRMA hold references into this
    ''' table, and LeseGLBESCHART clears both together.
    ''' </summary>
    Private dtGLBESCHARTFA As New DataTable
    ''' <summary>
    ''' Display list bound to ugAnzeige: a column clone of dtGLBESCHART holding every record, kept
    ''' in step by hand after save and delete instead of being reloaded.
    ''' </summary>
    Private dtHIBESCHART As New DataTable
    ''' <summary>
    ''' Company helper table bound to ugFIRMA: one row per FIFIRMA company with the checkbox XZUORD,
    ''' the flag PRUEFEN_IM_ZV and in DATAROW a reference to its GLBESCHARTFA row, or DBNull when
    ''' none is stored.
    ''' </summary>
    Private dtHIFIRMA As New DataTable
    ''' <summary>
    ''' True while code writes into controls, so uFelder_ValueChanged and ugFIRMA_CellChange ignore
    ''' the events this raises; it starts True and the Finally in Load clears it.
    ''' </summary>
    Private KeineEvents As Boolean = True


    ' **** TASTENBEDIENUNG ****
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' F1 opens help for this procedure and form name; returning True marks the key as handled
        ' so the base class does not process it again.
        If keyData = Keys.F1 Then
            ' HELP
            Dim io_telleRio_Global As telleRioGlobal = New telleRioGlobal
            io_telleRio_Global.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' F7 = ENDE
            btnEnde.Focus()
            ' F7 and Escape both go through btnEnde, whose handler closes the form at level 1 and
            ' cancels the edit at level 2, so one key serves both purposes.
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' F8 = OK
            Select Case Me.iBSEbene
                ' F8 is handled only at level 2; at level 1, or at any other level, nothing is
                ' returned inside the Select and control reaches the base class call below.
                Case 1
                    ' FORMULARINHALT
                Case 2
                    btnSpeichern.Focus()
                    btnSpeichern.PerformClick()
                    Return True
            End Select
        ElseIf keyData = (Keys.N Or Keys.Control) Then
            ' CTRL + N Neuer Datensatz
            btnNeu.Focus()
            ' The comparison is against the combined flags, so N with a further modifier, such as
            ' Ctrl+Shift+N, does not match and goes to the base class.
            btnNeu.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, _
                                                 ByVal keyData As Keys) As Boolean
        ' ***************************************************************
        ' * Die Enter TasteVerhält in der GRID wie ein Tab
        ' ***************************************************************
        Try
            ' Enter is turned into Tab so that input moves to the next control, as in the grid.
            If keyData = Keys.Enter Then
                ' Only Enter messages whose LParam equals this exact value are converted; any
                ' other Enter message passes to the base class unchanged.
                If CInt(msg.LParam) = 18612225 Then
                    ' ---> Nur bei Enter - Hardware
                    SendKeys.Send("{TAB}")
                    Return True
                End If
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            ' Errors are handed to Fehlermeldung with the current stack trace; the function then
            ' ends without a Return and yields False, so the key counts as unhandled.
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Function

    ' **** EBENEN STEUERUNG ****
    Private Sub Ebene()
        ' ****************************************************************************
        ' * Formularbedienung steuern
        ' ****************************************************************************
        Try
            ' Sets the control state from iBSEbene and iBSVariante; callers assign iBSEbene first
            ' and then call this. Only levels 1 and 2 are handled, so any other value, such as the
            ' 99 set by the search, leaves every control as it was.
            Select Case Me.iBSEbene
                Case 1
                    ' Level 1 is browsing: the variant goes back to Ohne, the list is usable,
                    ' saving is off, and ART stays read-only because it is the key of the shown
                    ' record.
                    Me.iBSVariante = iBSEnumVariante.Ohne
                    ' Anzeige
                    ugAnzeige.Enabled = True
                    ' Menü
                    btnNeu.Enabled = True
                    tsmiMaskeNeuerSatz.Enabled = True
                    tsbNeu.Enabled = True
                    tsbLoeschen.Enabled = True
                    tsmiMaskeLoeschen.Enabled = True
                    btnSpeichern.Enabled = False
                    tsmiMaskeSpeichern.Enabled = False
                    tsbSpeichern.Enabled = False
                    ' Eingabe
                    uteART.ReadOnly = True
                    btnEnde.Text = "Ende"
                    btnSpeichern.Text = "OK"

                Case 2
                    ' Entering level 2 without a variant, as when a field of a shown record is
                    ' edited, means a change; btnNeu sets Erfassen beforehand, and that value is
                    ' kept here.
                    If Me.iBSVariante = iBSEnumVariante.Ohne Then Me.iBSVariante = iBSEnumVariante.Aendern
                    btnNeu.Enabled = False
                    tsmiMaskeNeuerSatz.Enabled = False
                    tsbNeu.Enabled = False
                    ' The list is disabled while editing, so no other record can be activated and
                    ' overwrite the mask before save or cancel.
                    ugAnzeige.Enabled = False
                    btnSpeichern.Enabled = True
                    tsmiMaskeSpeichern.Enabled = True
                    tsbSpeichern.Enabled = True
                    btnEnde.Text = "Abbruch"
                    btnSpeichern.Text = "OK"
                    ' Only a new record may get an ART typed in, and it cannot be deleted because
                    ' nothing is stored yet; an existing record keeps ART read-only and may be
                    ' deleted.
                    If Me.iBSVariante = iBSEnumVariante.Erfassen Then
                        tsbLoeschen.Enabled = False
                        tsmiMaskeLoeschen.Enabled = False
                        uteART.ReadOnly = False
                        uteART.Focus()
                    Else
                        tsbLoeschen.Enabled = True
                        tsmiMaskeLoeschen.Enabled = True
                        uteART.ReadOnly = True
                    End If
            End Select
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the adapters and helper tables once per form; after a reported error it returns
    ''' False, which makes Load close the form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        ' ****************************************************************************
        ' * Initialisieren des Programms
        ' ****************************************************************************
        Dim io_cmd As Odbc.OdbcCommand = Nothing
        Dim daDropDown As Odbc.OdbcDataAdapter = Nothing
        ' The SDS_ID_ZUSATZ label and editor are shown only when LizenzOK passes for
        ' GLSUBVERW/SDS; while they are hidden, LeseGLBESCHART and SchreibeGLBESCHART still read
        ' and write the field.
        Try
            ' **** Falls GL-Subverwaltungen nicht lizenziert sind, Überschreiben von SDS-Id's verbieten bzw. ausblenden
            If LizenzOK("GLSUBVERW", "SDS", True) = True Then
                lblSDS_ID_ZUSATZ.Visible = True
                uneSDS_ID_ZUSATZ.Visible = True
            Else
                lblSDS_ID_ZUSATZ.Visible = False
                uneSDS_ID_ZUSATZ.Visible = False
            End If

            '***** 'GLBESCHART' laden
            io_cmd = New Odbc.OdbcCommand
            io_cmd.Connection = cnnPGM
            ' The filter is a fixed literal; Fill adds the table's columns from the result schema
            ' even when no row matches, so dtGLBESCHART gets the structure needed for Clone, and
            ' the command builder works from SELECT *.
            io_cmd.CommandText = "SELECT * FROM GLBESCHART WHERE ART = '*#*#*#*#'"
            io_cmd.CommandType = CommandType.Text
            daGLBESCHART.SelectCommand = io_cmd
            Dim cmb12 As Odbc.OdbcCommandBuilder
            ' The builder derives the insert, update and delete statements from the SELECT *;
            ' passing True names the parameters after the columns. The commands are fetched here
            ' once and stay on the adapter.
            cmb12 = New Odbc.OdbcCommandBuilder(daGLBESCHART)
            daGLBESCHART.DeleteCommand = cmb12.GetDeleteCommand(True)
            daGLBESCHART.InsertCommand = cmb12.GetInsertCommand(True)
            daGLBESCHART.UpdateCommand = cmb12.GetUpdateCommand(True)
            daGLBESCHART.Fill(dtGLBESCHART)
            io_cmd.Dispose()

            '***** 'GLBESCHARTFA' laden
            io_cmd = New Odbc.OdbcCommand
            io_cmd.Connection = cnnPGM
            ' Same schema fill for GLBESCHARTFA, with FIRMA = 0 as the filter.
            io_cmd.CommandText = "SELECT * FROM GLBESCHARTFA WHERE FIRMA = 0"
            io_cmd.CommandType = CommandType.Text
            daGLBESCHARTFA.SelectCommand = io_cmd
            Dim cmb13 As Odbc.OdbcCommandBuilder
            cmb13 = New Odbc.OdbcCommandBuilder(daGLBESCHARTFA)
            daGLBESCHARTFA.DeleteCommand = cmb13.GetDeleteCommand(True)
            daGLBESCHARTFA.InsertCommand = cmb13.GetInsertCommand(True)
            daGLBESCHARTFA.UpdateCommand = cmb13.GetUpdateCommand(True)
            daGLBESCHARTFA.Fill(dtGLBESCHARTFA)

            ' ***** Hilfstabelle für Anzeige
            dtHIBESCHART = dtGLBESCHART.Clone
            ' The display table is only a column copy of the edit table, so the list and the
            ' edited record never share rows; binding it raises the InitializeLayout of ugAnzeige.
            ugAnzeige.DataSource = dtHIBESCHART

            'DataTable für Grid Firmen laden
            'Spalten ergänzen 
            dtHIFIRMA.Columns.Add("XZUORD", GetType(Boolean))
            ' The columns are created before Fill; Fill then maps FIRMA and BEZ1 into them by
            ' name, while XZUORD and PRUEFEN_IM_ZV start at their False defaults and DATAROW stays
            ' DBNull.
            dtHIFIRMA.Columns("XZUORD").DefaultValue = False
            dtHIFIRMA.Columns.Add("FIRMA", GetType(Integer))
            dtHIFIRMA.Columns.Add("BEZ1", GetType(String))
            dtHIFIRMA.Columns.Add("PRUEFEN_IM_ZV", GetType(Boolean))
            dtHIFIRMA.Columns("PRUEFEN_IM_ZV").DefaultValue = False
            ' Typed as DataRow so that a cell can hold a reference to the matching GLBESCHARTFA
            ' row.
            dtHIFIRMA.Columns.Add("DATAROW", GetType(DataRow))

            io_cmd.Dispose()

            'Daten laden
            io_cmd = New Odbc.OdbcCommand
            io_cmd.Connection = cnnPGM
            ' The LEFT JOIN keeps every FIFIRMA company even without a GLFIRMA entry, in which
            ' case BEZ1 is NULL; ordering by FIRMA gives the company grid its base order.
            io_cmd.CommandText = "SELECT FIFIRMA.FIRMA, " & _
                                 "RTRIM(GLFIRMA.BEZ1) AS BEZ1 " & _
                                 "FROM FIFIRMA " & _
                                 "LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = FIFIRMA.FIRMA " & _
                                 "ORDER BY FIFIRMA.FIRMA ASC"
            daDropDown = New Odbc.OdbcDataAdapter(io_cmd)
            daDropDown.Fill(dtHIFIRMA)

            ' ******* DropDownGrid füllen
            ugFIRMA.DataSource = dtHIFIRMA
            Return True
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
            Return False
        Finally
            ' The Finally runs on success and on failure, disposing the dropdown adapter and the
            ' last command created.
            If daDropDown Is Nothing = False Then
                daDropDown.Dispose()
            End If
            If io_cmd Is Nothing = False Then
                io_cmd.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' With SUCHEN the fields of the main panel get the configured search colour by name; any other
    ''' argument passes an empty Color value to Farbe_ModAllg.
    ''' </summary>
    Private Sub Init_Suchen(ByVal ue_Funktion As String)
        Try
            ' Maskenfelder als Suchfelder
            Dim Color_SuchQuery As System.Drawing.Color
            If ue_Funktion = "SUCHEN" Then
                Color_SuchQuery = Drawing.Color.FromName(iBSVariable.GLDLLFarben.txtSuchFeld)
            Else
                Color_SuchQuery = New System.Drawing.Color
            End If
            Farbe_ModAllg(panHauptBereich, Color_SuchQuery)
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    ' **** GLBESCHART UND GLBESCHARTFA HILFSFUNKTIONEN ****
    Private Sub LadeHIBESCHART()
        ' ********************************************************************************
        ' * Alle Datensätze in die Hilfstabelle einlesen für Datenanzeige
        ' * im Grid (ausblenden von ungewünschten Datensätzen).
        ' ********************************************************************************
        Dim io_cmd As Odbc.OdbcCommand = Nothing
        Try
            ' Clearing first keeps a repeated call from appending the same records again, because
            ' Fill adds rows to whatever the table already holds.
            dtHIBESCHART.Rows.Clear()

            ' *** Daten laden
            io_cmd = New Odbc.OdbcCommand
            io_cmd.Connection = cnnPGM
            io_cmd.CommandText = "SELECT * FROM GLBESCHART"
            io_cmd.CommandType = CommandType.Text
            ' Only the adapter's SelectCommand is swapped; the write commands from InitPGM remain.
            daGLBESCHART.SelectCommand = io_cmd
            ' Fill reads every record. Afterwards, when the grid has rows, the sort is reapplied
            ' and row 0 is activated, which raises AfterRowActivate and loads that record into the
            ' mask unless the level is above 1.
            daGLBESCHART.Fill(dtHIBESCHART)

            ' * Wenn Grid Zeilen enthält
            If Me.ugAnzeige.Rows.Count > 0 Then
                ' * Sortierspalte aktualisieren
                Me.ugAnzeige.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
                ' * Zeile Aktivieren
                Me.ugAnzeige.Rows(0).Activated = True
                ' * Zeile selektieren
                Me.ugAnzeige.Rows(0).Selected = True
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        Finally
            If io_cmd Is Nothing = False Then
                io_cmd.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads one ART into the mask and the company grid. Both edit tables are emptied and every
    ''' company unmarked, then the record and its assignment rows are read and mapped back onto
    ''' dtHIFIRMA. Returns True even when no record exists, and False only after a reported error.
    ''' </summary>
    Private Function LeseGLBESCHART(ByVal ue_ART As String) As Boolean
        ' ****************************************************************************
        ' * Lesen des Satzes aus der Datenbank in die Maske
        ' ****************************************************************************
        Dim io_cmd As Odbc.OdbcCommand = Nothing
        Try
            ' **** DataTable leeren
            dtGLBESCHART.Rows.Clear()
            dtGLBESCHARTFA.Rows.Clear()

            'DropDownGrid Firma zurücksetzen
            For Each dr As DataRow In dtHIFIRMA.Rows
                ' The DATAROW references to the old dtGLBESCHARTFA rows are dropped here, because
                ' those rows were cleared just above.
                dr.Item("XZUORD") = False
                dr.Item("DATAROW") = DBNull.Value
            Next
            ' **** Daten laden; GLBESCHART
            io_cmd = New Odbc.OdbcCommand
            io_cmd.Connection = cnnPGM
            ' ODBC binds the ? marker by position; the parameter name is not used to match it.
            io_cmd.CommandText = "SELECT * FROM GLBESCHART WHERE ART = ?"
            io_cmd.CommandType = Data.CommandType.Text
            io_cmd.Parameters.Add("ART", Data.Odbc.OdbcType.VarChar).Value = ue_ART
            daGLBESCHART.SelectCommand = io_cmd
            daGLBESCHART.Fill(dtGLBESCHART)
            io_cmd.Dispose()

            'Daten laden; GLBESCHARTFA
            io_cmd = New Odbc.OdbcCommand
            io_cmd.Connection = cnnPGM
            io_cmd.CommandText = "SELECT * FROM GLBESCHARTFA WHERE ART = ?"
            io_cmd.CommandType = Data.CommandType.Text
            io_cmd.Parameters.Add("ART", Data.Odbc.OdbcType.VarChar).Value = ue_ART
            daGLBESCHARTFA.SelectCommand = io_cmd
            daGLBESCHARTFA.Fill(dtGLBESCHARTFA)

            ' *** Werte in die Maske übertragen.
            KeineEvents = True
            ' Exactly one row is taken as the record; zero rows, and likewise more than one, leave
            ' drGLBESCHART Nothing and empty the fields.
            If dtGLBESCHART.Rows.Count = 1 Then
                drGLBESCHART = dtGLBESCHART.Rows(0)
            Else
                drGLBESCHART = Nothing
            End If

            If drGLBESCHART Is Nothing = False Then
                uteART.Text = iBSStr(drGLBESCHART("ART"))
                uteBEZ.Text = iBSStr(drGLBESCHART("BEZ"))
                DB2UNEInteger(drGLBESCHART, "SDS_ID_ZUSATZ", uneSDS_ID_ZUSATZ)
                For Each dr As DataRow In dtGLBESCHARTFA.Rows
                    ' Each assignment row is found in dtHIFIRMA through the view filter. For
                    ' example, an assignment with FIRMA 5 sets the filter FIRMA=5; if that company
                    ' exists, its row gets XZUORD True, the flag from a stored J or its absence,
                    ' and a reference to the assignment row. Assignments to a company missing from
                    ' FIFIRMA are skipped.
                    dtHIFIRMA.DefaultView.RowFilter = "FIRMA=" & iBSInt(dr.Item("FIRMA"))
                    If dtHIFIRMA.DefaultView.Count = 1 Then
                        dtHIFIRMA.DefaultView.Item(0).Item("XZUORD") = True
                        If iBSStr(dr.Item("PRUEFEN_IM_ZV")) = "J" Then
                            dtHIFIRMA.DefaultView.Item(0).Item("PRUEFEN_IM_ZV") = True
                        Else
                            dtHIFIRMA.DefaultView.Item(0).Item("PRUEFEN_IM_ZV") = False
                        End If

                        dtHIFIRMA.DefaultView.Item(0).Item("DATAROW") = dr
                    End If
                Next
            Else
                uteART.Text = ""
                uteBEZ.Text = ""
                uneSDS_ID_ZUSATZ.Value = Nothing
            End If
            ' Accepting marks the helper table as unchanged after the reset and marking above.
            dtHIFIRMA.AcceptChanges()
            Return True
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
            Return False
        Finally
            ' The Finally always re-enables events and removes both row filters, so the company
            ' grid shows all companies again even after an error.
            KeineEvents = False
            dtGLBESCHART.DefaultView.RowFilter = ""
            dtHIFIRMA.DefaultView.RowFilter = ""
            If io_cmd Is Nothing = False Then
                io_cmd.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Examples: ABC becomes %ABC%, and A*C becomes A%C, because once a % is present the value is
    ''' returned without added wildcards.
    ''' </summary>
    Private Function LikeWert(ByVal ue_Wert As String) As String
        ' *****************************************************************************
        ' * Wert für den SQL Like Befehle aufbereiten d.h.
        ' * * umwandeln in %; wenn kein % eingebbt wurde, dann ein % einsetzen am Anfang und Ende.
        ' * Verwendung:   "WHEREKLAUSEL" & LikeWert & ....
        ' * Rückgabewert: String LIKE-Wert
        ' *****************************************************************************
        ue_Wert = ue_Wert.Replace("*", "%")
        If InStr(ue_Wert, "%") > 0 Then
            Return ue_Wert
        Else
            Return "%" & ue_Wert & "%"
        End If
    End Function
    ''' <summary>
    ''' Both checks trim first, so input of only spaces counts as missing; the first failing field
    ''' gets the focus, and the later field is not checked.
    ''' </summary>
    Private Function Pruefungen() As Boolean
        ' ********************************************************************************
        ' * Vor dem Speichern oder Löschen eines Satzes werden alle zu beachtenden
        ' * Eingaberegen geprüft.
        ' * Output: False - Ein Feld hat die Prüfung nicht bestanden
        ' *         True  - Alle Felder entsprechen den Eingaberegeln
        ' ********************************************************************************
        Try
            '***** Pflichteingabefeld prüfen
            If uteART.Text.Trim = "" Then
                MessageBox.Show("Bitte eine Bescheinigungsart eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uteART.Focus()
                Return False
            End If

            '***** Pflichteingabefeld prüfen
            If uteBEZ.Text.Trim = "" Then
                MessageBox.Show("Bitte eine Bezeichnung eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uteBEZ.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Moves the mask and the company grid into the edit tables and writes them inside transPGM,
    ''' which the caller begins and then commits or rolls back depending on the result. A variant
    ''' other than Erfassen or Aendern returns True without writing.
    ''' </summary>
    Private Function SchreibeGLBESCHART(ByVal ue_ART As String) As Boolean
        ' ********************************************************************************
        ' * Speichern des Satzes in die Tabelle GLBESCHART & GLBESCHARTFA (1-n Bez.)
        ' ********************************************************************************
        Dim dr As DataRow = Nothing
        ' One time stamp for every row of this save, so the record and its assignments carry the
        ' same DAT_ANL and DAT_AEND.
        Dim jetzt As Date = ZeitMarke()
        Try
            ' **** Neuen Datensatz anlegen falls es ein neuer Datensatz ist
            If iBSVariante = iBSEnumVariante.Erfassen Then
                ' Only the command this variant needs gets the transaction here: insert for a new
                ' record, update for a changed one.
                daGLBESCHART.InsertCommand.Transaction = transPGM
                drGLBESCHART = dtGLBESCHART.NewRow
                drGLBESCHART("ART") = ue_ART
                dtGLBESCHART.Rows.Add(drGLBESCHART)
            ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                daGLBESCHART.UpdateCommand.Transaction = transPGM
            Else
                Return True
            End If


            ' **** Die Maskenwerte in den DataRow übertragen; GLBESCHART
            ' ** Art wird nur einmalig definiert.
            UTE2DBString(drGLBESCHART, "BEZ", uteBEZ)
            ' SDS_ID_ZUSATZ is written as NULL when the editor is empty or 0, because ue_DBNull is
            ' True; for example 12 is stored as 12 and 0 as NULL.
            UNE2DBInteger(drGLBESCHART, "SDS_ID_ZUSATZ", uneSDS_ID_ZUSATZ, True, 0)

            ' **** Die Änderungnsdaten übertragen
            If iBSVariante = iBSEnumVariante.Erfassen Then
                drGLBESCHART("DAT_ANL") = jetzt
                drGLBESCHART("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                drGLBESCHART("DAT_AEND") = jetzt
                drGLBESCHART("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
            ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                drGLBESCHART("DAT_AEND") = jetzt
                drGLBESCHART("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
            End If
            'Kommando der Adapter mit Transaktion füllen
            daGLBESCHARTFA.DeleteCommand.Transaction = transPGM
            ' All three assignment commands get the transaction, since one save may insert, update
            ' and delete assignment rows together.
            daGLBESCHARTFA.InsertCommand.Transaction = transPGM
            daGLBESCHARTFA.UpdateCommand.Transaction = transPGM
            'DropDown Fibu - Zuordnung 
            For Each drHI As DataRow In dtHIFIRMA.Rows
                ' Four cases per company: checked without a stored row inserts one; checked with a
                ' stored row updates it only if the flag changed; unchecked with a stored row
                ' deletes it; unchecked without a row does nothing.
                If iBSBool(drHI("XZUORD")) = True AndAlso drHI("DATAROW") Is DBNull.Value Then
                    'hinzufügen Neue Zuordnung, noch keine vorhanden
                    dr = dtGLBESCHARTFA.NewRow
                    dr("FIRMA") = iBSInt(drHI("FIRMA"))
                    dr("ART") = ue_ART
                    ' PRUEFEN_IM_ZV is stored as J or left NULL; an unchecked flag on a new row is
                    ' not written.
                    If iBSBool(drHI("PRUEFEN_IM_ZV")) = True Then
                        dr("PRUEFEN_IM_ZV") = "J"
                    End If
                    dr("DAT_ANL") = jetzt
                    dr("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                    dr("DAT_AEND") = jetzt
                    dr("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                    dtGLBESCHARTFA.Rows.Add(dr)


                ElseIf iBSBool(drHI("XZUORD")) = True AndAlso drHI("DATAROW") Is DBNull.Value = False Then
                    'schon vorhanden, Datensatz vorhanden
                    dr = CType(drHI.Item("DATAROW"), DataRow)
                    'ändern Prüfung der Varianten möglich nur wenn Änderung vorliegt 
                    If iBSBool(drHI("PRUEFEN_IM_ZV")) = True AndAlso iBSStr(dr("PRUEFEN_IM_ZV")) <> "J" Then
                        ' Example: stored NULL with the box checked sets J; stored J with the box
                        ' unchecked sets NULL; any equal pair skips the row with Continue For, so
                        ' its change stamp is not touched and Update sends nothing for it.
                        dr("PRUEFEN_IM_ZV") = "J"
                    ElseIf iBSBool(drHI("PRUEFEN_IM_ZV")) = False AndAlso iBSStr(dr("PRUEFEN_IM_ZV")) = "J" Then
                        dr("PRUEFEN_IM_ZV") = DBNull.Value
                    Else
                        Continue For
                    End If
                    dr("DAT_AEND") = jetzt
                    dr("USER_AEND") = iBSVariable.GLDLLVar.Benutzer

                ElseIf iBSBool(drHI("XZUORD")) = False AndAlso drHI("DATAROW") Is DBNull.Value = False Then
                    'amDropDown Firmen wurde eine Zuordnung entfernt Datensatz vorhanden
                    dr = CType(drHI.Item("DATAROW"), DataRow)
                    ' Delete only marks the stored row; the adapter's DeleteCommand removes it
                    ' from the database during Update.
                    dr.Delete()
                End If
            Next

        Catch ex As Exception
            ' An error while filling the rows returns False before anything is sent, and the
            ' caller then rolls back and rejects the pending changes.
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
            Return False
        End Try
        Dim io_Fehler As Boolean = True
        Try
            ' The change log is written before each Update, while the row changes are still pending
            ' (the caller accepts them only after the commit). The parent table is written before its
            ' assignment rows; the delete path runs in the opposite order.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLBESCHART", dtGLBESCHART, transPGM)
            daGLBESCHART.Update(dtGLBESCHART)

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLBESCHARTFA", dtGLBESCHARTFA, transPGM)
            daGLBESCHARTFA.Update(dtGLBESCHARTFA)
            Return True
        Catch E As Odbc.OdbcException
            ' Native error code 1 is reported with the message that the record already exists, and
            ' other driver errors show their own text; every failure returns False, so the caller
            ' rolls back.
            If E.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            Else
                MessageBox.Show("Fehler beim Speichern des Satzes [" & E.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False
        End Try
    End Function


    ' **** MASKE <=> DB Datenkonvertierung ****
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        'Wert für eine Combo aus DataRow Zuweisen 
        Try
            ' An empty field text, as for DBNull, clears the combo; otherwise the value is
            ' converted with CInt.
            If ue_dr(ue_FeldName).ToString <> "" Then
                ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UCBO.Value = Nothing
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        ' **** Wertet das Feld ue_FeldName des DataRow aus und weist diesen Wert
        ' **** dem Numeric Editor zu. Wenn kein Wert im DataRow enthalten ist, dann
        ' **** wird im Numeric Editor der Wert 0 zugewiesen.
        Try
            ' Empty and 0 both put 0 into the editor, unlike DB2UNEInteger, which leaves the
            ' editor empty.
            If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        ' *****************************************************************************
        ' * Wertet das Feld ue_FeldName des DataRow aus und weist diesen Wert
        ' * dem NumericEditor zu. Wenn kein Wert im DataRow enthalten ist, dann wird 
        ' * im NumericEditor kein Wert zugewiesen.
        ' *****************************************************************************
        Try
            ' NULL and 0 both leave the editor empty; this is the reverse of UNE2DBInteger with
            ' ue_DBNull True, so 0 and NULL map onto each other.
            If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        ' *****************************************************************************
        ' * Wertet das Feld ue_FeldName des DataRow aus und weist diesen Wert
        ' * dem NumericEditor zu. Wenn kein Wert im DataRow enthalten ist, dann wird 
        ' * im NumericEditor kein Wert zugewiesen.
        ' *****************************************************************************
        Try
            ' Same rule as DB2UNEInteger, with iBSLng for the conversion.
            If ue_dr(ue_FeldName).ToString <> "" AndAlso iBSLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = iBSLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, _
                               ByVal ue_FeldName As String, _
                               ByRef ue_UCBO As iBSuCombo, _
                               ByVal ue_DBNull As Boolean, _
                               ByVal ue_Wert As Integer)
        ' *****************************************************************************
        ' * Übertragen Sie den Wert aus der Combo in das Feld ue_FeldName
        ' * im DataRow.
        ' * Ist die Combo leer:
        ' *       dann wird der übergebene ue_Wert als Standardwert übertragen
        ' * Soll als Feldwert NULL übertragen oder gespeichert werden, dann
        ' * übergeben Sie in ue_DBNULL = True.
        ' *****************************************************************************
        Try
            ' Any combo value other than Nothing is converted with CInt; an empty combo gets
            ' DBNull or the default ue_Wert.
            If ue_UCBO.Value Is Nothing = False Then
                ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
            ElseIf ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, _
                             ByVal ue_FeldName As String, _
                             ByRef ue_UNE As iBSuNumericEditor, _
                             ByVal ue_DBNull As Boolean, _
                             ByVal ue_Wert As Double)
        ' *****************************************************************************
        ' * Übertragen Sie den Wert aus dem Numeric Editor in das Feld ue_FeldName
        ' * im DataRow.
        ' * Ist die Editbox leer:
        ' *       dann wird der übergebene ue_Wert als Standardwert übertragen
        ' * Soll als Feldwert NULL übertragen oder gespeichert werden, dann
        ' * übergeben Sie in ue_DBNULL = True.
        ' *****************************************************************************
        Try
            ' A 0 counts as empty, so it is stored as DBNull or as ue_Wert, and never as 0 unless
            ' ue_Wert is 0.
            If ue_UNE.Value Is Nothing = False AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
            ElseIf ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, _
                              ByVal ue_FeldName As String, _
                              ByRef ue_UNE As iBSuNumericEditor, _
                              ByVal ue_DBNull As Boolean, _
                              ByVal ue_Wert As Integer)
        ' *****************************************************************************
        ' * Übertragen Sie den Wert aus dem Numeric Editor in das Feld ue_FeldName
        ' * im DataRow.
        ' * Ist die Editbox leer:
        ' *       dann wird der übergebene ue_Wert als Standardwert übertragen
        ' * Soll als Feldwert NULL übertragen oder gespeichert werden, dann
        ' * übergeben Sie in ue_DBNULL = True.
        ' *****************************************************************************
        Try
            ' The zero test uses CDbl and the stored value uses CInt, which rounds halves to even:
            ' 2.5 is stored as 2 and 3.5 as 4, while 0.4 passes the test and is stored as 0.
            If ue_UNE.Value Is Nothing = False AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
            ElseIf ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, _
                              ByVal ue_FeldName As String, _
                              ByRef ue_UNE As iBSuNumericEditor, _
                              ByVal ue_DBNull As Boolean, _
                              ByVal ue_Wert As Long)
        ' *****************************************************************************
        ' * Übertragen Sie den Wert aus dem Numeric Editor in das Feld ue_FeldName
        ' * im DataRow.
        ' * Ist die Editbox leer:
        ' *       dann wird der übergebene ue_Wert als Standardwert übertragen
        ' * Soll als Feldwert NULL übertragen oder gespeichert werden, dann
        ' * übergeben Sie in ue_DBNULL = True.
        ' *****************************************************************************
        Try
            ' Same rule as UNE2DBInteger, with iBSLng for both the test and the stored value.
            If ue_UNE.Value Is Nothing = False AndAlso ue_UNE.Value.ToString <> "" AndAlso iBSLng(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = iBSLng(ue_UNE.Value)
            ElseIf ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub UOS2DBString(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UOS As iBSuOptionSet)
        ' *****************************************************************************
        ' * Übertragen Sie den text aus dem OptionSet in das Feld ue_FeldName
        ' * im DataRow.
        ' *****************************************************************************
        Try
            ' Blank values become DBNull; otherwise only trailing spaces are trimmed.
            If iBSStr(ue_UOS.Value).Trim <> "" Then
                ue_dr(ue_FeldName) = iBSStr(ue_UOS.Value).TrimEnd
            Else
                ue_dr(ue_FeldName) = DBNull.Value
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub UTE2DBString(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UTE As iBSuTextEditor)
        ' *****************************************************************************
        ' * Übertragen Sie den text aus dem Textfeld in das Feld ue_FeldName
        ' * im DataRow.
        ' *****************************************************************************
        Try
            ' Text of only spaces becomes DBNull; otherwise trailing spaces are removed and
            ' leading ones kept, so "  AB  " is stored as "  AB".
            If iBSStr(ue_UTE.Text).Trim <> "" Then
                ue_dr(ue_FeldName) = iBSStr(ue_UTE.Text).TrimEnd
            Else
                ue_dr(ue_FeldName) = DBNull.Value
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub


    ' **** SYSTEM EVENTS - Form/Button etc. ****
    Private Sub PAR_GLBESCHART_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ****************************************************************************
        ' * Initialisieren des Programms
        ' ****************************************************************************
        Try
            ' ##### ToolTip erzeugen für Buttons = F-Tasten
            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnSpeichern, "F8")

            ' The connection string comes from the shared settings; the connection must be open
            ' before InitPGM, whose fills run on it.
            cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGM.Open()

            ' * Programm initialisieren
            If InitPGM() = False Then
                ' When InitPGM fails, the form closes without loading the list.
                Me.Close()
                Exit Sub
            End If

            ' Lokalisieren (Sprache)
            iBSTranslate.iBSTranslateControl(Me)

            ' Datensatz laden in die Hilfstabelle
            LadeHIBESCHART()

            ' The level is set after the list has loaded, and the Finally then clears KeineEvents,
            ' so field events count only once the form is ready.
            Me.iBSEbene = 1
            Ebene()
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        Finally
            KeineEvents = False
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every close, so the connection is released however the form is left.
    ''' </summary>
    Private Sub PAR_GLBESCHART_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' *************************************************************************************
        ' * Wenn die Bedienerin das Programm schließt, dann wird die Datenbank verbindung 
        ' * geschlossen
        ' *************************************************************************************

        cnnPGM.Close()
    End Sub
    Private Sub tsmiHilfeInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiHilfeInfo.Click

    End Sub
    ''' <summary>
    ''' Menu and toolbar items only call PerformClick on the matching button, so every path shares
    ''' the button handler and its level checks; PerformClick does nothing on a disabled button.
    ''' </summary>
    Private Sub tsmiMaskeNeuerSatz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiMaskeNeuerSatz.Click
        ' **** MENÜ -> MASKE -> NEUER SATZ ****
        btnNeu.PerformClick()
    End Sub
    Private Sub tsmiMaskeSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
        ' **** MENÜ -> MASKE -> SPEICHERN ****
        btnSpeichern.PerformClick()
    End Sub
    Private Sub tsmiDateiBeenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        ' **** MENÜ -> Beenden ****
        btnEnde.PerformClick()
    End Sub
    ''' <summary>
    ''' Help goes through a simulated F1 key, so ProcessDialogKey handles it like the real key.
    ''' </summary>
    Private Sub tsmiHilfeHilfe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiHilfeHilfe.Click
        ' **** MENÜ -> Hilfe ****
        SendKeys.Send("{F1}")
    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        ' **** MENÜ -> ENDE ****
        btnEnde.PerformClick()
    End Sub
    Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
        ' **** MENÜ -> NEUER SATZ ****
        btnNeu.PerformClick()
    End Sub
    ''' <summary>
    ''' The tooltip follows the button text, which Ebene switches between Ende and Abbruch.
    ''' </summary>
    Private Sub tsbEnde_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        ' **** MENÜ -> ENDE ****
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub
    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        ' **** MENÜ -> SPEICHERN ****
        btnSpeichern.PerformClick()
    End Sub
    Private Sub tsbSpeichern_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        ' **** MENÜ -> SPEICHERN ****
        tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub


    ' **** GRID EVENT IM ANZEIGE TAB - ugAnzeige ****
    Private Sub ugAnzeige_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugAnzeige.AfterRowActivate
        ' Returns at levels above 1, so activating rows during an edit or a save does not reload
        ' the mask; the filter row is skipped because it holds no record.
        If Me.iBSEbene > 1 OrElse ugAnzeige.ActiveRow.IsFilterRow = True Then Exit Sub
        Try
            ' After the record is read, the level is set to 1 and Ebene refreshes the controls for
            ' the newly shown record.
            LeseGLBESCHART(iBSStr(ugAnzeige.ActiveRow.Cells("ART").Value))
            Me.iBSEbene = 1
            Ebene()
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub ugAnzeige_BeforeColumnChooserDisplayed(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) Handles ugAnzeige.BeforeColumnChooserDisplayed
        Try
            ' ********************************************************************************************************
            ' * Lösche bei Anklicken der Spaltenauswahl alle eingestellten Filter, ansonsten gibt es im Column-Chooser
            ' * Probleme
            ' ********************************************************************************************************
            Dim Filter As Loesche_alle_Filter = New Loesche_alle_Filter(ugAnzeige)
            ' Setting Cancel keeps the column chooser from being shown; before that,
            ' Loesche_alle_Filter is constructed with the grid.
            e.Cancel = True
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ugAnzeige_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        Try
            ' Runs when the list is bound; the layout below makes the list read-only, with single
            ' row selection and a filter row, sorted ascending by ART.
            Dim ugSender As iBSuGrid = CType(sender, iBSuGrid)

            ' UGrid Farben initialisieren
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            ' Initiale Sortierfolge
            e.Layout.Bands(0).SortedColumns.Add("ART", False)
            'Spalten formatieren
            Aus_telleRio_Fibu.Fibu_iBSuGrid_InitializeFarben(ugSender)

            ' Initialisiere FilterRow
            UltraGridModule.iBSuGrid_InitializeFilterRow(ugSender)

            ' Only ART and BEZ are shown; every other column from the GLBESCHART clone is hidden
            ' and kept out of the column chooser.
            For Each Column As UltraGridColumn In e.Layout.Bands(0).Columns
                Select Case Column.Key.ToLower
                    Case "art"
                        Column.Header.Caption = "Art"
                        Column.Width = 100
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                        Column.Header.ToolTipText = "Bescheinigungsart"
                    Case "bez"
                        Column.Header.Caption = "Bezeichnung"
                        Column.Width = 250
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        Column.Hidden = True
                        Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next
            ' Visible positions come from a running counter: ART at 0 and BEZ at 1.
            Dim i As Integer = 0
            e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i : i += 1

            ' ****** Laden der letzen Einstellungen bzw. Konfigurieren der Spaltenbreite etc.
            If ugAnzeige.iBSLayoutVerwalten = True Then
                ' A saved layout is loaded after the defaults above, so the user's settings
                ' override them; translation comes last.
                ugAnzeige.iBSLayoutLaden()
            End If
            iBSTranslate.iBSTranslateGrid(ugSender)
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        ' **** Ende ****
        Dim ue_Art As String = ""
        Try
            ' At level 1 the button closes the form; at level 2 it acts as cancel and rereads the
            ' record of the active list row, dropping unsaved input in the mask and the company
            ' grid.
            Select Case Me.iBSEbene
                Case 1
                    ' ********* Programm verlassen
                    Me.Close()

                Case 2
                    ' For a new record there is no active row, because btnNeu cleared it, so an
                    ' empty key is passed.
                    If Not ugAnzeige.ActiveRow Is Nothing Then ue_Art = iBSStr(ugAnzeige.ActiveRow.Cells("ART").Value)
                    LeseGLBESCHART(ue_Art)
                    Me.iBSEbene = 1
                    Ebene()
            End Select
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        ' ****************************************************************************
        ' * Neuen Datensatz eingeben
        ' ****************************************************************************
        Try
            ' The variant is set before Ebene so that level 2 keeps Erfassen and unlocks ART.
            Me.iBSVariante = iBSEnumVariante.Erfassen

            ' Clearing the active row keeps the list from pointing at a record while a new one is
            ' typed.
            ugAnzeige.ActiveRow = Nothing
            ugAnzeige.Selected.Rows.Clear()

            ' *** alle Felder auf null setzen
            uteART.Value = Nothing
            ' ART is cleared first, so the ValueChanged events raised by this and the next
            ' assignment find no ART and do not switch the level; level 2 is set explicitly below.
            uteBEZ.Value = Nothing
            uneSDS_ID_ZUSATZ.Value = Nothing

            ' *** alle Drowdown Optionen auf null setzen
            For Each drHI As DataRow In dtHIFIRMA.Rows
                ' Every company row is unmarked and unlinked, so the save inserts assignments only
                ' for the boxes checked now.
                drHI.Item("XZUORD") = False
                drHI.Item("PRUEFEN_IM_ZV") = False
                drHI.Item("DATAROW") = DBNull.Value
            Next

            Me.iBSEbene = 2
            Ebene()

            ' *** ZIELFELD
            uteART.Focus()
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub uFelder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uteBEZ.ValueChanged, uneSDS_ID_ZUSATZ.ValueChanged
        ' *************************************************************************
        ' * Alle Maskenfelder überwachen, ob eine Eingabe erfolgt ist.
        ' *  Wenn Ja -> Eingabeebene einleiten.
        ' *************************************************************************
        Dim une As iBSuNumericEditor = Nothing

        Try
            ' Ignored while code fills the fields.
            If KeineEvents Then Exit Sub
            ' At level 1, an edit to BEZ or SDS_ID_ZUSATZ while a record with an ART is shown
            ' switches to level 2, which Ebene turns into Aendern; with no ART, the changed editor
            ' is emptied again, so nothing can be entered without a shown record or btnNeu.
            If Me.iBSEbene < 2 Then
                ' ** Wenn Daten eingegeben werden
                If iBSStr(uteART.Text).Trim <> "" Then
                    Me.iBSEbene = 2
                    Ebene()
                    If TypeOf (sender) Is iBSuNumericEditor Then
                        une = CType(sender, iBSuNumericEditor)
                    End If
                Else
                    ' ** Wenn alle Felder leer sind, dann wird eine eventuelle Prüfung deaktiviert.
                    If TypeOf (sender) Is iBSuNumericEditor Then
                        une = CType(sender, iBSuNumericEditor)
                        une.Text = Nothing
                    ElseIf TypeOf (sender) Is iBSuTextEditor Then
                        Dim ute As iBSuTextEditor = CType(sender, iBSuTextEditor)
                        ute.Text = ""
                    ElseIf TypeOf (sender) Is iBSuDateTimeEditor Then
                        Dim uda As iBSuDateTimeEditor = CType(sender, iBSuDateTimeEditor)
                        uda.Value = Nothing
                    ElseIf TypeOf (sender) Is iBSuOptionSet Then
                        Dim uos As iBSuOptionSet = CType(sender, iBSuOptionSet)
                        uos.Value = Nothing
                    ElseIf TypeOf (sender) Is iBSuCombo Then
                        Dim ucbo As iBSuCombo = CType(sender, iBSuCombo)
                        ucbo.Value = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        ' ****************************************************************************
        ' * Daten in das Client DataSet und Datenbank eintragen
        ' ****************************************************************************
        Dim dr As DataRow = Nothing
        ' ** SELECTBEDIENUNG
        Dim SelektieSpalteA As Boolean = True
        Dim i_PosAkt_1 As Integer = 0
        Try
            ' The wait cursor is shown and pending messages are processed before the work; the
            ' Finally restores the default cursor on every path.
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Saving happens only at level 2; at any other level the click does nothing.
            If Me.iBSEbene = 2 Then
                If Me.iBSVariante = iBSEnumVariante.Erfassen OrElse _
                    Me.iBSVariante = iBSEnumVariante.Aendern Then
                    ' **************** NEUEN SATZ / GEÄNDERTEN SATZ SPEICHERN
                    ' Prüfungen vor dem speichern
                    If Pruefungen() = False Then Exit Sub
                    ' Validation runs before the transaction begins, so a failed check leaves no
                    ' transaction open.
                    transPGM = cnnPGM.BeginTransaction
                    ' Update keeps the row changes pending until the commit, so a rollback can
                    ' restore both tables and a retry writes them again; the delete path gets
                    ' the adapters back as they were.
                    daGLBESCHART.AcceptChangesDuringUpdate = False
                    daGLBESCHARTFA.AcceptChangesDuringUpdate = False

                    ' ART is passed with trailing spaces removed, the same form the list lookups
                    ' below compare against.
                    If SchreibeGLBESCHART(uteART.Text.TrimEnd) = True Then
                        ' Speichern des Satzes war erfolgreich
                        transPGM.Commit()
                        ' Changes are accepted only after the commit, so the rows count as
                        ' unchanged only once the database holds them; the adapters then return to
                        ' their default behaviour.
                        dtGLBESCHART.AcceptChanges()
                        dtGLBESCHARTFA.AcceptChanges()
                        daGLBESCHART.AcceptChangesDuringUpdate = True
                        daGLBESCHARTFA.AcceptChangesDuringUpdate = True
                    Else
                        ' Speichern des Satzes war nicht erfolgreich
                        transPGM.Rollback()
                        ' On failure the rollback undoes the writes and RejectChanges restores the
                        ' rows, which also drops a newly added record row; level 2 stays, so the
                        ' input can be corrected and saved again.
                        dtGLBESCHART.RejectChanges()
                        dtGLBESCHARTFA.RejectChanges()
                        daGLBESCHART.AcceptChangesDuringUpdate = True
                        daGLBESCHARTFA.AcceptChangesDuringUpdate = True
                        uteART.Focus()
                        Exit Sub
                    End If

                    ' The display list is updated by hand: a new record gets a row keyed by its
                    ' ART, and a changed record is found by comparing ART; every shared column is
                    ' then copied from the saved row.
                    If SelektieSpalteA = True Then
                        If Me.iBSVariante = iBSEnumVariante.Erfassen Then
                            dr = dtHIBESCHART.NewRow
                            dr("ART") = iBSStr(drGLBESCHART("ART"))
                            dtHIBESCHART.Rows.Add(dr)
                            ugAnzeige.DisplayLayout.Bands(0).SortedColumns.RefreshSort(False)
                        ElseIf Me.iBSVariante = iBSEnumVariante.Aendern Then
                            For i1 As Integer = 0 To dtHIBESCHART.Rows.Count - 1
                                If iBSStr(dtHIBESCHART.Rows(i1)("ART")) = uteART.Text.TrimEnd Then
                                    dr = dtHIBESCHART.Rows(i1)
                                    Exit For
                                End If
                            Next
                        End If

                        Dim dc As DataColumn
                        ' dtHIBESCHART is a clone of dtGLBESCHART, so every column is found and
                        ' copied, including the change stamps.
                        For Each dc In dtHIBESCHART.Columns
                            If dtGLBESCHART.Columns.Contains(dc.ColumnName) = True Then
                                dr(dc.ColumnName) = drGLBESCHART(dc.ColumnName)
                            End If
                        Next dc

                    Else
                        ' Satz wurde nicht gespeichert (Allgemeiner Fehler)
                        MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
                    End If
                Else
                    MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
                End If

                'Selektieren einer Zeile im Grid
                'Wurde ein neuer Datensatz in die Hilfstabelle aufgenommen, so muss diese in der Tabelle aufgefunden werden.
                ugAnzeige.ActiveRow = Nothing
                ' The saved ART is looked up among the sorted grid rows; activating it raises
                ' AfterRowActivate, which returns at once because the level is still 2.
                ugAnzeige.Selected.Rows.Clear()
                For i1 As Integer = 0 To ugAnzeige.Rows.Count - 1
                    If iBSStr(ugAnzeige.Rows(i1).Cells("ART").Value) = uteART.Text.TrimEnd Then
                        ugAnzeige.Rows(i1).Activated = True
                        ugAnzeige.ActiveRow.Selected = True
                        Exit For
                    End If
                Next
                ' The reread is needed because the activation did not load the record; it replaces
                ' the edit tables and links DATAROW to the stored assignment rows, so a later save
                ' updates them instead of inserting them again.
                If Me.iBSVariante = iBSEnumVariante.Aendern OrElse Me.iBSVariante = iBSEnumVariante.Erfassen Then
                    'Bei Neuanlage und Änderung werden zusätzliche Datensätze in GLBESCHARTFA angelegt
                    'Dazu müssen die Datensätze neu eingelesen werden
                    LeseGLBESCHART(uteART.Text.TrimEnd)
                End If
                ' Only now does the form return to level 1.
                Me.iBSEbene = 1
                Ebene()
                uteART.Focus()
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub tsmiMaskeSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSuchen.Click
        ' **** MENÜ -> SUCHEN ****
        Try
            ' Level 99 is not handled by Ebene, so the controls keep their state while the fields
            ' take the search colour.
            Me.iBSEbene = 99
            uteART.Value = Nothing
            Init_Suchen("SUCHEN")
            Ebene()
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub tsbSuchen_Click(sender As Object, e As EventArgs) Handles tsbSuchen.Click
        Try
            tsmiMaskeSuchen.PerformClick()
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub tsmiAusgabeExcel_Click(sender As Object, e As EventArgs) Handles tsmiAusgabeExcel.Click
        ' **** Ausgabe nach Excel
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' GetTempFileName creates an empty .tmp file, which is deleted again. Only the extension is replaced, for
            ' example tmpA1B2.tmp becomes tmpA1B2.XLS in the same folder.
            Dim XlsFile As String = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(XlsFile)
            XlsFile = System.IO.Path.GetDirectoryName(XlsFile) & "\" & System.IO.Path.GetFileNameWithoutExtension(XlsFile) & ".XLS"
            ' The export writes the list grid as shown; Process.Start then opens the file with the
            ' program associated with its extension.
            xlsAusgabe.Export(ugAnzeige, XlsFile)
            System.Diagnostics.Process.Start(XlsFile)
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    Private Sub tsbLoeschen_Click(sender As Object, e As EventArgs) Handles tsbLoeschen.Click
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim i1 As Integer = 0
        Dim SpeicherIndex As Integer = 0
        Try
            SpeicherIndex = ugAnzeige.ActiveRow.Index
            ' Works on the ART in the mask; with an empty ART nothing happens.
            If uteART.Text.Trim <> "" Then
                ' Prüfen ob noch Bescheinigungen vorhanden sind
                cmd = New Odbc.OdbcCommand
                cmd.Connection = cnnPGM
                ' A type still used by any GLBESCHEINIGUNG row is refused before the user is
                ' asked.
                cmd.CommandText = "SELECT COUNT(*) FROM GLBESCHEINIGUNG WHERE ART = ?"
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("ART", Data.Odbc.OdbcType.VarChar).Value = uteART.Text.TrimEnd
                If iBSInt(cmd.ExecuteScalar) > 0 Then
                    MessageBox.Show("Es gibt noch Bescheinigungen für diese Art. Löschen nicht möglich!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    ' The question defaults to No, so pressing Enter does not delete.
                    If MessageBox.Show("Soll die angezeigte Bescheinigungsart wirklich gelöscht werden ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        SpeicherIndex = ugAnzeige.ActiveRow.Index
                        transPGM = cnnPGM.BeginTransaction

                        daGLBESCHART.DeleteCommand.Transaction = transPGM
                        ' The record row and every loaded assignment row are only marked here;
                        ' nothing reaches the database before the Update calls.
                        drGLBESCHART.Delete()

                        daGLBESCHARTFA.DeleteCommand.Transaction = transPGM
                        ' The loop runs from the last index down, so the indexes still to be
                        ' visited stay valid should a Delete remove a row from the collection.
                        For i1 = dtGLBESCHARTFA.Rows.Count - 1 To 0 Step -1
                            dtGLBESCHARTFA.Rows(i1).Delete()
                        Next i1

                        Try
                            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLBESCHARTFA", dtGLBESCHARTFA, transPGM)
                            daGLBESCHARTFA.Update(dtGLBESCHARTFA)

                            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLBESCHART", dtGLBESCHART, transPGM)
                            daGLBESCHART.Update(dtGLBESCHART)
                            transPGM.Commit()
                            ' * Automatisch Aktualisieren dtHIBESCHART im Grid
                            For i1 = 0 To dtHIBESCHART.Rows.Count - 1
                                ' The list row is removed only after a successful commit; Delete
                                ' hides it from the table's default view and so from the grid.
                                If GLModule.iBSStr(dtHIBESCHART.Rows(i1)("ART")) = uteART.Text Then
                                    dtHIBESCHART.Rows(i1).Delete()
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception
                            ' On failure the transaction is rolled back and the record row is
                            ' restored, so the mask keeps showing the record.
                            transPGM.Rollback()
                            dtGLBESCHART.RejectChanges()
                            MessageBox.Show("Die Bescheinigungsart kann nicht gelöscht werden [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                        End Try
                    Else
                        ' ** Bedienerin will das Löschen abbrechen
                    End If
                End If
                ' The level is set to 1 before a row is activated, so the activation below loads
                ' that record through AfterRowActivate. Example with five rows: deleting index 4
                ' leaves four rows, equal to the saved index, so index 3 is shown; deleting index
                ' 2 shows the row that moved into index 2; after a cancel the same index is
                ' activated again. With no rows left, the mask is read with no key.
                Me.iBSEbene = 1
                Ebene()
                ' *** Den nächsten Datensatz anzeigen
                If SpeicherIndex > 0 AndAlso ugAnzeige.Rows.Count = SpeicherIndex Then
                    ' * SpeicherIndex ist größer als 0 aber gleich der gesamten Datensätze dann anzeigen beginnend vom vorherigen Datensatz
                    ugAnzeige.Rows(SpeicherIndex - 1).Activated = True
                ElseIf SpeicherIndex > 0 Then
                    ' * Index ist größer als 0 aber kleiner als die gesamten Datensätze
                    ugAnzeige.Rows(SpeicherIndex).Activated = True
                ElseIf SpeicherIndex = 0 And dtHIBESCHART.Rows.Count > 0 Then
                    ' * SpeicherIndex ist gleich 0
                    ' * Alle anderen Datensätze sind noch vorhanden
                    ugAnzeige.Rows(SpeicherIndex).Activated = True
                Else
                    ' ** Es gibt keine Datensätze
                    LeseGLBESCHART(Nothing)
                End If
                uteART.Select()
            End If
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        Finally
            If cmd Is Nothing = False Then cmd.Dispose()
        End Try
    End Sub
    Private Sub tsmiMaskeLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub
    Private Sub tsmiMaskeMaskeNeueSuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeMaskeNeueSuche.Click
        tsbSuchen.PerformClick()
    End Sub

    Private Sub ugFIRMA_CellChange(sender As Object, e As CellEventArgs) Handles ugFIRMA.CellChange
        ' *************************************************************************
        ' *  Eingabeebene einleiten, wenn ein Wert verändert wird (Checkbox)
        ' *************************************************************************
        Try
            If KeineEvents = True Then Exit Sub

            Try
                If e.Cell.Column.Key.ToUpper = "XZUORD" OrElse e.Cell.Column.Key.ToUpper = "PRUEFEN_IM_ZV" Then
                    ' Only the two checkbox columns react: the cell gets the negation of its
                    ' current Value, and the form enters level 2 so the change can be saved or
                    ' cancelled.
                    e.Cell.Value = Not CBool(e.Cell.Value)
                    Me.iBSEbene = 2
                    Ebene()
                End If
            Catch ex As Exception
                Dim myST As StackTrace = New StackTrace
                Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
            End Try
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub ugFIRMA_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles ugFIRMA.InitializeLayout
        Try
            Dim ugSender As iBSuGrid = CType(sender, iBSuGrid)

            ' UGrid Farben initialisieren
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            ' Updates are allowed at band level, while the per-column activation below limits
            ' editing to the two checkbox columns.
            e.Layout.Override.AllowUpdate = DefaultableBoolean.True
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            ' Initiale Sortierfolge
            e.Layout.Bands(0).SortedColumns.Add("FIRMA", False)

            'Spalten formatieren
            Aus_telleRio_Fibu.Fibu_iBSuGrid_InitializeFarben(ugSender)

            ' Initialisiere FilterRow
            UltraGridModule.iBSuGrid_InitializeFilterRow(ugSender)

            For Each Column As UltraGridColumn In e.Layout.Bands(0).Columns
                ' Every column is first disabled and taken out of the tab order; the two checkbox
                ' columns are then re-enabled, so only they can be edited or reached with Tab.
                Column.CellActivation = Activation.Disabled
                Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                Column.TabStop = False
                Select Case Column.Key.ToLower
                    Case "xzuord"
                        Column.Header.Caption = "Zu."
                        Column.Width = 50
                        Column.MinWidth = Column.Width
                        Column.MaxWidth = Column.Width
                        Column.CellActivation = Activation.AllowEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        Column.TabStop = True
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.CellAppearance.TextHAlign = HAlign.Center
                        Column.Header.Appearance.TextHAlign = HAlign.Center
                    Case "firma"
                        Column.Header.Caption = "Firma"
                        Column.Width = 80
                        Column.MinWidth = Column.Width
                        Column.MaxWidth = Column.Width
                        ' The format pads company numbers to three digits, so 7 shows as 007.
                        Column.Format = "000"
                        Column.CellAppearance.TextHAlign = HAlign.Center
                        Column.Header.Appearance.TextHAlign = HAlign.Center
                    Case "bez1"
                        Column.Header.Caption = "Bezeichnung"
                        Column.Width = 1
                        Column.CellAppearance.TextHAlign = HAlign.Left
                        Column.Header.Appearance.TextHAlign = HAlign.Left
                    Case "pruefen_im_zv"
                        Column.Header.Caption = "Zu."
                        Column.Width = 50
                        Column.MinWidth = Column.Width
                        Column.MaxWidth = Column.Width
                        Column.CellActivation = Activation.AllowEdit
                        Column.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                        Column.TabStop = True
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.CellAppearance.TextHAlign = HAlign.Center
                        Column.Header.Appearance.TextHAlign = HAlign.Center
                    Case Else
                        Column.Hidden = True
                        Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next
            Dim i As Integer = 0
            ' Column order: assignment box, company, name, then the check flag.
            e.Layout.Bands(0).Columns("XZUORD").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("FIRMA").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("BEZ1").Header.VisiblePosition = i : i += 1
            e.Layout.Bands(0).Columns("PRUEFEN_IM_ZV").Header.VisiblePosition = i : i += 1

            ' ****** Laden der letzen Einstellungen bzw. Konfigurieren der Spaltenbreite etc.
            If ugAnzeige.iBSLayoutVerwalten = True Then
                ugAnzeige.iBSLayoutLaden()
            End If
            iBSTranslate.iBSTranslateGrid(ugSender)
        Catch ex As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

End Class
