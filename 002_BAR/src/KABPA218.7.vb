' Prepares a cost-list form at load and handles its menus, keys and field conversions. L_START
' opens two ODBC connections, gives the KABEKT and KASMAT adapters a column layout and
' command-builder insert, update and delete commands, and sets fonts, status colours, tooltips and
' screen-size layout. It then calls L_HOLE_KAFI, which sets the account range KaVon/KaBis from
' DD_KAFI, and only after that calls L_EK_LIST. The tsm_08 to tsm_12 items work as a one-of-five
' choice, and changing it rebuilds the list. The DB2* and *2DB helpers move values between DataRow
' fields and editor controls, treating zero, empty and null alike.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL
Partial Friend Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '------- TABELLE KASMAT
    '-------------------------

    '------- TABELLE KABEKT_UP
    '--------------------

    Private Sub EKANZ_InitializeColumn(ByVal sender As Object, e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn

        ' Any exception raised while choosing a format is swallowed, so the export goes on with
        ' the exporter's default format for that column.
        Try
            ' Keys are upper-cased before comparison, so "men" and "Men" both match. MEN and EKO
            ' get three decimals and SKO, LVM, FAK and KOS get two. Any other column keeps the
            ' default, e.g. 1234567.8912 in MEN exports as 1,234,567.891.
            If e.Column.Key.ToUpper = "MEN" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "EKO" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "SKO" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "LVM" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "FAK" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "KOS" Then
                e.ExcelFormatStr = "###,###,##0.00"
            End If

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Start-up sequence run from the Load handler. The later steps rely on the connections opened
    ''' here and on the adapters filled before the list is built.
    ''' </summary>
    Sub L_START()

        KASOUT.START_INI()

        L_SCHRIST()

        PALAB(Me)

        ' Stays True until the initial list has been built near the end. Any of the early Exit Sub
        ' paths below returns with it still True.
        StartMerker = True

        Try

            ' If either connection fails to open, DollarStatus becomes -999 and start-up
            ' continues. The fills below then fail and end in their own catch blocks.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception

            DollarStatus = -999

        End Try

        EKANZ.Hide()
        PANEL_DRUCK.Hide()

        Me.Text = Me_Text

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        ' On screens under 800 pixels high, Panel1 stops stretching with the bottom edge and the
        ' form is shortened, e.g. 768 gives a height of 718.
        If SCREEN_VER < 800 Then
            Panel1.Anchor = (((AnchorStyles.Top Or AnchorStyles.Left) _
            Or AnchorStyles.Right))
            Me.Height = SCREEN_VER - 50

        End If

        ' "AUS" hides the progress bar and shows CB_STAMM in its place.
        L_PB_ANZ("AUS", 0)

        L_HOLE_KA()
        L_HOLE_VG()

        L_HOLE_BA()

        PROJEKT_REF = PROJEKT_NR

        '----------------
        Dim CMD As New OdbcCommand

        CMD.Parameters.Clear()

        Try
            CMD.Connection = cnnPGMKAIBS

            ' The FIRMA = -1 filter fills the table with the column layout and only rows of that
            ' firm. The command builder below needs this select as its basis.
            CMD.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"

            CMD.CommandType = CommandType.Text

            daKABEKT_UP.SelectCommand = CMD

            dtKABEKT_UP = New DataTable
            daKABEKT_UP.Fill(dtKABEKT_UP)

        Catch ex As Exception
            ' The failure is passed to Fehlermeldung and start-up stops here, skipping the KASMAT
            ' setup, the range lookup, the list build and the tooltip settings.
            Dim st As New StackTrace()
            Dim Fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try

            ' The builder derives the insert, update and delete statements from the select
            ' command. Passing True names their parameters after the columns.
            cbKABEKT_UP = New OdbcCommandBuilder(daKABEKT_UP)

            daKABEKT_UP.InsertCommand = cbKABEKT_UP.GetInsertCommand(True)
            daKABEKT_UP.UpdateCommand = cbKABEKT_UP.GetUpdateCommand(True)
            daKABEKT_UP.DeleteCommand = cbKABEKT_UP.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fm As New Fehlermeldung(st, ex, False, "")

            Exit Sub
        Finally

        End Try

        '----------------

        Dim cmdKASMAT As New OdbcCommand

        cmdKASMAT.Parameters.Clear()

        Try
            cmdKASMAT.Connection = cnnPGMKAIBS

            ' Same pattern as KABEKT: the select supplies the column layout, and the builder below
            ' derives the write commands from it.
            cmdKASMAT.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = -1"

            cmdKASMAT.CommandType = CommandType.Text

            daKASMAT.SelectCommand = cmdKASMAT

            dtKASMAT = New DataTable
            daKASMAT.Fill(dtKASMAT)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try

            cbKASMAT = New OdbcCommandBuilder(daKASMAT)

            daKASMAT.InsertCommand = cbKASMAT.GetInsertCommand(True)
            daKASMAT.UpdateCommand = cbKASMAT.GetUpdateCommand(True)
            daKASMAT.DeleteCommand = cbKASMAT.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fm As New Fehlermeldung(st, ex, False, "")

            Exit Sub
        Finally

        End Try

        '----------------

        '------- Mengen einzig und allein aus dem LV
        tsm_MH_LV.Checked = True
        ' The button caption and tooltip record that quantities come from the LV. The tsm_MH_LV
        ' menu item is checked to match.
        tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen"
        tssb_MH.Text = "Mengenherkunft: LV-Mengen"
        tssb_MH.ForeColor = Color.Blue
        tssb_MH.BackColor = HeaderFarbe

        '------------


        L_HOLE_KAFI()
        ' L_HOLE_KAFI must run first so that KaVon and KaBis are set before the list is built.
        L_EK_LIST()

        StartMerker = False


        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' The global TOOLTIP_EIN overrides the menu: when it is off, tooltips stay off and the
        ' menu item is unchecked. When it is on, an unchecked tsm_TT still disables them.
        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H

        EKANZ.Focus()

        ' Editing is ended first so that moving to the first row does not leave a cell in edit
        ' mode.
        EKANZ.PerformAction(UltraGridAction.ExitEditMode)
        EKANZ.PerformAction(UltraGridAction.FirstRowInGrid)


    End Sub


    ''' <summary>
    ''' Applies the font choice to the form's direct child controls. SCHRIST "Bold", or a checked
    ''' tsm_SCHRIST, gives 8pt bold with A_PROJEKT at 9pt bold. "Regular" gives 8pt regular with
    ''' A_PROJEKT at 8pt bold. Any other value with the item unchecked leaves fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            For Each FM_CTR As Control In Me.Controls
                FM_CTR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next

            A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked Then

            For Each FM_CTR As Control In Me.Controls
                FM_CTR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next

            A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)

        ElseIf SCHRIST = "Regular" Then

            For Each FM_CTR As Control In Me.Controls
                FM_CTR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            Next
            A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)

        End If


    End Sub

    ''' <summary>
    ''' When the item ends up checked, a notice is shown through ASK. ASKText is filled key by key:
    ''' only T0 holds text, only button B0 is labelled, and the other keys are set to empty. The
    ''' options drop-down is reopened afterwards so the menu stays open.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click

        If tsm_SW.Checked Then
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Part of a one-of-five group with tsm_09 to tsm_12. If the item reads unchecked when the
    ''' click arrives, it is checked again and the menus are reopened without rebuilding, so the
    ''' group never ends up with none selected. Otherwise the other four are cleared and the list is
    ''' rebuilt.
    ''' </summary>
    Private Sub tsm_08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_08.Click

        If tsm_08.Checked = True Then
        Else
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_EK_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same one-of-five handling as tsm_08, with tsm_09 as the selected item.
    ''' </summary>
    Private Sub tsm_09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_09.Click

        If tsm_09.Checked = True Then
        Else
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_EK_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same one-of-five handling as tsm_08, with tsm_10 as the selected item.
    ''' </summary>
    Private Sub tsm_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_10.Click

        If tsm_10.Checked = True Then
        Else
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_EK_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same one-of-five handling as tsm_08, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_11.Click

        If tsm_11.Checked = True Then
        Else
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        L_EK_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same one-of-five handling as tsm_08, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_12.Click

        If tsm_12.Checked = True Then
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        L_EK_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' L_SETZE_VG runs before the form closes.
    ''' </summary>
    Sub L_ENDE()

        L_SETZE_VG()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Maps function keys to their buttons and returns True so the key is not processed further.
    ''' Escape does the same as F7. The Control key alone matches the first branch, does nothing
    ''' there and falls through to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean


        If keyData = System.Windows.Forms.Keys.Control Then

        ElseIf keyData = Keys.F7 OrElse
           keyData = Keys.Escape Then

            ' Focus moves to the button before the click, so the control being edited loses focus
            ' first.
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

        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        If keyData = (Keys.Enter) Then
            ' Only Enter messages whose LParam carries this exact value become a Tab. Every other
            ' Enter goes to the base handling.
            If msg.LParam.ToInt32 = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


    Private Function InitPGM() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' A DBNull field gives "" from ToString, so an empty or null field clears the combo instead of
    ''' failing in CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Unlike the Integer and Long variants, null or zero shows as 0 here rather than an empty
    ''' editor.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0.0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Zero and null both leave the editor empty, e.g. a stored 0 appears blank.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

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

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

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
    ''' A combo value is written as an Integer. With no value, the field gets DBNull when ue_DBNull
    ''' is True and ue_Wert otherwise.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Nothing, an empty text and 0.0 are treated alike. Each writes DBNull when ue_DBNull is True
    ''' and ue_Wert otherwise, e.g. 0.0 with ue_DBNull False and ue_Wert 5 stores 5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0.0 Then
                    ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
                Else
                    If ue_DBNull Then
                        ue_dr(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                ' The zero test uses CDbl but the stored value uses CInt, which rounds half to
                ' even. So 0.4 passes the test and is stored as 0 rather than DBNull, and 2.5 is
                ' stored as 2.
                If CDbl(ue_UNE.Value) <> 0.0 Then
                    ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
                Else
                    If ue_DBNull Then
                        ue_dr(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                ' The zero test itself uses CLng, so 0.4 rounds to 0 and counts as empty, unlike
                ' the Integer variant.
                If CLng(ue_UNE.Value) <> 0 Then
                    ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
                Else
                    If ue_DBNull Then
                        ue_dr(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Controls are translated only after L_START has set fonts and texts, so the translation
    ''' applies to the final captions.
    ''' </summary>
    Private Sub KABPA218_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        L_START()
        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Any ART other than "AUS" swaps CB_STAMM for the progress bar. The bar is reset to 0 before
    ''' the new maximum is set, so a smaller maximum never conflicts with an old value.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then

            UPB.Hide()
            CB_STAMM.Show()

        Else

            CB_STAMM.Hide()

            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX

            ' UPB_WiN chooses between the themed fill and the configured colours.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1

        End If

    End Sub

    ''' <summary>
    ''' Sets the account range KaVon..KaBis from DD_KAFI. Empty defaults to "M", and "A" means
    ''' everything from "0" to "ZZZZZZZZZZ". A positive number is a single account. Any other value
    ''' looks up the project's group-A KABKOA rows of that type.
    ''' </summary>
    Private Sub L_HOLE_KAFI()

        KaVon = ""
        KaBis = ""

        DollarStatus = 0

        If DD_KAFI.Value = "" Then
            DD_KAFI.Value = "M"
        End If

        If DD_KAFI.Value = "A" Then
            KaVon = "0"
            KaBis = "ZZZZZZZZZZ"
            Exit Sub
        End If

        If iBSInt(DD_KAFI.Value) > 0 Then
            KaVon = CStr(DD_KAFI.Value)
            KaBis = CStr(DD_KAFI.Value)
            Exit Sub
        End If

        Dim CMD As New OdbcCommand


        CMD.Parameters.Clear()

        ' If the type has no rows, the value itself becomes both bounds. If Fill fails, the newly
        ' created table stays empty and both bounds remain empty.
        Try
            CMD.Connection = cnnPGMKAIBS

            CMD.CommandText = "SELECT * FROM KABKOA" & _
                             " WHERE FIRMA = ?" & _
                             " AND PROJEKT = ?" & _
                             " AND GRUPPE = ?" & _
                             " AND KAART = ?" & _
                             " ORDER BY NUMMER ASC"

            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value =
                PR_FIRMA
            CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value =
                PROJEKT_NR
            CMD.Parameters.Add("GRUPPE", OdbcType.Char).Value =
                "A"
            CMD.Parameters.Add("KAART", OdbcType.Char).Value =
                DD_KAFI.Value

            CMD.CommandType = CommandType.Text

            daKABKOA.SelectCommand = CMD

            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            If dtKABKOA.Rows.Count = 0 Then
                KaVon = CStr(DD_KAFI.Value)
                KaBis = CStr(DD_KAFI.Value)
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fm As New Fehlermeldung(st, ex, False, "")
        Finally
            ' Runs on every path, including the Exit Sub inside the Try.
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If

        End Try

        ' Rows come back ordered by NUMMER, so KaVon takes the first and KaBis the last, e.g.
        ' 4100, 4200, 4350 gives 4100..4350.
        For i As Integer = 0 To dtKABKOA.Rows.Count - 1
            If KaVon = "" Then
                KaVon = iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim
            End If
            KaBis = iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim
        Next

    End Sub

End Class
