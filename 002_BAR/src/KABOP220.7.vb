' Sets up the form on load and supplies helpers used by the rest of the class. L_START applies
' fonts, opens the two ODBC connections, sizes the form and loads an empty KABPOS table so a
' command builder can derive its insert, update and delete statements. It then fills the list and
' puts the first row with a non-empty LVME cell into edit mode. L_LESE_PA looks up a KABPOA part
' by number or short code. The remaining methods map function keys to buttons, drive the progress
' bar, and copy values between DataRow fields and combo or numeric editors, turning empty or zero
' editor values into DBNull or a given default.
Option Explicit On

Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Class KABOP220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '########################################################################

    '########################################################################
    Private Sub L_LESE_PA(ByVal _part As String, ByRef _kurz As String, ByRef _nep As String)
        '##############################
        '### Routine zum lesen der Teile von KABPOA
        _kurz = ""
        ' Both outputs are cleared first, so a caller gets empty strings when no row matches or
        ' the query fails.
        _nep = ""
        Dim U_cmd As New Odbc.OdbcCommand
        Try
            With U_cmd
                .Connection = cnnPGMKAIBS
                ' The same _part is compared with NUMMER (converted by iBSInt) and with KURZ (as
                ' text), so a caller may pass either a number or a short code; only the first
                ' returned row is used.
                .CommandText = "SELECT * FROM KABPOA WHERE " & _
                                       "FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
                .Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part
                .CommandType = CommandType.Text
                daKABPOA.SelectCommand = U_cmd

                ' dtKABPOA is replaced on every call, so afterwards the form-level table holds
                ' only this lookup's rows.
                dtKABPOA = New DataTable
                daKABPOA.Fill(dtKABPOA)
                If dtKABPOA.Rows.Count = 0 Then
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            ' The error is reported through GL.Fehlermeldung and the method ends with both outputs
            ' still empty.
            Dim MyStackTrace = New StackTrace(ex, True)
            Dim KeineNummer As New GL.Fehlermeldung(MyStackTrace, ex, False)
            Exit Sub
        Finally
            U_cmd.Dispose()
        End Try

        ' Reaching this point means at least one row was found. NURTEXT is checked before NEP, so
        ' a row with both flags gives "Text", and a row with neither leaves _nep empty.
        _kurz = iBSStr(dtKABPOA.Rows(0).Item("KURZ")).Trim()
        If iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) Then
            _nep = "Text"
        ElseIf iBSBool(dtKABPOA.Rows(0).Item("NEP")) Then
            _nep = "NEP"
        End If

    End Sub

    '########################################################################
    Sub L_START()
        Dim lcmd As Odbc.OdbcCommand

        ' Fonts, labels and StartMerker are set before the connections open; StartMerker stays
        ' True through the whole setup and is cleared just before the list is loaded.
        START_INI()
        L_SCHRIST()
        PALAB(Me)
        StartMerker = True

        Try
            ' If either connection fails to open, DollarStatus becomes -999 and start-up
            ' continues. If the KAIBS connection is closed, the KABPOS query below falls into its
            ' Catch and ends L_START early.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' Datenbank ist nicht erreichbar
            DollarStatus = -999
        End Try

        OZANZ.Hide()
        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        ' Screens with SCREEN_VER below 991 get a shorter form; for example, 900 gives a height of
        ' 850, and Panel1 is anchored to stretch with the width.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If
        L_PB_ANZ("AUS", 0)

        L_HOLE_VG()

        ' PROJEKT_REF takes the project number as it stands after L_HOLE_VG has run.
        PROJEKT_REF = PROJEKT_NR

        lcmd = New Odbc.OdbcCommand
        lcmd.Parameters.Clear()

        Try
            With lcmd
                .Connection = cnnPGMKAIBS
                ' The filter on FIRMA = -1 gives dtKABPOS the KABPOS columns. The command builder
                ' below derives its statements from this select command, so the adapter's
                ' SelectCommand must be set before it.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABPOS.SelectCommand = lcmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            End With
        Catch ex As Exception
            Dim MyStackTrace = New StackTrace(ex, True)
            Dim KeineNummer As New GL.Fehlermeldung(MyStackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        ' Update Command
        Try
            ' Passing True makes the generated commands use column names for their parameters. A
            ' failure here ends start-up before tooltips and the list are set up.
            cbKABPOS = New Odbc.OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim MyStackTrace = New StackTrace(ex, True)
            Dim KeineNummer As New GL.Fehlermeldung(MyStackTrace, ex, False)
            Exit Sub
        Finally
        End Try


        ' Tooltips are active only when TOOLTIP_EIN is on and tsm_TT is checked. With TOOLTIP_EIN
        ' off, the menu item is also unchecked.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        StartMerker = False
        L_OZ_LIST()
        OZANZ.Focus()

        ' Only the first row with a non-empty LVME is used: its VAME cell is activated and put
        ' into edit mode. The Exit For sits after the Try, so the loop stops even if entering edit
        ' mode throws. An empty grid skips the loop.
        For zzh As Integer = 0 To OZANZ.Rows.Count - 1
            If iBSStr(OZANZ.Rows(zzh).Cells("LVME").Value) = "" Then
                Continue For
            End If
            Try
                OZANZ.Rows(zzh).Cells("VAME").Activated = True
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)

            Catch ex As Exception

            End Try
            Exit For
        Next


    End Sub

    Private Sub L_SCHRIST()
        ' ########################################################################
        If SCHRIST = "Bold" Then
            For Each a_control As Control In Me.Controls
                a_control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each a_control As Control In Me.Controls
                a_control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each a_control As Control In Me.Controls
                a_control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        End If
    End Sub

    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        ' ########################################################################
        If tsm_SW.Checked = True Then
            ' ASKText is rebuilt from scratch with one text line and a single OK button.
            ' DollarStatus is reset to 0 before ASK runs. The dialog appears only when the item
            ' becomes checked.
            ASKText = ""
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
        End If
        ' The options menu is reopened in both cases, so it stays visible after the click.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    '#########################################################################################
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' ########################################################################
        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F5 Then
            ' Each handled key moves focus to its button before clicking it, so the control being
            ' edited loses focus first. Returning True stops further handling; Control, End and
            ' all other keys go to the base class.
            F5.Focus()
            F5.PerformClick()
            ProcessDialogKey = True
            Exit Function
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            ProcessDialogKey = True
            Exit Function
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            ProcessDialogKey = True
            Exit Function
        ElseIf keyData = Keys.End Then
        End If

        ProcessDialogKey = MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        '###########################################################################################
        ' Enter abfangen
        If keyData = Keys.Enter Then
            ' Only an Enter message carrying exactly this LParam value is turned into a Tab; every
            ' other Enter goes to the base handler.
            If CInt(msg.LParam) = 20080415 Then ' = Enter im Block
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    '#########################################################################################
    Private Function InitPGM() As Boolean

        ' Always returns True.
        InitPGM = True

    End Function

    '#########################################################################################
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        ' ########################################################################
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CType(ue_dr(ue_FeldName), Integer)
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        ' ########################################################################
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CType(ue_dr(ue_FeldName), Double) <> 0 Then
            ue_UNE.Value = CType(ue_dr(ue_FeldName), Double)
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        ' ########################################################################
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CType(ue_dr(ue_FeldName), Integer) <> 0 Then
            ue_UNE.Value = CType(ue_dr(ue_FeldName), Integer)
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        ' ########################################################################
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CType(ue_dr(ue_FeldName), Long) <> 0 Then
            ue_UNE.Value = CType(ue_dr(ue_FeldName), Long)
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' ########################################################################
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CType(ue_UCBO.Value, Integer)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        ' ########################################################################
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Double) <> 0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Double)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' ########################################################################
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Double) <> 0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Integer)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        ' ########################################################################
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Long) <> 0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Long)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    '#########################################################################################
    Private Sub KABOP220_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Translation runs after L_START, so it sees the controls and texts as L_START left them.
        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

    '########################################################################
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        '#######################################
        'bereitet den Balken auf
        '#######################################

        If ART = "AUS" Then
            ' "AUS" only hides the bar. Any other ART resets it to 0, sets the maximum to V_MAX
            ' and uses step 1, so each step advances by one.
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX
            ' With UPB_WiN the themed fill is kept; otherwise the theme is made transparent and
            ' the configured colours are applied.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If

    End Sub

End Class
