' Runs the start-up of the form and configures its type and bank dropdowns. L_START opens two ODBC
' connections, fills the document-type list and loads lookup data through the L_HOLE_* routines.
' It then prepares adapters with generated insert/update/delete commands for three tables, fills
' the printer list, applies colours and enables or disables the DMS, ZUGFeRD and XRechnung options
' by customer, user and company name. The shared flag StartMerker is True while start-up assigns
' control values, so the ValueChanged handlers of H_TYP and DD_BKR return at once instead of
' reloading the list. The InitializeLayout handlers reduce each dropdown grid to its single
' visible BEZ column.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Data.Odbc


Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Starten"
    ''' <summary>
    ''' The order of steps matters here: StartMerker is raised before the dropdown values are
    ''' assigned and lowered only just before B_NEU is clicked, so the value assignments in between
    ''' trigger no list reload.
    ''' </summary>
    Private Sub L_START()
        KASOUT.START_INI()
        ' Fonts are set first, before colours and data, so that later per-control settings are not
        ' overwritten.
        L_SCHRIST()
        BAR_Subs.PALAB(Me)
        iBS_SetStatusText("")
        Me.Refresh()
        LetztesProgramm = "KAL380"

        tstb_AUF_LO.BackColor = BAR_Global.HeaderFarbe
        tstb_AUF_MA.BackColor = BAR_Global.HeaderFarbe
        tstb_AUF_TX.BackColor = BAR_Global.HeaderFarbe

        ' While True, H_TYP_ValueChanged and DD_BKR_ValueChanged exit at once, so the assignments
        ' to H_TYP.Value and DD_BKR.Value below run neither L_RK_LIST nor B_NEU.
        StartMerker = True
        UPB.Width = 495

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' A failed Open is only recorded as DollarStatus = -999 and start-up continues; if the
        ' first Open throws, the second connection is not attempted.
        Try
            cnnPGMDBIBS.ConnectionString = cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As System.Exception
            DollarStatus = -999
        End Try

        ' Window title, e.g. Me_Text "Kasse", FIRMA "1" and BEZ_FIRMA "Muster" give "Kasse [1
        ' Muster]".
        Text = Me_Text & " [" & FIRMA & " " & BEZ_FIRMA & "]"

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        PANEL_VOR.Hide()

        ' On screens lower than 850 pixels the form is sized to the screen height minus 50, e.g.
        ' 768 gives 718. Panel1 is anchored without Bottom, so it keeps its height when the form
        ' shrinks.
        If SCREEN_VER < 850 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        ' An in-memory key/label table: H_TYP displays BEZ but its Value is KEY, so all checks
        ' elsewhere compare H_TYP.Value with the letters R, A or W.
        Dim dtMOM As New DataTable
        dtMOM.Columns.Add("KEY", GetType(String))
        dtMOM.Columns.Add("BEZ", GetType(String))

        dtMOM.Rows.Add("R", "Rechnungen")
        dtMOM.Rows.Add("A", "Angebote")
        dtMOM.Rows.Add("W", "Wartesaal")

        H_TYP.DataSource = dtMOM
        H_TYP.DisplayMember = "BEZ"
        H_TYP.ValueMember = "KEY"
        ' This is only a first value; it is replaced by KABRK300_TYP once the lookups are loaded,
        ' and StartMerker keeps both assignments silent.
        H_TYP.Value = "R"

        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H
        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H

        DRUVOR_KOM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        F8.Text = "F8: OK"

        L_HOLE_VG()
        L_HOLE_TE()
        ' The label shows TEZEI on both sides of the dots; e.g. with TEZEI "#" it reads
        ' "Textersetzung [#...#]".
        TEXT_NEU_Label.Text = "Textersetzung [" & TEZEI & "..." & TEZEI & "]"

        L_HOLE_VA()
        L_HOLE_BK()
        ' Both bank dropdowns start on the same KABRK300_BKR value.
        DD_BKR.Value = KABRK300_BKR
        Z_BKR.Value = KABRK300_BKR
        L_HOLE_DV()

        H_TYP.Value = KABRK300_TYP
        L_HOLE_FIBANK()
        L_LESE_FI()
        L_PB_ANZ("AUS", 0)

        ' F5 stays usable only for administrators or when AppVar.LL_MitDesigner is set.
        If ADMINISTRATOR Or AppVar.LL_MitDesigner Then
        Else
            F5.Enabled = False
        End If

        '* Tabellen-Adapterfüllung: Stammdaten lesen
        Dim KASBKRCmd As OdbcCommand = New OdbcCommand

        ' Each of the three tables is read with the filter FIRMA = -1, which gives dtKASBKR the
        ' table's column layout. The adapter needs this SelectCommand before an OdbcCommandBuilder
        ' can derive its other commands.
        KASBKRCmd.Parameters.Clear()
        Try
            KASBKRCmd.Connection = cnnPGMKAIBS
            KASBKRCmd.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = -1"
            KASBKRCmd.CommandType = CommandType.Text
            daKASBKR.SelectCommand = KASBKRCmd
            dtKASBKR = New DataTable
            daKASBKR.Fill(dtKASBKR)
        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            ' On a read error the message goes through GL.Fehlermeldung and the rest of L_START is
            ' skipped, including the reset of StartMerker; H_TYP_Enter also clears the flag later.
            Exit Sub
        Finally
        End Try

        Try
            ' GetInsertCommand(True) and its siblings name the parameters after the source
            ' columns. The commands are assigned explicitly so that the adapter keeps them after
            ' the builder is created.
            cbKASBKR = New Odbc.OdbcCommandBuilder(daKASBKR)
            daKASBKR.InsertCommand = cbKASBKR.GetInsertCommand(True)
            daKASBKR.UpdateCommand = cbKASBKR.GetUpdateCommand(True)
            daKASBKR.DeleteCommand = cbKASBKR.GetDeleteCommand(True)
        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        Dim KABRKOCmd As OdbcCommand = New OdbcCommand

        KABRKOCmd.Parameters.Clear()
        Try
            KABRKOCmd.Connection = cnnPGMKAIBS
            ' Same schema-only read as for KASBKR, here for KABRKO on the same connection.
            KABRKOCmd.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = -1"
            KABRKOCmd.CommandType = CommandType.Text
            daKABRKO.SelectCommand = KABRKOCmd
            dtKABRKO = New DataTable
            daKABRKO.Fill(dtKABRKO)
        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        Try
            cbKABRKO = New Odbc.OdbcCommandBuilder(daKABRKO)
            daKABRKO.InsertCommand = cbKABRKO.GetInsertCommand(True)
            daKABRKO.UpdateCommand = cbKABRKO.GetUpdateCommand(True)
            daKABRKO.DeleteCommand = cbKABRKO.GetDeleteCommand(True)
        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        Dim KABRDACmd As OdbcCommand = New OdbcCommand

        KABRDACmd.Parameters.Clear()
        Try
            KABRDACmd.Connection = cnnPGMKAIBS
            ' Same pattern for KABRDA.
            KABRDACmd.CommandText = "SELECT * FROM KABRDA WHERE FIRMA = -1"
            KABRDACmd.CommandType = CommandType.Text
            daKABRDA.SelectCommand = KABRDACmd
            dtKABRDA = New DataTable
            daKABRDA.Fill(dtKABRDA)
        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        ' This block has only a Finally clause, so an exception from the command builder here
        ' leaves L_START to its caller.
        Try
            cbKABRDA = New Odbc.OdbcCommandBuilder(daKABRDA)
            daKABRDA.InsertCommand = cbKABRDA.GetInsertCommand(True)
            daKABRDA.UpdateCommand = cbKABRDA.GetUpdateCommand(True)
            daKABRDA.DeleteCommand = cbKABRDA.GetDeleteCommand(True)
        Finally
        End Try

        Dim PrintDoc As New System.Drawing.Printing.PrintDocument

        ' The PrinterName of a new PrintDocument is the system default printer and seeds the
        ' fallback below.
        Dim VorPrinter As String = PrintDoc.PrinterSettings.PrinterName
        Dim Druecker As String

        For Each Druecker In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(Druecker)
            ' The system default printer, else the first installed one, is kept as the fallback. With
            ' no printers installed it stays "", and DD_DRU stays empty.
            If VorPrinter = "" Then
                VorPrinter = Druecker
            End If
        Next

        DD_DRU.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_DRU.BackColor = BAR_Global.FARBE_ANZ_H

        ' DD_DRU.Text is only replaced when nothing is shown yet.
        If DD_DRU.Text = "" Then
            DD_DRU.Text = VorPrinter
        End If

        H_TYP.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        H_TYP.Appearance.BackColor = BAR_Global.FARBE_WIF_H
        DD_BKR.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        DD_BKR.Appearance.BackColor = BAR_Global.FARBE_WIF_H
        TEXT_NEU.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        TEXT_NEU.Appearance.BackColor = BAR_Global.FARBE_WIF_H

        H_DATUM.ForeColor = BAR_Global.FARBE_ANZ_V
        H_DATUM.BackColor = BAR_Global.FARBE_ANZ_H
        H_LDATUM.ForeColor = BAR_Global.FARBE_ANZ_V
        H_LDATUM.BackColor = BAR_Global.FARBE_ANZ_H

        SB_VT.ForeColor = BAR_Global.FARBE_ANZ_V
        SB_VT.BackColor = BAR_Global.FARBE_ANZ_H
        SB_VT.Height = 25

        H_UZEI.ForeColor = BAR_Global.FARBE_ANZ_V
        H_UZEI.BackColor = BAR_Global.FARBE_ANZ_H

        BIETER.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BIETER.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        ' Tooltips end up active only when the global TOOLTIP_EIN is on and the menu item tsm_TT
        ' is checked; with TOOLTIP_EIN off, the menu item is unchecked as well.
        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then
                UTOOLTIP.Enabled = False
            End If
        End If

        ' StartMerker is cleared before the click so that B_NEU's handler and later value changes
        ' run normally; any exception from that click is swallowed.
        StartMerker = False

        Try
            B_NEU.PerformClick()
        Catch ex As Exception

        End Try

        ' Without a BAUAKTE value the CB_BA option cannot be used.
        If BAUAKTE = "" Then
            CB_BA.Enabled = False
        End If

        ' The DMS option stays as designed only for customer code "PAP" or the users "demo" and
        ' "service"; every other combination falls through and unchecks and disables CB_DMS.
        If GL.iBSVariable.GLDLLVar.KundenKuerzel = "PAP" Then
            GoTo Weitermachen
        End If

        If BENUTZER = "demo" Then
            GoTo Weitermachen
        End If

        If BENUTZER = "service" Then
            GoTo Weitermachen
        End If

        CB_DMS.Enabled = False
        CB_DMS.Checked = False

Weitermachen:

        RKANZ.Focus()

        Dim _HEUTE As String
        ' The date is rebuilt by character position, so it assumes Today.ToString starts with
        ' dd.MM.yyyy. Characters 6–9 (year), 3–4 (month) and 0–1 (day) give yyyyMMdd.
        _HEUTE = System.DateTime.Today.ToString.Substring(6, 4) & System.DateTime.Today.ToString.Substring(3, 2) & System.DateTime.Today.ToString.Substring(0, 2)

        'ZUGFeRD

        If BENUTZER = "demo" Then
            ' The ZUGFeRD and XRechnung options stay available for user "demo" or when the
            ' lower-cased company name contains one of the listed substrings anywhere in it; every
            ' other case reaches the block that unchecks and disables both.
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("ahornbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("birkenbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("cedernbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("dornbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("eschenbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("fbx") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("fichtenbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("ginsterbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("holunderbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("ilexbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("jasminbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("kieferbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("qtz") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("lärchenbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("mistelbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("nelkenbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("olivenbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("pappelbau") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("vrk") >= 0 Then
            GoTo WeiterMache
        End If

        If BEZ_FIRMA.ToLower.IndexOf("quittenbau") >= 0 Then
            GoTo WeiterMache
        End If

        ' Reached only when none of the checks above jumped to WeiterMache.
        CB_ZUG.Checked = False
        CB_ZUG.Enabled = False
        CB_XRECHNUNG.Checked = False
        CB_XRECHNUNG.Enabled = False

WeiterMache:

        ' GL.iBSStr turns the grid value into a string and Trim removes padding. Only type "A"
        ' changes the Outlook button text; other types keep the designer's text.
        If GL.iBSStr(H_TYP.Value).Trim = "A" Then
            BT_OUTLOOK.Text = Betreffzeile_Angebot
        End If

    End Sub

#End Region

#Region "KALLE"

    ''' <summary>
    ''' Applies the font style to the form's direct controls. A global "Bold" wins, then a checked
    ''' tsm_SCHRIST gives bold, and only a global "Regular" gives regular. Any other value leaves
    ''' the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If BAR_Global.SCHRIST = "Bold" Then
            For Each ct As Control In Me.Controls
                ct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        Else
            If tsm_SCHRIST.Checked Then
                For Each ct As Control In Me.Controls
                    ct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                Next
            Else
                If BAR_Global.SCHRIST = "Regular" Then
                    For Each ct As Control In Me.Controls
                        ct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    Next
                End If
            End If
        End If
    End Sub

#End Region

#Region "Steuerelemente"

#Region "Rechnungstyp"

    ''' <summary>
    ''' Ignored during start-up. Otherwise B_MONAT is usable only for type "R", the list is reloaded
    ''' for the new type, and B_NEU is clicked to start a fresh entry.
    ''' </summary>
    Private Sub H_TYP_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_TYP.ValueChanged
        If StartMerker Then Exit Sub

        If H_TYP.Value = "R" Then
            B_MONAT.Enabled = True
        Else
            B_MONAT.Enabled = False
        End If

        L_RK_LIST()
        B_NEU.PerformClick()

    End Sub
    ''' <summary>
    ''' Entering the type field also ends start-up mode if it is still set, e.g. after L_START
    ''' exited early on an adapter error, so that later value changes are handled again.
    ''' </summary>
    Private Sub H_TYP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_TYP.Enter
        iBS_SetStatusText("Wählen Sie den Typ: Rechnung,...")
        If StartMerker Then
            StartMerker = False
            ichbinzugange = False
        End If
    End Sub

    ''' <summary>
    ''' Shapes the type dropdown into one level and one group T1 without headers or group-by box.
    ''' Only the read-only BEZ column stays visible, 200 wide. Any layout error is reported through
    ''' GL.Fehlermeldung and not rethrown.
    ''' </summary>
    Private Sub H_TYP_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles H_TYP.InitializeLayout
        Try

            '* Root Band
            Dim RB As Infragistics.Win.UltraWinGrid.UltraGridBand
            RB = e.Layout.Bands(0)
            RB.LevelCount = 1

            '* Spaltenköpfe
            RB.GroupHeadersVisible = False
            RB.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            RB.ColHeadersVisible = False

            '################ Layout ###################
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            H_TYP.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            H_TYP.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            '*Hauptband
            Dim cols As Infragistics.Win.UltraWinGrid.ColumnEnumerator
            cols = RB.Columns.GetEnumerator()
            While (cols.MoveNext())
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                col = cols.Current()
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                col.Group = RB.Groups("T1")

                ' Matching uses the lower-cased key, so "BEZ" from dtMOM matches "bez"; every
                ' other column, including KEY, is hidden.
                Select Case col.Key.ToLower
                    Case "bez"
                        col.Header.Caption = ""
                        col.Header.ToolTipText = "Typ: Rechnung... ."
                        col.Width = 200
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                        col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case Else
                        col.Hidden = True
                End Select

            End While

            Dim neueSpalte As Integer

            neueSpalte = 0
            ' Puts BEZ at visible position 0, the first column.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = neueSpalte
            neueSpalte = neueSpalte + 1

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
        End Try
    End Sub

#End Region

#Region "Bankauswahl"

    ''' <summary>
    ''' Ignored during start-up; otherwise ichbinzugange is reset and the list is reloaded for the
    ''' newly chosen bank.
    ''' </summary>
    Private Sub DD_BKR_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_BKR.ValueChanged
        If StartMerker Then Exit Sub
        ichbinzugange = False
        Dim CBIn As String
        CBIn = DD_BKR.Value

        L_RK_LIST()

    End Sub

    ''' <summary>
    ''' Reduces the bank dropdown to its BEZ column, 300 wide, with headers hidden; all other
    ''' columns are hidden and layout errors go to GL.Fehlermeldung.
    ''' </summary>
    Private Sub DD_BKR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_BKR.InitializeLayout
        Try

            '* Root Band
            Dim RB As Infragistics.Win.UltraWinGrid.UltraGridBand
            RB = e.Layout.Bands(0)
            DD_BKR.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_BKR.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            RB.ColHeadersVisible = False


            Dim cols As Infragistics.Win.UltraWinGrid.ColumnEnumerator
            cols = RB.Columns.GetEnumerator()
            While (cols.MoveNext())
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                col = cols.Current()
                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case col.Key.ToLower

                    Case "bez"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 300

                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        col.Hidden = True
                End Select
            End While

            Dim neueSpalte As Integer

            ' -1 plus 1 gives 0, so BEZ becomes the first visible column.
            neueSpalte = -1
            neueSpalte = neueSpalte + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = neueSpalte

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Gives Z_BKR the same single-column layout as DD_BKR, so both bank lists look alike.
    ''' </summary>
    Private Sub Z_BKR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Z_BKR.InitializeLayout
        Try

            '* Root Band
            Dim RB As Infragistics.Win.UltraWinGrid.UltraGridBand
            RB = e.Layout.Bands(0)
            Z_BKR.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Z_BKR.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            RB.ColHeadersVisible = False


            Dim cols As Infragistics.Win.UltraWinGrid.ColumnEnumerator
            cols = RB.Columns.GetEnumerator()
            While (cols.MoveNext())
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
                col = cols.Current()
                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case col.Key.ToLower

                    Case "bez"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 300

                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        col.Hidden = True
                End Select
            End While

            Dim neueSpalte As Integer

            ' As in DD_BKR, BEZ ends up at visible position 0.
            neueSpalte = -1
            neueSpalte = neueSpalte + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = neueSpalte

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
        End Try
    End Sub

#End Region

#End Region

End Class
