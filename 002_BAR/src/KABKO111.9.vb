' Loads a project record and this user's saved form preset, and moves values between DataRow
' fields and the combo and numeric editor controls. On Load, L_START runs first and then the
' controls are translated. L_HOLE_PR reads the project from KABPRO by PR_FIRMA and PROJEKT_REF. It
' sets the A_PROJEKT caption and the G_OZ* digit counts, then calls L_OZ_LIST. L_HOLE_VG
' configures the OZANZ layout settings, then reads the KAVOR preset row for this program and user,
' creating it on first use, and restores window bounds and check states from it. Both readers
' share the connection cnnPGMKAIBS and the form's data adapters and tables.
Imports iBSCtls = iBSWindowsControls2.Controls

Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinGrid.UnboundDataRowFunctionality
Imports Infragistics.Shared
Imports GL

Partial Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The SCHRIST value is tested before the menu item, so "Bold" wins even when tsm_SCHRIST is
    ''' unchecked. The loops touch only the form's direct child controls. In the Regular case
    ''' A_PROJEKT is set back to bold afterwards. If SCHRIST is any other value and the menu item is
    ''' unchecked, no font changes.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        End If

    End Sub

    ''' <summary>
    ''' F2, F7 (also Escape) and F8 each click their button and return True, so the key is not
    ''' handled again by the base class. The Control and End branches are empty and fall through to
    ''' base handling, like every other key. Each button gets focus before the click, so focus
    ''' leaves the current editor first.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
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
        Else
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Enter becomes a queued Tab only when the message's LParam holds exactly this value; any
    ''' other Enter goes to base handling unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        If keyData = Keys.Enter Then
            If msg.LParam = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean

        InitPGM = True

    End Function

    ''' <summary>
    ''' A DBNull field gives an empty ToString, so the combo is cleared to Nothing. Any non-empty
    ''' value goes through CInt, which throws if the field holds non-numeric text.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Unlike the Integer and Long readers, empty and zero both show 0 here rather than Nothing;
    ''' for example, DBNull and 0.0 both give 0, and 2.5 gives 2.5.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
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
    ''' Zero and empty both clear the editor to Nothing, so a stored 0 appears blank. CInt rounds to
    ''' even, so a stored 2.5 shows as 2.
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

    ''' <summary>
    ''' Same rules as the Integer reader, using CLng: empty or 0 leaves the editor at Nothing.
    ''' </summary>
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
    ''' Any non-Nothing combo value is written, including 0. Only Nothing falls back to DBNull when
    ''' ue_DBNull is True, or else to ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Nothing, empty text and 0 all count as unset; AndAlso keeps ToString off Nothing and CDbl
    ''' off an empty string. Example: the editor holds 0, ue_DBNull is False and ue_Wert is 5, so 5
    ''' is written.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' The zero test uses CDbl, so a value like 0.4 counts as set and is written as CInt(0.4) = 0.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Same as the Double writer, but the zero test and the stored value both use CLng.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If

    End Sub


    Private Sub KABKO111_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Translation runs after L_START, on the controls as L_START left them.
        L_START()

        'Ubersetzung starten 
        iBSTranslate.iBSTranslateControl(Me)

    End Sub


    ''' <summary>
    ''' ART "AUS" hides the bar and shows F2 again; any other ART resets the bar to 0, shows it and
    ''' hides F2. V_MAX is scaled into a small step count before it becomes Maximum.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
            F2.Visible = True
        Else
            UPB.Value = 0
            UPB.Width = 200
            UPB.Show()
            F2.Visible = False
            ' Counts below 50 are used unchanged as the maximum.
            If V_MAX < 50 Then
            ElseIf V_MAX < 100 Then
                ' Each band divides by its own factor and subtracts 1, for example 75 gives 7.5 -
                ' 1 = 6.5, which rounds away from zero to 7, and 250 gives 250 / 50 - 1 = 4.
                V_MAX = Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 500 Then
                V_MAX = Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 1000 Then
                V_MAX = Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 2000 Then
                V_MAX = Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 3000 Then
                V_MAX = Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 4000 Then
                V_MAX = Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 5000 Then
                V_MAX = Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero)
            Else
                V_MAX = Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero)
            End If
            UPB.Maximum = V_MAX
            ' UPB_WiN keeps the themed fill; otherwise the theme is made transparent so the
            ' configured foreground and background colours show.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            ' With Step 1, each step advances the bar by one of the scaled units.
            UPB.Step = 1
        End If

    End Sub

    Private Sub L_HOLE_PR()

        Dim cmdDB As New System.Data.Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            ' ODBC binds ? markers by position, so the parameters must be added in the same order
            ' as FIRMA and NUMMER in the SQL.
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_REF
            cmdDB.CommandType = Data.CommandType.Text
            daKABPRO.SelectCommand = cmdDB
            dtKABPRO.Clear()
            daKABPRO.Fill(dtKABPRO)

            ' When no project matches, the message text is built as a key list for ASK and names
            ' the project from dtKAUSER's first row. The form then closes and the sub exits, so no
            ' caption is set and L_OZ_LIST is not called.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Me.Close()
                Exit Sub
            End If

            Dim it_NUMMER As String
            Dim it_KUBEZ1 As String
            Dim it_KUBEZ2 As String
            Dim it_KUBEZ3 As String
            it_NUMMER = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            it_KUBEZ1 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            it_KUBEZ2 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            it_KUBEZ3 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            ' Empty trailing descriptions are dropped. If KUBEZ3 is filled but KUBEZ2 is empty,
            ' the caption still shows an empty segment between two dashes.
            If it_KUBEZ3 <> "" Then
                A_PROJEKT.Text = it_NUMMER & " - " & it_KUBEZ1 & " - " & it_KUBEZ2 & " - " & it_KUBEZ3
            ElseIf it_KUBEZ2 <> "" Then
                A_PROJEKT.Text = it_NUMMER & " - " & it_KUBEZ1 & " - " & it_KUBEZ2
            Else
                A_PROJEKT.Text = it_NUMMER & " - " & it_KUBEZ1
            End If

            ' The digit counts for each OZ level come from the project row and are all set before
            ' L_OZ_LIST is called at the end.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            ' Any failure in the lookup is reported through Fehlermeldung and the form closes.
            ' Finally still disposes the command, because Exit Sub inside Catch runs the Finally
            ' block.
            Dim ST As New Diagnostics.StackTrace(True)
            Dim FM As New Fehlermeldung(ST, ex, False)
            Me.Close()
            Exit Sub

        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        ' Only reached after a successful lookup, so the colours and the L_OZ_LIST call are
        ' skipped on both early exits.
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        L_OZ_LIST()

    End Sub

    Private Sub L_HOLE_VG()

        ' These layout settings are assigned before the Try, so they are in place even if reading
        ' the preset fails.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdDB As New System.Data.Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS

            ' Lesen des Vorgabesatzes
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = Data.CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the select, which lets
            ' the first-use default row below be saved with daKAVOR.Update.
            Dim dbCMD As New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = dbCMD.GetInsertCommand(True)
            daKAVOR.UpdateCommand = dbCMD.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = dbCMD.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' A Fill count of 0 means this program and user have no preset yet. A default row is
            ' then built and saved at once: tooltips on, position 0,0, size 580 by 800, not
            ' maximized.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim zdr As DataRow = dtKAVOR.NewRow
                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "580")
                PutItemID(DRVOR, "ME_Y", "800")
                PutItemID(DRVOR, "MERKER_MAX", "F")
                zdr.Item("DRVOR") = DRVOR
                zdr.Item("PROGRAMM") = Me.Name
                zdr.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(zdr)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If


            ' With MERKER_MAX "T" the form opens maximized. Otherwise a stored width or height
            ' under 200, or one that fails to convert, falls back to 580 by 800.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim ME_X As Integer = 580
                Dim ME_Y As Integer = 800
                Try
                    ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                    If ME_X < 200 Then ME_X = 580
                    If ME_Y < 200 Then ME_Y = 800
                Catch ex As Exception
                    ME_X = 580
                    ME_Y = 800
                End Try

                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))
                ' X_POS 0 means the form is centred on screen and Y_POS is ignored; any other
                ' value applies the stored bounds.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If

            Dim allScreens As Screen() = Screen.AllScreens
            Dim Iststop As Boolean = False
            Dim Ist As String = ""
            ' If the saved position is beyond the right or bottom edge of every screen, the
            ' layout is reset through tsm_NORM.
            For Each aScreen As Screen In allScreens
                Ist = Ist & aScreen.DeviceName
                Dim u_x As Integer = aScreen.Bounds.Right
                Dim u_y As Integer = aScreen.Bounds.Bottom
                ' Only the right and bottom edges are compared, so a position counts as visible
                ' once it is not past both edges of some screen.
                If X_POS <= u_x AndAlso Y_POS <= u_y Then
                    Iststop = True
                    Exit For
                End If
            Next

            ' When no screen matched, tsm_NORM is clicked while StartMerker is False, and
            ' StartMerker is set back to True afterwards.
            If Not Iststop Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A missing key leaves CB_KAL, CB_MAS, CB_AUS and tsm_TT checked and CB_EP0 and
            ' tsm_SCHRIST unchecked. Any stored value other than "T" unchecks.
            If iBSStr(GetItemID(DRVOR, "CB_KAL")) = "" Then
                CB_KAL.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "CB_KAL")) = "T" Then
                    CB_KAL.Checked = True
                Else
                    CB_KAL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "CB_MAS")) = "" Then
                CB_MAS.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "CB_MAS")) = "T" Then
                    CB_MAS.Checked = True
                Else
                    CB_MAS.Checked = False
                End If
            End If


            If iBSStr(GetItemID(DRVOR, "CB_AUS")) = "" Then
                CB_AUS.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "CB_AUS")) = "T" Then
                    CB_AUS.Checked = True
                Else
                    CB_AUS.Checked = False
                End If
            End If


            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST runs only here, after the menu item is checked; even so, its
                    ' SCHRIST test is made first and can still choose the Bold or Regular branch.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "CB_EP0")) = "" Then
                CB_EP0.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_EP0")) = "T" Then
                    CB_EP0.Checked = True
                Else
                    CB_EP0.Checked = False
                End If
            End If
        Catch ex As Exception
            ' An error is reported and the sub returns, so the button and ANZ_OZ colours below are
            ' not applied.
            Dim ST As New Diagnostics.StackTrace(True)
            Dim FM As New Fehlermeldung(ST, ex, False)
            Return
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub

End Class
