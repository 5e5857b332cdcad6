' Runs a print form built on List & Label. On load, L_START checks access, opens the two ODBC
' connections, runs the L_HOLE_ loaders and fills the printer list. F8, F5 and a right click on F8
' all end in L_DRUCKEN. F5 and the right click first set LLDesignerAufrufen to True and F5 stamps
' the template, while F8 sets it to False after checking that grid rows are marked. Comments are
' written into the template file named by the part of DD_DV before "-->". On close, L_SETZE_VG
' writes the output choice, options and window position into the user's KAVOR row, then the
' connections close and the menu is told.
Imports System.ComponentModel
Imports GL
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc

Imports combit.ListLabel27
Imports GL.iBSTranslate
Partial Public Class KAL268
    Inherits CYLARIA.ENTW.iBS.iBSForm
    Dim Me_Text As String = "268 Nachunternehmerleistungen [03.03.2024]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' Used for the KAVOR settings query in L_SETZE_VG. Both connections are opened in L_START and
    ''' closed in KAL268_FormClosed.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim daGLFIRMA As New Odbc.OdbcDataAdapter
    Dim dtGLFIRMA As New DataTable
    ''' <summary>
    ''' Hold the settings row for this form name and user. L_SETZE_VG refills them and builds the
    ''' insert, update and delete commands before writing the row back.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim daKABTL As New Odbc.OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim daKABEKT As New Odbc.OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim dtEKT As New DataTable
    Dim daEKT As New Odbc.OdbcDataAdapter
    Dim dtAUS As New DataTable
    ''' <summary>
    ''' Set from outside the form. When it is empty, L_START unchecks and disables CB_BA; otherwise
    ''' CB_BA follows CB_PDF.
    ''' </summary>
    Public BAUAKTE_PROJEKT As String = ""
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' Lets the Paint handler run its focus step only once, on the first paint.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim LLDRUCK As DataSet = New DataSet
    ''' <summary>
    ''' Set to True on the F5 and right-click paths and to False on the F8 path, each time just
    ''' before L_DRUCKEN is called.
    ''' </summary>
    Public LLDesignerAufrufen As Boolean = False
    Dim Verbindung As String = ""
    Dim Firmenname As String = ""
    ''' <summary>
    ''' While this is True, F7 only clears it instead of closing the form. F5 clears it after
    ''' L_DRUCKEN returns.
    ''' </summary>
    Dim drucken_aktiv As Boolean = False
    Dim ASUMME As Decimal = 0.0
    Dim dtKOPF As New DataTable
    Dim dtPOSITION As New DataTable
    Dim KaVon As String = ""
    Dim KaBis As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Loads the KAVOR row for this form name and user, rewrites entries inside its DRVOR string
    ''' with PutItemID, and saves the row. The row must already exist: with none, Rows(0) throws,
    ''' the catch passes the error to Fehlermeldung, and nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdValidate As New Odbc.OdbcCommand

        cmdValidate.Parameters.Clear()
        Try
#Disable Warning BC42016 ' Impliziter Typ "OdbcCommand".
            cmdValidate.Connection = cnnPGMKAIBS
#Enable Warning BC42016 ' Impliziter Typ "OdbcCommand".
            cmdValidate.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdValidate.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdValidate.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdValidate.CommandType = CommandType.Text
            With daKAVOR
                .SelectCommand = cmdValidate
                dtKAVOR.Clear()
                .Fill(dtKAVOR)
                Dim objCommandBuilder As System.Data.Odbc.OdbcCommandBuilder
                ' The builder derives the write commands from the SELECT, so KAVOR needs a key or
                ' unique column the builder can use. Passing True names the parameters after the
                ' columns.
                objCommandBuilder = New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
                .InsertCommand = objCommandBuilder.GetInsertCommand(True)
                .UpdateCommand = objCommandBuilder.GetUpdateCommand(True)
                .DeleteCommand = objCommandBuilder.GetDeleteCommand(True)
                Dim AUS As String = ""
                AUS = dtKAVOR.Rows(0).Item("DRVOR")
                With dtKAVOR.Rows(0)
                    PutItemID(AUS, "X_POS", Me.Location.X)
                    PutItemID(AUS, "Y_POS", Me.Location.Y)
                    PutItemID(AUS, "DD_DRU", DD_DRU.Text)
                    ' Only the first checked option is stored, tested in the order P, V, D, W, E.
                    ' With none checked, AUSGABE keeps the value read from the row.
                    If CB_PDF.Checked Then
                        PutItemID(AUS, "AUSGABE", "P")
                    ElseIf CB_VOR.Checked Then
                        PutItemID(AUS, "AUSGABE", "V")
                    ElseIf CB_DRD.Checked Then
                        PutItemID(AUS, "AUSGABE", "D")
                    ElseIf CB_DRW.Checked Then
                        PutItemID(AUS, "AUSGABE", "W")
                    ElseIf CB_EXL.Checked Then
                        PutItemID(AUS, "AUSGABE", "E")
                    End If
                    'Extras
                    If tsm_CENTER.Checked Then
                        PutItemID(AUS, "ZENTRIERT", "T")
                    Else
                        PutItemID(AUS, "ZENTRIERT", "F")
                    End If
                    If tsm_SCHRIST.Checked Then
                        PutItemID(AUS, "tsm_SCHRIST", "T")
                    Else
                        PutItemID(AUS, "tsm_SCHRIST", "F")
                    End If
                    If CB_AUS.Checked Then
                        PutItemID(AUS, "CB_AUS", "T")
                    Else
                        PutItemID(AUS, "CB_AUS", "F")
                    End If
                    If CB_NU.Checked Then
                        PutItemID(AUS, "CB_NU", "T")
                    Else
                        PutItemID(AUS, "CB_NU", "F")
                    End If
                    If CB_GP.Checked Then
                        PutItemID(AUS, "CB_GP", "T")
                    Else
                        PutItemID(AUS, "CB_GP", "F")
                    End If
                    ' Stores the whole DD_DV value, including any part after "-->".
                    PutItemID(AUS, "Vorlage", DD_DV.Value)
                    PutItemID(AUS, "DD_DRU", DD_DRU.Text)
                    .Item("DRVOR") = AUS
                    .Item("PROGRAMM") = Me.Name
                    .Item("BENUTZER") = AppVar.BENUTZER
                End With
                ' Writes the row back through the generated UpdateCommand; any failure goes to the
                ' catch.
                .Update(dtKAVOR)
            End With

        Catch EX As Exception
            Dim ST As StackTrace = New StackTrace()
#Disable Warning BC42016 ' Impliziter Typ "ErrorClass".
            Dim EF As Fehlermeldung = New Fehlermeldung(ST, EX, False)
#Enable Warning BC42016 ' Impliziter Typ "ErrorClass".

        Finally
            If Not IsNothing(cmdValidate) Then
                cmdValidate.Dispose()
                cmdValidate = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Start-up sequence, run from Load. The later steps rely on the connections being open and the
    ''' L_HOLE_ loaders having run in this order.
    ''' </summary>
    Sub L_START()
        Dim drucker As String
        ' IndexOf is a substring test, so any entry containing "268", such as "1268", also denies
        ' access. The form closes before any connection opens, and KAL268_FormClosed checks the
        ' same condition so nothing is saved.
        If VerboteneVarianten.IndexOf("268") >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            Me.Close()
            Exit Sub
        End If
        Me.iBS_SetStatusText("")
        Me.Refresh()
        KASOUT.START_INI()
        Call L_SCHRIST()
#Disable Warning BC42016 ' Impliziter Typ "Control".
        Dim Me_CTRL As Control = Me
#Enable Warning BC42016 ' Impliziter Typ "Control".
        PALAB(Me_CTRL)
        UPB.Hide()
        'Tooltip
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        ' A failed open only sets DollarStatus to -999. The L_HOLE_ loaders still run, and the
        ' check after L_HOLE_KA closes the form on any negative status.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch EX As Exception
            DollarStatus = -999
        End Try
        Me.Text = Me_Text
        Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H
        ' When SCREEN_VER is below 555 the height becomes SCREEN_VER - 50, so 540 gives 490.
        ' Panel1 then loses its bottom anchor, so it no longer stretches with the form.
        If SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        L_HOLE_DV()
        L_HOLE_VG()
        L_HOLE_PR()
        L_HOLE_BA()
        L_HOLE_KA()
        If DollarStatus < 0 Then
            Me.Close()
            Exit Sub
        End If
        L_HOLE_KA_ALLE()
        L_HOLE_EKT()
        ' CB_BA can only be enabled when a project is set and PDF output was chosen at start;
        ' otherwise it is unchecked and disabled.
        If BAUAKTE_PROJEKT = "" Then
            CB_BA.Checked = False
            CB_BA.Enabled = False
        Else
            If CB_PDF.Checked Then
                CB_BA.Checked = True
                CB_BA.Enabled = True
            Else
                CB_BA.Checked = False
                CB_BA.Enabled = False
            End If
        End If
        ' F5, the designer button, stays enabled only for administrators or when LL_MitDesigner is
        ' set.
        If AppVar.ADMINISTRATOR = True Or AppVar.LL_MitDesigner Then
        Else
            F5.Enabled = False
        End If
        ' The printer name of a new PrintDocument is the system default printer.
        Dim pd_drucker As New System.Drawing.Printing.PrintDocument
        Dim STANDARD_DRUCKER As String = pd_drucker.PrinterSettings.PrinterName
        For Each drucker In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(drucker)
            ' If no printer has been set by now, the system default printer, else the first installed
            ' one, is used.
            If STANDARD_DRUCKER = "" Then
                STANDARD_DRUCKER = drucker
            End If
        Next
        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H
        ' A printer name already in DD_DRU is kept; only an empty box gets STANDARD_DRUCKER.
        If DD_DRU.Text = "" Then
            DD_DRU.Text = STANDARD_DRUCKER
        End If
        H_DATUM.Appearance.ForeColor = FARBE_ANZ_V
        H_DATUM.Appearance.BackColor = FARBE_ANZ_H
    End Sub
    ''' <summary>
    ''' Changes the font only of the form's direct child controls; nested controls keep theirs. Bold
    ''' is used when SCHRIST is "Bold" or tsm_SCHRIST is checked, Regular only when SCHRIST is
    ''' "Regular", and any other case leaves fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        'SCHRIFT BelegerrstellerDatenbank
        If SCHRIST = "Bold" Then
            For Each Crtl As Control In Me.Controls
                Crtl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked Then
            For Each Crtl As Control In Me.Controls
                Crtl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each Crtl As Control In Me.Controls
                Crtl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub
    ''' <summary>
    ''' On the first paint this clears StartMerker and moves focus to H_DATUM. Every later paint
    ''' returns at once.
    ''' </summary>
    Private Sub KAL268_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then
            Exit Sub
        End If
        StartMerker = False
        H_DATUM.Focus()
    End Sub

    Private Sub KAL268_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()
        ' Runs after L_START, so texts that L_START sets are translated as well.
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Returns early on denied access, matching L_START's early exit. Otherwise it flashes F7,
    ''' saves settings through L_SETZE_VG while cnnPGMKAIBS is still open, then closes the
    ''' connections and calls PGMEnde on the menu. Errors in that last part are ignored.
    ''' </summary>
    Private Sub KAL268_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If VerboteneVarianten.IndexOf("268") >= 0 Then
            Exit Sub
        End If
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Call L_SETZE_VG()
        Try
            ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
            If Not Me.Modal Then Me.Dispose()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
            If Not Me.Modal Then
                If Not AppVar.MENU Is Nothing Then
#Disable Warning BC42016 ' Impliziter Typ "iBSMENU".
                    Dim F1 As iBSMENU = AppVar.MENU
#Enable Warning BC42016 ' Impliziter Typ "iBSMENU".
                    F1.PGMEnde(Me.Name)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Maps F2, F5, F7/Escape and F8 to their buttons. Focusing the button first moves focus off
    ''' the current control, so that control's Leave handler, such as DRUVOR_KOM_Leave, runs before
    ''' the click.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return True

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
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        ' Enter is turned into Tab only when the message's LParam equals 20080415. Any other Enter
        ' goes to the base handling unchanged.
        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Designer path: stamps the selected template file with the user and the time, then calls
    ''' L_DRUCKEN with LLDesignerAufrufen set to True.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        Dim COL As Color
        COL = F5.BackColor
        F5.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F5.BackColor = COL
        LLDesignerAufrufen = True
        '----------------  LL-Designer  ------------------------------------------------
        Try
            Dim VStr As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            Dim LL_Kommentar As New LLKommentar
            Dim LLMeldung As String = ""
            ' The stamp takes the first ten characters and the five from position 11 of the
            ' culture-formatted time. A shorter string makes Substring throw; the empty catch then
            ' skips the stamp, and printing still runs.
            Dim Zeitpunkt As String = CStr(Date.Now)
            LL_Kommentar.SchreibeKommentar(DRUCKVORLAGEN + "\" + VStr(0) & ".LST",
                            GL.iBSVariable.GLDLLVar.LL_LicensingInfo, "[" + AppVar.BENUTZER + " · " + Zeitpunkt.Substring(0, 10) + " · " + Zeitpunkt.Substring(11, 5) + "]", LLMeldung)
        Catch ex As Exception
        End Try

        L_DRUCKEN()
        ' Reset after L_DRUCKEN returns, so a later F7 closes the form.
        drucken_aktiv = False
        L_PB_ANZ("AUS", 0)
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        ' While drucken_aktiv is set, a press only clears it; the form closes on a press when the
        ' flag is already clear.
        If drucken_aktiv Then
            drucken_aktiv = False
            Exit Sub
        Else
            Me.Close()
        End If
    End Sub
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H
        'Nachschauen ob überhaupt marktierte Zeiten vorhanden sind.
        Dim EKT_MARK As Int32 = 0
        ' Counts grid rows whose MAR cell is True. Printing goes on only with at least one marked
        ' row.
        For Each Zeile As UltraGridRow In EKANZ.Rows
            If Zeile.Cells("MAR").Value = True Then
                EKT_MARK += 1
            End If

        Next
        If EKT_MARK = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine EKT's zum Drucken markiert!")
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

            Exit Sub
        End If
        LLDesignerAufrufen = False
        L_DRUCKEN()
    End Sub


    Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown
        Select Case e.Button
            ' A right click opens the designer through F5 where L_START left F5 enabled.
            ' Buttons other than left and right do nothing.
            Case MouseButtons.Right
                ' Sets F5's enabled state from the same rights that L_START checks. PerformClick
                ' raises no click on a disabled button, so without rights a right click only sets
                ' the flag.
                F5.Enabled = AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner
                LLDesignerAufrufen = True
                F5.PerformClick()
                Exit Sub
            Case MouseButtons.Left
            Case Else
                Exit Sub
        End Select
        ' A left press sets LLDesignerAufrufen to False and clicks F8.
        LLDesignerAufrufen = False
        F8.PerformClick()
    End Sub
    ''' <summary>
    ''' Hides DD_DV and widens the comment box over its space. For example, a 160-wide box next to a
    ''' 300-wide DD_DV becomes 460 wide and moves to DD_DV's X position.
    ''' </summary>
    Private Sub DRUVOR_KOM_Enter(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Enter
        DD_DV.Hide()
        DRUVOR_KOM.Location = New Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
        LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
        DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Enter, Up and Down move focus to F8, which raises DRUVOR_KOM_Leave and its confirmation
    ''' question. Other keys keep focus in the box.
    ''' </summary>
    Private Sub DRUVOR_KOM_KeyDown(sender As Object, e As KeyEventArgs) Handles DRUVOR_KOM.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                F8.Focus()
            Case Keys.Up
                F8.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.PageDown
            Case Keys.Right
            Case Keys.Left
            Case Keys.End
            Case Keys.Home
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Restores the narrow layout to a fixed X of 339 and a width of 160, then asks whether to
    ''' write the comment, even when the box is empty. Only DollarStatus 1 after ASK writes it into
    ''' the template named by the part of DD_DV before "--&gt;".
    ''' </summary>
    Private Sub DRUVOR_KOM_Leave(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Leave

        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Dim VStr As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        DRUVOR_KOM.Location = New Point(339, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 160
        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" + DRUVOR_KOM.Text + "'")
        PutItemID(ASKText, "T2", "in der Druckvorlage")
        PutItemID(ASKText, "T3", "'" + VStr(0) + "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then
        Else
            Exit Sub
        End If
        Dim LL_Kommentar As New LLKommentar
        Dim LLMeldung As String = ""
        LL_Kommentar.SchreibeKommentar(DRUCKVORLAGEN + "\" + VStr(0) & ".LST",
                        GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, LLMeldung)
    End Sub
    ''' <summary>
    ''' Same confirm-and-write steps as DRUVOR_KOM_Leave, but afterwards it clears the box and
    ''' reloads the template list through L_HOLE_DV.
    ''' </summary>
    Private Sub B_KOMMENTAR_Click(sender As Object, e As EventArgs)
        Dim VStr As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" + DRUVOR_KOM.Text + "'")
        PutItemID(ASKText, "T2", "in der Druckvorlage")
        PutItemID(ASKText, "T3", "'" + VStr(0) + "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then
        Else
            Exit Sub
        End If
        Dim LL_Kommentar As New LLKommentar
        Dim LLMeldung As String = ""
        LL_Kommentar.SchreibeKommentar(DRUCKVORLAGEN + "\" + VStr(0) & ".LST",
                        GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, LLMeldung)
        DRUVOR_KOM.Text = ""
        L_HOLE_DV()
    End Sub
    ''' <summary>
    ''' Closing here raises KAL268_FormClosed, so settings are saved just as when closing with F7.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub


    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
End Class
