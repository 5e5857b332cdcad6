' Sets up and runs a print form: Load calls L_START, which opens two ODBC connections, restores
' earlier choices through the L_HOLE_ routines, fills the printer list, and prepares adapters with
' generated write commands for KABPRZ and KABKOA before an access check based on the company name.
' F5 (designer), F8 (print) and F7/Escape (stop or close) come from buttons, the mouse or keys,
' and both print paths end in L_DRUCKEN with LLDesignerAufrufen set beforehand. The output check
' boxes act as a group in which exactly one target stays checked, and CB_BA can only be enabled
' together with PDF.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Threading

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports CYLARIA.ENTW
Imports UF = GL.UFModule

Partial Public Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Window title, assigned to Me.Text in L_START.
    ''' </summary>
    Private Me_Text As String = "600 - Anlage 4.4 DB Kalkulationsmittellohn [03.03.2024]"

    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    ''' <summary>
    ''' Both connections are opened in L_START and closed in L_ENDE; the KABPRZ and KABKOA adapters
    ''' run on cnnPGMKAIBS.
    ''' </summary>
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    Private cnnPGMKAIBS As New Odbc.OdbcConnection

    Dim x_pos As Integer = 0
    Private y_pos As Integer = 0

    Private daKAVOR As New OdbcDataAdapter
    Private dtKAVOR As New DataTable

    Private daKABPRO As New OdbcDataAdapter
    Private dtKABPRO As New DataTable

    Private daKABPRZ As New OdbcDataAdapter
    Private dtKABPRZ As New DataTable
    Private cbKABPRZ As New OdbcCommandBuilder

    Private daKABPOS As New OdbcDataAdapter
    Private dtKABPOS As New DataTable

    Private daFISTAMM As New OdbcDataAdapter
    Private dtFISTAMM As New DataTable

    Private daGLSL_UST As New OdbcDataAdapter
    Private dtGLSL_UST As New DataTable

    Private BAUAKTE_PROJEKT As String = ""

    ''' <summary>
    ''' True while L_START runs and set to False near its end; an early exit from L_START leaves it
    ''' True.
    ''' </summary>
    Private StartMerker As Boolean = True

    Private LLDRUCK As DataSet = New DataSet

    ''' <summary>
    ''' Set just before L_DRUCKEN runs: True on the F5 and right-click paths, False on the F8 path.
    ''' </summary>
    Private LLDesignerAufrufen As Boolean = False

    Private AktDatumZeit As Date = CDate(Nothing)
    Private Verbindung As Integer = 0

    ''' <summary>
    ''' F7 clears this flag instead of closing the form while it is set.
    ''' </summary>
    Private drucken_aktiv As Boolean = False
    Private AnzahlMarkierterPositionen As Integer = 0

    Private mwst_satz As Decimal = 19

    Private ControlAnz As Integer = 0

    Private DruckVorlage As String = ""

    Public Sub L_START()

        L_SCHRIST()

        Call BAR_Subs.PALAB(Me)

        Call L_PB_ANZ("AUS", 0)

        iBS_SetStatusText("")

        Me.Refresh()

        StartMerker = True

        UPB.Width = 495

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        Try
            ' If either connection fails to open, DollarStatus becomes -999 and start-up carries
            ' on anyway, so the later adapter fills can fail and show their own messages.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        Me.Text = Me_Text

        Call iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' Small screens get a form shorter than the screen, for example 540 becomes 490, and
        ' Panel1 is anchored left, right and top.
        If SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            Me.Height = SCREEN_VER - 50
        End If

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        ' These three run before the printer list is filled, so DD_DRU may already hold a printer
        ' text that the default below must not overwrite.
        L_HOLE_VG()

        L_HOLE_DV()

        L_HOLE_BA()

        Dim pd As New System.Drawing.Printing.PrintDocument
        Dim StandardDrucker As String = pd.PrinterSettings.PrinterName

        ' The system default printer, else the first installed one, is used only if DD_DRU has no
        ' text yet after L_HOLE_VG.
        For Each _printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(_printer)
            If StandardDrucker = "" Then
                StandardDrucker = _printer
            End If
        Next

        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        If DD_DRU.Text = "" Then
            DD_DRU.Text = StandardDrucker
        End If

        Dim myOleDbCommand As New Odbc.OdbcCommand
        myOleDbCommand.Parameters.Clear()

        Try
            myOleDbCommand.Connection = cnnPGMKAIBS
            ' Fills dtKABPRZ with the rows where FIRMA = -1 and, more importantly, gives the
            ' adapter the select command that OdbcCommandBuilder needs to derive its insert,
            ' update and delete commands.
            myOleDbCommand.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            myOleDbCommand.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = myOleDbCommand

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            ' A failure here only shows the message and start-up continues, unlike the KABKOA
            ' block further down.
            ASKText = ""
            UF.PutItemID(ASKText, "T0", "Fehler beim initialisieren der KABPRZ! Tabelle fehlt?")
            UF.PutItemID(ASKText, "T1", "")
            UF.PutItemID(ASKText, "T2", "")
            UF.PutItemID(ASKText, "T3", "")
            UF.PutItemID(ASKText, "T4", "")
            UF.PutItemID(ASKText, "T5", "")
            UF.PutItemID(ASKText, "B0", "OK")
            UF.PutItemID(ASKText, "B1", "")
            UF.PutItemID(ASKText, "B2", "")
            UF.PutItemID(ASKText, "B3", "")
            UF.PutItemID(ASKText, "B4", "")
            UF.PutItemID(ASKText, "B5", "")
            UF.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            Call ASK()
        Finally
        End Try

        Try
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)

            ' Passing True makes the generated parameters use the column names.
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            ASKText = ""
            UF.PutItemID(ASKText, "T0", "Fehler beim CommandBuilderaufbau der KABPRZ! Tabelle fehlt?")
            UF.PutItemID(ASKText, "T1", "")
            UF.PutItemID(ASKText, "T2", "")
            UF.PutItemID(ASKText, "T3", "")
            UF.PutItemID(ASKText, "T4", "")
            UF.PutItemID(ASKText, "T5", "")
            UF.PutItemID(ASKText, "B0", "OK")
            UF.PutItemID(ASKText, "B1", "")
            UF.PutItemID(ASKText, "B2", "")
            UF.PutItemID(ASKText, "B3", "")
            UF.PutItemID(ASKText, "B4", "")
            UF.PutItemID(ASKText, "B5", "")
            UF.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            Call ASK()
        Finally
        End Try

        Dim myOleDbCommand2 As New Odbc.OdbcCommand
        myOleDbCommand2.Parameters.Clear()

        Try
            myOleDbCommand2.Connection = cnnPGMKAIBS
            myOleDbCommand2.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
            myOleDbCommand2.CommandType = CommandType.Text

            daKABKOA.SelectCommand = myOleDbCommand2

            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            ' Unlike KABPRZ, a failure here reports the error and leaves L_START. That skips the
            ' CB_BA setup, the F5 restriction, the reset of StartMerker and the access check.
            Dim meldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKABKOA = New OdbcCommandBuilder(daKABKOA)

            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim meldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' Without a project file (BAUAKTE_PROJEKT) CB_BA stays unchecked and disabled. With one,
        ' it follows the PDF choice that L_HOLE_VG may have restored.
        If BAUAKTE_PROJEKT = "" Then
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

        ' F5 (designer) stays enabled only for administrators or users with the designer option; a
        ' right click on F8 enables it again.
        If AppVar.ADMINISTRATOR = True Or AppVar.LL_MitDesigner = True Then
        Else
            F5.Enabled = False
        End If

        StartMerker = False

        B1_A3_ANZ.Focus()

        ' Rebuilds today's date as yyyyMMdd by taking substrings of the culture-formatted date,
        ' which assumes a dd.MM.yyyy layout, so that the ordinal string comparison below orders by
        ' date.
        Dim HEUTE As String = Date.Today.ToString.Substring(6, 4) & Date.Today.ToString.Substring(3, 2) & Date.Today.ToString.Substring(0, 2)
        ' The access check below is skipped for one user name.
        If AppVar.BENUTZER = "xy" Then

        Else
            ' Access is granted when the lowercased company description contains one of these
            ' substrings. The second substring counts only while HEUTE sorts before the fixed
            ' cutoff. Anyone else sees the message and the form closes while it is still loading.
            If AppVar.BEZ_FIRMA.ToLower.IndexOf("bellefen") >= 0 Then
                Exit Sub
            End If
            If AppVar.BEZ_FIRMA.ToLower.IndexOf("xxxx") >= 0 And HEUTE < "20150228" Then
                Exit Sub
            End If
            If AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then
                Exit Sub
            End If
            ASKText = ""
            UF.PutItemID(ASKText, "T0", "Sie haben für dieses Programm keine Berechtigung oder die Berechtigung ist abgelaufen!")
            UF.PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater!")
            UF.PutItemID(ASKText, "T2", "")
            UF.PutItemID(ASKText, "T3", "")
            UF.PutItemID(ASKText, "T4", "")
            UF.PutItemID(ASKText, "T5", "")
            UF.PutItemID(ASKText, "B0", "OK")
            UF.PutItemID(ASKText, "B1", "")
            UF.PutItemID(ASKText, "B2", "")
            UF.PutItemID(ASKText, "B3", "")
            UF.PutItemID(ASKText, "B4", "")
            UF.PutItemID(ASKText, "B5", "")
            UF.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            Call ASK()

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Changes the font only for the form's direct child controls. Bold wins if SCHRIST is "Bold"
    ''' or the menu item is checked, Regular is used only for "Regular", and any other value leaves
    ''' the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each gefunden_control As System.Windows.Forms.Control In Me.Controls
                gefunden_control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each gefunden_control As System.Windows.Forms.Control In Me.Controls
                gefunden_control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each gefunden_control As System.Windows.Forms.Control In Me.Controls
                gefunden_control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0, FontStyle.Regular)
            Next
        End If

    End Sub

    ''' <summary>
    ''' L_SETZE_VG runs first, while the form is still undisposed; the connections are closed after
    ''' Dispose and before Close.
    ''' </summary>
    Private Sub L_ENDE()

        Call L_SETZE_VG()
        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub

    Private Sub KAL600_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        B1_A3_ANZ.Focus()
    End Sub

    Private Sub KAL600_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

    End Sub


    ''' <summary>
    ''' A modal form cannot stay minimized: the user is told so and the window is put back to
    ''' Normal.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        If Me.Modal = True Then

            If Me.WindowState = FormWindowState.Minimized Then
                ASKText = ""
                UF.PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
                UF.PutItemID(ASKText, "T1", "")
                UF.PutItemID(ASKText, "T2", "")
                UF.PutItemID(ASKText, "T3", "")
                UF.PutItemID(ASKText, "T4", "")
                UF.PutItemID(ASKText, "T5", "")
                UF.PutItemID(ASKText, "B0", "OK")
                UF.PutItemID(ASKText, "B1", "")
                UF.PutItemID(ASKText, "B2", "")
                UF.PutItemID(ASKText, "B3", "")
                UF.PutItemID(ASKText, "B4", "")
                UF.PutItemID(ASKText, "B5", "")
                UF.PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                Call ASK()
                Me.WindowState = FormWindowState.Normal
            End If
        End If

    End Sub

    Private Sub KAL600_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Call L_START()
        ' Translation runs after L_START, so it also covers the texts that L_START has set.
        Call GL.iBSTranslate.iBSTranslateControl(Me)
        B1_A3_ANZ.Focus()
    End Sub

    Private Sub KAL600_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
    End Sub


    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' F5, F8 and F7 or Escape are redirected to their buttons and consumed by returning True.
    ''' Control alone and End are passed on to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = (Keys.Control) Then
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function


    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Enter becomes a Tab only for messages whose LParam equals this fixed value; every other
        ' Enter goes to the base handling.
        If keyData = 13 Then '(= Return-Taste)
            If msg.LParam = 20080415 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


    Private Sub F5_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles F5.MouseDown
        F5.PerformClick()
    End Sub

    ''' <summary>
    ''' Flashes the button, switches to designer mode, and stamps the chosen template before
    ''' printing.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click

        Dim farbe As Color = F5.BackColor

        F5.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F5.BackColor = farbe
        Me.Refresh()

        LLDesignerAufrufen = True

        Try
            'Merken des letzten Laufes
            Dim found() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            Dim LL_Vorlage As New GL.LLKommentar
            Dim LL_DruckKommentar As String = ""
            ' The date is converted to text so that the first 10 characters (date) and 5
            ' characters from index 11 (hours and minutes) can be cut out for the comment stamp.
            ' Any error while writing the comment is ignored and printing still runs.
            Dim Zeitstempel As String = Date.Now
            LL_Vorlage.SchreibeKommentar(DRUCKVORLAGEN & "\" & found(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, "[" & AppVar.BENUTZER & " · " & Zeitstempel.Substring(0, 10) & " · " & Zeitstempel.Substring(11, 5) & "]", LL_DruckKommentar)
        Catch ex As Exception
        End Try
        L_DRUCKEN()
        ' After L_DRUCKEN returns, the flag is cleared and the progress display is switched off.
        drucken_aktiv = False
        L_PB_ANZ("AUS", 0)

    End Sub

    Private Sub F7_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' While printing is active, F7 only clears the flag and leaves the form open.
        If drucken_aktiv = True Then

            drucken_aktiv = False

        Else

            L_ENDE()

        End If

    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        LLDesignerAufrufen = False

        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        L_DRUCKEN()

    End Sub

    ''' <summary>
    ''' A right click enables F5 and takes the designer path, even for users for whom L_START
    ''' disabled it. A left click takes the normal print path, and other buttons do nothing.
    ''' </summary>
    Private Sub F8_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles F8.MouseDown

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                F5.Enabled = True
                LLDesignerAufrufen = True
                F5.PerformClick()
                Exit Sub
            Case Windows.Forms.MouseButtons.Left
            Case Else
                Exit Sub
        End Select

        LLDesignerAufrufen = False
        F8.PerformClick()

    End Sub

    Private Sub tsm_ENDE_Click(sender As System.Object, e As System.EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub

    Private Sub tsb_CALC_Click(sender As System.Object, e As System.EventArgs) Handles tsb_CALC.Click
        Call BAR_Subs.RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Click has already toggled the box, so Checked = False means it was checked before. It is
    ''' checked again, so one output target always stays selected.
    ''' </summary>
    Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click

        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
        Else
            ' Selecting PDF clears every other target. CB_BA is then enabled unless BAUAKTE is
            ' empty.
            CB_DRD.Checked = False
            CB_DRW.Checked = False

            CB_VOR.Checked = False
            CB_EXL.Checked = False

            If BAUAKTE = "" Then
                Exit Sub
            End If

            If CB_PDF.Checked = True Then
                CB_BA.Enabled = True
            Else
                CB_BA.Enabled = False
            End If

        End If

    End Sub

    Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click

        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False

            CB_EXL.Checked = False

            ' With an empty BAUAKTE the handler exits before touching CB_BA, so CB_BA keeps
            ' whatever state it had.
            If BAUAKTE = "" Then
                Exit Sub
            End If

            CB_BA.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Same pattern as CB_PDF_Click: it re-checks itself if clicked while checked, clears every
    ''' other target, and disables CB_BA.
    ''' </summary>
    Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click

        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
        Else
            CB_DRW.Checked = False

            CB_PDF.Checked = False
            CB_VOR.Checked = False

            CB_EXL.Checked = False

            CB_BA.Enabled = False

        End If

    End Sub

    Private Sub CB_DRW_Click(sender As Object, e As EventArgs) Handles CB_DRW.Click

        If CB_DRW.Checked = False Then
            CB_DRW.Checked = True
        Else
            CB_DRD.Checked = False

            CB_PDF.Checked = False
            CB_VOR.Checked = False

            CB_EXL.Checked = False

            CB_BA.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Excel output clears the other four targets and disables CB_BA whether or not BAUAKTE is set.
    ''' </summary>
    Private Sub CB_EXL_Click(sender As Object, e As EventArgs) Handles CB_EXL.Click

        If CB_EXL.Checked = False Then
            CB_EXL.Checked = True
        Else
            CB_PDF.Checked = False
            CB_VOR.Checked = False

            CB_DRD.Checked = False
            CB_DRW.Checked = False

            CB_BA.Enabled = False

        End If

    End Sub

End Class
