' Form for printing the 602 sheet. On Load, L_START opens the two ODBC connections, runs the
' L_HOLE_* loaders, binds the two contact drop-downs and the printer list, and prepares the KABKOA
' and KABPOS tables. It then checks whether this installation may use the program and closes the
' form if not. F5 writes a user and time stamp into the chosen template's .LST file and calls
' L_DRUCKEN. F7 or Escape either clears the drucken_aktiv flag or, when it is not set, runs
' L_ENDE. ProcessDialogKey routes the function keys to their buttons, and each button briefly
' flashes a colour before it acts.
Imports GL

Partial Public Class KAL602
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Assigned to Me.Text in L_START, so this string is the window title.
    ''' </summary>
    Public Me_Text As String = "602 - Anlage 4.2 DB Angaben zur Preisermittlung [03.03.2024]"

    Public AppVar As New AppVariable
    Public AppFarbe As New AppFarben

    Public cnnPGMDBIBS As New Odbc.OdbcConnection
    Public cnnPGMKAIBS As New Odbc.OdbcConnection

    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0

    Public WithEvents daKAVOR As New Odbc.OdbcDataAdapter
    Public WithEvents dtKAVOR As New DataTable

    Public WithEvents daKABPRO As New Odbc.OdbcDataAdapter
    Public WithEvents dtKABPRO As New DataTable

    Public WithEvents daKABPRZ As New Odbc.OdbcDataAdapter
    Public WithEvents dtKABPRZ As New DataTable
    Public WithEvents cbKABPRZ As New Odbc.OdbcCommandBuilder

    Public WithEvents daKABPOS As New Odbc.OdbcDataAdapter
    Public WithEvents dtKABPOS As New DataTable

    Public WithEvents daKABTL As New Odbc.OdbcDataAdapter
    Public WithEvents dtKABTL As New DataTable

    Public WithEvents daKABEKT As New Odbc.OdbcDataAdapter
    Public WithEvents dtKABEKT As New DataTable

    Public WithEvents daFISTAMM As New Odbc.OdbcDataAdapter
    Public WithEvents dtFISTAMM As New DataTable

    Public WithEvents daGLSL_UST As New Odbc.OdbcDataAdapter
    Public WithEvents dtGLSL_UST As New DataTable

    Public BAUAKTE_PROJEKT As String = ""

    ''' <summary>
    ''' True while L_START runs and set to False just before the permission check, so handlers can
    ''' tell start-up from user changes.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim LLDRUCK As New DataSet
    ''' <summary>
    ''' Set to True by F5_Click before L_DRUCKEN runs.
    ''' </summary>
    Dim LLDesignerAufrufen As Boolean = False
    Dim AktDatumZeit As Date = Date.MinValue
    Dim Verbindung As Integer = 0
    ''' <summary>
    ''' F7_Click reads this flag: while it is True, F7 or Escape only clears it instead of closing
    ''' the form. F5_Click resets it after L_DRUCKEN returns.
    ''' </summary>
    Dim drucken_aktiv As Boolean = False
    Dim AnzahlMarkierterPositionen As Integer = 0
    Dim mwst_satz As Decimal = 19
    Dim ControlAnz As Integer = 0
    Dim DruckVorlage As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Start-up sequence called from KAL602_Load. Any failure while loading KABKOA or KABPOS
    ''' reports through GL.Fehlermeldung and leaves the sub early, which skips the check-box setup,
    ''' the F5 restriction and the permission check below.
    ''' </summary>
    Sub L_START()

        ' Runs first so the font choice is applied to the controls before they are filled.
        L_SCHRIST()

        Dim dr As DataRow

        PALAB(Me)
        L_PB_ANZ("AUS", 0)
        iBS_SetStatusText("")
        Me.Refresh()

        StartMerker = True

        UPB.Width = 495

        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed open only sets DollarStatus to -999. Start-up carries on with the remaining
            ' steps.
            DollarStatus = -999
        End Try

        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        ' On short screens the form is shrunk to 50 pixels under the screen height, for example
        ' 540 gives 490. Panel1 is then anchored without Bottom so it keeps its height.
        If BAR_Global.SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = BAR_Global.SCREEN_VER - 50
        End If

        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H

        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H

        L_HOLE_VG()
        L_HOLE_PR()
        L_HOLE_DV()
        L_HOLE_BA()
        L_HOLE_KA()
        KAS210_HOLE_PA()

        'Ansprechpartner---------------------------------------------------------------------------
        dr = dtKABPOA.NewRow
        ' The appended empty row is the selection the two drop-downs start on.
        dtKABPOA.Rows.Add(dr)

        ' DD_NIPA and DD_NUPA share the same DataTable, so both offer the same list, including the
        ' blank row.
        DD_NIPA.DataSource = dtKABPOA
        DD_NIPA.ValueMember = "KEY"
        DD_NIPA.DisplayMember = "BEZEICHNUNG"
        DD_NIPA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_NIPA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        ' Activates the last grid row, which is the blank row just appended, so nothing real is
        ' preselected.
        DD_NIPA.Rows(DD_NIPA.Rows.Count - 1).Activated = True

        DD_NUPA.DataSource = dtKABPOA
        DD_NUPA.ValueMember = "KEY"
        DD_NUPA.DisplayMember = "BEZEICHNUNG"
        DD_NUPA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_NUPA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        DD_NUPA.Rows(DD_NUPA.Rows.Count - 1).Activated = True

        '=====================================================================
        Dim PrtDoc As New Printing.PrintDocument
        Dim Drucker As String
        Dim StdDrucker As String = PrtDoc.PrinterSettings.PrinterName

        ' StdDrucker is the system default printer, else the first installed one. It is used only
        ' if DD_DRU has no text yet.
        For Each Drucker In Printing.PrinterSettings.InstalledPrinters
            ' Each installed printer is offered in DD_DRU.
            DD_DRU.Items.Add(Drucker)

            If StdDrucker = "" Then StdDrucker = Drucker
        Next
        DD_DRU.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_DRU.BackColor = BAR_Global.FARBE_ANZ_H

        If DD_DRU.Text = "" Then DD_DRU.Text = StdDrucker

        '---------------------------------------------------------------------------------------------
        Dim cmdKABKOA As New Odbc.OdbcCommand

        cmdKABKOA.Parameters.Clear()

        Try
            With cmdKABKOA
                .Connection = cnnPGMKAIBS
                ' Only rows with FIRMA = -1 are read. This gives dtKABKOA its column layout for
                ' the command builder below.
                .CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With

            daKABKOA.SelectCommand = cmdKABKOA

            ' A fresh DataTable replaces the field, so a second call of L_START does not mix old
            ' rows into the new fill.
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch myerror As Exception
            Dim myStackTrace As New System.Diagnostics.StackTrace

            Dim myFehler As New GL.Fehlermeldung(myStackTrace, myerror, False, "")

            Exit Sub

        Finally
        End Try

        Try
            ' The builder works from daKABKOA's select command, so that command must be set before
            ' this line. Passing True makes the generated commands name their parameters after the
            ' columns.
            cbKABKOA = New Data.Odbc.OdbcCommandBuilder(daKABKOA)

            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)

        Catch ex As Exception
            Dim myStackTrace As New System.Diagnostics.StackTrace

            Dim myFehler As New GL.Fehlermeldung(myStackTrace, ex, False, "")

            Exit Sub

        Finally
        End Try

        '------------------------KABPOS-------------------------------------------------
        Dim cmdKABPOS As New Odbc.OdbcCommand

        cmdKABPOS.Parameters.Clear()

        Try
            With cmdKABPOS
                .Connection = cnnPGMKAIBS
                ' Same column-layout fill as for KABKOA, but no command builder is attached to
                ' daKABPOS here.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With

            daKABPOS.SelectCommand = cmdKABPOS

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch myerror As Exception
            Dim myStackTrace As New System.Diagnostics.StackTrace

            Dim myFehler As New GL.Fehlermeldung(myStackTrace, myerror, False, "")

            Exit Sub

        Finally
        End Try

        '-------------------------------------------------------------------------------

        If BAUAKTE_PROJEKT = "" Then
            ' CB_BA can only be ticked when a BAUAKTE_PROJEKT is set and CB_PDF is checked. In
            ' every other case it is unticked and disabled.
            CB_BA.Checked = False
            CB_BA.Enabled = False
        Else
            If CB_PDF.Checked = True Then
                CB_BA.Checked = True
                CB_BA.Enabled = True
            Else
                CB_BA.Checked = False
                CB_BA.Enabled = False
            End If
        End If

        If AppVar.ADMINISTRATOR = True Or AppVar.LL_MitDesigner = True Then
        Else
            ' Unless the user is administrator or has the designer right, F5 is disabled.
            ' ProcessDialogKey still calls F5.PerformClick, which does not raise Click on a
            ' disabled button.
            F5.Enabled = False
        End If

        StartMerker = False

        'Zugriffssberechtigung -----------------------------------------------------------------
        Dim Datum As String = Date.Today.ToString.Substring(6, 4) & Date.Today.ToString.Substring(3, 2) & Date.Today.ToString.Substring(0, 2)

        ' Each Exit Sub below lets the form stay open. The user "usr" and certain company-name
        ' substrings are accepted outright.
        If AppVar.BENUTZER = "usr" Then
            Exit Sub
        End If

        If AppVar.BEZ_FIRMA.ToLower.IndexOf("fichtenhof") >= 0 Then
            Exit Sub
        End If

        ' Accepted only while today is before the date in the literal. For example, 20150227 <
        ' 20150228 passes and 20150228 does not.
        If AppVar.BEZ_FIRMA.ToLower.IndexOf("xxxx") >= 0 And Datum < "20150228" Then 'Testversion befristet
            Exit Sub
        End If

        If AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then
            Exit Sub
        Else
            ASKText = ""
            ' Any other company gets a one-button message through ASK and the form is closed.
            PutItemID(ASKText, "T0", "Sie haben für dieses Programm keine Berechtigung oder die Berechtigung ist abgelaufen!")
            PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' Layout for the DD_NIPA drop-down. Only NUMMER, BEZEICHNUNG, KURZ and NEP are shown, and any
    ''' other column is hidden. Errors go to GL.Fehlermeldung instead of being raised.
    ''' </summary>
    Private Sub DD_NIPA_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_NIPA.InitializeLayout
        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_NIPA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_NIPA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False

            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            Dim pos As Integer

            For Each col In band.Columns
                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                ' Keys are compared in lower case, while the ordering below looks columns up by
                ' their upper-case keys.
                Select Case col.Key.ToLower
                    Case "nummer"
                        col.Header.Caption = "Format"
                        col.Width = 30
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "bezeichnung"
                        col.Header.Caption = "Beschreibung"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "kurz"
                        col.Header.Caption = "KURZ"
                        col.Width = 40
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "nep"
                        col.Header.Caption = "NEP"
                        col.Width = 20
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        col.Hidden = True
                End Select
            Next

            ' Starting at -1 and incrementing before each use gives positions 0 to 3, so
            ' BEZEICHNUNG is the leftmost visible column. If any of these keys is absent, the
            ' lookup throws and the catch reports it.
            pos = -1
            pos += 1
            e.Layout.Bands(0).Columns("BEZEICHNUNG").Header.VisiblePosition = pos
            pos += 1
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = pos
            pos += 1
            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = pos
            pos += 1
            e.Layout.Bands(0).Columns("NEP").Header.VisiblePosition = pos

        Catch ex As Exception
            Dim myStackTrace As New System.Diagnostics.StackTrace

            Dim myFehler As GL.Fehlermeldung
            myFehler = New GL.Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as DD_NIPA but without the NEP column, so NEP falls into Case Else and is
    ''' hidden. The visible order is BEZEICHNUNG, NUMMER, KURZ.
    ''' </summary>
    Private Sub DD_NUPA_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_NUPA.InitializeLayout
        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_NUPA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_NUPA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False

            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            Dim pos As Integer

            For Each col In band.Columns
                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                Select Case col.Key.ToLower
                    Case "nummer"
                        col.Header.Caption = "Format"
                        col.Width = 30
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "bezeichnung"
                        col.Header.Caption = "Beschreibung"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "kurz"
                        col.Header.Caption = "KURZ"
                        col.Width = 40
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        col.Hidden = True
                End Select
            Next

            pos = -1
            pos += 1
            e.Layout.Bands(0).Columns("BEZEICHNUNG").Header.VisiblePosition = pos
            pos += 1
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = pos
            pos += 1
            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = pos

        Catch ex As Exception
            Dim myStackTrace As New System.Diagnostics.StackTrace

            Dim myFehler As GL.Fehlermeldung
            myFehler = New GL.Fehlermeldung(myStackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Applies an 8-point font to the form's direct child controls only. SCHRIST = "Bold" or a
    ''' checked tsm_SCHRIST gives bold, and the checked menu item wins over "Regular". With any
    ''' other value the fonts stay as they are.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Calls L_SETZE_VG before the form is disposed and before the connections are closed, so that
    ''' call still runs with an open form and open connections.
    ''' </summary>
    Private Sub L_ENDE()
        L_SETZE_VG()

        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        Me.Close()
    End Sub

    Private Sub KAL602_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        CB_EFB.Focus()
    End Sub

    Private Sub KAL602_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    End Sub

    Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Only applies when the form is shown modally. A minimise attempt then shows a message and
        ' the form is restored to Normal.
        If Not Me.Modal Then Exit Sub

        If Me.WindowState = FormWindowState.Minimized Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub KAL602_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' L_START runs before GL.iBSTranslate.iBSTranslateControl, so that call sees the controls
        ' as L_START has set them up.
        L_START()

        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    Private Sub KAL602_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Same 100 ms colour flash of F7 as in F7_Click, shown once more when the form closes.
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H
    End Sub

    ''' <summary>
    ''' F5, F7/Escape and F8 are turned into button clicks and reported as handled by returning
    ''' True. Control, End and all other keys go on to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Control
            Case Keys.F5
                F5.Focus()
                F5.PerformClick()
                Return True
            Case Keys.F7, Keys.Escape
                F7.Focus()
                F7.PerformClick()
                Return True
            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
                Return True
            Case Keys.End
        End Select

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Return Then
            ' Only a Return message whose LParam has exactly this value is turned into a Tab.
            ' Every other Return is left to the base class.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Clicks on mouse press, so the action starts without waiting for the button release.
    ''' </summary>
    Private Sub F5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles F5.MouseDown
        F5.PerformClick()
    End Sub

    Private Sub F5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.Click
        ' Flashes F5 in F8Farbe for 100 ms. Refresh forces the repaint, since Sleep blocks the UI
        ' thread.
        Dim alteFarbe As Color = F5.BackColor

        F5.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F5.BackColor = alteFarbe
        Me.Refresh()

        LLDesignerAufrufen = True

        Try
            ' DD_DV's value is split at "-->" and the first part is taken as the template's file
            ' name. If no "-->" is present, the whole value is used.
            Dim teile() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

            Dim kommentar As New GL.LLKommentar
            Dim rueckgabe As String = ""
            ' Cut by position from Now's culture text, assuming "dd.MM.yyyy HH:mm:ss". For
            ' example, 03.03.2024 14:05:09 gives "03.03.2024" and "14:05" in the stamp.
            Dim jetzt As String = CStr(Now)

            ' Writes the stamp into DRUCKVORLAGEN\<name>.LST. Any exception here is swallowed, so
            ' printing goes ahead even if the stamp could not be written.
            kommentar.SchreibeKommentar(DRUCKVORLAGEN & "\" & teile(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, "[" & AppVar.BENUTZER & " · " & jetzt.Substring(0, 10) & " · " & jetzt.Substring(11, 5) & "]", rueckgabe)
        Catch ex As Exception
        End Try

        L_DRUCKEN()

        ' After L_DRUCKEN returns, the print flag is cleared and the progress display is switched
        ' off.
        drucken_aktiv = False
        L_PB_ANZ("AUS", 0)
    End Sub

    Private Sub F7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub

    Private Sub F7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.Click
        ' F7 is also reached through Escape. While drucken_aktiv is set it only clears the flag,
        ' otherwise L_ENDE closes the form.
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

        If drucken_aktiv Then
            drucken_aktiv = False
        Else
            L_ENDE()
        End If
    End Sub
End Class
