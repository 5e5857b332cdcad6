' Runs a dialog that reserves the next special voucher number (Sonderbeleg) for the current
' company and procedure, BB or FI, and stores it with a chosen short text in GLSONDERBELEG. On
' load it takes the caller's connection or opens its own. InitPGM then fills the voucher-circle
' combo (FI only) and the short-text combo, and in manual mode it reads the allowed year span from
' the company master. Saving checks the year, circle and text, and SpeichernWerte then works out
' the number range, takes the next free number, logs the change to GLTABCHANGE and inserts the row
' through the adapter prepared in InitPGM. The number is left in RausBELEG, and every command the
' dialog issues is given EinTransaction.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Diagnostics
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.IO
Imports System.XML
Imports System.Drawing.Imaging
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl
Imports com.braderio.bb.componentcs
Imports com.braderio.DTA
Imports combit.ListLabel27
Imports com.braderio.Eloix.ClientCS

Partial Public Class GLSonderBeleg
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Preset date whose year is shown in uneJahr. In manual mode InitPGM overwrites it with 1
    ''' January of the last open year, and InitPGM rejects the dialog if it is unset or before 2010.
    ''' </summary>
    Public EinDatum As Date = Nothing                             'Vorbelegung Jahr
    ''' <summary>
    ''' Connection supplied by the caller. When set, the form uses it and FormClosing leaves it
    ''' open; when Nothing, the form opens and closes its own connection.
    ''' </summary>
    Public EinConnection As OdbcConnection = Nothing              'Verbindung zur DB
    ''' <summary>
    ''' Transaction attached to every command and to the adapter insert, and handed to the
    ''' GLTABCHANGE writer. It may be Nothing, in which case the commands run without one.
    ''' </summary>
    Public EinTransaction As OdbcTransaction = Nothing            'Transaktion

    ''' <summary>
    ''' When True, year and voucher circle are editable, the year span is loaded from the company
    ''' master, and btnSpeichern checks the year against that span.
    ''' </summary>
    Public EinManuell As Boolean = False                          'manueller Aufruf, wenn die Belegungsart auf D0 (manuell) steht
    ''' <summary>
    ''' Voucher circle preselected in ucboBELKR when not in manual mode.
    ''' </summary>
    Public EinBELKR As Integer = 0                                'Belegkreis
    ''' <summary>
    ''' Result for the caller: the reserved number after a successful save, and 0 after cancel or
    ''' any failed save.
    ''' </summary>
    Public RausBELEG As Long = 0                                  'neue Belegnummer

    ''' <summary>
    ''' Working connection: either the caller's connection or a new one opened in the load handler
    ''' from the configured connection string.
    ''' </summary>
    Private cnnDBIBS As New OdbcConnection              'Verbindung zur DB

    ''' <summary>
    ''' Adapter loaded in InitPGM with the KTEXT/DEFAULT rows. Only its InsertCommand is set up, so
    ''' Update can only write added rows.
    ''' </summary>
    Private daGLSONDERBELEG As New OdbcDataAdapter      'DataAdapter für die Tabelle GLSONDERBELEG
    ''' <summary>
    ''' Holds the GLSONDERBELEG schema for NewRow. InitPGM clears its rows after reading them, so on
    ''' save it contains only the one new row.
    ''' </summary>
    Private dtGLSONDERBELEG As New DataTable            'DataTable für die Tabelle GLSONDERBELEG

    ''' <summary>
    ''' Source for the short-text combo, with the columns KTEXT (text) and LFDNR (the BELEG value of
    ''' the KTEXT row), used to find the default entry.
    ''' </summary>
    Private dtDaten As New DataTable                    'DT für Kurztext

    ''' <summary>
    ''' Year of the earliest booking date from the company master; the lower bound of the manual
    ''' year check.
    ''' </summary>
    Private ManuellJahrMin As Integer                    'erstes Buchungsjahr
    ''' <summary>
    ''' Year of the current year's end date plus one, so the year after the current one is also
    ''' allowed. For example, an end date in 2024 gives 2025.
    ''' </summary>
    Private ManuellJahrMax As Integer                    'letztes Buchungsjahr

    ''' <summary>
    ''' Starts True and is set to False in the load handler's Finally, whatever the outcome of
    ''' loading.
    ''' </summary>
    Private KeineEvents As Boolean = True

    '+----------------------------------------------------+
    '| NAME :    Function ProcessDialogKey                |
    '|---------------------------+------------------------+
    '| AUFRUF:   allgemein                                |
    '|---------------------------+------------------------+
    '| PARAMETER:  keyData    % keyData                   |
    '|----------------------------------------------------+
    Protected Overrides Function ProcessDialogKey( _
    ByVal keyData As Keys) As Boolean
        ' F1 is consumed and does nothing, so it does not reach the base form.
        If keyData = Keys.F1 Then
            Try

            Catch ex As Exception
            End Try
            Return True
        Else
            ' F7 and Escape both go through the end button, so RausBELEG is reset exactly as on a
            ' click.
            If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
                btnEnde.PerformClick()
                Return True
            Else
                ' F8 and the numeric-keypad plus both trigger save. Focus moves to the button
                ' first, which takes it off the current editor before the click handler reads the
                ' combo and editor values.
                If keyData = Keys.F8 OrElse keyData = Keys.Add Then
                    btnSpeichern.Focus()
                    btnSpeichern.PerformClick()
                    Return True
                Else
                    ' All other keys keep the standard dialog-key handling.
                    Return MyBase.ProcessDialogKey(keyData)
                End If
            End If
        End If
    End Function 'ProcessDialogKey

    '+----------------------------------------------------+
    '| NAME :    Function ProcessCmdKey                   |
    '|---------------------------+------------------------+
    '| AUFRUF:   allgemein                                |
    '|---------------------------+------------------------+
    '| PARAMETER: msg      %   Nachricht                  |
    '|            keyData  %                              |
    '|----------------------------------------------------+
    Protected Overrides Function ProcessCmdKey( _
    ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Enter is turned into Tab only when the message's LParam equals this fixed value. Every
        ' other Enter press reaches the base handling unchanged.
        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function     'ProcessCmdKey

    '+----------------------------------------------------+
    '| NAME :    Function InitPGM                         |
    '|---------------------------+------------------------+
    '| AUFRUF:   allgemein                                |
    '|---------------------------+------------------------+
    '| BESCHREIBUNG: Füllung der Kombos                   |
    '|----------------------------------------------------+
    Private Function InitPGM() As Boolean
        ' CMD is reassigned for each query. Each earlier instance is disposed in place, and the
        ' last one is disposed in Finally.
        Dim CMD As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim sr As StringReader = Nothing
        ' Holds the BELEG number of the default short text, read from the DEFAULT row; 0 means no
        ' default is preselected.
        Dim KTextDEFAULT As Integer = 0

        Try

            ' Manual mode only: unlock the year, load the allowed year span for the procedure and
            ' derive EinDatum from it.
            If EinManuell = True Then
                uneJahr.ReadOnly = False
                uneJahr.TabStop = True

                '----------------------------------------------------------------------
                ' ManuellJAHR von/bis
                '----------------------------------------------------------------------
                Select Case GLDLLVar.VERFAHREN
                    ' For BB there is no voucher circle, so its label and combo are hidden.
                    Case "BB"
                        lblBELKR.Visible = False
                        ucboBELKR.Visible = False
                        '----------------------------------------------------------------------
                        ' Bebu 2000 - VVOR_BEG und LFDJ_END aus Firmenstamm
                        '----------------------------------------------------------------------

                        CMD = New OdbcCommand
                        CMD.Connection = cnnDBIBS
                        CMD.Transaction = EinTransaction
                        CMD.CommandText = "SELECT VVOR_BEG, LFDJ_END FROM BBFIRMA WHERE FIRMA = ?"

                        CMD.CommandType = CommandType.Text
                        CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GLDLLVar.Firma

                        da = New OdbcDataAdapter(CMD)

                        da.Fill(dt)

                        ' Exactly one master row is required. Zero rows, or more than one, stops
                        ' the dialog with a message, and InitPGM returns False so the form closes.
                        If dt.Rows.Count = 1 Then

                            ' For example, VVOR_BEG in 2021 and LFDJ_END in 2024 give the allowed
                            ' years 2021 to 2025.
                            ManuellJahrMin = iBSDate(dt.Rows(0).Item("VVOR_BEG")).Year
                            ManuellJahrMax = iBSDate(dt.Rows(0).Item("LFDJ_END")).Year + 1

                        Else
                            MessageBox.Show("Kein Firmenstammsatz vorhanden!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            Return False
                        End If

                    Case "FI"
                        '----------------------------------------------------------------------
                        ' Finibu 2000 - BEG_VVJAHR und END_JAHR aus Firmenstamm
                        '----------------------------------------------------------------------

                        CMD = New OdbcCommand
                        CMD.Connection = cnnDBIBS
                        CMD.Transaction = EinTransaction
                        CMD.CommandText = "SELECT BEG_VVJAHR, END_JAHR FROM FIFIRMA WHERE FIRMA = ?"

                        CMD.CommandType = CommandType.Text
                        CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GLDLLVar.Firma

                        da = New OdbcDataAdapter(CMD)

                        da.Fill(dt)

                        If dt.Rows.Count = 1 Then

                            ' Same rule as for BB: with BEG_VVJAHR in 2022 and END_JAHR in 2024,
                            ' the manual year may be 2022 to 2025.
                            ManuellJahrMin = iBSDate(dt.Rows(0).Item("BEG_VVJAHR")).Year
                            ManuellJahrMax = iBSDate(dt.Rows(0).Item("END_JAHR")).Year + 1

                        Else
                            MessageBox.Show("Kein Firmenstammsatz vorhanden!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            Return False
                        End If
                    ' Only BB and FI are supported, so any other procedure aborts before anything
                    ' else is loaded.
                    Case Else
                        MessageBox.Show("Für dieses Verfahren sind keine Sonderbelege möglich!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                End Select

                ' ManuellJahrMax minus one is the year of the end date. With the example above
                ' this yields the string 01.01.2024, which the implicit string-to-Date conversion
                ' turns into EinDatum.
                EinDatum = "01.01." & CStr(ManuellJahrMax - 1)

                CMD.Dispose()

            End If

            '----------------------------------------------------------------------
            ' Belegkreis-Kombo
            '----------------------------------------------------------------------
            Select Case GLDLLVar.VERFAHREN
                Case "BB"
                    lblBELKR.Visible = False
                    ucboBELKR.Visible = False

                Case "FI"

                    ' The circle can only be changed in manual mode. Otherwise it is fixed to
                    ' EinBELKR further down.
                    If EinManuell = True Then
                        ucboBELKR.ReadOnly = False
                        ucboBELKR.TabStop = True
                    End If

                    '----------------------------------------------------------------------
                    ' Finibu 2000 - aus FISTAMM
                    '----------------------------------------------------------------------
                    'BELKR aus FISTAMM lesen
                    CMD = New OdbcCommand
                    CMD.Connection = cnnDBIBS
                    CMD.Transaction = EinTransaction

                    ' VWERTE holds XML settings describing each voucher circle, including whether
                    ' it allows special vouchers.
                    CMD.CommandText = "SELECT DATEN FROM FISTAMM WHERE FIRMA = ? " & _
                                                                   "  AND IDENT = 'VWERTE' " & _
                                                                   "  AND SO_NR = 'FIDIBU' " & _
                                                                   "  AND BENUTZER = '*'"

                    CMD.CommandType = CommandType.Text
                    CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GLDLLVar.Firma
                    Dim VWERTE As String = iBSStr(CMD.ExecuteScalar)

                    CMD.Dispose()

                    CMD = New OdbcCommand
                    CMD.Connection = cnnDBIBS
                    CMD.Transaction = EinTransaction

                    ' The BELKR entry holds the circle names, which GetItemID looks up by circle
                    ' number.
                    CMD.CommandText = "SELECT DATEN FROM FISTAMM WHERE FIRMA = ? " & _
                                                                   "  AND IDENT = 'BELKR' " & _
                                                                   "  AND SO_NR = '#' " & _
                                                                   "  AND BENUTZER = '*'"

                    CMD.CommandType = CommandType.Text
                    CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GLDLLVar.Firma
                    Dim BELKR As String = iBSStr(CMD.ExecuteScalar)

                    ' The XML is read into a table. It must supply the SONDERBELEG, BELKR and
                    ' BEZ_BELKR columns, because the loop below reads and writes them by name.
                    Dim tblEE As New DataTable
                    sr = New StringReader(VWERTE)
                    tblEE.ReadXml(sr)

                    'Belegkreis-Bezeichnung einfuegen
                    For Each row As DataRow In tblEE.Rows
                        ' Only circles flagged for special vouchers get a display text: the circle
                        ' number padded to two digits, a dash, and the name from the BELKR entry.
                        ' Circle 5 becomes "05 - " followed by its name.
                        If iBSBool(row("SONDERBELEG")) Then
                            row("BEZ_BELKR") = iBSInt(row("BELKR")).ToString("00") & " - " & GetItemID(BELKR, iBSStr(row("BELKR")))
                        End If
                    Next

                    ' Accepting the edited display texts leaves the table unchanged-state before
                    ' it is bound.
                    tblEE.AcceptChanges()

                    ' The combo binds the table, and this view filter hides circles without the
                    ' special-voucher flag.
                    tblEE.DefaultView.RowFilter = "SONDERBELEG=True"

                    ucboBELKR.DataSource = tblEE
                    ucboBELKR.DisplayMember = "BEZ_BELKR"
                    ucboBELKR.ValueMember = "BELKR"

                Case Else
                    MessageBox.Show("Für dieses Verfahren sind keine Sonderbelege möglich!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
            End Select

            '+----------------------------------------------------+
            '+-Jahr prüfen-----------------------------------------+
            '+----------------------------------------------------+

            If EinDatum <= Nothing OrElse EinDatum < "01.01.2010" Then
                MessageBox.Show("Falsches Jahr [" & EinDatum.ToString("yyyy") & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' In non-manual mode year and circle come from the caller's EinDatum and EinBELKR.
            uneJahr.value = EinDatum.Year
            If EinManuell = False Then
                ucboBELKR.Value = EinBELKR
            End If

            'Daten für GLSONDERBELEG ermitteln
            CMD = New OdbcCommand
            CMD.Connection = cnnDBIBS

            ' Loads the circle-independent configuration rows (BELKR 0): the selectable short
            ' texts (ART KTEXT) and the default marker (ART DEFAULT).
            CMD.CommandText = "SELECT * FROM GLSONDERBELEG WHERE FIRMA = ? " & _
                              "  AND VERFAHREN = ? " & _
                              "  AND BELKR = 0 " & _
                              "  AND ART IN ('KTEXT', 'DEFAULT')"

            CMD.CommandType = CommandType.Text
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GLDLLVar.Firma
            CMD.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = GLDLLVar.VERFAHREN

            daGLSONDERBELEG.SelectCommand = CMD
            daGLSONDERBELEG.SelectCommand.Transaction = EinTransaction

            ' The command builder derives the insert statement from the SELECT. Only the insert is
            ' taken, because this dialog only adds rows.
            Dim cbGLSONDERBELEG As New OdbcCommandBuilder(daGLSONDERBELEG)
            daGLSONDERBELEG.InsertCommand = cbGLSONDERBELEG.GetInsertCommand(True)

            daGLSONDERBELEG.Fill(dtGLSONDERBELEG)

            'DEFAULT ermitteln --> Satz ART DEFAULT, Feld KTEXT
            dtGLSONDERBELEG.DefaultView.RowFilter = "ART='DEFAULT'"

            ' The KTEXT field of the DEFAULT row holds the BELEG number of the default text row.
            ' If several DEFAULT rows exist, the first in the view wins.
            If dtGLSONDERBELEG.DefaultView.Count > 0 Then
                KTextDEFAULT = iBSInt(dtGLSONDERBELEG.DefaultView(0)("KTEXT"))
            End If

            'Filter löschen
            dtGLSONDERBELEG.DefaultView.RowFilter = ""

            'DataTable für Kurztext erweitern
            dtDaten.Columns.Add("KTEXT", GetType(String))
            dtDaten.Columns.Add("LFDNR", GetType(Integer))

            ' Only KTEXT rows with non-blank text become combo entries. Trailing blanks are
            ' trimmed so the saved text matches what is shown.
            For Each row As DataRow In dtGLSONDERBELEG.Rows
                If iBSStr(row("ART")).Trim = "KTEXT" Then
                    If iBSStr(row("KTEXT")).Trim <> "" Then
                        dtDaten.Rows.Add(iBSStr(row("KTEXT")).TrimEnd, iBSInt(row("BELEG")))
                    End If
                End If
            Next

            ' The value member is the text itself, so SpeichernWerte stores the chosen text, not
            ' its number.
            ucboKTEXT.DataSource = dtDaten
            ucboKTEXT.DisplayMember = "KTEXT"
            ucboKTEXT.ValueMember = "KTEXT"

            'Text DEFAULT auswählen
            If KTextDEFAULT > 0 Then
                ' Activating the grid row whose LFDNR matches preselects the default text. For
                ' example, a default of 3 selects the text whose row had BELEG 3.
                For Each row As UltraGridRow In ucboKTEXT.Rows
                    If iBSInt(row.Cells("LFDNR").Value) = KTextDEFAULT Then
                        row.Activated = True
                        Exit For
                    End If
                Next
            End If

            ' Rows.Clear removes the loaded rows instead of marking them deleted, so the later
            ' Update inserts only the new row while the schema is kept.
            dtGLSONDERBELEG.Rows.Clear()

            Return True

        Catch ex As Exception
            ' Any error is reported and InitPGM returns False, which closes the form in the load
            ' handler.
            Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        Finally
            dt.Dispose()
            If da IsNot Nothing Then da.Dispose()
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try

    End Function 'InitPGM

    '+----------------------------------------------------+
    '| NAME :    Function SpeichernWerte                  |
    '|---------------------------+------------------------+
    '| AUFRUF:   allgemein                                |
    '|---------------------------+------------------------+
    '| BESCHREIBUNG:      prüft, ob Daten erfasst werden können, Speicherung aller Daten  |
    '|----------------------------------------------------+
    Private Function SpeichernWerte() As Boolean
        Dim CMD As OdbcCommand = Nothing
        Dim LoBEGINN As Long = 0
        Dim LoENDE As Long = 0
        ' One timestamp for both the creation and the change fields, so both carry the same time.
        Dim dtTimeStamp As DateTime = ZeitMarke()

        Try

            'ersten und letzten Beleg ermitteln
            Select Case GLDLLVar.VERFAHREN
                ' Each year has a block of 999 numbers. For BB in 2024, LoBEGINN = 24 * 1000 + 1 =
                ' 24001 and LoENDE = 24999.
                Case "BB"
                    LoBEGINN = (iBSLng(uneJahr.value) - 2000) * 1000 + 1
                    LoENDE = LoBEGINN + 998
                ' For FI the circle number is built in as well. For 2024 and circle 5, LoBEGINN =
                ' (24 * 100 + 5) * 1000 + 1 = 2405001 and LoENDE = 2405999.
                Case "FI"
                    LoBEGINN = ((iBSLng(uneJahr.value) - 2000) * 100 + iBSInt(ucboBELKR.value)) * 1000 + 1
                    LoENDE = LoBEGINN + 998
            End Select

            'letzte BelegNummer ermitteln (Belegtabelle)

            CMD = New OdbcCommand
            CMD.Connection = cnnDBIBS
            ' The highest existing voucher number at or below the range end. Allocated numbers are
            ' the rows with ART '*', and this dialog inserts its rows the same way.
            CMD.CommandText = "SELECT MAX(BELEG) FROM GLSONDERBELEG WHERE FIRMA = ? " & _
                              "  AND VERFAHREN = ? " & _
                              "  AND ART = '*' " & _
                              "  AND BELKR = ? " & _
                              "  AND BELEG <= ?"
            CMD.CommandType = CommandType.Text
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GLDLLVar.Firma
            CMD.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = GLDLLVar.VERFAHREN
            CMD.Parameters.Add("BELKR", OdbcType.Int).Value = iBSInt(ucboBELKR.Value)
            CMD.Parameters.Add("BELEG", OdbcType.Numeric).Value = LoENDE
            CMD.Transaction = EinTransaction

            ' The next number is the highest found plus one. If the highest belongs to an earlier
            ' block, for example 23999 when the range starts at 24001, the result 24000 is below
            ' the range and is raised to LoBEGINN.
            RausBELEG = iBSLng(CMD.ExecuteScalar) + 1

            If RausBELEG < LoBEGINN Then
                RausBELEG = LoBEGINN
            ElseIf RausBELEG > LoENDE Then
                MessageBox.Show("Die höchste Belegnummer [" & LoENDE.ToString & "] ist erreicht!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If

            ' Builds the reserved-number row from the cleared table's schema. Its primary data are
            ' procedure, circle, number and the chosen text.
            Dim R_GLSONDERBELEG As DataRow = dtGLSONDERBELEG.NewRow

            R_GLSONDERBELEG("FIRMA") = GLDLLVar.Firma
            R_GLSONDERBELEG("VERFAHREN") = GLDLLVar.VERFAHREN
            R_GLSONDERBELEG("ART") = "*"
            R_GLSONDERBELEG("BELKR") = iBSInt(ucboBELKR.Value)
            R_GLSONDERBELEG("BELEG") = RausBELEG
            R_GLSONDERBELEG("KTEXT") = iBSStr(ucboKTEXT.Value)
            R_GLSONDERBELEG("USER_ANL") = GLDLLVar.Benutzer
            R_GLSONDERBELEG("DAT_ANL") = dtTimeStamp
            R_GLSONDERBELEG("USER_AEND") = GLDLLVar.Benutzer
            R_GLSONDERBELEG("DAT_AEND") = dtTimeStamp

            dtGLSONDERBELEG.Rows.Add(R_GLSONDERBELEG)

            'Tabelle GLTABCHANGE füllen
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(GLDLLVar.Firma, GLDLLVar.Benutzer, "EinSonderBeleg", "GLSONDERBELEG", dtGLSONDERBELEG, EinTransaction)

            ' If the insert fails, the added row is discarded and RausBELEG reset, so a retry
            ' starts from a clean table.
            If SchreibeGLSONDERBELEG() = False Then
                RausBELEG = 0
                dtGLSONDERBELEG.RejectChanges()
                Return False
            End If
            Return True

        Catch ex As Exception
            ' Any exception also discards the pending row and clears the result.
            RausBELEG = 0
            dtGLSONDERBELEG.RejectChanges()
            Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        End Try

    End Function 'SpeichernWerte

    '+----------------------------------------------------+
    '| NAME :    Function SchreibeGLSONDERBELEG           |
    '|---------------------------+------------------------+
    '| AUFRUF:   allgemein                                |
    '|---------------------------+------------------------+
    '| BESCHREIBUNG:      Daten in Tabelle GLSONDERBELEG schreiben |
    '|----------------------------------------------------+
    Private Function SchreibeGLSONDERBELEG() As Boolean

        Try

            ' The insert command is bound to the current transaction right before Update.
            daGLSONDERBELEG.InsertCommand.Transaction = EinTransaction
            ' Update inserts every row in Added state, which after InitPGM cleared the table is
            ' just the row from SpeichernWerte.
            daGLSONDERBELEG.Update(dtGLSONDERBELEG)

            Return True

        Catch ex As Exception
            ' Failures are reported here and turned into False. The caller then rolls back the
            ' pending row.
            MessageBox.Show("Einstellungen können nicht erfasst/geändert werden", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try

    End Function 'SchreibeGLSONDERBELEG

    '+----------------------------------------------------+
    '| NAME :    Sub EINSTGEEIN_Load                      |
    '|---------------------------+------------------------+
    '| AUFRUF:   allgemein                                |
    '|---------------------------+------------------------+
    '| BESCHREIBUNG: OEffnen Connection, InitPGM aufrufen, Focus setzen  |
    '|----------------------------------------------------+
    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The outer Try exists only so that KeineEvents is reset in Finally even when loading
        ' fails.
        Try
            Try
                '----------------------------------------------------------------------
                ' Aufruf als Zusatzmodul?
                '----------------------------------------------------------------------
                If Me.Modal = True Then
                Else

                    '----------------------------------------------------------------------
                    ' Wenn kein Zusatzmodul --> evtl. alte Position
                    '----------------------------------------------------------------------
                    If GLDLLVar.MitMenueProgramm Then
                        ' Non-modal instances started from the menu program are placed at the
                        ' stored start position.
                        Me.SetDesktopLocation(StartPosX, StartPosY)
                    End If

                End If

                tipFTaste.SetToolTip(btnEnde, "F7")
                tipFTaste.SetToolTip(btnSpeichern, "F8")

                '----------------------------------------------------------------------
                ' connection öffnen
                '----------------------------------------------------------------------

                If EinConnection IsNot Nothing Then
                    cnnDBIBS = EinConnection
                Else
                    cnnDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
                    cnnDBIBS.Open()
                End If

                ' If initialisation fails the form closes at once. A non-modal instance is also
                ' disposed, while a modal one is left to its caller.
                If InitPGM() = False Then
                    Me.Close()
                    If Not Me.Modal Then Me.Dispose()
                    Exit Sub
                End If

                ' Focus goes to the first field the user can change: the year in manual mode,
                ' otherwise the short text.
                If EinManuell = True Then
                    uneJahr.Select()
                Else
                    ucboKTEXT.Select()
                End If

            Catch ex As Exception
                Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            End Try
        Finally
            ' Reset in Finally, so the flag is False after loading whether or not it succeeded.
            KeineEvents = False
        End Try
    End Sub 'EINSTGEEIN_Load

    '+----------------------------------------------------+
    '| NAME :    Sub EINSTGEEIN_FormClosing               |
    '|---------------------------+------------------------+
    '| AUFRUF:   allgemein                                |
    '|---------------------------+------------------------+
    '| BESCHREIBUNG: schließt Verbindung                  |
    '|----------------------------------------------------+
    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            '----------------------------------------------------------------------
            ' Connections schließen
            '----------------------------------------------------------------------

            If EinConnection Is Nothing Then
                cnnDBIBS.Close()
            End If

        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub 'EINSTGEEIN_FormClosing

    '+----------------------------------------------------+
    '| NAME :    Sub btnEnde_Click                        |
    '|---------------------------+------------------------+
    '| AUFRUF:   allgemein                                |
    '|---------------------------+------------------------+
    '| BESCHREIBUNG: Endebutton, Formular verlassen       |
    '|----------------------------------------------------+
    Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnde.Click
        Try

            ' Leaving without saving always reports 0 as the number.
            RausBELEG = 0

            Me.Close()

        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub 'btnEnde_Click


    '+----------------------------------------------------+
    '| NAME :    Sub btnSpeichern_Click                   |
    '|---------------------------+------------------------+
    '| AUFRUF:   allgemein                                |
    '|---------------------------+------------------------+
    '| BESCHREIBUNG: Speicherbutton, Update des Datensatzes wenn alle Daten eingegeben sind  |
    '|----------------------------------------------------+
    Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSpeichern.Click
        Try
            '01.07.2020, Prüfung ManualJAHR Von/BIS
            If EinManuell = True Then
                ' Manual mode only: the year must lie in the span loaded in InitPGM, for example
                ' 2021 to 2025.
                If iBSInt(uneJahr.Value) < ManuellJahrMin OrElse iBSInt(uneJahr.Value) > ManuellJahrMax Then
                    MessageBox.Show("Bitte ein Jahr zwischen " & ManuellJahrMin & " und " & ManuellJahrMax & " eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    uneJahr.Focus()
                    Exit Sub
                End If
            End If

            '30.03.2021, Finibu mit Belegkreis
            If GLDLLVar.VERFAHREN = "FI" AndAlso ucboBELKR.Value Is Nothing Then
                MessageBox.Show("Bitte einen Belegkreis auswählen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ucboBELKR.Focus()
                Exit Sub
            End If

            ' A short text is required; only texts from the combo list can be chosen.
            If ucboKTEXT.Value Is Nothing Then
                MessageBox.Show("Bitte einen Kurztext auswählen!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ucboKTEXT.Focus()
                Exit Sub
            End If

            ' On success, setting DialogResult closes a modal dialog with OK. On failure the
            ' dialog stays open and RausBELEG is 0.
            If SpeichernWerte() = True Then
                Me.DialogResult = DialogResult.OK
            End If

        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub 'btnSpeichern_Click

    '+----------------------------------------------------+
    '| NAME :    Sub ucboKTEXT_InitializeLayout           |
    '|---------------------------+------------------------+
    '| AUFRUF:   allgemein                                |
    '|---------------------------+------------------------+
    '| BESCHREIBUNG: Setzen Header unsichtbar             |
    '|----------------------------------------------------+
    Private Sub ucboKTEXT_InitializeLayout( _
    ByVal sender As Object, _
    ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboKTEXT.InitializeLayout
        Try
            ' Both combos share this dropdown layout: silver borders, no headers, and the one
            ' display column auto-sized.
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            e.Layout.Bands(0).ColHeadersVisible = False
            e.Layout.Bands(0).HeaderVisible = False

            'Stil der Zellköpfe
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            ' The list is sorted ascending by text.
            e.Layout.Bands(0).SortedColumns.Add("KTEXT", False)

            For Each vColumn As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns

                Select Case vColumn.Key.ToUpper
                    Case "KTEXT"

                        ' The width is first set to the minimum, so the auto-resize to the visible
                        ' rows sets it from the content.
                        vColumn.Width = 1
                        vColumn.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
                        vColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        vColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case Else
                        ' Every other column, such as LFDNR, is hidden.
                        vColumn.Hidden = True
                End Select

            Next

            'Fdorsariardnung (aufsteigend)
            Dim VisPos As Integer = 0


            ' The display column is placed first.
            e.Layout.Bands(0).Columns("KTEXT").Header.VisiblePosition = VisPos
            VisPos += 1


        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub 'ucboKTEXT_InitializeLayout


    '+----------------------------------------------------+
    '| NAME :    Sub ucboBELKR_InitializeLayout           |
    '|---------------------------+------------------------+
    '| AUFRUF:   allgemein                                |
    '|---------------------------+------------------------+
    '| BESCHREIBUNG: Setzen Header unsichtbar             |
    '|----------------------------------------------------+
    Private Sub ucboBELKR_InitializeLayout( _
    ByVal sender As Object, _
    ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboBELKR.InitializeLayout

        Try
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            e.Layout.Bands(0).ColHeadersVisible = False
            e.Layout.Bands(0).HeaderVisible = False

            'Stil der Zellköpfe
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            ' Circles are listed ascending by number, while the visible text is BEZ_BELKR.
            e.Layout.Bands(0).SortedColumns.Add("BELKR", False)

            For Each vColumn As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns

                Select Case vColumn.Key.ToUpper
                    Case "BEZ_BELKR"

                        vColumn.Width = 1
                        vColumn.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
                        vColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        vColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case Else
                        ' The numeric BELKR and all other XML columns are hidden. BELKR stays the
                        ' combo value.
                        vColumn.Hidden = True
                End Select
            Next

            'Fdorsariardnung (aufsteigend)
            Dim VisPos As Integer = 0


            ' BELKR is hidden, and this sets its header position to the first slot.
            e.Layout.Bands(0).Columns("BELKR").Header.VisiblePosition = VisPos
            VisPos += 1


        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub 'ucboBELKR_InitializeLayout

 End Class
