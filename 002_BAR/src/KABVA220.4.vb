' Startup and helper logic for the KABVA220 form. On load, L_START opens the two ODBC connections
' and applies fonts, status colours and screen-height limits. It then prepares the KABPOS data
' adapter with generated insert, update and delete commands, sets up tooltips and calls L_OZ_LIST;
' iBSTranslateControl runs afterwards. The DB2U… and U…2DB helpers copy single DataRow fields to
' and from combo and numeric editor controls, each with its own rule for empty and zero values.
' Key overrides map F7/Escape and F8 to their buttons and turn a specially marked Enter into Tab.
Imports GL.UFModule
Imports GL.iBSTranslate
Partial Class KABVA220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' The order matters: both connections must be open before the KABPOS query runs on
    ''' cnnPGMKAIBS. Any failing Try block returns at once, so the later steps (tooltips, L_OZ_LIST)
    ''' are then skipped.
    ''' </summary>
    Sub L_START()

        KASOUT.START_INI()
        L_SCHRIST()

        PALAB(Me)

        StartMerker = True

        ' Only this block sets DollarStatus to -999 on failure; the later Try blocks just report
        ' the error and return.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' A failed connection sets the status, reports the error and ends startup.
            DollarStatus = -999
            Dim neu As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        End Try

        OZANZ.Hide()

        Me.Text = Me_Text

        Me.iBS_SetStatusTextWidth(9999)

        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        ' On short screens the panel stops anchoring to the bottom and the form is shrunk to fit,
        ' e.g. SCREEN_VER 900 gives a height of 850.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        L_PB_ANZ("AUS", 0)

        L_HOLE_VG()

        PROJEKT_REF = PROJEKT_NR

        Dim daKABPOS_Cmd = New Odbc.OdbcCommand

        daKABPOS_Cmd.Parameters.Clear()

        Try
            'SELECT KABPOS
            daKABPOS_Cmd.Connection = cnnPGMKAIBS
            ' Only rows with FIRMA = -1 are read, but dtKABPOS still receives the full KABPOS
            ' column layout; the command builder below relies on this SelectCommand.
            daKABPOS_Cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            daKABPOS_Cmd.CommandType = CommandType.Text

            daKABPOS.SelectCommand = daKABPOS_Cmd

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim neu As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        Finally
        End Try

        Try
            ' The builder derives the write commands from the adapter's SelectCommand, so that
            ' must be assigned first; passing True names the parameters after the columns.
            cbKABPOS = New Odbc.OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)

        Catch ex As Exception
            Dim neu As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        Finally
        End Try


        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' Tooltips stay active only when TOOLTIP_EIN is on and the menu item is checked; when
        ' TOOLTIP_EIN is off the menu item is unchecked as well.
        If TOOLTIP_EIN = False Then

            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False

        Else

            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        L_OZ_LIST()

    End Sub

    ''' <summary>
    ''' Bold SCHRIST makes every top-level control 8pt bold and A_PROJEKT 9pt bold. Otherwise a
    ''' checked tsm_SCHRIST makes the controls bold, and "Regular" makes them regular with A_PROJEKT
    ''' bold. Any other value leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each c As Control In Me.Controls
                c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        Else

            If tsm_SCHRIST.Checked = True Then
                For Each c As Control In Me.Controls
                    c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next

            ElseIf SCHRIST = "Regular" Then
                For Each c As Control In Me.Controls
                    c.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                Next

                A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            End If

        End If

    End Sub

    ''' <summary>
    ''' The notice is shown only when the item becomes checked. The options drop-down is reopened in
    ''' both cases, so the menu stays visible after the click.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click

        If tsm_SW.Checked = True Then
            ' ASKText is rebuilt from empty with keyed entries: six text lines T0–T5, six buttons
            ' B0–B5 and BI. Here only T0, B0 and BI carry values.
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

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Control and End fall through to the base handling, like any key not listed.
        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
            ' Escape acts exactly like F7. Returning True marks the key as handled, so the base
            ' class never sees it.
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

        If keyData = Keys.Enter Then
            ' An Enter becomes a Tab only when LParam holds this exact value; every other Enter is
            ' handled normally.
            If CInt(msg.LParam) = 20080415 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Function InitPGM() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' DBNull turns into an empty string through ToString, so a null field clears the combo to
    ''' Nothing.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        ' Null and zero both show as 0 here, whereas the Integer and Long variants below clear the
        ' editor to Nothing.
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' When the combo is empty, ue_DBNull chooses between writing DBNull and writing the fallback
    ''' value ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)

        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value

        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)

        ' Empty, Nothing and zero editor values all go to the fallback branch, so a zero is stored
        ' as DBNull or as ue_Wert.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)

        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value

        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)

        ' The zero test uses CDbl but the stored value uses CInt. For example, 0.4 passes the
        ' test, yet CInt rounds it to 0, so 0 is written.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)

        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value

        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)

        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value

        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub KABVA220_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Translation runs even when L_START returned early after an error.
        L_START()
        iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Only "AUS" hides the bar; any other ART resets it to 0, shows it with maximum V_MAX and a
    ''' step of 1, and applies the Windows theme or the UPB_FARBE colours.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()

        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX

            If UPB_WiN = True Then
                'Default (Win)
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default

            Else
                'eigene Farbe(n)
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1

        End If

    End Sub

End Class
