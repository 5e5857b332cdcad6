' Shows the change log kept in GLTABCHANGE: a combo lists each table and firm with its number of
' change records, and picking one loads those records into the upper grid, with one extra column
' per key field of that table. Each record carries its changed fields as XML in DATEN. Activating
' a row parses that XML into the lower grid, and each field is marked as key, info, internal or
' changed using the GLTABFELDER field definitions. A field/value search hides non-matching
' records, and the field list can be exported to Excel. The public Ein* fields narrow what is
' listed and must be set before the form loads, since InitPGM reads them during Load; in FIPERS
' mode the records are further cut down to one account.
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLTABCHANGE
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' Table name the combo is restricted to; an empty string lists all tables. Ignored when
    ''' EinUeberFIPERS is set.
    ''' </summary>
    Public EinTABELLE As String = ""
    ''' <summary>
    ''' Firm number the combo is restricted to; any negative value, such as the default -1, means
    ''' all firms, while 0 still filters. Ignored when EinUeberFIPERS is set.
    ''' </summary>
    Public EinFIRMA As Integer = -1
    ''' <summary>
    ''' When set, InitPGM lists only FIPERS and FIPERW for EinFIPERS_FIRMA, and each load keeps just
    ''' the records whose KTOA and KTO fields match the two values below.
    ''' </summary>
    Public EinUeberFIPERS As Boolean = False
    Public EinFIPERS_FIRMA As Integer = 0
    ''' <summary>
    ''' Trimmed once in InitPGM, then compared case-insensitively against the KTOA field's NEU and
    ''' ALT values.
    ''' </summary>
    Public EinFIPERS_KTOA As String = ""
    ''' <summary>
    ''' Compared as text against the KTO field's NEU and ALT values, after both sides pass through
    ''' GLModule.iBSStr.
    ''' </summary>
    Public EinFIPERS_KTO As Long = 0

    ''' <summary>
    ''' Opened in Load and closed in FormClosing; every query in the form runs on this one
    ''' connection.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Both adapters get a new SelectCommand on each table selection. They fill the two tables
    ''' below, which stay bound for the form's lifetime and are cleared before each refill.
    ''' </summary>
    Dim daGLTABCHANGE As New Odbc.OdbcDataAdapter
    Dim daGLTABFELDER As New Odbc.OdbcDataAdapter
    Dim dtGLTABCHANGE As New DataTable
    Dim dtGLTABFELDER As New DataTable
    ''' <summary>
    ''' Separate view over dtGLTABFELDER used to look up one field's definition at a time, so its
    ''' RowFilter never disturbs the DefaultView filter that decides the key columns.
    ''' </summary>
    Dim dvGLTABFELDER As DataView
    ''' <summary>
    ''' View over the parsed fields of the active record, bound to ugDaten and filtered by the two
    ''' checkboxes; it is replaced on every row activation.
    ''' </summary>
    Private dvFelder As DataView = Nothing
    ''' <summary>
    ''' Backs the search field combo with a single FeldName column, which is added in InitPGM.
    ''' </summary>
    Private dtTabellenFelder As New DataTable
    ''' <summary>
    ''' F1 is consumed here. F3 resets the search like the toolbar button and still goes on to the
    ''' base handling, while F7 closes the form through btnEnde.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' entfernen der standardmäßig enthaltenen ESC Funktion

        If keyData = Keys.F1 Then
            Return True
        ElseIf keyData = Keys.F3 Then
            Me.tsbSuchen.PerformClick()
        ElseIf keyData = Keys.F7 Then
            Me.btnEnde.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter becomes Tab, moving focus to the next control, but only when the message's LParam
    ''' equals the single value checked here; any other Enter goes to the base form.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            If GL.GLModule.iBSInt(msg.LParam) = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Fills the search field combo with the field names found in the active record's DATEN XML, so
    ''' it offers only the fields stored in that one record. DataSet.ReadXml turns DATEN into a
    ''' table named GLTABCHANGE with one row per field.
    ''' </summary>
    Private Sub ErmittleTabellenFelder()
        Dim pr_DS As New DataSet
        Dim pr_SR As IO.StringReader

        Try

            ' Cleared first so names from the previously selected table do not remain.
            dtTabellenFelder.Rows.Clear()
            pr_SR = New IO.StringReader(Me.ugAnzeige.ActiveRow.Cells("DATEN").Value.ToString)
            pr_DS.ReadXml(pr_SR)

            For Each RowX As DataRow In pr_DS.Tables("GLTABCHANGE").Rows
                Me.dtTabellenFelder.Rows.Add(New Object() {GLModule.iBSStr(RowX("FELD"))})
            Next

        Catch ex As Exception
            ' Errors are passed with the current stack trace to Fehlermeldung; names added before
            ' the failure stay in the combo.
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
        Finally
            pr_DS.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the selection combo and the empty search field list, and returns False on any
    ''' exception so Load closes the form. It reads the Ein* fields, so they must be set before the
    ''' form is loaded.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim pr_Command As New Odbc.OdbcCommand
        Dim pr_Adapter As New Odbc.OdbcDataAdapter
        Dim pr_Datatable As New DataTable
        Dim mysaveCursor As Cursor = Me.Cursor

        Try
            Me.iBS_SetStatusText("Lese Tabellen und Firmen ...")
            Me.Show()
            Me.Cursor = Cursors.WaitCursor
            ' Lets the form, the wait cursor and the status text repaint before the blocking
            ' queries below.
            System.Windows.Forms.Application.DoEvents()

            Me.EinFIPERS_KTOA = Me.EinFIPERS_KTOA.Trim

            '----- lesen aller Sätze aus GLTABCHANGE
            pr_Command.Connection = Me.cnnPGMDBIBS
            ' A CommandTimeout of 0 lets the queries run without a time limit.
            pr_Command.CommandTimeout = 0

            ' These first two fills give each adapter an initial command and give both tables
            ' their columns. The rows they bring are cleared again in ucboAuswahl_ValueChanged
            ' before any real selection is loaded.
            pr_Command.CommandText = "SELECT * FROM GLTABCHANGE WHERE GUID = '*#*#*#*#'"
            pr_Command.CommandType = CommandType.Text
            Me.daGLTABCHANGE.SelectCommand = pr_Command
            Me.daGLTABCHANGE.Fill(Me.dtGLTABCHANGE)

            '----- lesen aller Sätze aus GLTABFELDER
            pr_Command.Connection = Me.cnnPGMDBIBS
            pr_Command.CommandText = "SELECT * FROM GLTABFELDER WHERE TABELLE = '*'"

            pr_Command.CommandType = CommandType.Text
            Me.daGLTABFELDER.SelectCommand = pr_Command
            Me.daGLTABFELDER.Fill(Me.dtGLTABFELDER)
            Me.dvGLTABFELDER = New DataView(Me.dtGLTABFELDER)

            ' A fresh command is created here because the previous one is now held by both
            ' adapters as their SelectCommand.
            pr_Command = New Odbc.OdbcCommand
            pr_Command.Connection = Me.cnnPGMDBIBS
            pr_Command.CommandTimeout = 0

            ' Counts change records per table and firm. One index-hint helper's text goes right
            ' after SELECT and the other's right after the table name.
            pr_Command.CommandText = "SELECT " & GLModule.ORAIndexHint("GLTABCHANGE", "GLTABCHANGEI1") & " TABELLE, " & _
                                     "FIRMA, COUNT(*) AS XANZAHL FROM GLTABCHANGE" & GLModule.MSSIndexHint("GLTABCHANGE", "GLTABCHANGEI1")
            ' ODBC parameters are positional, so each Parameters.Add must follow the order of the
            ' ? marks it fills. Example: EinTABELLE X and EinFIRMA 3 give WHERE TABELLE = ? AND
            ' FIRMA = ?, with the table parameter added before the firm.
            If Me.EinUeberFIPERS Then
                pr_Command.CommandText += " WHERE TABELLE IN ('FIPERS', 'FIPERW') " & _
                                          "  AND FIRMA = ?"
                pr_Command.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = Me.EinFIPERS_FIRMA
            Else
                If Me.EinTABELLE <> "" Then
                    pr_Command.CommandText += " WHERE TABELLE = ?"
                    pr_Command.Parameters.Add("TABELLE", Odbc.OdbcType.VarChar).Value = Me.EinTABELLE
                End If
                ' Only negative firm numbers skip this condition. WHERE or AND is chosen by
                ' whether the table condition was appended just before.
                If Me.EinFIRMA >= 0 Then
                    If Me.EinTABELLE <> "" Then
                        pr_Command.CommandText += " AND"
                    Else
                        pr_Command.CommandText += " WHERE"
                    End If
                    pr_Command.CommandText += " FIRMA = ?"
                    pr_Command.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = Me.EinFIRMA
                End If
            End If

            pr_Command.CommandText += " GROUP BY TABELLE, FIRMA ORDER BY TABELLE, FIRMA"

            pr_Adapter.SelectCommand = pr_Command
            pr_Adapter.Fill(pr_Datatable)

            ' DISPLAY joins the table and a three-digit firm; for example, TABELLE FIPERS with
            ' FIRMA 7 gives FIPERS - 007. The combo shows this text and sorts by it.
            pr_Datatable.Columns.Add("DISPLAY", GetType(String))
            For Each RowX As DataRow In pr_Datatable.Rows
                RowX("DISPLAY") = RowX("TABELLE").ToString & " - " & GLModule.iBSInt(RowX("FIRMA")).ToString("000")
            Next

            Me.ucboAuswahl.DataSource = pr_Datatable
            Me.ucboAuswahl.DisplayMember = "DISPLAY"

            ' The column is added only here, so InitPGM must run exactly once per form; a second
            ' run would throw because the column already exists.
            Me.dtTabellenFelder.Columns.Add("FeldName", GetType(String))
            Me.ucboTabellenFeld.DataSource = Me.dtTabellenFelder
            Me.ucboTabellenFeld.DisplayMember = "FeldName"
            Me.ucboTabellenFeld.ValueMember = "FeldName"
            ' In FIPERS mode the query returns at most two rows, FIPERS and FIPERW for the one
            ' firm, and the first is selected directly. With no rows at all, Rows(0) throws,
            ' InitPGM returns False and Load closes the form.
            If Me.EinUeberFIPERS Then
                Me.Show()
                Me.ucboAuswahl.Rows(0).Selected = True
            End If

            InitPGM = True

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
            InitPGM = False
        Finally
            Me.Cursor = mysaveCursor
            Me.iBS_SetStatusText("")
            pr_Adapter.Dispose()
            pr_Command.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fills the XKEY_ columns of every record from that record's DATEN XML. Each XKEY_ column
    ''' takes the matching field's NEU value when the XML has a NEU column, otherwise its ALT value.
    ''' The grid must already be bound to dtGLTABCHANGE, with its key columns created by
    ''' ugAnzeige_InitializeLayout.
    ''' </summary>
    Private Sub LadeKeyFelder()
        Dim myDS As New DataSet
        Dim mySR As IO.StringReader

        Try

            '----- an dem Feld "DATEN" gespeicherten Satzauszug in einzelne Felder übertragen
            For Each myUGR As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.ugAnzeige.Rows
                '----- alle bisherigen Tabellen aus DataSet löschen
                For i As Integer = myDS.Tables.Count - 1 To 0 Step -1
                    ' ReadXml into a DataSet that still holds tables would add rows to the earlier
                    ' table, so all tables are dropped before each record and Tables(0) holds only
                    ' this record.
                    myDS.Tables.RemoveAt(i)
                Next

                '----- Inhalt von Feld "DATEN" in DataSet einlesen
                mySR = New IO.StringReader(myUGR.Cells("DATEN").Value.ToString)
                myDS.ReadXml(mySR)

                ' Records whose XML yields no FELD column leave their key cells empty.
                If myDS.Tables(0).Columns.Contains("FELD") Then
                    '----- Key-Felder mit Werten füllen
                    For Each myCOL As Infragistics.Win.UltraWinGrid.UltraGridColumn In Me.ugAnzeige.DisplayLayout.Bands(0).Columns
                        If myCOL.Key.ToLower.StartsWith("xkey_") Then
                            ' Mid from position 6 drops the five-character XKEY_ prefix, so the
                            ' column XKEY_KTO looks up the field KTO.
                            myDS.Tables(0).DefaultView.RowFilter = "FELD='" & Mid(myCOL.Key, 6) & "'"
                            ' A field that is missing from the record, or listed more than once,
                            ' leaves the cell unchanged.
                            If myDS.Tables(0).DefaultView.Count = 1 Then
                                ' Once the XML has a NEU column, NEU is used even when this
                                ' field's NEU is empty; ALT is read only when NEU is absent
                                ' altogether.
                                If myDS.Tables(0).Columns.Contains("NEU") Then
                                    myUGR.Cells(myCOL.Key).Value = myDS.Tables(0).DefaultView(0)("NEU").ToString
                                Else
                                    If myDS.Tables(0).Columns.Contains("ALT") Then
                                        myUGR.Cells(myCOL.Key).Value = myDS.Tables(0).DefaultView(0)("ALT").ToString
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                ' Commits the cell values written above to the grid row.
                myUGR.Update()
            Next

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the two checkboxes to a filter on the active record's field list. Both checked shows
    ''' key, changed and info fields; only uchkNurGeaenderte shows key and changed fields; neither
    ''' checked hides info fields; uchkMitInfo alone shows every field.
    ''' </summary>
    Private Sub SetzeRowFilter()
        If Not Me.dvFelder Is Nothing Then
            ' Reset first so the uchkMitInfo-only case, which sets no filter of its own, shows all
            ' rows.
            Me.dvFelder.RowFilter = ""

            If Me.uchkNurGeaenderte.Checked AndAlso Me.uchkMitInfo.Checked Then
                Me.dvFelder.RowFilter = "XART='KEY' OR XART='GEAENDERT' OR XART='INFO'"
            ElseIf Me.uchkNurGeaenderte.Checked Then
                Me.dvFelder.RowFilter = "XART='KEY' OR XART='GEAENDERT'"
            ElseIf Not Me.uchkMitInfo.Checked Then
                Me.dvFelder.RowFilter = "XART<>'INFO'"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks dtGLTABCHANGE from the last row to the first and removes each record that
    ''' SucheFIPERS_Konto_Inhalt rejects. Going backwards keeps the indexes of unvisited rows stable
    ''' while rows are removed. Returns the number of records kept, or 0 after an error, and must
    ''' run before the table is bound to the grid.
    ''' </summary>
    Private Function SucheFIPERS_Konto() As Integer
        Dim myKontoCount As Integer = 0
        Dim myDSCount As Integer = 0
        Dim myAnzahlSaetze As Integer = 0
        Try
            myAnzahlSaetze = dtGLTABCHANGE.Rows.Count
            For i As Integer = dtGLTABCHANGE.Rows.Count - 1 To 0 Step -1
                myDSCount += 1
                ' The status counts up, as in Durchsuche Satz 3 von 40, even though rows are
                ' visited from the end.
                iBS_SetStatusText("Durchsuche Satz " & myDSCount.ToString & " von " & myAnzahlSaetze.ToString)
                ' DoEvents lets the status text repaint between records.
                System.Windows.Forms.Application.DoEvents()
                If SucheFIPERS_Konto_Inhalt(Me.dtGLTABCHANGE.Rows(i)) Then
                    myKontoCount += 1
                Else
                    dtGLTABCHANGE.Rows.RemoveAt(i)
                End If
            Next i
            SucheFIPERS_Konto = myKontoCount
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
            SucheFIPERS_Konto = 0
        Finally
            iBS_SetStatusText("")
        End Try
    End Function

    ''' <summary>
    ''' Decides whether one change record belongs to the FIPERS account. If KTOA appears exactly
    ''' once, its NEU or ALT value must equal EinFIPERS_KTOA ignoring case, or the record is
    ''' rejected; a missing KTOA does not reject. KTO must then appear exactly once, with NEU or ALT
    ''' equal as text to EinFIPERS_KTO, otherwise the result is False.
    ''' </summary>
    Private Function SucheFIPERS_Konto_Inhalt(ue_DataRow As DataRow) As Boolean
        Dim myDS As DataSet = Nothing
        Dim mySR As IO.StringReader = Nothing
        Try
            myDS = New DataSet
            mySR = New IO.StringReader(GLModule.iBSStr(ue_DataRow("DATEN")))
            myDS.ReadXml(mySR)

            myDS.Tables("GLTABCHANGE").DefaultView.RowFilter = "FELD='KTOA'"
            If myDS.Tables("GLTABCHANGE").DefaultView.Count = 1 Then
                ' The Then branch is empty: a match simply falls through to the KTO check.
                If (myDS.Tables("GLTABCHANGE").Columns.Contains("NEU") AndAlso _
                    GLModule.iBSStr((myDS.Tables("GLTABCHANGE").DefaultView(0)("NEU"))).ToUpper = Me.EinFIPERS_KTOA.ToUpper) OrElse _
                    (myDS.Tables("GLTABCHANGE").Columns.Contains("ALT") AndAlso _
                    GLModule.iBSStr((myDS.Tables("GLTABCHANGE").DefaultView(0)("ALT"))).ToUpper = Me.EinFIPERS_KTOA.ToUpper) Then
                Else
                    Return False
                End If
            End If

            ' Example: with EinFIPERS_KTO 1200, a record whose KTO has ALT 1200 and NEU 1300 is
            ' kept, because either value may match.
            myDS.Tables("GLTABCHANGE").DefaultView.RowFilter = "FELD='KTO'"
            If myDS.Tables("GLTABCHANGE").DefaultView.Count = 1 Then
                If (myDS.Tables("GLTABCHANGE").Columns.Contains("NEU") AndAlso _
                    GLModule.iBSStr((myDS.Tables("GLTABCHANGE").DefaultView(0)("NEU"))) = GLModule.iBSStr(Me.EinFIPERS_KTO)) OrElse _
                    (myDS.Tables("GLTABCHANGE").Columns.Contains("ALT") AndAlso _
                    GLModule.iBSStr((myDS.Tables("GLTABCHANGE").DefaultView(0)("ALT"))) = GLModule.iBSStr(Me.EinFIPERS_KTO)) Then
                    Return True
                End If
            End If
            Return False

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
            ' Any parse error, including DATEN without a GLTABCHANGE table, counts as no match, so
            ' the caller removes the record.
            SucheFIPERS_Konto_Inhalt = False
        Finally
            If mySR IsNot Nothing Then
                mySR.Dispose()
            End If
            If Not myDS Is Nothing Then
                myDS.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Tests one grid record against the search. The field chosen in ucboTabellenFeld must occur
    ''' exactly once in its DATEN XML, and that field's NEU or ALT value must contain the search
    ''' text, or equal it when uchkSuchenGenau is checked, ignoring case.
    ''' </summary>
    Private Function SucheInhalt(ue_UDR As UltraGridRow) As Boolean
        Dim myDS As DataSet = Nothing
        Dim mySR As IO.StringReader = Nothing
        Try
            myDS = New DataSet
            mySR = New IO.StringReader(GLModule.iBSStr(ue_UDR.Cells("DATEN").Value))
            myDS.ReadXml(mySR)

            myDS.Tables("GLTABCHANGE").DefaultView.RowFilter = "FELD='" & GLModule.iBSStr(Me.ucboTabellenFeld.Value) & "'"
            If myDS.Tables("GLTABCHANGE").DefaultView.Count = 1 Then
                ' String.Contains with an empty search text is always true, so a non-exact search
                ' with no text matches every record that has the chosen field. Example: search
                ' text 12 matches NEU 4120 here.
                If Not Me.uchkSuchenGenau.Checked AndAlso _
                    ((myDS.Tables("GLTABCHANGE").Columns.Contains("NEU") AndAlso _
                    GLModule.iBSStr((myDS.Tables("GLTABCHANGE").DefaultView(0)("NEU"))).ToUpper.Contains(Me.uteSuchInhalt.Text.ToUpper)) OrElse _
                    (myDS.Tables("GLTABCHANGE").Columns.Contains("ALT") AndAlso _
                    GLModule.iBSStr((myDS.Tables("GLTABCHANGE").DefaultView(0)("ALT"))).ToUpper.Contains(Me.uteSuchInhalt.Text.ToUpper))) Then
                    Return True
                End If

                ' Exact mode compares the whole value, so abc matches ABC but not ABCD, and 12
                ' does not match 4120.
                If Me.uchkSuchenGenau.Checked AndAlso _
                    ((myDS.Tables("GLTABCHANGE").Columns.Contains("NEU") AndAlso _
                    GLModule.iBSStr((myDS.Tables("GLTABCHANGE").DefaultView(0)("NEU"))).ToUpper = Me.uteSuchInhalt.Text.ToUpper) OrElse _
                    (myDS.Tables("GLTABCHANGE").Columns.Contains("ALT") AndAlso _
                    GLModule.iBSStr((myDS.Tables("GLTABCHANGE").DefaultView(0)("ALT"))).ToUpper = Me.uteSuchInhalt.Text.ToUpper)) Then
                    Return True
                End If
            End If
            Return False

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
            SucheInhalt = False
        Finally
            If mySR IsNot Nothing Then
                mySR.Dispose()
            End If
            If Not myDS Is Nothing Then
                myDS.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Opens the connection from the shared connection string and runs InitPGM. If InitPGM fails
    ''' the form closes, and a modeless form is also disposed.
    ''' </summary>
    Private Sub GLTABCHANGE_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")

            Me.cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            If Not Me.InitPGM() Then
                Me.Close()
                If Not Me.Modal Then Me.Dispose()
                Exit Sub
            End If

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
        Finally
            ' Finally also runs after the early Exit Sub, so the cursor is reset in every case.
            KeineEvents = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub GLTABCHANGE_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.cnnPGMDBIBS.Close()
    End Sub

    ''' <summary>
    ''' Routed through btnEnde so the toolbar, the button and F7 all close the form the same way.
    ''' </summary>
    Private Sub tsbEnde_Click(sender As System.Object, e As System.EventArgs) Handles tsbEnde.Click
        Me.btnEnde.PerformClick()
    End Sub

    Private Sub tsbHardCopy_Click(sender As System.Object, e As System.EventArgs) Handles tsbHardCopy.Click

    End Sub


    Private Sub btnEnde_Click(sender As System.Object, e As System.EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    Private Sub tsmiFZHilfe_Click(sender As Object, e As EventArgs) Handles tsmiFZHilfe.Click
        ' Raises F1 as a keystroke so help follows the same key handling as a pressed F1.
        SendKeys.Send("{F1}")
    End Sub

    ''' <summary>
    ''' Rebuilds the lower grid from the active record's DATEN XML each time a row becomes active.
    ''' Missing FELD, NEU and ALT columns are added empty so the classification below, the row
    ''' filter and the ugDaten layout can rely on them.
    ''' </summary>
    Private Sub ugAnzeige_AfterRowActivate(sender As System.Object, e As System.EventArgs) Handles ugAnzeige.AfterRowActivate
        Dim pr_DS As New DataSet
        Dim pr_SR As IO.StringReader

        Try

            If Not Me.dvFelder Is Nothing Then
                ' The old view is released before a new one replaces it.
                Me.dvFelder.Dispose()
            End If
            pr_SR = New IO.StringReader(Me.ugAnzeige.ActiveRow.Cells("DATEN").Value.ToString)
            pr_DS.ReadXml(pr_SR)

            pr_DS.Tables("GLTABCHANGE").Columns.Add("XART", GetType(String))
            If Not pr_DS.Tables("GLTABCHANGE").Columns.Contains("FELD") Then
                pr_DS.Tables("GLTABCHANGE").Columns.Add("FELD", GetType(String))
            End If
            If Not pr_DS.Tables("GLTABCHANGE").Columns.Contains("NEU") Then
                pr_DS.Tables("GLTABCHANGE").Columns.Add("NEU", GetType(String))
            End If
            If Not pr_DS.Tables("GLTABCHANGE").Columns.Contains("ALT") Then
                pr_DS.Tables("GLTABCHANGE").Columns.Add("ALT", GetType(String))
            End If

            For Each RowX As DataRow In pr_DS.Tables("GLTABCHANGE").Rows
                ' Each field's definition is looked up in the selected table's GLTABFELDER rows.
                ' Exactly one hit with FELDART INFO, INTERN or KEY sets XART to that kind.
                Me.dvGLTABFELDER.RowFilter = "FELD='" & RowX("FELD").ToString & "'"

                If dvGLTABFELDER.Count = 1 AndAlso _
                   (dvGLTABFELDER(0)("FELDART").ToString = "INFO" OrElse _
                    dvGLTABFELDER(0)("FELDART").ToString = "INTERN" OrElse _
                    dvGLTABFELDER(0)("FELDART").ToString = "KEY") Then
                    RowX("XART") = dvGLTABFELDER(0)("FELDART").ToString
                ElseIf RowX("NEU").ToString.TrimEnd <> RowX("ALT").ToString.TrimEnd Then
                    RowX("XART") = "GEAENDERT"
                Else
                    RowX("XART") = ""
                End If
            Next

            Me.dvFelder = New DataView(pr_DS.Tables("GLTABCHANGE"))
            ' The filter is applied before binding so ugDaten reflects the checkbox state from the
            ' start.
            Me.SetzeRowFilter()
            Me.ugDaten.DataSource = Me.dvFelder

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when ugAnzeige is bound. It adds one unbound XKEY_ column per row in dtGLTABFELDER's
    ''' DefaultView, which ucboAuswahl_ValueChanged has filtered to FELDART KEY at that moment, so
    ''' only key fields get a column; LadeKeyFelder fills them afterwards.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(sender As System.Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        Dim myInt As Integer

        Try
            For j As Integer = 0 To Me.dtGLTABFELDER.DefaultView.Count - 1
                e.Layout.Bands(0).Columns.Add("XKEY_" & Me.dtGLTABFELDER.DefaultView(j)("FELD").ToString(), Me.dtGLTABFELDER.DefaultView(j)("FELD").ToString)
            Next

            With e.Layout
                .EmptyRowSettings.ShowEmptyRows = True
                .ScrollBounds = ScrollBounds.ScrollToLastItem
                .UseFixedHeaders = True
                With .Override
                    .AllowColSizing = AllowColSizing.Synchronized
                End With
                .AutoFitStyle = AutoFitStyle.ExtendLastColumn
                .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                .Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                .Override.HeaderClickAction = HeaderClickAction.Select
                .Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
                .Override.CellAppearance.BorderColor = Color.Silver
                .Override.RowAppearance.BorderColor = Color.Silver
                .Override.AllowAddNew = AllowAddNew.No
                .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                .Override.CellAppearance.TextVAlign = VAlign.Middle
                .Override.CellClickAction = CellClickAction.EditAndSelectText
                .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
                .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                .Override.RowAlternateAppearance.BackColor = Color.Gainsboro
                ' Sorts by table and firm ascending, then DAT_AEND descending, so within one table
                ' and firm the newest change comes first.
                .Bands(0).SortedColumns.Add("TABELLE", False)
                .Bands(0).SortedColumns.Add("FIRMA", False)
                .Bands(0).SortedColumns.Add("DAT_AEND", True)

                With .Bands(0)
                    ' Every column is read-only. Columns not named below and not starting with
                    ' XKEY_, such as DATEN, are hidden.
                    For Each myCOL As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                        myCOL.CellActivation = Activation.NoEdit
                        Select Case myCOL.Key.ToLower
                            Case "guid"
                                myCOL.Header.Caption = "GUID"
                                myCOL.Width = 50
                                myCOL.CellAppearance.TextHAlign = HAlign.Left
                                myCOL.Header.Appearance.TextHAlign = HAlign.Left
                            Case "tabelle"
                                myCOL.Header.Caption = "Tabelle"
                                myCOL.Width = 100
                                myCOL.CellAppearance.TextHAlign = HAlign.Left
                                myCOL.Header.Appearance.TextHAlign = HAlign.Left
                            Case "dat_aend"
                                myCOL.Header.Caption = "geänd. am"
                                myCOL.Width = 120
                                myCOL.Format = "dd.MM.yyyy HH:mm:ss"
                                myCOL.CellAppearance.TextHAlign = HAlign.Right
                                myCOL.Header.Appearance.TextHAlign = HAlign.Right
                            Case "firma"
                                myCOL.Header.Caption = "Fa."
                                myCOL.Width = 50
                                myCOL.Format = "000"
                                myCOL.CellAppearance.TextHAlign = HAlign.Right
                                myCOL.Header.Appearance.TextHAlign = HAlign.Right
                            Case "benutzer"
                                myCOL.Header.Caption = "Benutzer"
                                myCOL.Width = 80
                                myCOL.CellAppearance.TextHAlign = HAlign.Left
                                myCOL.Header.Appearance.TextHAlign = HAlign.Left
                            Case "programm"
                                myCOL.Header.Caption = "Programm"
                                myCOL.Width = 80
                                myCOL.CellAppearance.TextHAlign = HAlign.Left
                                myCOL.Header.Appearance.TextHAlign = HAlign.Left
                            Case Else
                                If myCOL.Key.ToLower.StartsWith("xkey_") Then
                                    myCOL.Width = 50
                                    myCOL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                                    myCOL.CellAppearance.TextHAlign = HAlign.Left
                                    myCOL.Header.Appearance.TextHAlign = HAlign.Left
                                Else
                                    myCOL.Hidden = True
                                End If
                        End Select
                    Next

                    ' Fixes the left-to-right order of the six standard columns. All six must
                    ' exist in GLTABCHANGE, or the lookup throws and the layout handler stops
                    ' here.
                    myInt = 0
                    .Columns("GUID").Header.VisiblePosition = myInt
                    myInt += 1
                    .Columns("TABELLE").Header.VisiblePosition = myInt
                    myInt += 1
                    .Columns("DAT_AEND").Header.VisiblePosition = myInt
                    myInt += 1
                    .Columns("FIRMA").Header.VisiblePosition = myInt
                    myInt += 1
                    .Columns("BENUTZER").Header.VisiblePosition = myInt
                    myInt += 1
                    .Columns("PROGRAMM").Header.VisiblePosition = myInt
                    myInt += 1
                End With

            End With
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads everything for the chosen table and firm, in this order: field definitions from
    ''' GLTABFELDER, change records from GLTABCHANGE, the optional FIPERS cut, the key columns, and
    ''' finally the first record and the search field list. Later steps depend on the earlier ones.
    ''' </summary>
    Private Sub ucboAuswahl_ValueChanged(sender As Object, e As EventArgs) Handles ucboAuswahl.ValueChanged
        Dim pr_Command As Odbc.OdbcCommand = Nothing
        Dim mysaveCursor As Cursor = Me.Cursor

        Try
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' Unbinding first means the rebind below runs ugAnzeige_InitializeLayout again, so the
            ' XKEY_ columns follow the newly selected table.
            Me.ugAnzeige.DataSource = Nothing
            Me.dtGLTABCHANGE.Rows.Clear()
            Me.dtGLTABFELDER.Rows.Clear()
            ' The search field and search text are reset because their previous values belonged to
            ' the old table.
            Me.ucboTabellenFeld.Value = Nothing
            Me.uteSuchInhalt.Text = ""
            Me.dtTabellenFelder.Rows.Clear()

            '----- lesen aller Sätze aus GLTABFELDER
            pr_Command = New Odbc.OdbcCommand
            pr_Command.Connection = Me.cnnPGMDBIBS
            ' Field definitions are read for the selected table only; ugAnzeige_AfterRowActivate
            ' and the ugDaten value list both rely on this table.
            pr_Command.CommandText = "SELECT * FROM GLTABFELDER WHERE TABELLE = ?"
            pr_Command.CommandType = CommandType.Text

            pr_Command.Parameters.Clear()
            pr_Command.Parameters.Add("TABELLE", Odbc.OdbcType.VarChar).Value = Me.ucboAuswahl.ActiveRow.Cells("TABELLE").Value.ToString
            Me.daGLTABFELDER.SelectCommand = pr_Command
            Me.daGLTABFELDER.Fill(Me.dtGLTABFELDER)

            pr_Command.Dispose()

            '----- lesen aller Änderungen der Tabelle für die gewählte Firma
            pr_Command = New Odbc.OdbcCommand
            pr_Command.Connection = Me.cnnPGMDBIBS

            ' Loads all changes of one table and firm; TABELLE and FIRMA are added in the order of
            ' the ? marks.
            pr_Command.CommandText = "SELECT " & GLModule.ORAIndexHint("GLTABCHANGE", "GLTABCHANGEI1") & " * " & _
                                     "FROM GLTABCHANGE" & GLModule.MSSIndexHint("GLTABCHANGE", "GLTABCHANGEI1") & " WHERE TABELLE = ? " & _
                                     "  AND FIRMA = ?"
            pr_Command.CommandType = CommandType.Text

            pr_Command.Parameters.Clear()
            pr_Command.Parameters.Add("TABELLE", Odbc.OdbcType.VarChar).Value = Me.ucboAuswahl.ActiveRow.Cells("TABELLE").Value.ToString
            pr_Command.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GLModule.iBSInt(Me.ucboAuswahl.ActiveRow.Cells("FIRMA").Value)

            Me.daGLTABCHANGE.SelectCommand = pr_Command
            Me.daGLTABCHANGE.Fill(Me.dtGLTABCHANGE)

            ' Must be set before the grid is bound below, because the layout handler builds the
            ' key columns from this filtered view.
            Me.dtGLTABFELDER.DefaultView.RowFilter = "FELDART='KEY'"


            ' Runs before binding so removed records never reach the grid.
            If Me.EinUeberFIPERS Then
                '----- suchen Felder KTOA und KTO rausfiltern
                Me.SucheFIPERS_Konto()
            End If

            Me.ugAnzeige.DataSource = Me.dtGLTABCHANGE
            ' Key values are filled only when the table has at least one KEY field.
            If Me.dtGLTABFELDER.DefaultView.Count > 0 Then
                Me.LadeKeyFelder()
            End If

            If Me.ugAnzeige.Rows.Count > 0 Then
                ugAnzeige.Selected.Rows.Clear()
                ' Activating the first record raises AfterRowActivate, which fills the lower grid;
                ' the search field list is then taken from this same record.
                Me.ugAnzeige.Rows(0).Activated = True
                Me.ugAnzeige.ActiveRow.Selected = True

                Me.ErmittleTabellenFelder()
            End If

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
        Finally
            Me.Cursor = mysaveCursor

            ' Cleared in Finally so the DefaultView shows all field definitions again, even after
            ' an error.
            Me.dtGLTABFELDER.DefaultView.RowFilter = ""

            If Not pr_Command Is Nothing Then
                pr_Command.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Either checkbox reapplies the filter, but only once a record's field list has been bound.
    ''' </summary>
    Private Sub uchkFelder_CheckedChanged(sender As Object, e As EventArgs) Handles uchkNurGeaenderte.CheckedChanged, uchkMitInfo.CheckedChanged
        Try
            If Not Me.ugDaten.DataSource Is Nothing Then
                Me.SetzeRowFilter()
            End If

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the layout for the active record's field list. The FELD column shows each field's KBEZ
    ''' text from the selected table's definitions instead of the raw name. XART shows a label for
    ''' each kind, and an empty XART has no entry and shows as blank.
    ''' </summary>
    Private Sub ugDaten_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugDaten.InitializeLayout
        With e.Layout
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = ScrollBounds.ScrollToLastItem
            .UseFixedHeaders = True
            With .Override
                .AllowColSizing = AllowColSizing.Synchronized
            End With

            .AutoFitStyle = AutoFitStyle.ResizeAllColumns
            .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            .Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand

            .Override.HeaderClickAction = HeaderClickAction.Select
            .Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver
            .Override.AllowAddNew = AllowAddNew.No

            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

            .Override.CellAppearance.TextVAlign = VAlign.Middle

            .Override.CellClickAction = CellClickAction.EditAndSelectText
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            Dim myTABELLEFELDVL As New Infragistics.Win.ValueList
            For Each myROW As DataRow In Me.dtGLTABFELDER.Rows
                myTABELLEFELDVL.ValueListItems.Add(myROW("FELD").ToString, myROW("KBEZ").ToString)
            Next

            Dim myArtVL As New Infragistics.Win.ValueList
            myArtVL.ValueListItems.Add("KEY", "Key")
            myArtVL.ValueListItems.Add("INFO", "Info")
            myArtVL.ValueListItems.Add("INTERN", "Intern")
            myArtVL.ValueListItems.Add("GEAENDERT", "geändert")

            With .Bands(0)
                For Each myCOL As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    myCOL.CellActivation = Activation.NoEdit
                    Select Case myCOL.Key.ToLower
                        Case "feld"
                            myCOL.Header.Caption = "Tabellenfeld"
                            myCOL.Width = 100
                            myCOL.ValueList = myTABELLEFELDVL
                            myCOL.CellAppearance.TextHAlign = HAlign.Left
                            myCOL.Header.Appearance.TextHAlign = HAlign.Left
                        Case "xart"
                            myCOL.Header.Caption = "Art"
                            myCOL.Width = 80
                            myCOL.ValueList = myArtVL
                            myCOL.CellAppearance.TextHAlign = HAlign.Left
                            myCOL.Header.Appearance.TextHAlign = HAlign.Left
                        Case "neu"
                            myCOL.Header.Caption = "Wert nach der Änderung"
                            myCOL.Width = 150
                            myCOL.CellAppearance.TextHAlign = HAlign.Left
                            myCOL.Header.Appearance.TextHAlign = HAlign.Left
                        Case "alt"
                            myCOL.Header.Caption = "Wert vor der Änderung"
                            myCOL.Width = 150
                            myCOL.CellAppearance.TextHAlign = HAlign.Left
                            myCOL.Header.Appearance.TextHAlign = HAlign.Left
                        Case Else
                            myCOL.Hidden = True
                    End Select
                Next


                Dim myInt As Integer
                myInt = 0
                ' FELD, XART, NEU and ALT come first in that order; ugAnzeige_AfterRowActivate
                ' makes sure all four columns exist.
                .Columns("FELD").Header.VisiblePosition = myInt
                myInt += 1
                .Columns("XART").Header.VisiblePosition = myInt
                myInt += 1
                .Columns("NEU").Header.VisiblePosition = myInt
                myInt += 1
                .Columns("ALT").Header.VisiblePosition = myInt
                myInt += 1
            End With
        End With
    End Sub


    ''' <summary>
    ''' Sets the layout for the table/firm combo. DISPLAY stays hidden but sets the sort order, so
    ''' entries are ordered by table and then firm; the three-digit padding makes 007 sort before
    ''' 012.
    ''' </summary>
    Private Sub ucboAuswahl_InitializeLayout(sender As System.Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboAuswahl.InitializeLayout
        With e.Layout
            .AutoFitStyle = AutoFitStyle.ResizeAllColumns
            .ScrollBounds = ScrollBounds.ScrollToLastItem

            .AutoFitStyle = AutoFitStyle.None
            .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver
            With .Bands(0)
                .ColHeadersVisible = True
                .HeaderVisible = False
            End With
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            .Override.HeaderClickAction = HeaderClickAction.Select
            .Override.RowAlternateAppearance.BackColor = Color.Gainsboro
            .Bands(0).SortedColumns.Add("DISPLAY", False)

            With .Bands(0)
                For Each COL As UltraGridColumn In .Columns
                    Select Case COL.Key.ToUpper
                        Case "TABELLE"
                            COL.Header.Caption = "Tabelle"
                            COL.Width = 150
                            COL.CellAppearance.TextHAlign = HAlign.Left
                            COL.Header.Appearance.TextHAlign = HAlign.Left

                        Case "FIRMA"
                            COL.Header.Caption = "Firma"
                            COL.Width = 50
                            COL.Format = "000"
                            COL.CellAppearance.TextHAlign = HAlign.Right
                            COL.Header.Appearance.TextHAlign = HAlign.Right

                        Case "XANZAHL"
                            COL.Header.Caption = "# Sätze"
                            COL.Width = 50
                            COL.Format = "N0"
                            COL.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            COL.CellAppearance.TextHAlign = HAlign.Center
                            COL.Header.Appearance.TextHAlign = HAlign.Center

                        Case Else
                            COL.Hidden = True
                    End Select
                Next

                Dim myInt As Integer
                myInt = 0
                .Columns("TABELLE").Header.VisiblePosition = myInt
                myInt += 1
                .Columns("FIRMA").Header.VisiblePosition = myInt
                myInt += 1
                .Columns("XANZAHL").Header.VisiblePosition = myInt
                myInt += 1
            End With
        End With
    End Sub

    ''' <summary>
    ''' Colours a field row by its XART: KEY, INFO and GEAENDERT each get a colour, while INTERN and
    ''' unclassified fields keep the default background.
    ''' </summary>
    Private Sub ugDaten_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugDaten.InitializeRow

        Try
            Select Case e.Row.Cells("XART").Value.ToString
                Case "KEY"
                    e.Row.Appearance.BackColor = Color.Khaki
                Case "INFO"
                    e.Row.Appearance.BackColor = Color.LemonChiffon
                Case "GEAENDERT"
                    e.Row.Appearance.BackColor = Color.Goldenrod
            End Select

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The FeldName column takes the combo's full width, and the list is sorted by name.
    ''' </summary>
    Private Sub ucboTabellenFeld_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboTabellenFeld.InitializeLayout
        With e.Layout
            .AutoFitStyle = AutoFitStyle.ResizeAllColumns
            .ScrollBounds = ScrollBounds.ScrollToLastItem

            .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver
            With .Bands(0)
                .ColHeadersVisible = True
                .HeaderVisible = False
            End With
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            .Override.HeaderClickAction = HeaderClickAction.Select
            .Override.RowAlternateAppearance.BackColor = Color.Gainsboro
            .Bands(0).SortedColumns.Add("FeldName", False)

            With .Bands(0)
                For Each COL As UltraGridColumn In .Columns
                    Select Case COL.Key.ToUpper
                        Case "FELDNAME"
                            COL.Header.Caption = "Feldname"
                            COL.Width = ucboTabellenFeld.Width

                        Case Else
                            COL.Hidden = True
                    End Select
                Next

                Dim myInt As Integer
                myInt = 0
                .Columns("FeldName").Header.VisiblePosition = myInt
                myInt += 1
            End With

        End With
    End Sub

    ''' <summary>
    ''' Hides every record that fails SucheInhalt and activates the first one left visible. When
    ''' nothing matches, a message appears, all records are shown again and the previously active
    ''' record is restored.
    ''' </summary>
    Private Sub btnSuchen_Click(sender As Object, e As EventArgs) Handles btnSuchen.Click
        Dim myAktuellerDatensatzRow As UltraGridRow = Me.ugAnzeige.ActiveRow
        Dim mySuchen_SatzzahlGefunden As Integer = 0

        Try
            Me.ugAnzeige.ActiveRow = Nothing
            For Each myDatensatzRow In Me.ugAnzeige.Rows
                If SucheInhalt(myDatensatzRow) Then
                    mySuchen_SatzzahlGefunden += 1
                    myDatensatzRow.Hidden = False
                Else
                    myDatensatzRow.Hidden = True
                End If
            Next

            If mySuchen_SatzzahlGefunden = 0 Then
                MessageBox.Show("Es wurde keine Übereinstimmung gefunden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                For Each myDatensatzRow In Me.ugAnzeige.Rows
                    myDatensatzRow.Hidden = False
                Next
                Me.ugAnzeige.ActiveRow = myAktuellerDatensatzRow
            Else
                For Each myDatensatzRow In Me.ugAnzeige.Rows
                    If Not myDatensatzRow.Hidden Then
                        ' Activating the first visible match raises AfterRowActivate, so the lower
                        ' grid shows that record.
                        Me.ugAnzeige.ActiveRow = myDatensatzRow
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Resets the search: it clears the field and the text, shows all records again and puts the
    ''' focus on the field combo. F3 reaches this through ProcessDialogKey.
    ''' </summary>
    Private Sub tsbSuchen_Click(sender As Object, e As EventArgs) Handles tsbSuchen.Click
        Try
            Me.ucboTabellenFeld.Value = Nothing
            Me.uteSuchInhalt.Text = ""
            For Each myDatensatzRow In Me.ugAnzeige.Rows
                myDatensatzRow.Hidden = False
            Next
            Me.ucboTabellenFeld.Focus()

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Exports the lower grid, which holds the active record's field list, to a new workbook and
    ''' opens it.
    ''' </summary>
    Private Sub tsmiAusgabeExcel_Click(sender As Object, e As EventArgs) Handles tsmiAusgabeExcel.Click
        Dim myWB As New Infragistics.Documents.Excel.Workbook
        Dim myWS As Infragistics.Documents.Excel.Worksheet = Nothing
        Dim myStartZeit As Date = GLModule.ZeitMarke

        Try
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            myWS = myWB.Worksheets.Add("Daten")
            Me.xlsAusgabe.Export(Me.ugDaten, myWS)

            ' GetTempFileName creates an empty file. That file is deleted so only an .XLS file
            ' with the same base name in the temp folder remains; for example, tmp1A2B.tmp becomes
            ' tmp1A2B.XLS.
            Dim myFile As String = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(myFile)
            myFile = IO.Path.GetDirectoryName(myFile) & "\" & IO.Path.GetFileNameWithoutExtension(myFile) & ".XLS"
            myWB.Save(myFile)
            ' Process.Start opens the file with whatever application is registered for .XLS.
            System.Diagnostics.Process.Start(myFile)

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex)
        Finally
            myWS = Nothing
            myWB = Nothing
            Me.Cursor = Cursors.Default
        End Try

    End Sub

End Class
