' Runs one data-entry form: it starts the form, limits and counts the characters of a comment
' field, runs a search from a search box, maps function keys to the form's F-buttons and copies
' values between DataRow fields and editor controls. Load calls L_START, which checks access,
' opens both ODBC connections, loads lists through L_HOLE_VG and L_HOLE_FA and prepares an adapter
' with generated commands for table KASFIT. The flag StartMerker is shared: the change and search
' handlers return at once while it is True. Messages are built by filling ASKText with PutItemID,
' setting DollarStatus to 0 and then calling ASK.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KASFT001
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' While over 100 characters every further change shows the warning again; otherwise the status
    ''' bar counts down, e.g. 37 characters gives "Es können noch 63 Zeichen eingegeben werden [37
    ''' Zeichen bisher]". An empty value or the start phase skips both.
    ''' </summary>
    Private Sub KOMMENTAR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KOMMENTAR.TextChanged
        If StartMerker = True Then Exit Sub
        If KOMMENTAR.Value = "" Then Exit Sub
        If KOMMENTAR.TextLength > 100 Then
            ASKText = ""
            ' Every key from T0 to T5 and B0 to B5 is written, the empty ones included; only T0,
            ' B0 and BI carry a value.
            PutItemID(ASKText, "T0", "Die max. Länge des Kommentares [=100 Stellen] ist erreicht!")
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
            Call ASK()
        Else
            iBS_SetStatusText("Es können noch " & (100 - KOMMENTAR.TextLength) & " Zeichen eingegeben werden " _
                & "[" & KOMMENTAR.TextLength & " Zeichen bisher].")
        End If
    End Sub

    ''' <summary>
    ''' e.Handled is never set, so every key also keeps its normal handling; the listed keys without
    ''' a statement do nothing extra here.
    ''' </summary>
    Private Sub KOMMENTAR_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KOMMENTAR.KeyDown
        Select Case e.KeyValue
            Case Keys.Down
                F8.Focus()
            Case Keys.Up
                KUERZEL_WE.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.F16
                F7.PerformClick()
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                F8.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours and clears the character count that TextChanged wrote to the
    ''' status bar.
    ''' </summary>
    Private Sub KOMMENTAR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOMMENTAR.Leave
        KOMMENTAR.Appearance.ForeColor = FARBE_ANZ_V
        KOMMENTAR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The search text is added to SUEIN's item list only if no item's ToString equals it exactly,
    ''' so searching "meier" twice adds one entry, while "Meier" would count as a different one.
    ''' </summary>
    Private Sub B_SUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_SUCH.Click
        If StartMerker = True Then Exit Sub
        Dim sein As String = SUEIN.Value
        Dim sfound As Boolean = False
        For i1 As Integer = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(i1).ToString = sein Then
                sfound = True
                Exit For
            End If
        Next
        If sfound = False Then SUEIN.Items.Add(sein)
        StartMerker = False
        ' L_HOLE_FA runs whether or not the term was new.
        Call L_HOLE_FA()
    End Sub

    ''' <summary>
    ''' Live search: while SUEIN_AKTIV is True, each change whose text length reaches SUEIN_AB
    ''' clicks B_SUCH. With SUEIN_AB = 3, typing "ab" exits and "abc" searches.
    ''' </summary>
    Private Sub SUEIN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.TextChanged
        If SUEIN_AKTIV = False Then Exit Sub
        Dim tl As Integer = SUEIN.TextLength
        If SUEIN_AB > tl Then Exit Sub
        B_SUCH.PerformClick()
        ' Focus and caret are put back at the end of the text after the search, so typing can go
        ' on.
        SUEIN.Focus()
        SUEIN.SelectionStart = SUEIN.TextLength
    End Sub

    ''' <summary>
    ''' Both branches set green text and lowercase input; only the background shows whether live
    ''' search is on (Wheat) or off (WhiteSmoke).
    ''' </summary>
    Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
        If SUEIN_AKTIV Then
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If
    End Sub

    ''' <summary>
    ''' Only Enter acts here, starting the search; the other listed keys are matched and do nothing.
    ''' </summary>
    Private Sub SUEIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Down
            Case Keys.Up
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                B_SUCH.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub SUEIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Leave
        B_SUCH.Focus()
    End Sub

    ''' <summary>
    ''' ART "AUS" hides the bar; any other value resets it to 0, shows it with Maximum V_MAX and
    ''' Step 1. UPB_WiN keeps the themed fill, otherwise the fill is drawn in UPB_FARBE_V and
    ''' UPB_FARBE_H.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub

    Private Sub L_START()
        ' If VerboteneVarianten contains "001", the message is shown and the form closes before
        ' any setup or connection happens.
        If VerboteneVarianten.IndexOf("001") >= 0 Then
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
            Call ASK()
            Me.Close()
            Exit Sub
        End If
        ' Initialisation, font style and PALAB run before StartMerker is set.
        START_INI()
        L_SCHRIST()
        Call PALAB(Me)

        ' From here on the change and search handlers ignore events raised while the controls are
        ' being filled.
        StartMerker = True
        Try
            ' If either connection fails to open, DollarStatus becomes -999, the error is reported
            ' and nothing below runs.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed open is not rethrown. It is recorded as DollarStatus = -999, reported,
            ' and loading stops.
            DollarStatus = -999
            Dim S As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        FAANZ.Hide()
        Me.Text = "[-] · " & Me_Text
        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' L_HOLE_VG runs before L_HOLE_FA, and both run before the KASFIT adapter exists.
        L_HOLE_VG()
        L_HOLE_FA()

        Dim cmdKASFIT As New OdbcCommand
        cmdKASFIT.Parameters.Clear()
        Try
            With cmdKASFIT
                .Connection = cnnPGMKAIBS
                ' The filter FIRMA = -1 fills dtKASFIT with the table's columns and only the rows
                ' whose FIRMA is -1; the command builder below derives its commands from this
                ' select command.
                .CommandText = "SELECT * FROM KASFIT WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKASFIT.SelectCommand = cmdKASFIT
                dtKASFIT = New DataTable
                daKASFIT.Fill(dtKASFIT)
            End With
        Catch ex As Exception
            Dim S As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
        Try
            ' OdbcCommandBuilder builds insert, update and delete from the adapter's
            ' SelectCommand; passing True names the parameters after the columns. If building
            ' fails, the error is reported and L_START ends before tooltip setup and L_ANZ.
            cbKASFIT = New OdbcCommandBuilder(daKASFIT)
            daKASFIT.InsertCommand = cbKASFIT.GetInsertCommand(True)
            daKASFIT.UpdateCommand = cbKASFIT.GetUpdateCommand(True)
            daKASFIT.DeleteCommand = cbKASFIT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim S As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        H_NUMMER.Value = ma_1
        ' Tooltips end up enabled only when TOOLTIP_EIN is True and tsm_TT is checked; with
        ' TOOLTIP_EIN False the menu item is unchecked as well.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If
        L_ANZ()
    End Sub

    ''' <summary>
    ''' Only the form's direct child controls get the new font. "Bold" gives 8pt bold and a 9pt
    ''' H_NUMMER; a checked tsm_SCHRIST gives 8pt bold and leaves H_NUMMER as is; "Regular" gives
    ''' 8pt regular with an 8pt bold H_NUMMER; any other case changes nothing.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctrl As Control In Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next
            H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctrl As Control In Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctrl As Control In Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
            Next
            H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
        End If
    End Sub

    ''' <summary>
    ''' The notice appears only when the item is checked at click time; in either case the options
    ''' drop-down is opened again.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked = True Then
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
            Call ASK()
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' F5 to F8 and F11 move focus to their button and click it, then return True so the key goes
    ''' no further; Escape acts as F7. Ctrl+F and End reach the base handling like any other key.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = (System.Windows.Forms.Keys.F Or System.Windows.Forms.Keys.Control) Then
        ElseIf keyData = System.Windows.Forms.Keys.F5 Then
            F5.Focus() : F5.PerformClick() : Return True
        ElseIf keyData = System.Windows.Forms.Keys.F6 Then
            F6.Focus() : F6.PerformClick() : Return True
        ElseIf keyData = System.Windows.Forms.Keys.F7 OrElse keyData = System.Windows.Forms.Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = System.Windows.Forms.Keys.End Then
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Enter becomes a Tab only when the message's LParam equals exactly 20080415; every
            ' other Enter passes to the base handling.
            If CInt(msg.LParam) = 20080415 Then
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
    ''' A DBNull field gives "" from ToString and clears the combo; any other value goes through
    ''' CInt, so text that is not a number throws.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Empty and zero both show as 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr.Item(ue_FeldName)) <> 0.0 Then
                ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Double variant, zero and empty both leave the editor as Nothing, so a stored 0 is
    ''' shown empty.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the Integer variant, converted with CLng.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Nothing in the combo writes DBNull when ue_DBNull is True, otherwise ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Int32)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing, empty text and 0 all count as no value. Example: editor 0, ue_DBNull False, ue_Wert
    ''' -1 writes -1 into the field.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' The zero check uses CDbl but the stored value uses CInt, which rounds half to even: 2.5
    ''' stores 2, and 0.4 passes the check and stores 0.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Int32)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        ' Here the zero check itself uses CLng, so 0.4 rounds to 0 and takes the fallback branch.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Translation runs after L_START returns, including after any of its early exits.
    ''' </summary>
    Private Sub KASFT001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call L_START()
        Call iBSTranslate.iBSTranslateControl(Me)
    End Sub

End Class
