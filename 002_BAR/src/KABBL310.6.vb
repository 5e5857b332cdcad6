Option Explicit On
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs once from the Load handler: initialises output and fonts, opens connections, styles the
    ''' form, shows it, loads data, then builds the KABMEK adapter commands and sets the tooltip and
    ''' quantity-type dropdown.
    ''' </summary>
    Private Sub L_START()

        Call KASOUT.START_INI()
        Call L_SCHRIST()

        Call PALAB(Me)

        StartMerker = True

        SUEIN.Visible = False

        SUEIN.Appearance.ForeColor = Color.Black
        SUEIN.Appearance.BackColor = HeaderFarbe
        SUEIN.CharacterCasing = CharacterCasing.Lower

        ' A failed open of either connection only sets DollarStatus to -999; startup still goes on
        ' and the later loads run against the unopened connection.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        ' BLANZ is sized to the left pane of SPLITTER_VER, whose width is SplitterDistance.
        BLANZ.Height = SPLITTER_VER.Height
        BLANZ.Width = SPLITTER_VER.SplitterDistance

        Me.Text = Me_Text & " [" & AppVar.FIRMA & " " & AppVar.BEZ_FIRMA & "]"
        Me.AutoScroll = True

        Call Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi
        Me.iBS_SetStatusText("Start...")
        Me.Refresh()


        ' The form is shown before the L_HOLE_* loads, so it is already on screen with the
        ' "Start..." status while the data arrives.
        Me.Show()

        Call L_HOLE_VG()

        Call L_HOLE_MT()
        Call L_HOLE_PR()
        Call L_HOLE_KT()

        ' StartMerker was set at the top and is set again here; it is cleared only after L_HOLE_BL
        ' returns, so anything reading it sees True throughout startup loading.
        StartMerker = True
        Call L_HOLE_BL()
        StartMerker = False

        '################# L_HOLE_KABMEK

        Dim dbCMD As New Odbc.OdbcCommand

        dbCMD.Parameters.Clear()

        Try
            dbCMD.Connection = cnnPGMKAIBS

            ' The adapter needs a SelectCommand over KABMEK before the command builder below can
            ' derive insert, update and delete statements from it.
            dbCMD.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"

            dbCMD.CommandType = CommandType.Text

            daKABMEK.SelectCommand = dbCMD


            dtKABMEK = New DataTable

            daKABMEK.Fill(dtKABMEK)

        Catch ex As Exception
            Dim ue As New Fehlermeldung(New StackTrace, ex)
            ' On failure the method returns here, so cbKABMEK and the adapter's write commands
            ' stay unset and the tooltip and dropdown setup below never run.
            Exit Sub
        Finally
        End Try

        '################# OdbcCommandBuilder
        Try

            cbKABMEK = New Odbc.OdbcCommandBuilder(daKABMEK)

            ' Passing True makes the builder name parameters after the columns; the commands are
            ' stored on the adapter so that daKABMEK.Update in L_UP_BLA can use them after its
            ' SelectCommand has been replaced.
            daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
            daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
            daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)

        Catch ex As Exception
            Dim ue As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally

        End Try

        '#################
        H_BLATT.Value = ma_1

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' Tooltips end up enabled only when TOOLTIP_EIN is on and tsm_TT is checked; with
        ' TOOLTIP_EIN off the menu item is also unchecked.
        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then
                UTOOLTIP.Enabled = False
            End If
        End If

        H_BLATT.Value = blatt_1

        ' The dropdown holds four entries at indexes 0 to 3, rebuilt from scratch on every call.
        DD_MKZ.Items.Clear()
        DD_MKZ.Items.Add("Fakturmengen")
        DD_MKZ.Items.Add("LV Mengen")
        DD_MKZ.Items.Add("VA Mengen")
        DD_MKZ.Items.Add("Schätzmengen")

        DD_MKZ.ForeColor = FARBE_ANZ_V

        DD_MKZ.BackColor = FARBE_ANZ_H

        Call L_ANZ()

    End Sub

    ''' <summary>
    ''' Bold wins if SCHRIST is "Bold" or tsm_SCHRIST is checked; Regular is applied only for
    ''' SCHRIST "Regular" with the menu unchecked; any other value leaves fonts untouched. Only
    ''' top-level controls in Me.Controls are changed, not controls nested inside containers.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            For Each ctl As Control In Me.Controls
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
            Next
        Else
            If tsm_SCHRIST.Checked Then
                For Each ctl As Control In Me.Controls
                    ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
                Next
            Else
                If SCHRIST = "Regular" Then
                    For Each ctl As Control In Me.Controls
                        ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Regular)
                    Next
                End If
            End If
        End If

    End Sub
    '#####################################################
    Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click

        ' The message appears only when the item has just become checked; unchecking shows
        ' nothing.
        If tsm_SW.Checked Then
            ' ASKText is rebuilt as key/value pairs for ASK: one text line T0, one button B0, the
            ' other slots blanked so no earlier values carry over; DollarStatus is reset to 0
            ' before the dialog.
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
            '################### vbCancel
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0

            Call ASK()

        End If


        ' Reopens the options menu after the click so the user stays in it.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Ctrl+F and End match here but do nothing and fall through to the base handler.
        If keyData = (Keys.Control Or Keys.F) Then

        ElseIf keyData = Keys.F3 Then
            F3.Focus()
            F3.PerformClick()
            Return True
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True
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
        ElseIf keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            ' Only an Enter message whose LParam equals this exact value becomes a Tab; ordinary
            ' Enter presses go to the base handler.
            If msg.LParam = 20080415 Then
                Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Function InitPGM() As Boolean


        Return True

    End Function

    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)


        ' ToString of DBNull is "", so a NULL field clears the combo to Nothing; a non-numeric
        ' string would make CInt throw.
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Integer and Long variants, an empty or zero field yields 0 here, not Nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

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
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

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
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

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
    '####################
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' A set combo always writes its value; an empty one writes DBNull when ue_DBNull is True,
        ' otherwise ue_Wert.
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

    ''' <summary>
    ''' Zero counts as empty: an editor showing 0 with ue_DBNull False and ue_Wert 5 stores 5, not
    ''' 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If Not (ue_UNE.Value Is Nothing) Then
            If ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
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
    End Sub
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not (ue_UNE.Value Is Nothing) Then
            ' The zero test uses CDbl but the stored value uses CInt, so 0.4 passes the test and
            ' is stored as 0, and 2.5 is stored as 2 under VB's round-half-to-even.
            If ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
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
    End Sub
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If Not (ue_UNE.Value Is Nothing) Then
            ' Here the test itself uses CLng, so 0.4 rounds to 0 and is treated as empty, unlike
            ' UNE2DBInteger.
            If ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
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
    End Sub
    Private Sub KABBL310_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' L_START must run before translation so the dropdown items and status text it sets are
        ' present when iBSTranslateControl walks the controls.
        Call L_START()
        iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' _bnr is the sheet key and _akt the new active state; only the first matching KABMEK row is
    ''' changed.
    ''' </summary>
    Private Sub L_UP_BLA(ByVal _bnr As String, ByVal _akt As String)

        Dim dtCMD As New Odbc.OdbcCommand
        Dim mkz As Integer
        Dim dbCMD As Odbc.OdbcCommand

        Try
            dtCMD.Connection = cnnPGMKAIBS
            dtCMD.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ?  AND BLATT = ?"
            dtCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            dtCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            dtCMD.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _bnr

            dtCMD.CommandType = CommandType.Text
            daKABMEK.SelectCommand = dtCMD

            dtKABMEK = New DataTable

            daKABMEK.Fill(dtKABMEK)
            ' With no KABMEK row the method leaves before touching KABMED, so both tables stay
            ' unchanged.
            If dtKABMEK.Rows.Count = 0 Then

                Exit Sub

            End If
        Catch ex As Exception
            Dim ue As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not dtCMD Is Nothing Then dtCMD.Dispose()
        End Try

        ' Any _akt other than "T" marks the row inactive, but MKZ below is negated only for
        ' exactly "F".
        If _akt = "T" Then
            dtKABMEK.Rows(0).Item("AKTIV_KZ") = iBSDBBool(True)
        Else
            dtKABMEK.Rows(0).Item("AKTIV_KZ") = iBSDBBool(False)
        End If

        ' The first flag equal to "T" in the order LV, VA, GS picks the code 1, 2 or 9; none gives
        ' 3. Example: LV_MENGE "F", VA_MENGE "T", _akt "F" gives 2, then -2.
        mkz = 3
        If iBSStr(dtKABMEK.Rows(0).Item("LV_MENGE")).Trim = "T" Then
            mkz = 1
        Else
            If iBSStr(dtKABMEK.Rows(0).Item("VA_MENGE")).Trim = "T" Then
                mkz = 2
            Else
                If iBSStr(dtKABMEK.Rows(0).Item("GS_MENGE")).Trim = "T" Then
                    mkz = 9
                End If
            End If
        End If
        If _akt = "F" Then
            mkz = mkz * -1

        End If
        dbCMD = New Odbc.OdbcCommand
        Try
            dbCMD.Connection = cnnPGMKAIBS
            dbCMD.Parameters.Clear()

            dbCMD.CommandText = "UPDATE KABMED SET MKZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"

            dbCMD.Parameters.Add("MKZ", Odbc.OdbcType.Int).Value = mkz
            dbCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            dbCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            dbCMD.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _bnr

            dbCMD.CommandType = CommandType.Text

            ' Every KABMED row of the sheet gets the same MKZ.
            dbCMD.ExecuteNonQuery()


        Catch ex As Exception
            ' A failed KABMED update is reported but does not stop the KABMEK save below; the two
            ' writes are not in one transaction.
            Dim ue As New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not dbCMD Is Nothing Then dbCMD.Dispose()
        End Try

        '################ Save KABMEK
        Try

            ' Writes the changed AKTIV_KZ back through the commands built in L_START.
            daKABMEK.Update(dtKABMEK)

        Catch ex As Exception
            Dim ue As New Fehlermeldung(New StackTrace, ex)
        End Try

    End Sub
End Class
