' Shows the links between iBS archive idents and SDS documents on a two-page tab control, using a
' single ODBC connection. Eingangsdaten must run before the form loads, because Load opens the
' connection with the stored string and then InitPGM builds the in-memory tables, probes which
' optional tables exist and binds both grids. On page 01, btnOK or F8 fills dtAnzeige with idents
' matching a prefix, and expanding a row loads its documents on demand. Page 02 searches
' attachments by file name. On both pages the cell buttons open the SDS viewer or list references
' found in BV_BUERG, FIRECHBU and FIBUCH.
Imports System.ComponentModel
Imports System.IO
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS

Partial Public Class GLSDSDIVERS

#Region "Eingangsdaten"
    ''' <summary>
    ''' Connection string stored by Eingangsdaten. Load assigns it to cnnPGMDBIBS, so Eingangsdaten
    ''' has to be called before the form is shown.
    ''' </summary>
    Private EincnnStrgDBIBS As String
    ''' <summary>
    ''' Passed as the first argument to every SDSModule viewer call on this form, and set only in
    ''' Eingangsdaten.
    ''' </summary>
    Private EinSDSHandle As Integer
#End Region

#Region "Connections"
    ''' <summary>
    ''' The one connection used by every query here. It is opened in Load and closed in FormClosing,
    ''' whether or not initialisation succeeded.
    ''' </summary>
    Private cnnPGMDBIBS As New OdbcConnection
#End Region

#Region "Dataset - DataTables & DataAdapters"
    ''' <summary>
    ''' Holds dtAnzeige and dtAnzeigeDokumente so that relation R1 can link them, which is what
    ''' gives ugZuordnung its document child band.
    ''' </summary>
    Private dsPGM As New DataSet

    ''' <summary>
    ''' Page 01 parent rows, one per ident returned by Anzeigen01, each with a copy of the ident
    ''' minus its first character. Bound to ugZuordnung.
    ''' </summary>
    Private dtAnzeige As New DataTable
    ''' <summary>
    ''' Page 01 child rows (ident, ONOPID, file). They are loaded one ident at a time by
    ''' ugZuordnung_BeforeRowExpanded and cleared whenever dtAnzeige is cleared.
    ''' </summary>
    Private dtAnzeigeDokumente As New DataTable

    ''' <summary>
    ''' Page 02 result rows built by Anzeigen02, with columns added in InitPGM and bound to
    ''' ug02Anzeige.
    ''' </summary>
    Private dt02Anzeige As New DataTable

    ''' <summary>
    ''' Adapters kept as fields; each search assigns a new SelectCommand before calling Fill.
    ''' </summary>
    Private daFIRECHBU As New OdbcDataAdapter
    Private daFIBUCH As New OdbcDataAdapter
    Private daBV_BUERG As New OdbcDataAdapter

    ''' <summary>
    ''' These tables get their columns from the probe queries in InitPGM and their rows from
    ''' SuchenRNG or SuchenBV_BUERG. They are cleared before each search because Fill appends.
    ''' </summary>
    Private dtFIRECHBU As New DataTable
    Private dtFIBUCH As New DataTable
    Private dtBV_BUERG As New DataTable

    ''' <summary>
    ''' Set in InitPGM by whether the probe on the matching table succeeded. They decide whether the
    ''' reference button column is shown and which rows keep a working reference button.
    ''' </summary>
    Private MitFIRECHBU As Boolean = False
    Private MitBV_BUERG As Boolean = False
#End Region

#Region "SDSViewer"
    ''' <summary>
    ''' Handle last returned by TELLERIO_OpenViewer. It stays 0 until a viewer is opened, and
    ''' FormClosing closes the viewer only when the handle is above 0.
    ''' </summary>
    Private SDSViewer_Handle As Integer = 0
    ''' <summary>
    ''' Ident last sent to the viewer; it is also put into the viewer title.
    ''' </summary>
    Private SDSIdent_Archiv As String = ""
#End Region

    ''' <summary>
    ''' Stays True through construction and Load, and remains True if InitPGM fails. While it is
    ''' set, ActiveTabChanged and ucbeVorsatz_ValueChanged return at once, so InitPGM setting
    ''' ucbeVorsatz to "IBS" does not start a reset.
    ''' </summary>
    Private KeineEvents As Boolean = True

#Region "Me"
    '--------------------------------------------------------------------------------------------------
    '--- Funktion: Übergabe der Eingangsparameter
    '--------------------------------------------------------------------------------------------------
    Public Sub Eingangsdaten(ByVal ue_cnnStrgDBIBS As String, ByVal ue_SDSHandle As Integer)
        ' Only stores the two values for Load and the viewer calls. If storing fails, the error is
        ' reported and DialogResult becomes Abort.
        Try
            EincnnStrgDBIBS = ue_cnnStrgDBIBS
            EinSDSHandle = ue_SDSHandle
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        End Try
    End Sub

    '--------------------------------------------------------------------------------------------------
    '--- Funktion:  Reaktion auf die Betätigung von Funktionstasten
    '--------------------------------------------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Funktionstaste   F1 
        '--------------------------------------------------------------------------------------------------
        If keyData = Keys.F1 Then
            ' F1 is consumed with no action, so the base class never handles it.
            Return True
            ' Funktionstaste   F7    Beenden 
            '-------------------------------
        ElseIf keyData = Keys.F7 Then
            ' F7 and F8 go through PerformClick so the same Click handlers run as with the mouse,
            ' including btnOK's dispatch by active tab.
            Me.btnEnde.PerformClick()
            Return True
            ' Funktionstaste   F8    OK/Anzeigen    
            '--------------------------------------
        ElseIf keyData = Keys.F8 Then
            Me.btnOK.PerformClick()
            Return True
            ' alle weiteren Funktionstasten standartmässig behandeln  
            '--------------------------------------------------------
        Else
            ' Every other key is handled by the base form.
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

#End Region

#Region "utcPGM - OK-Button / Anzeigen"

#Region "utcPGM - Page01"

    ''' <summary>
    ''' Reloads page 01: clears both related tables, reads the distinct idents matching the prefix,
    ''' and copies them into dtAnzeige, which the grid shows without rebinding. The status text is
    ''' set in Finally, so the row count is reported even after a failed query.
    ''' </summary>
    Private Sub Anzeigen01()
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable

        Try
            Me.iBS_SetStatusText("Lese Verknüpfungen ein ...")
            ' Lets the status text paint before the blocking query starts.
            System.Windows.Forms.Application.DoEvents()

            ' Child rows are cleared before their parents, so no document row is left pointing at
            ' a removed ident under relation R1.
            dtAnzeigeDokumente.Rows.Clear()
            dtAnzeige.Rows.Clear()

            cmd = New OdbcCommand
            With cmd
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT DISTINCT SDS_IDENT FROM SDS.ORNOGR_API WHERE SDS_IDENT LIKE ?"
                .CommandType = CommandType.Text
                .Parameters.Clear()
                ' Builds the LIKE pattern. An empty prefix gives "I%", which matches every ident
                ' starting with I. The prefix "IBS" gives "IIBS%", because the stored idents carry
                ' an extra leading "I" in front of the archive ident.
                If ucbeVorsatz.Value Is Nothing OrElse ucbeVorsatz.Value.ToString = "" Then
                    .Parameters.Add("SDS_IDENT", Odbc.OdbcType.Char).Value = "I%"
                Else
                    .Parameters.Add("SDS_IDENT", Odbc.OdbcType.Char).Value = "I" & ucbeVorsatz.Value.ToString & "%"
                End If
            End With
            da = New OdbcDataAdapter(cmd)
            da.Fill(dt)

            For Each r As DataRow In dt.Rows
                Dim newr As DataRow = dtAnzeige.NewRow
                newr.Item("SDS_IDENT") = r.Item("SDS_IDENT").ToString.TrimEnd
                ' Mid from position 2 drops the first character, so "IIBS-RNG-17" becomes
                ' "IBS-RNG-17". This is the value the viewer, the reference searches and the
                ' "IBS-BV-"/"IBS-RNG-" prefix checks all use.
                newr.Item("SDS_IDENT_OHNE_I") = Mid(r.Item("SDS_IDENT").ToString.TrimEnd, 2)
                dtAnzeige.Rows.Add(newr)
            Next
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            ' The local table and adapter are only a staging area. Their rows have already been
            ' copied into dtAnzeige, so disposing them does not affect the grid.
            dt.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If cmd IsNot Nothing Then cmd.Dispose()

            Me.iBS_SetStatusText(dtAnzeige.Rows.Count.ToString & " Verknüpfungen gefunden")
        End Try
    End Sub

#End Region

#Region "utcPGM - Page02"

    ''' <summary>
    ''' Reloads page 02: finds attachments whose file name matches the entered pattern, together
    ''' with the link ident reached through the ORNO_ALTX and ORNOGR tables, and copies the rows
    ''' into dt02Anzeige. As on page 01, the count goes to the status bar even after an error.
    ''' </summary>
    Private Sub Anzeigen02()
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable

        Try
            Me.iBS_SetStatusText("Suche Dokument ...")
            System.Windows.Forms.Application.DoEvents()

            dt02Anzeige.Rows.Clear()

            cmd = New OdbcCommand
            With cmd
                .Connection = cnnPGMDBIBS
                ' A CommandTimeout of 0 sets no time limit in ADO.NET, so a broad pattern runs
                ' until the database answers.
                .CommandTimeout = 0
                ' The LEFT JOINs keep attachments that have no link; those rows show empty ONOPID
                ' and ident columns. The match is made against the lowercased file name, while the
                ' entered text is used exactly as typed.
                .CommandText = "SELECT ALTXATTACH.SDS_FILE, " &
                               "       ALTXATTACH.SDS_ATXPID, " &
                               "       ORNOGR.SDS_ONOPID, " &
                               "       ORNOGR_API.SDS_IDENT " &
                               "  FROM SDS.ALTXATTACH " &
                               "  LEFT JOIN SDS.ORNO_ALTX " &
                               "    ON ORNO_ALTX.SDS_ATXPID = ALTXATTACH.SDS_ATXPID " &
                               "  LEFT JOIN SDS.ORNOGR " &
                               "    ON ORNOGR.SDS_ONOPID = ORNO_ALTX.SDS_ONOPID " &
                               "  LEFT JOIN SDS.ORNOGR_API " &
                               "    ON ORNOGR_API.SDS_ONOPID = ORNOGR.SDS_ONOPID " &
                               " WHERE LOWER(ALTXATTACH.SDS_FILE) LIKE ?"
                .CommandType = CommandType.Text
                ' A "*" anywhere makes the text a full pattern and no "%" is appended: "rech*.pdf"
                ' becomes "rech%.pdf". Without "*" the search is a prefix match: "rech" becomes
                ' "rech%".
                If ute02DokumentenName.Text.Contains("*") = True Then
                    .Parameters.Add("SDS_FILE", Odbc.OdbcType.Char).Value = ute02DokumentenName.Text.Replace("*", "%")
                Else
                    .Parameters.Add("SDS_FILE", Odbc.OdbcType.Char).Value = ute02DokumentenName.Text & "%"
                End If
            End With
            da = New OdbcDataAdapter(cmd)
            da.Fill(dt)

            For Each r As DataRow In dt.Rows
                Dim newr As DataRow = dt02Anzeige.NewRow
                newr.Item("ALTXATTACH_SDS_FILE") = GLModule.iBSStr(r.Item("SDS_FILE")).TrimEnd
                newr.Item("ALTXATTACH_SDS_ATXPID") = GLModule.iBSStr(r.Item("SDS_ATXPID")).TrimEnd
                newr.Item("ORNOGR_SDS_ONOPID") = GLModule.iBSStr(r.Item("SDS_ONOPID")).TrimEnd
                newr.Item("ORNOGR_API_SDS_IDENT") = GLModule.iBSStr(r.Item("SDS_IDENT")).TrimEnd
                ' Same first-character removal as on page 01. The viewer and reference buttons of
                ' page 02 read this column.
                newr.Item("ORNOGR_API_SDS_IDENT_OHNE_I") = Mid(GLModule.iBSStr(r.Item("SDS_IDENT")).TrimEnd, 2)
                dt02Anzeige.Rows.Add(newr)
            Next
            ' Rebinds the grid to the same table.
            ug02Anzeige.DataSource = dt02Anzeige
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            dt.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If cmd IsNot Nothing Then cmd.Dispose()

            Me.iBS_SetStatusText(dt02Anzeige.Rows.Count.ToString & " Verknüpfungen gefunden")
        End Try
    End Sub

#End Region

#End Region

#Region "DB-Operationen"

    ''' <summary>
    ''' One-time setup called from Load. It adds columns to the tables, probes the database and
    ''' binds both grids, returning False on any failure outside the inner probes. A second call
    ''' would try to add existing columns again, which DataTable rejects.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmd As New OdbcCommand

        Try
            'Invalidate (unhide) the area when you want this behavior
            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent

            'Initialisieren
            ucbeVorsatz.Value = "IBS"

            dtAnzeige.Columns.Add("SDS_IDENT", GetType(String))
            dtAnzeige.Columns.Add("SDS_IDENT_OHNE_I", GetType(String))
            ' A table must belong to dsPGM before the relation below can link it.
            dsPGM.Tables.Add(dtAnzeige)

            dtAnzeigeDokumente.Columns.Add("SDS_IDENT", GetType(String))
            dtAnzeigeDokumente.Columns.Add("SDS_ONOPID", GetType(String))
            dtAnzeigeDokumente.Columns.Add("SDS_FILE", GetType(String))
            dsPGM.Tables.Add(dtAnzeigeDokumente)
            ' By default this relation creates constraints: each parent SDS_IDENT must be unique
            ' and each child ident must match a parent. Anzeigen01 therefore selects DISTINCT, and
            ' both sides are trimmed before use.
            dsPGM.Relations.Add("R1", dtAnzeige.Columns("SDS_IDENT"), dtAnzeigeDokumente.Columns("SDS_IDENT"))


            'Zum Prüfen ob die Tabelle in der DB hinzugefügt wurde
            cmd.Connection = cnnPGMDBIBS

            Try
                ' Probe: if the table can be read, MitFIRECHBU becomes True. Any exception sets it
                ' to False without a report. A successful Fill also gives dtFIRECHBU the table's
                ' columns.
                cmd.CommandText = "SELECT * FROM FIRECHBU WHERE FIRMA = -1"
                cmd.CommandType = CommandType.Text
                ' All three adapters receive this same command object, whose text changes between
                ' probes and which is disposed in Finally. That is why the search methods build a
                ' new command before each Fill.
                daFIRECHBU.SelectCommand = cmd
                daFIRECHBU.Fill(dtFIRECHBU)
                MitFIRECHBU = True
            Catch ex As Exception
                MitFIRECHBU = False
            End Try

            ' Unlike the other two, the FIBUCH probe is not wrapped: if it fails, the outer Catch
            ' reports the error, InitPGM returns False and Load closes the form.
            cmd.CommandText = "SELECT * FROM FIBUCH WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daFIBUCH.SelectCommand = cmd
            daFIBUCH.Fill(dtFIBUCH)

            ' Both probes run before the grids are bound below. Binding raises InitializeLayout,
            ' which reads MitFIRECHBU and MitBV_BUERG to decide whether the reference column is
            ' hidden.
            Try
                cmd.CommandText = "SELECT * FROM BV_BUERG WHERE FIRMA = -1"
                cmd.CommandType = CommandType.Text
                daBV_BUERG.SelectCommand = cmd
                daBV_BUERG.Fill(dtBV_BUERG)
                MitBV_BUERG = True
            Catch ex As Exception
                MitBV_BUERG = False
            End Try

            'DataSource
            ugZuordnung.DataSource = dtAnzeige

            'Für die Anzeige für utcPGM Page02
            dt02Anzeige.Columns.Add("ALTXATTACH_SDS_FILE", GetType(String))
            ' These column names must match the keys that Anzeigen02 writes and that
            ' ug02Anzeige_InitializeLayout configures.
            dt02Anzeige.Columns.Add("ALTXATTACH_SDS_ATXPID", GetType(String))
            dt02Anzeige.Columns.Add("ORNOGR_SDS_ONOPID", GetType(String))
            dt02Anzeige.Columns.Add("ORNOGR_API_SDS_IDENT", GetType(String))
            dt02Anzeige.Columns.Add("ORNOGR_API_SDS_IDENT_OHNE_I", GetType(String))
            'DataSource
            ug02Anzeige.DataSource = dt02Anzeige

            ' Reached only when every step above has run without an unhandled error.
            InitPGM = True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
            InitPGM = False
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Lists in a message box the FIRMA/ID pairs of the BV_BUERG rows whose IDENT_ARCHIV equals the
    ''' given ident, ordered by firm and then ID. Errors are reported and no message box appears.
    ''' </summary>
    Private Sub SuchenBV_BUERG(ByVal ue_ARCHIV_IDENT As String)
        Dim cmd As New OdbcCommand
        Dim str_ERG_DLG As String = ""

        Try
            ' Fill appends, so without this the rows of the previous search would be listed again.
            dtBV_BUERG.Rows.Clear()

            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT FIRMA, ID " &
                              "FROM BV_BUERG " &
                              "WHERE IDENT_ARCHIV = ? " &
                              "ORDER BY FIRMA ASC, ID ASC"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            cmd.Parameters.Add("IDENT_ARCHIV", Odbc.OdbcType.Char).Value = ue_ARCHIV_IDENT
            daBV_BUERG.SelectCommand = cmd
            daBV_BUERG.Fill(dtBV_BUERG)

            If dtBV_BUERG.Rows.Count = 0 Then
                str_ERG_DLG = "Es gibt keine zugeordneteten Bürgschaften."
            Else
                str_ERG_DLG = "Folgende Bürgschaften sind zugeordnet (Firma / ID)" & vbNewLine
                For Each row As DataRow In dtBV_BUERG.Rows
                    ' FIRMA is padded to three digits: FIRMA 7 with ID 1234 gives "007 / 1234". A
                    ' NULL in either column makes the conversion throw, which ends in the Catch.
                    str_ERG_DLG &= vbNewLine & CInt(row.Item("FIRMA")).ToString("000") & " / " & CLng(row.Item("ID"))
                Next
            End If

            MessageBox.Show(str_ERG_DLG, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Collects the invoice references for an ident from two tables, FIRECHBU by IDENT_ARCHIV and
    ''' FIBUCH by TEXT2, and shows both lists in one message box. If neither table has a match, the
    ''' message box shows empty text.
    ''' </summary>
    Private Sub SuchenRNG(ByVal ue_ARCHIV_IDENT As String)
        Dim cmd As OdbcCommand = Nothing
        Dim str_ERG_DLG As String = ""
        Dim i1 As Integer = 0
        Dim i2 As Integer = 0

        Try
            ' Both tables are cleared because Fill appends to existing rows.
            dtFIRECHBU.Rows.Clear()
            dtFIBUCH.Rows.Clear()

            cmd = New OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' Only FIRECHBU rows with ID_LFDNR = 0 are listed, one line per matching FIRMA/ID.
            cmd.CommandText = "SELECT FIRMA, ID " &
                              "FROM FIRECHBU " &
                              "WHERE ID_LFDNR = 0  " &
                              " AND IDENT_ARCHIV = ? " &
                              "ORDER BY FIRMA ASC, ID ASC"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            ' The ident is trimmed before binding. FIRECHBU gets a VarChar parameter here, while
            ' FIBUCH below gets a Char parameter.
            cmd.Parameters.Add("IDENT_ARCHIV", Odbc.OdbcType.VarChar).Value = ue_ARCHIV_IDENT.TrimEnd
            daFIRECHBU.SelectCommand = cmd
            daFIRECHBU.Fill(dtFIRECHBU)

            If dtFIRECHBU.Rows.Count = 0 Then
                i1 = 0
            Else
                i1 = dtFIRECHBU.Rows.Count
                str_ERG_DLG = "Folgende Rechnungen sind in FIRECHBU zugeordnet (Firma / lfd.Nr.)" & vbNewLine
                For Each row As DataRow In dtFIRECHBU.Rows
                    str_ERG_DLG &= vbNewLine & CInt(row.Item("FIRMA")).ToString("000") & " / " & GLModule.iBSLng(row.Item("ID"))
                Next
                str_ERG_DLG &= vbNewLine
            End If
            ' The first command is disposed before the variable is reused, so the Finally disposes
            ' only the second one.
            cmd.Dispose()

            cmd = New OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' FIBUCH rows are matched on TEXT2 and restricted to those whose JOURNAL_NR_PR is
            ' NULL.
            cmd.CommandText = "SELECT FIRMA, JOURNAL_NR, BELKR, USER_NR, LFD_NR_USER, SA, KTO " &
                              "FROM FIBUCH " &
                              "WHERE JOURNAL_NR_PR IS NULL  " &
                              " AND TEXT2 = ? " &
                              "ORDER BY FIRMA ASC, SA ASC, KTO ASC, JOURNAL_NR ASC, BELKR ASC, USER_NR ASC, LFD_NR_USER ASC"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            cmd.Parameters.Add("TEXT2", Odbc.OdbcType.Char).Value = ue_ARCHIV_IDENT.TrimEnd
            daFIBUCH.SelectCommand = cmd
            daFIBUCH.Fill(dtFIBUCH)

            If dtFIBUCH.Rows.Count = 0 Then
                i2 = 0
            Else
                i2 = dtFIBUCH.Rows.Count
                str_ERG_DLG &= "Folgende Rechnungen sind in FIBUCH zugeordnet (Firma / Satzart / Konto / JOURNAL_NR / BELKR / USER_NR / LFD_NR_USER)" & vbNewLine
                For Each row As DataRow In dtFIBUCH.Rows
                    ' Example: FIRMA 1, SA "K", KTO 4711, JOURNAL_NR 5, BELKR 2, USER_NR 3,
                    ' LFD_NR_USER 12 gives "001 / K / 4711 / 0005 / 02 / 03 / 0012".
                    str_ERG_DLG &= vbNewLine & CInt(row.Item("FIRMA")).ToString("000") & " / " & GLModule.iBSStr(row.Item("SA")).TrimEnd & " / " & GLModule.iBSLng(row.Item("KTO")) & " / " & GLModule.iBSInt(row.Item("JOURNAL_NR")).ToString("0000") & " / " & GLModule.iBSInt(row.Item("BELKR")).ToString("00") & " / " & GLModule.iBSInt(row.Item("USER_NR")).ToString("00") & " / " & GLModule.iBSInt(row.Item("LFD_NR_USER")).ToString("0000")
                Next
                str_ERG_DLG &= vbNewLine
            End If

            MessageBox.Show(str_ERG_DLG, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

#End Region

#Region "Ereignisse - LOAD & CLOSING"
    '--------------------------------------------------------------------------------------------------
    '--- Name:           GLSDSDIVERS_Load
    '--------------------------------------------------------------------------------------------------
    '--- Beschreibung:   Öffnen der Datenquellen
    '---                 Anzeige initialisieren
    '--------------------------------------------------------------------------------------------------
    '--- Parameter:      sender          Objekt
    '---                 e               Ereignisargumente
    '--------------------------------------------------------------------------------------------------
    '--- Rückgabewert:   -
    '--------------------------------------------------------------------------------------------------
    Private Sub GLSDSDIVERS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shows the F7 shortcut handled in ProcessDialogKey as the tooltip of the Ende button.
        Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")

        '  OPEN DBIBS
        '--------------------------------------------------------------------------------------------------
        Try
            ' A failed Open is not reported here. If the connection cannot be used, the unwrapped
            ' FIBUCH probe in InitPGM fails, InitPGM returns False and the form closes below.
            cnnPGMDBIBS.ConnectionString = EincnnStrgDBIBS
            cnnPGMDBIBS.Open()
        Catch ex As Exception

        End Try

        ' Close (and Dispose when not a dialog) run inside Load when init fails, so the form never becomes usable.
        ' KeineEvents then stays True.
        If Not InitPGM() Then
            Me.Close()
            If Not Me.Modal Then Me.Dispose()
        Else
            ' Focus starts on Ende. Clearing KeineEvents as the last step lets the reset handlers
            ' run from now on.
            btnEnde.Select()

            KeineEvents = False
        End If

    End Sub

    '--------------------------------------------------------------------------------------------------
    '--- Name:           GLSDSDIVERS_FormClosing
    '--------------------------------------------------------------------------------------------------
    '--- Beschreibung:   Schließen der Datenquellen
    '--------------------------------------------------------------------------------------------------
    '--- Parameter:      sender          Objekt
    '---                 e               Ereignisargumente
    '--------------------------------------------------------------------------------------------------
    '--- Rückgabewert:   -
    '--------------------------------------------------------------------------------------------------
    Private Sub GLSDSDIVERS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closes the viewer only if one was opened. A failure is reported but does not stop the
        ' form from closing, and the connection is closed in either case.
        Try
            If SDSViewer_Handle > 0 Then
                Call SDSModule.TELLERIO_CloseViewer(EinSDSHandle, SDSViewer_Handle)
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try

        ' Runs after a failed Load as well. Closing an already closed ADO.NET connection raises no
        ' error.
        cnnPGMDBIBS.Close()
    End Sub

#End Region

#Region "OK oder Ende"
    '--------------------------------------------------------------------------------------------------
    '--- Name:           btnEnde_Click
    '--------------------------------------------------------------------------------------------------
    '--- Beschreibung:   Schließen der Maske
    '--------------------------------------------------------------------------------------------------
    '--- Parameter:      sender          Objekt
    '---                 e               Ereignisargumente
    '--------------------------------------------------------------------------------------------------
    '--- Rückgabewert:   -
    '--------------------------------------------------------------------------------------------------
    Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        'Beenden
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' For a modal form, setting DialogResult already ends it; Close also covers the non-modal
        ' case.
        Me.Close()
    End Sub


    '--------------------------------------------------------------------------------------------------
    '--- Name:           btnOK_Click
    '--------------------------------------------------------------------------------------------------
    '--- Beschreibung:   Startet die Aktion
    '---                 je nach gewählten Kriterien
    '---                 Entsprechende Prozedur aufrufen
    '--------------------------------------------------------------------------------------------------
    '--- Parameter:      sender          Objekt
    '---                 e               Ereignisargumente
    '--------------------------------------------------------------------------------------------------
    '--- Rückgabewert:   -
    '--------------------------------------------------------------------------------------------------
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Tab key "01" runs the ident search and "02" the file search; any other tab does
            ' nothing. A missing active tab throws and is reported.
            Dim strTab As String = utcPGM.ActiveTab.Key

            Select Case strTab
                Case "01"
                    Anzeigen01()
                Case "02"
                    Anzeigen02()
                Case Else
            End Select
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

#End Region

#Region "utcPGM - Page01"
    '--------------------------------------------------------------------------------------------------
    '--- Name:           utcPGM_ActiveTabChanged
    '--------------------------------------------------------------------------------------------------
    '--- Beschreibung:   Anzeige der gewählten Seite zurücksetzen
    '--------------------------------------------------------------------------------------------------
    '--- Parameter:      sender          Objekt
    '---                 e               Ereignisargumente
    '--------------------------------------------------------------------------------------------------
    '--- Rückgabewert:   -
    '--------------------------------------------------------------------------------------------------
    Private Sub utcPGM_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles utcPGM.ActiveTabChanged
        ' Skipped while Load has not finished, so setting up the tabs does not clear anything.
        If KeineEvents Then Exit Sub

        Call iBS_SetStatusText("")

        Try
            ' e.Tab is the tab being entered, so that page starts empty. On page 01, children are
            ' cleared before parents because of relation R1.
            Select Case e.Tab.Key
                Case "01"
                    dtAnzeigeDokumente.Rows.Clear()
                    dtAnzeige.Rows.Clear()
                Case "02"
                    dt02Anzeige.Rows.Clear()
                Case Else
            End Select
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    '--------------------------------------------------------------------------------------------------
    '--- Name:           ugZuordnung_BeforeRowExpanded
    '--------------------------------------------------------------------------------------------------
    '--- Beschreibung:   Einlesen der zugehörenden Dokumente
    '--------------------------------------------------------------------------------------------------
    '--- Parameter:      sender          Objekt
    '---                 e               Ereignisargumente
    '--------------------------------------------------------------------------------------------------
    '--- Rückgabewert:   -
    '--------------------------------------------------------------------------------------------------
    Private Sub ugZuordnung_BeforeRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles ugZuordnung.BeforeRowExpanded
        ' Loads an ident's documents lazily, just before its row opens, by adding them to
        ' dtAnzeigeDokumente so they show through relation R1 as the child band.
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable

        Try
            ' The band check comes first, so ChildBands(0) is read only on top-level rows. A row
            ' that already has children is skipped, so each ident is loaded once until dtAnzeige
            ' is cleared.
            If e.Row.Band.Index <> 0 OrElse
               e.Row.ChildBands(0).Rows.Count > 0 Then
                Exit Sub
            End If

            cmd = New OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' The outer joins return one row even for an ident with no attachment; that row has an
            ' empty SDS_FILE, because DBNull.ToString gives an empty string.
            cmd.CommandText = "SELECT SDS.ORNOGR_API.*, " &
                              "SDS.ALTXATTACH.SDS_FILE " &
                              "FROM SDS.ORNOGR_API " &
                              "LEFT OUTER JOIN SDS.ORNO_ALTX " &
                              "ON SDS.ORNO_ALTX.SDS_ONOPID = ORNOGR_API.SDS_ONOPID " &
                              "LEFT OUTER JOIN SDS.ALTXATTACH " &
                              "ON SDS.ALTXATTACH.SDS_ATXPID = SDS.ORNO_ALTX.SDS_ATXPID " &
                              "WHERE SDS.ORNOGR_API.SDS_IDENT = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            ' The parameter comes from the trimmed ident in the parent row.
            cmd.Parameters.Add("SDS_IDENT", Odbc.OdbcType.Char).Value = e.Row.Cells("SDS_IDENT").Value.ToString
            da = New OdbcDataAdapter(cmd)
            da.Fill(dt)

            For Each r As DataRow In dt.Rows
                Dim newr As DataRow = dtAnzeigeDokumente.NewRow
                ' The ident is trimmed so it equals the parent key exactly, as relation R1
                ' requires.
                newr.Item("SDS_IDENT") = r.Item("SDS_IDENT").ToString.TrimEnd
                newr.Item("SDS_ONOPID") = r.Item("SDS_ONOPID").ToString.TrimEnd
                newr.Item("SDS_FILE") = r.Item("SDS_FILE").ToString.TrimEnd
                dtAnzeigeDokumente.Rows.Add(newr)
            Next

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            dt.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

    '--------------------------------------------------------------------------------------------------
    '--- Name:           ugZuordnung_ClickCellButton
    '--------------------------------------------------------------------------------------------------
    '--- Beschreibung:   Archiv anzeigen bzw. Verweise suchen
    '--------------------------------------------------------------------------------------------------
    '--- Parameter:      sender          Objekt
    '---                 e               Ereignisargumente
    '--------------------------------------------------------------------------------------------------
    '--- Rückgabewert:   -
    '--------------------------------------------------------------------------------------------------
    Private Sub ugZuordnung_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugZuordnung.ClickCellButton
        ' Handles both button columns of page 01. XANZ_ARCHIV opens the viewer and XANZ_VERWEISE
        ' runs the reference search chosen by the ident prefix.
        Try
            If e.Cell.Column.Key.ToUpper = "XANZ_ARCHIV" Then
                ' The viewer receives the ident without its leading character, from
                ' SDS_IDENT_OHNE_I.
                SDSIdent_Archiv = GLModule.iBSStr(e.Cell.Row.Cells("SDS_IDENT_OHNE_I").Value).TrimEnd
                ' The current handle is passed in and the returned one is stored, so FormClosing
                ' always sees the last viewer handle.
                SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(EinSDSHandle, SDSViewer_Handle, SDSIdent_Archiv, 0, 1, 1, 0)
                '                                                                                           Nachnavigation: aus (0)
                '                                                                                           Blättern:       ein (1)
                '                                                                                           Drucken:        ein (1)
                '                                                                                           Solo-Modus:     aus (0)
                SDSModule.TELLERIO_SetViewerTitle(
                    EinSDSHandle,
                    SDSViewer_Handle,
                    Me.Text & " (" & SDSIdent_Archiv & ")")

            ElseIf e.Cell.Column.Key.ToUpper = "XANZ_VERWEISE" Then
                ' A button click can only come from rows that ugZuordnung_InitializeRow left in
                ' button style, that is "IBS-BV-" rows when BV_BUERG exists and "IBS-RNG-" rows
                ' when FIRECHBU exists. The prefix here picks the search.
                If e.Cell.Row.Cells("SDS_IDENT_OHNE_I").Value.ToString.StartsWith("IBS-BV-") Then
                    SuchenBV_BUERG(e.Cell.Row.Cells("SDS_IDENT_OHNE_I").Value.ToString)
                ElseIf e.Cell.Row.Cells("SDS_IDENT_OHNE_I").Value.ToString.StartsWith("IBS-RNG-") Then
                    SuchenRNG(e.Cell.Row.Cells("SDS_IDENT_OHNE_I").Value.ToString)
                End If
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    '--------------------------------------------------------------------------------------------------
    '--- Name:           ugZuordnung_InitializeLayout
    '--------------------------------------------------------------------------------------------------
    '--- Parameter:      sender          Objekt
    '---                 e               Ereignisargumente
    '--------------------------------------------------------------------------------------------------
    '--- Rückgabewert:   -
    '--------------------------------------------------------------------------------------------------
    Private Sub ugZuordnung_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugZuordnung.InitializeLayout
        '-------------------------------------------------------------------
        ' DEFINES UND DECLARES
        '-------------------------------------------------------------------
        'E X I S T E N T E   -   S P A L T E N 
        e.Layout.Bands(0).Columns.Add("XANZ_ARCHIV")
        ' Adds two unbound button columns to band 0. Only band 0 is configured in this handler, so
        ' the document child band keeps its default layout.
        e.Layout.Bands(0).Columns.Add("XANZ_VERWEISE")

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.AllowColSizing = AllowColSizing.Free
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Scrollbars = Scrollbars.Horizontal

        'Sortierung
        e.Layout.Bands(0).SortedColumns.Add("SDS_IDENT", False)

        '-----------------------------------------------------------
        'S P A L T E N   -   konfigurieren 
        '-----------------------------------------------------------
        Dim Spaltenzaehler As Integer
        ' Every column is read-only. In band 0 only the trimmed ident and the two buttons stay
        ' visible; SDS_IDENT is hidden but remains the sort key and a filter target.
        For Each c As UltraGridColumn In e.Layout.Bands(0).Columns
            c.CellActivation = Activation.NoEdit

            Select Case c.Key.ToLower
                Case "sds_ident_ohne_i"
                    c.Header.Caption = "Zuordnung (IDENT_ARCHIV)"
                    ' The button columns are pinned at 25 and ResizeAllColumns fills the grid
                    ' width, so the ident column grows from this width of 1 to take the remaining
                    ' space.
                    c.Width = 1
                    c.Header.Appearance.TextHAlign = HAlign.Left
                    c.CellAppearance.TextHAlign = HAlign.Left
                Case "xanz_archiv"
                    c.Header.Caption = ""
                    c.Width = 25
                    ' Setting MinWidth and MaxWidth to the width keeps the button column at
                    ' exactly 25 during autofit and manual sizing.
                    c.MinWidth = c.Width
                    c.MaxWidth = c.Width
                    c.AllowRowFiltering = DefaultableBoolean.False
                    c.Style = ColumnStyle.Button
                    c.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
                    c.CellButtonAppearance.Image = My.Resources.docs_16
                    c.CellButtonAppearance.TextHAlign = HAlign.Center
                    c.Header.Appearance.TextHAlign = HAlign.Center
                    c.Header.ToolTipText = "Archiv anzeigen"
                Case "xanz_verweise"
                    c.Header.Caption = ""
                    c.Width = 25
                    c.MinWidth = c.Width
                    c.MaxWidth = c.Width
                    c.AllowRowFiltering = DefaultableBoolean.False
                    c.Style = ColumnStyle.Button
                    c.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
                    c.CellButtonAppearance.Image = My.Resources.apps_16
                    c.CellButtonAppearance.TextHAlign = HAlign.Center
                    c.Header.Appearance.TextHAlign = HAlign.Center
                    c.Header.ToolTipText = "Verweise suchen"
                    ' The reference button column is hidden when neither BV_BUERG nor FIRECHBU was
                    ' found in InitPGM.
                    If MitFIRECHBU = True OrElse
                       MitBV_BUERG = True Then
                        'Anzeigen
                    Else
                        c.Hidden = True
                    End If
                Case Else
                    c.Hidden = True
            End Select
        Next

        '-----------------------------------------------------------
        'S P A L T E N  -   P o s i t i o n 
        '-----------------------------------------------------------
        Spaltenzaehler = 0
        ' Visible order: ident at position 0, viewer button at 1, reference button at 2.
        e.Layout.Bands(0).Columns("SDS_IDENT_OHNE_I").Header.VisiblePosition = Spaltenzaehler
        Spaltenzaehler += 1
        e.Layout.Bands(0).Columns("XANZ_ARCHIV").Header.VisiblePosition = Spaltenzaehler
        Spaltenzaehler += 1
        e.Layout.Bands(0).Columns("XANZ_VERWEISE").Header.VisiblePosition = Spaltenzaehler
        Spaltenzaehler += 1

    End Sub

    '--------------------------------------------------------------------------------------------------
    '--- Name:           ugZuordnung_InitializeRow
    '--------------------------------------------------------------------------------------------------
    '--- Parameter:      sender          Objekt
    '---                 e               Ereignisargumente
    '--------------------------------------------------------------------------------------------------
    '--- Rückgabewert:   -
    '--------------------------------------------------------------------------------------------------
    Private Sub ugZuordnung_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugZuordnung.InitializeRow
        ' Runs for each displayed row, but only rows of band 0 carry the button columns.
        Try
            If e.Row.Band.Index = 0 Then
                'Bürgschaft
                If e.Row.Cells("SDS_IDENT_OHNE_I").Value.ToString.StartsWith("IBS-BV-") = True AndAlso
                   MitBV_BUERG = True Then
                    ' The tooltip names the tables that the click will search for this row.
                    e.Row.Cells("XANZ_VERWEISE").ToolTipText = "Verweise in Bürgschaft (BV_BUERG) suchen"
                    'Rechnung
                ElseIf e.Row.Cells("SDS_IDENT_OHNE_I").Value.ToString.StartsWith("IBS-RNG-") = True AndAlso
                    MitFIRECHBU = True Then
                    e.Row.Cells("XANZ_VERWEISE").ToolTipText = "Verweise in Rechnungen (FIRECHBU, FIBUCH) suchen"
                    'Alles andere
                Else
                    ' Switching the cell to Edit style removes its button. Examples are "IBS-BV-5"
                    ' when MitBV_BUERG is False, or any ident with neither prefix; ClickCellButton
                    ' then cannot fire for that row.
                    e.Row.Cells("XANZ_VERWEISE").Style = ColumnStyle.Edit
                End If
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    '--------------------------------------------------------------------------------------------------
    '--- Name:           ucbeVorsatz_ValueChanged
    '--------------------------------------------------------------------------------------------------
    '--- Beschreibung:   Anzeige zurücksetzen
    '--------------------------------------------------------------------------------------------------
    '--- Parameter:      sender          Objekt
    '---                 e               Ereignisargumente
    '--------------------------------------------------------------------------------------------------
    '--- Rückgabewert:   -
    '--------------------------------------------------------------------------------------------------
    Private Sub ucbeVorsatz_ValueChanged(sender As Object, e As EventArgs) Handles ucbeVorsatz.ValueChanged
        ' Skipped until Load has finished, so InitPGM setting the prefix does not clear anything.
        If KeineEvents Then Exit Sub

        Call iBS_SetStatusText("")

        ' A new prefix makes the listed idents stale, so both tables are emptied, children first
        ' because of relation R1.
        dtAnzeigeDokumente.Rows.Clear()
        dtAnzeige.Rows.Clear()
    End Sub

    '--------------------------------------------------------------------------------------------------
    '--- Name:           ugZuordnung_MouseDown
    '--------------------------------------------------------------------------------------------------
    '--- Beschreibung:   Rechten Mausklick merken für reagieren durch den Filter
    '--------------------------------------------------------------------------------------------------
    '--- Parameter:      sender          Objekt
    '---                 e               Ereignisargumente
    '--------------------------------------------------------------------------------------------------
    '--- Rückgabewert:   -
    '--------------------------------------------------------------------------------------------------
    Private Sub ugZuordnung_MouseDown(sender As Object, e As MouseEventArgs) Handles ugZuordnung.MouseDown
        'robuste Lösung
        Try
            ' Only a right click moves the active cell, because that is what the context menu's
            ' Opening check reads.
            If (e.Button <> MouseButtons.Right) Then
                Exit Sub
            End If

            ' The previous active row and cell are cleared first, so a right click outside any
            ' cell leaves no active cell and cmnuFilter01_Opening cancels the menu.
            If ugZuordnung.ActiveRow IsNot Nothing Then
                ugZuordnung.ActiveRow.Selected = False
                ugZuordnung.ActiveRow = Nothing
            End If
            If ugZuordnung.ActiveCell IsNot Nothing Then
                ugZuordnung.ActiveCell.Selected = False
                ugZuordnung.ActiveCell = Nothing
            End If

            ' Hit test: finds the UI element under the pointer and then the cell element that
            ' contains it, if there is one.
            Dim uielem As UIElement = CType(sender, UltraGrid).DisplayLayout.UIElement
            Dim obj As UIElement = uielem.ElementFromPoint(e.Location)

            If obj IsNot Nothing Then
                Dim cell_uielem As CellUIElement = CType(obj.GetAncestor(GetType(CellUIElement)), CellUIElement)
                If cell_uielem IsNot Nothing Then
                    ugZuordnung.ActiveCell = cell_uielem.Cell
                    ' The row comes from the cell context of the element that was hit, and it is
                    ' selected so the user sees which row the menu will act on.
                    ugZuordnung.ActiveRow = CType(cell_uielem.GetContext(GetType(UltraGridCell)), UltraGridCell).Row
                    ugZuordnung.ActiveRow.Selected = True
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Allows the menu only over SDS_IDENT or SDS_ONOPID cells. In band 0 both of these are hidden,
    ''' so in practice these are cells of the document child band.
    ''' </summary>
    Private Sub cmnuFilter01_Opening(sender As Object, e As CancelEventArgs) Handles cmnuFilter01.Opening
        Try
            If ugZuordnung.ActiveCell Is Nothing OrElse
               (ugZuordnung.ActiveCell.Column.Key.ToUpper <> "SDS_IDENT" AndAlso
                ugZuordnung.ActiveCell.Column.Key.ToUpper <> "SDS_ONOPID") Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    Private Sub tsmiFilter01Cell_Click(sender As Object, e As EventArgs) Handles tsmiFilter01Cell.Click
        Try
            ' All filters of band 0 and of the filtered band are removed first, so only one
            ' equality filter on the clicked value is active at a time.
            Dim fBand As UltraGridBand = ugZuordnung.DisplayLayout.Bands(0)
            ' Chooses the band to filter. For a child SDS_IDENT cell, band 0 has a column with
            ' that key, so the filter goes on band 0 and only the parent with that ident stays
            ' visible. SDS_ONOPID is not in band 0, so it is filtered in the child band.
            If Not fBand.Columns.Exists(ugZuordnung.ActiveCell.Column.Key) Then fBand = ugZuordnung.ActiveCell.Band
            ugZuordnung.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
            fBand.ColumnFilters.ClearAllFilters()
            ' A single equality condition on the clicked value, compared as a string. With no
            ' active cell this throws and is reported.
            fBand.ColumnFilters(ugZuordnung.ActiveCell.Column.Key).FilterConditions.Add(FilterComparisionOperator.Equals, ugZuordnung.ActiveCell.Value.ToString)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Exports the page 01 grid to a new workbook, saves it as a temporary .XLS file and opens it
    ''' with the program associated with that extension.
    ''' </summary>
    Private Sub btnArbeitsliste_Click(sender As Object, e As EventArgs) Handles btnArbeitsliste.Click
        Dim currentWorkbook As Workbook = New Workbook()
        Dim currentWorksheet As Worksheet = Nothing
        Dim Startzeit As DateTime = ZeitMarke()
        Dim strZIP_Datei As String

        Try
            ' ExpandAll raises BeforeRowExpanded for each top-level row, so the documents of every
            ' ident are loaded into dtAnzeigeDokumente before the export. CollapseAll restores the
            ' view, and the loaded child rows remain.
            Me.Cursor = Cursors.WaitCursor
            'Bevor etwas exportiert wird alles aufklappen 
            Me.ugZuordnung.Rows.ExpandAll(False)
            'und wieder zuklappen
            Me.ugZuordnung.Rows.CollapseAll(False)

            currentWorksheet = currentWorkbook.Worksheets.Add("Zuordnung_iBS_SDS")
            ' The grid exporter writes the grid's bands into the single worksheet created above.
            Me.xlsAusgabe.Export(Me.ugZuordnung, currentWorksheet)

            ' GetTempFileName creates an empty .tmp file. Only its directory and base name are
            ' reused, with the extension .XLS, and the .tmp file is deleted.
            strZIP_Datei = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(strZIP_Datei)
            strZIP_Datei = IO.Path.GetDirectoryName(strZIP_Datei) & "\" & IO.Path.GetFileNameWithoutExtension(strZIP_Datei) & ".XLS"

            ' Process.Start hands the saved file to the shell, which opens it with the associated
            ' program.
            currentWorkbook.Save(strZIP_Datei)
            Process.Start(strZIP_Datei)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            ' In Finally, so the wait cursor is reset even when export or saving fails.
            currentWorksheet = Nothing
            currentWorkbook = Nothing
            Me.Cursor = Cursors.Default

        End Try
    End Sub

#End Region

#Region "utcPGM - Page02"

    ''' <summary>
    ''' Same buttons as on page 01, but this handler reads the ident from
    ''' ORNOGR_API_SDS_IDENT_OHNE_I and checks the table flags itself.
    ''' </summary>
    Private Sub ug02Anzeige_ClickCellButton(sender As Object, e As CellEventArgs) Handles ug02Anzeige.ClickCellButton
        Try
            If e.Cell.Column.Key.ToUpper = "XANZ_ARCHIV" Then
                SDSIdent_Archiv = GLModule.iBSStr(e.Cell.Row.Cells("ORNOGR_API_SDS_IDENT_OHNE_I").Value).TrimEnd
                SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(EinSDSHandle, SDSViewer_Handle, SDSIdent_Archiv, 0, 1, 1, 0)
                '                                                                                           Nachnavigation: aus (0)
                '                                                                                           Blättern:       ein (1)
                '                                                                                           Drucken:        ein (1)
                '                                                                                           Solo-Modus:     aus (0)
                SDSModule.TELLERIO_SetViewerTitle(
                    EinSDSHandle,
                    SDSViewer_Handle,
                    Me.Text & " (" & SDSIdent_Archiv & ")")

            ElseIf e.Cell.Column.Key.ToUpper = "XANZ_VERWEISE" Then
                ' A reference search runs only when the prefix matches and the matching table was
                ' found; otherwise the click does nothing.
                If e.Cell.Row.Cells("ORNOGR_API_SDS_IDENT_OHNE_I").Value.ToString.StartsWith("IBS-BV-") AndAlso MitBV_BUERG Then
                    SuchenBV_BUERG(e.Cell.Row.Cells("ORNOGR_API_SDS_IDENT_OHNE_I").Value.ToString)
                ElseIf e.Cell.Row.Cells("ORNOGR_API_SDS_IDENT_OHNE_I").Value.ToString.StartsWith("IBS-RNG-") AndAlso MitFIRECHBU Then
                    SuchenRNG(e.Cell.Row.Cells("ORNOGR_API_SDS_IDENT_OHNE_I").Value.ToString)
                End If
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    Private Sub ug02Anzeige_InitializeLayout(
        sender As Object,
        e As InitializeLayoutEventArgs) Handles ug02Anzeige.InitializeLayout

        '-------------------------------------------------------------------
        ' DEFINES UND DECLARES
        '-------------------------------------------------------------------
        'E X I S T E N T E   -   S P A L T E N 
        e.Layout.Bands(0).Columns.Add("XANZ_ARCHIV")
        ' Adds the two unbound button columns to band 0 of the page 02 grid.
        e.Layout.Bands(0).Columns.Add("XANZ_VERWEISE")

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.AllowColSizing = AllowColSizing.Free
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Scrollbars = Scrollbars.Horizontal

        'Sortierung
        e.Layout.Bands(0).SortedColumns.Add("ALTXATTACH_SDS_FILE", False)
        ' Sorts by file name first and then by link ident, both ascending.
        e.Layout.Bands(0).SortedColumns.Add("ORNOGR_API_SDS_IDENT_OHNE_I", False)

        '-----------------------------------------------------------
        'S P A L T E N   -   konfigurieren 
        '----------------------------------------------------------
        Dim Spaltenzaehler As Integer
        For Each c As UltraGridColumn In e.Layout.Bands(0).Columns
            c.CellActivation = Activation.NoEdit

            Select Case c.Key.ToLower
                Case "altxattach_sds_file"
                    c.Header.Caption = "Dateiname"
                    ' The three ID and file columns have fixed widths (250, 150, 150). As on page
                    ' 01, autofit stretches the ident column from its width of 1.
                    c.Width = 250
                    c.MinWidth = c.Width
                    c.MaxWidth = c.Width
                    c.Header.Appearance.TextHAlign = HAlign.Left
                    c.CellAppearance.TextHAlign = HAlign.Left
                Case "altxattach_sds_atxpid"
                    c.Header.Caption = "ALTXATTACH_SDS_ATXPID"
                    c.Width = 150
                    c.MinWidth = c.Width
                    c.MaxWidth = c.Width
                    c.Header.Appearance.TextHAlign = HAlign.Left
                    c.CellAppearance.TextHAlign = HAlign.Left
                Case "ornogr_sds_onopid"
                    c.Header.Caption = "ORNOGR_SDS_ONOPID"
                    c.Width = 150
                    c.MinWidth = c.Width
                    c.MaxWidth = c.Width
                    c.Header.Appearance.TextHAlign = HAlign.Left
                    c.CellAppearance.TextHAlign = HAlign.Left
                Case "ornogr_api_sds_ident_ohne_i"
                    c.Header.Caption = "Zuordnung (IDENT_ARCHIV)"
                    c.Width = 1
                    c.Header.Appearance.TextHAlign = HAlign.Left
                    c.CellAppearance.TextHAlign = HAlign.Left
                Case "xanz_archiv"
                    c.Header.Caption = ""
                    c.Width = 25
                    c.MinWidth = c.Width
                    c.MaxWidth = c.Width
                    c.AllowRowFiltering = DefaultableBoolean.False
                    c.Style = ColumnStyle.Button
                    c.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
                    c.CellButtonAppearance.Image = My.Resources.docs_16
                    c.CellButtonAppearance.TextHAlign = HAlign.Center
                    c.Header.Appearance.TextHAlign = HAlign.Center
                    c.Header.ToolTipText = "Archiv anzeigen"
                Case "xanz_verweise"
                    c.Header.Caption = ""
                    c.Width = 25
                    c.MinWidth = c.Width
                    c.MaxWidth = c.Width
                    c.AllowRowFiltering = DefaultableBoolean.False
                    c.Style = ColumnStyle.Button
                    c.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
                    c.CellButtonAppearance.Image = My.Resources.apps_16
                    c.CellButtonAppearance.TextHAlign = HAlign.Center
                    c.Header.Appearance.TextHAlign = HAlign.Center
                    c.Header.ToolTipText = "Verweise suchen"
                    ' As on page 01, the reference column is hidden when neither BV_BUERG nor
                    ' FIRECHBU was found.
                    If MitFIRECHBU = True OrElse
                       MitBV_BUERG = True Then
                        'Anzeigen
                    Else
                        c.Hidden = True
                    End If
                Case Else
                    ' This hides ORNOGR_API_SDS_IDENT, which has a leading "I"; only the trimmed
                    ' copy is shown.
                    c.Hidden = True
            End Select
        Next

        '-----------------------------------------------------------
        'S P A L T E N  -   P o s i t i o n 
        '----------------------------------------------------------
        Spaltenzaehler = 0
        ' Visible order: file, ATXPID, ONOPID, ident, viewer button, reference button, at
        ' positions 0 to 5.
        e.Layout.Bands(0).Columns("ALTXATTACH_SDS_FILE").Header.VisiblePosition = Spaltenzaehler
        Spaltenzaehler += 1
        e.Layout.Bands(0).Columns("ALTXATTACH_SDS_ATXPID").Header.VisiblePosition = Spaltenzaehler
        Spaltenzaehler += 1
        e.Layout.Bands(0).Columns("ORNOGR_SDS_ONOPID").Header.VisiblePosition = Spaltenzaehler
        Spaltenzaehler += 1
        e.Layout.Bands(0).Columns("ORNOGR_API_SDS_IDENT_OHNE_I").Header.VisiblePosition = Spaltenzaehler
        Spaltenzaehler += 1
        e.Layout.Bands(0).Columns("XANZ_ARCHIV").Header.VisiblePosition = Spaltenzaehler
        Spaltenzaehler += 1
        e.Layout.Bands(0).Columns("XANZ_VERWEISE").Header.VisiblePosition = Spaltenzaehler
        Spaltenzaehler += 1

    End Sub

#End Region

End Class
