' Sets up the calculation form and moves values between data rows and its editor controls. L_START
' runs from the Load handler: it opens both ODBC connections and loads reference data. It then
' prepares an empty KABPOS table with generated write commands and shows either a function choice
' or the main grid. Last, it checks the user and company names to decide whether the form stays
' open. L_KABMED totals a decimal for an OZ from KABMED rows, or from KABKTM rows only when KABMED
' returns none. The remaining helpers map function keys to buttons, convert between DataRow fields
' and combo or numeric editors, and size the progress bar.
Option Explicit On
Option Strict Off

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Friend Class KABNK510
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The total comes back through _rem, which starts at 0, so a failed or empty lookup leaves 0.
    ''' The second query runs only when the first returns no rows at all.
    ''' </summary>
    Public Sub L_KABMED(ByVal _oz As String, ByRef _rem As Decimal)
        _rem = 0

        Dim cmd As New Odbc.OdbcCommand()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the Add calls below must follow the order of
            ' the "?" marks: FIRMA, PROJEKT, PROJEKT, OZ, AKTIV_KZ, MKZ. The repeated parameter
            ' name PROJEKT does not matter for that reason.
            cmd.CommandText = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01 FROM KABMED, KABMEK WHERE KABMEK.FIRMA = ? AND KABMEK.PROJEKT = ? AND KABMED.PROJEKT = ? AND KABMEK.BLATT = KABMED.BLATT AND KABMED.OZ = ? AND KABMEK.AKTIV_KZ = ? AND KABMED.MKZ = ? ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            ' The helper adds the boolean AKTIV_KZ parameter. It has to stay fifth, between OZ and
            ' MKZ, to match the placeholder order.
            DBZugriff.MacheCmdParameterBool(cmd, "AKTIV_KZ", True)
            cmd.Parameters.Add("MKZ", Odbc.OdbcType.Int).Value = 3
            cmd.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmd

            ' dtKABMED is a form field and is replaced on every call, so it always holds the
            ' result of the latest lookup.
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count > 0 Then
                Dim RowsCount As Integer = 0
                For RowsCount = 0 To dtKABMED.Rows.Count - 1
                    ' Rows whose trimmed KZ is "H" or "*" are left out of the sum. For example,
                    ' ERG values 10 (KZ empty), 5 (KZ "H") and 2.5 (KZ empty) give _rem = 12.5.
                    If GLModule.iBSStr(dtKABMED.Rows(RowsCount).Item("KZ")).Trim = "H" Or GLModule.iBSStr(dtKABMED.Rows(RowsCount).Item("KZ")).Trim = "*" Then Continue For
                    _rem = _rem + GLModule.iBSDec(dtKABMED.Rows(RowsCount).Item("ERG"))
                Next
                ' Returning here whenever KABMED produced rows means KABKTM is not read, even if
                ' every row was skipped and _rem stays 0. The Finally block still disposes cmd.
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ErrMsg As New Fehlermeldung(st, ex, False, "")
            ' An exception inside the loop leaves in _rem whatever had been summed before the
            ' failure, and the KABKTM fallback is not tried.
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        Dim cmd1 As New Odbc.OdbcCommand()
        cmd1.Parameters.Clear()

        Try
            cmd1.Connection = cnnPGMKAIBS

            ' Fallback source: KABKTM rows for the same firm, project and OZ with KTR equal to
            ' "0".
            cmd1.CommandText = "SELECT * FROM KABKTM WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND OZ = ? ORDER BY BLATT ASC"
            cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd1.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = "0"
            cmd1.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmd1.CommandType = CommandType.Text
            daKABKTM.SelectCommand = cmd1

            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)
            If dtKABKTM.Rows.Count > 0 Then
                Dim RowsCount As Integer = 0
                For RowsCount = 0 To dtKABKTM.Rows.Count - 1
                    ' The fallback total is the sum of the NEU column over all matching rows.
                    _rem = _rem + GLModule.iBSDec(dtKABKTM.Rows(RowsCount).Item("NEU"))
                Next
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ErrMsg As New Fehlermeldung(st, ex, False, "")

        Finally
            If Not cmd1 Is Nothing Then cmd1.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Startup sequence. The controls and connections must be ready before the reference loads and
    ''' the grid setup that follow.
    ''' </summary>
    Public Sub L_START()

        Dim cmd As Odbc.OdbcCommand

        KASOUT.START_INI()

        L_SCHRIST()

        PALAB(Me)

        ' StartMerker is set back to False further down only on the path through L_ANZ. The early
        ' return of the function-choice branch leaves it True.
        StartMerker = True

        Panel1.Hide()
        UPB.Hide()
        UPB.Width = 250

        B_AUFZU.BackColor = BAR_Global.HeaderFarbe

        ' A connection failure only sets DollarStatus to -999. Startup goes on, and the later
        ' queries fail inside their own Catch blocks.
        Try

            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        OZANZ.Hide()

        OZANZ.Dock = DockStyle.Fill

        Me.Text = Me_Text

        Me.AutoScroll = True

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H


        ' When the screen height is below 1024, the panel is anchored left and right and the form
        ' is made 50 smaller than the screen. For example, a height of 768 gives a form height of
        ' 718.
        If BAR_Global.SCREEN_VER < 1024 Then
            Panel1.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right, System.Windows.Forms.AnchorStyles)

            Me.Height = BAR_Global.SCREEN_VER - 50
        End If

        L_PB_ANZ("AUS", 0)

        L_HOLE_VG()

        L_HOLE_PR()

        KAS210.KAS210_HOLE_PA()

        ' The PART combo shows BEZEICHNUNG and stores KEY as its value.
        PART.DataSource = dtKABPOA
        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"

        cmd = New Odbc.OdbcCommand()
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS

            ' The filter on FIRMA = -1 loads the column structure of KABPOS into dtKABPOS1. The
            ' command builder below needs that structure to generate its commands.
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"

            cmd.CommandType = CommandType.Text
            daKABPOS1.SelectCommand = cmd
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ErrMsg As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            ' Passing True makes the generated commands name their parameters after the columns.
            ' If generation fails, startup stops before Panel1 is shown.
            cbKABPOS1 = New Odbc.OdbcCommandBuilder(daKABPOS1)

            daKABPOS1.InsertCommand = Me.cbKABPOS1.GetInsertCommand(True)
            daKABPOS1.UpdateCommand = Me.cbKABPOS1.GetUpdateCommand(True)
            daKABPOS1.DeleteCommand = Me.cbKABPOS1.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ErrMsg As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        Panel1.Show()

        DRUDAT.Appearance.ForeColor = FARBE_ANZ_V
        DRUDAT.Appearance.BackColor = FARBE_ANZ_H

        Try
            DRUDAT.DateTime = Date.Today
        Catch ex As Exception

        End Try

        ' The NU menu entries appear for one specific user name or for a company name containing a
        ' particular substring.
        If AppVar.BENUTZER = "xy" Then
            tsm_NU.Visible = True
            tss_NU.Visible = True
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("nordevio") >= 0 Then
            tsm_NU.Visible = True
            tss_NU.Visible = True
        End If

        ' For that company, the user picks a function first. DollarStatus is reset to 0 before ASK
        ' so the check below reads only the new answer. A value of 1 shows the normal view through
        ' L_ANZ; any other value opens the NU panel instead.
        If AppVar.BEZ_FIRMA.ToLower.IndexOf("nordevio") >= 0 Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Wahl der Funktion.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nachkalkulation")
            PutItemID(ASKText, "B1", "NU Auswertung")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")

            DollarStatus = 0

            ASK()

            If BAR_Global.DollarStatus = 1 Then
                L_ANZ()
            Else

                L_HOLE_GW()

                iBS_SetStatusText("")

                Me.Refresh()

                PANEL_NU.Location = New Point(0, 0)
                PANEL_NU.Show()
                NUANZ.Hide()
                PANEL_NU.Dock = System.Windows.Forms.DockStyle.Fill

                GB_NU.Visible = True
                F8.Visible = False
                B_AUFZU.Visible = False
                tstb_KA.Visible = False
                ' F8 is hidden on this path, so F7 takes its place.
                F7.Location = New Point(F8.Location.X, F8.Location.Y)

                SOUND("Page_Turn", 0)

                DD_GW.Focus()

                ' Returning here skips both the grid focus and the permission check below.
                Exit Sub
            End If
        Else
            L_ANZ()
        End If

        StartMerker = False

        ' Puts the first grid row's LEME cell into edit mode. If the grid has no rows, the
        ' exception is swallowed and startup continues.
        Try
            OZANZ.Focus()
            Dim ugrow As UltraGridRow
            ugrow = OZANZ.Rows(0)
            OZANZ.ActiveRow = ugrow
            OZANZ.ActiveCell = ugrow.Cells("LEME")
            OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception
        End Try

        Dim AKTDAT As String

        ' Reorders parts of today's date string: characters 6–9, then 3–4, then 0–1. This assumes
        ' a day.month.year layout.
        AKTDAT = (Date.Today.ToString.Substring(6, 4)) & (Date.Today.ToString.Substring(3, 2)) & (Date.Today.ToString.Substring(0, 2))

        ' The listed user and company-name substrings keep the form open. Any other combination
        ' sees the permission message, and the form closes.
        If AppVar.BENUTZER = "xy" Then
            Exit Sub
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("nordevio") >= 0 Then
            Exit Sub
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("talvonex") >= 0 Then
            Exit Sub
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("nordholz") >= 0 Then
            Exit Sub
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("torlemex") >= 0 Then
            Exit Sub
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then
            Exit Sub
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", "Sie haben für dieses Programm 'Nachkalkulation' keine Berechtigung oder die Berechtigung ist abgelaufen!")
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

        BAR_Subs.ASK()

        Me.Close()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Font choice, in priority order: global Bold, then the checked menu item, then global
    ''' Regular. Otherwise fonts are left as they are. Only the form's direct child controls are
    ''' changed; A_PROJEKT is always bold.
    ''' </summary>
    Private Sub L_SCHRIST()

        If BAR_Global.SCHRIST = "Bold" Then

            For Each steuer As Control In Me.Controls
                steuer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next

        ElseIf tsm_SCHRIST.Checked = True Then

            For Each steuer As Control In Me.Controls
                steuer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next

        ElseIf BAR_Global.SCHRIST = "Regular" Then

            For Each steuer As Control In Me.Controls
                steuer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            Next

        End If

        A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)

    End Sub

    ''' <summary>
    ''' Returning True marks the key as handled, so the focused control does not also act on it.
    ''' Escape triggers the same button as F7. Control and End fall through to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then

        ElseIf keyData = Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Returns False without calling the base, so the base command-key handling is bypassed and
    ''' keys go on to ProcessDialogKey.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean


        Return False
    End Function

    Private Function InitPGM() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' An empty field, which includes DBNull since its string form is empty, clears the combo to
    ''' Nothing.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, _
                                ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Unlike the Integer and Long variants, an empty or zero field sets the editor to 0 rather
    ''' than Nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, _
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Zero and empty both become Nothing, so the editor shows no number for them.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, _
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, _
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' A combo with no value writes DBNull when ue_DBNull is True, otherwise the default ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, _
                                ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, _
                                ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not (ue_UCBO.Value Is Nothing) Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, _
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                              ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        ' AndAlso stops the checks early, so CDbl never runs on Nothing or an empty string. A
        ' value of 0 is treated like an empty editor. For example, 0 with ue_DBNull False and
        ' ue_Wert 0 stores 0, and with ue_DBNull True stores DBNull.
        If Not (ue_UNE.Value Is Nothing) AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, _
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                              ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' The zero test uses CDbl but the stored value uses CInt, which rounds half to even. So
        ' 0.4 passes the test but is stored as 0, and 2.5 is stored as 2.
        If Not (ue_UNE.Value Is Nothing) AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, _
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                           ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If Not (ue_UNE.Value Is Nothing) AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub KABNK510_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' "AUS" only hides the bar. Any other ART resets it and scales V_MAX into a small step count:
    ''' below 50 it is unchanged; 75 gives 75/10-1 = 6.5, rounded away from zero to 7; 250 gives
    ''' 250/50-1 = 4; 6000 gives 6000/1000-1 = 5.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then

            UPB.Hide()

        Else
            UPB.Value = 0

            UPB.Show()

            If V_MAX < 50 Then
            ElseIf V_MAX < 100 Then
                V_MAX = CInt(Math.Round((V_MAX / 10 - 1), 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 500 Then
                V_MAX = CInt(Math.Round((V_MAX / 50 - 1), 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 1000 Then
                V_MAX = CInt(Math.Round((V_MAX / 100 - 1), 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 2000 Then
                V_MAX = CInt(Math.Round((V_MAX / 200 - 1), 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 3000 Then
                V_MAX = CInt(Math.Round((V_MAX / 300 - 1), 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 4000 Then
                V_MAX = CInt(Math.Round((V_MAX / 400 - 1), 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 5000 Then
                V_MAX = CInt(Math.Round((V_MAX / 500 - 1), 0, MidpointRounding.AwayFromZero))
            Else
                V_MAX = CInt(Math.Round((V_MAX / 1000 - 1), 0, MidpointRounding.AwayFromZero))
            End If

            UPB.Maximum = V_MAX
            ' UPB_WiN selects the themed fill. Otherwise the theme is made transparent and the
            ' custom colors are used.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If

    End Sub

End Class
