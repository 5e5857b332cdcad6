' Part of the KABIE790 form: the F8 handler checks the export and import file names and starts
' either the export or the confirmed import, and L_START runs the startup sequence. L_START opens
' both ODBC connections, loads this user's settings through L_HOLE_VG and hides the progress bar.
' Settings live in one KAVOR row per program name and user, as a key/value string DRVOR built and
' read with PutItemID/GetItemID; L_HOLE_VG creates the row when it is missing, and L_SETZE_VG
' later rewrites Rows(0) of that same row. Message boxes all follow one protocol: fill ASKText
' with T0–T5 texts, B0–B5 button captions and a BI code, reset DollarStatus to 0, call ASK and
' read DollarStatus afterwards. The DB2/2DB helpers copy values between DataRow fields and editor
' controls, treating empty or zero as "no value".
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL
Imports VB = Microsoft.VisualBasic

Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Flashes the button for 100 ms as press feedback, then runs export or import. When both file
    ''' names are filled, only the export runs.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        ' With both file names empty there is nothing to do, so the user is warned and focus goes
        ' back to the export field.
        If EXPORT.Value = "" And IMPORT.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben weder einen Export- noch Importdateinamen eingegeben!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            EXPORT.Focus()
            Exit Sub

        End If

        ' NAME_KAUSER is cleared while CB_KAUSER is unchecked, so export or import never sees a
        ' stale value from an earlier run.
        If Not CB_KAUSER.Checked Then
            NAME_KAUSER.Value = ""
        End If
        If EXPORT.Value <> "" Then
            L_EXPORT()
        Else
            ' The company transfer confirmation appears only when at least one company number is
            ' filled. With both empty, L_IMPORT runs without asking.
            If FIRMA_Q.Value = "" And _
               FIRMA_Z.Value = "" Then
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Daten mit der Firmennummer '" & FIRMA_Q.Value & "' werden in die Firmennummer '" & FIRMA_Z.Value & "' übertragen!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                ' After ASK, any DollarStatus above 1 aborts the import and refocuses the source
                ' company field. 0 or 1 continues to L_IMPORT.
                If DollarStatus > 1 Then
                    FIRMA_Q.Focus()
                    Exit Sub
                End If
            End If
            L_IMPORT()
        End If

    End Sub
    ''' <summary>
    ''' "AUS" hides the progress bar and shows B_MARK in its place. Any other ART shows the bar for
    ''' a run of V_MAX steps.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)


        If ART = "AUS" Then

            UPB.Hide()
            B_MARK.Show()

        Else

            B_MARK.Hide()
            ' Value is reset before Maximum is set, so a position left over from the previous run
            ' is never shown.
            UPB.Value = 0
            UPB.Show()
            UPB.Width = 250
            UPB.Maximum = V_MAX
            ' UPB_WiN keeps the themed look. Otherwise the fill is made opaque and uses the
            ' configured foreground and background colours.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H

            End If


            UPB.Step = 1
        End If

    End Sub
    Private Sub L_HOLE_VG()

        Dim MyDaCANM As New OdbcCommand
        MyDaCANM.Parameters.Clear()

        Try
            MyDaCANM.Connection = cnnPGMKAIBS

            MyDaCANM.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            MyDaCANM.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            MyDaCANM.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            MyDaCANM.CommandType = CommandType.Text


            ' The command builder derives its insert, update and delete statements from this
            ' SelectCommand, so the select must be assigned first.
            daKAVOR.SelectCommand = MyDaCANM


            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim DBBefehl As New OdbcCommandBuilder(daKAVOR)


            daKAVOR.InsertCommand = DBBefehl.GetInsertCommand(True)
            daKAVOR.UpdateCommand = DBBefehl.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = DBBefehl.GetDeleteCommand(True)


            Dim DRVOR As String = ""
            Dim MyDR As DataRow

            ' This second Fill of the already filled table decides whether a row exists. A result
            ' of 0 means no stored settings for this program and user.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' Defaults are 370/80 for position and 818x873 for size, not maximized, with
                ' tooltips on. The row is written at once so that L_SETZE_VG can always take
                ' Rows(0).
                MyDR = dtKAVOR.NewRow

                Call PutItemID(DRVOR, "tsm_TT", "T")
                Call PutItemID(DRVOR, "X_POS", "370")
                Call PutItemID(DRVOR, "Y_POS", "80")
                Call PutItemID(DRVOR, "ME_X", "818")
                Call PutItemID(DRVOR, "ME_Y", "873")
                Call PutItemID(DRVOR, "MERKER_MAX", "F")

                MyDR("DRVOR") = DRVOR
                MyDR("PROGRAMM") = Name
                MyDR("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(MyDR)

                daKAVOR.Update(dtKAVOR)
            Else

                DRVOR = dtKAVOR.Rows(0)("DRVOR")

            End If

            ' Only "T" maximizes. Any other value restores the saved bounds.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then

                MyBase.WindowState = FormWindowState.Maximized

            Else

                Dim ME_X As Integer = 860
                Dim ME_Y As Integer = 570


                ' A missing, unparsable or sub-200 size falls back to 860x570, and larger sizes
                ' are then capped. The default 818x873 becomes 818x570.
                Try
                    ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                    If ME_X < 200 Then ME_X = 860
                    If ME_Y < 200 Then ME_Y = 570
                Catch ex As Exception
                    ME_X = 860
                    ME_Y = 570
                End Try
                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))

                ' Positions below 10 are treated as unset and replaced by 370/80.
                If X_POS < 10 Then X_POS = 370
                If Y_POS < 10 Then Y_POS = 80

                If ME_X > 860 Then ME_X = 860
                If ME_Y > 570 Then ME_Y = 570

                MyBase.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)

            End If


            'Bildschirm
            Dim Screens() As Screen = Screen.AllScreens
            ' Checks every screen in turn. If X_POS exceeds a screen's width or Y_POS its height,
            ' the saved position counts as off-screen. For example, X_POS 2000 against a 1920-wide
            ' screen stops the loop.
            Dim WieoftScreen As Boolean = True
            Dim intScreenHeight As Integer
            Dim intScreenWidth As Integer
            Dim tClassName As String = ""
            For Each Scr As Screen In Screens
                tClassName = tClassName & Scr.DeviceName
                intScreenWidth = Scr.Bounds.Width
                intScreenHeight = Scr.Bounds.Height
                If X_POS > intScreenWidth Then WieoftScreen = False : Exit For
                If Y_POS > intScreenHeight Then WieoftScreen = False : Exit For
            Next

            ' StartMerker is false only while the tsm_NORM click runs, then set back to true.
            If Not WieoftScreen Then

                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' CB_DEL, CB_FNR and tsm_SCHRIST are checked only for a stored "T". A missing key or
            ' any other value leaves them unchecked.
            If iBSStr(GetItemID(DRVOR, "CB_DEL")) = "" Then
                CB_DEL.Checked = False

            Else
                If iBSStr(GetItemID(DRVOR, "CB_DEL")) = "T" Then
                    CB_DEL.Checked = True

                Else
                    CB_DEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "CB_FNR")) = "" Then
                CB_FNR.Checked = False

            Else
                If iBSStr(GetItemID(DRVOR, "CB_FNR")) = "T" Then
                    CB_FNR.Checked = True

                Else
                    CB_FNR.Checked = False
                End If
            End If

            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' Fonts are re-applied here because the stored bold choice arrives after
                    ' L_START has already called L_SCHRIST.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If



            ' Unlike the other flags, a missing tsm_TT key means checked, so tooltips default to
            ' on.
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True

            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True

                Else
                    tsm_TT.Checked = False
                End If
            End If
            'ENDE Merker()
            ExportDatei = iBSStr(GetItemID(DRVOR, "ExportDatei"))
            ' The fallback export name ends with today's date, turned into text in the current
            ' culture's format.
            If ExportDatei = "" Then ExportDatei = "I:\DOTNET\iBSBAR\TMP\EXPORT_" & Date.Today

            ImportDatei = iBSStr(GetItemID(DRVOR, "ImportDatei"))
            If ImportDatei = "" Then ImportDatei = "I:\DOTNET\iBSBAR\TMP\EXPORT"
        Catch ex As Exception
            ' Any failure, for example a closed connection, leaves silently. This also skips the
            ' F7/F8 colour setup below.
            Exit Sub
        Finally
            If Not MyDaCANM Is Nothing Then
                MyDaCANM.Dispose()
            End If
        End Try

        ' Reached only when loading succeeded.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub

    ''' <summary>
    ''' Saves the current window bounds, check boxes, menu flags and file names into the existing
    ''' KAVOR row of this program and user.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim MyDaCANM As New OdbcCommand
        MyDaCANM.Parameters.Clear()

        Try

            MyDaCANM.Connection = cnnPGMKAIBS

            MyDaCANM.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            MyDaCANM.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            MyDaCANM.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            MyDaCANM.CommandType = CommandType.Text


            daKAVOR.SelectCommand = MyDaCANM


            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim DBBefehl As New OdbcCommandBuilder(daKAVOR)


            daKAVOR.InsertCommand = DBBefehl.GetInsertCommand(True)
            daKAVOR.UpdateCommand = DBBefehl.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = DBBefehl.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            Dim MyDR As DataRow

            ' Relies on the row that L_HOLE_VG created. If there is none, the exception lands in
            ' the Catch below and the error box is shown.
            DRVOR = dtKAVOR.Rows(0)("DRVOR")
            MyDR = dtKAVOR.Rows(0)


            ' Position and size are stored as shown now. MERKER_MAX is not written, so its stored
            ' value stays as it was.
            Call PutItemID(DRVOR, "X_POS", Location.X)
            Call PutItemID(DRVOR, "Y_POS", Location.Y)
            Call PutItemID(DRVOR, "ME_X", Width)
            Call PutItemID(DRVOR, "ME_Y", Height)


            If CB_DEL.Checked Then
                Call PutItemID(DRVOR, "CB_DEL", "T")

            Else
                Call PutItemID(DRVOR, "CB_DEL", "F")

            End If

            If CB_FNR.Checked Then
                Call PutItemID(DRVOR, "CB_FNR", "T")

            Else
                Call PutItemID(DRVOR, "CB_FNR", "F")


            End If

            If tsm_SCHRIST.Checked Then
                Call PutItemID(DRVOR, "tsm_SCHRIST", "T")

            Else
                Call PutItemID(DRVOR, "tsm_SCHRIST", "F")
            End If

            If tsm_TT.Checked Then
                Call PutItemID(DRVOR, "tsm_TT", "T")

            Else
                Call PutItemID(DRVOR, "tsm_TT", "F")

            End If

            ' The condition tests the ExportDatei field, while the value stored is the EXPORT
            ' control's text; the import line below works the same way.
            If ExportDatei <> "" Then
                Call PutItemID(DRVOR, "ExportDatei", EXPORT.Value)
            End If

            If ImportDatei <> "" Then
                Call PutItemID(DRVOR, "ImportDatei", IMPORT.Value)
            End If
            'ENDE Merker()        

            MyDR("DRVOR") = DRVOR
            MyDR("PROGRAMM") = Name
            MyDR("BENUTZER") = AppVar.BENUTZER

            ' The command builder's update statement writes the changed row back to KAVOR.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
            Exit Sub
        Finally
            If Not MyDaCANM Is Nothing Then
                MyDaCANM.Dispose()
            End If
        End Try
    End Sub

    Private Sub L_START()

        ' A "790" anywhere in VerboteneVarianten denies access. The form closes after the message
        ' and nothing else starts.
        If VerboteneVarianten.IndexOf("790") >= 0 Then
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
            Close()
            Exit Sub
        End If

        KASOUT.START_INI()
        L_SCHRIST()
        PALAB(Me)

        ' StartMerker is set before L_HOLE_VG, which may clear it briefly around the tsm_NORM
        ' click.
        StartMerker = True

        Try

            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' A failed open only sets DollarStatus to -999 and startup goes on. L_HOLE_VG then
            ' fails inside its own Catch and keeps the form's default bounds.
            DollarStatus = -999
        End Try

        Text = Me_Text & " [" & AppVar.FIRMA & " · " & AppVar.BEZ_FIRMA & "]"

        AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        ' Settings must load before the tooltip logic below, because that logic reads tsm_TT as
        ' restored by L_HOLE_VG.
        L_HOLE_VG()
        L_PB_ANZ("AUS", 0)

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' The global TOOLTIP_EIN switch overrides the user's saved choice and also unchecks the
        ' menu item. Only when it is on does tsm_TT decide.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else

            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Precedence: SCHRIST "Bold" wins, then the checked menu item, then SCHRIST "Regular". With
    ''' any other SCHRIST and an unchecked menu, fonts stay unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each myControl As Control In Controls
                myControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next myControl
        ElseIf tsm_SCHRIST.Checked Then

            For Each myControl As Control In Controls
                myControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next myControl

        ElseIf SCHRIST = "Regular" Then
            For Each myControl As Control In Controls
                myControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next myControl
        End If
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean


        ' Ctrl+F and End are matched but do nothing, so they fall through to the base handler.
        If keyData = (Keys.F Or Keys.Control) Then

        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return (True)
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return (True)
        ElseIf keyData = Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        'Wenn Enterkey betätigt wird, wird eine Tabulatortaste erzeugt und die 
        'Message nicht weitergeleitet an andere handler
        If keyData = Keys.Enter Then
            ' Enter becomes a Tab only when LParam equals the constant tested here. All other
            ' Enter presses pass to the base handler unchanged.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Performs no checks and always reports success.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' An empty field, including DBNull whose ToString gives "", sets the combo to Nothing.
    ''' Otherwise the value is converted to Integer.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, _
                      ByVal ue_FeldName As String, _
                      ByRef ue_UCBO As iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CType(ue_dr(ue_FeldName), Integer)
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Empty and zero both give 0 here, whereas the Integer and Long variants below set Nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As System.Data.DataRow, _
                      ByVal ue_FeldName As String, _
                      ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CType(ue_dr(ue_FeldName), Double) <> 0 Then
            ue_UNE.Value = CType(ue_dr(ue_FeldName), Double)
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' A stored 0 is shown the same as an empty field, because both set the editor to Nothing.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As System.Data.DataRow, _
                      ByVal ue_FeldName As String, _
                      ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CType(ue_dr(ue_FeldName), Integer) <> 0 Then
            ue_UNE.Value = CType(ue_dr(ue_FeldName), Integer)
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Long counterpart of DB2UNEInteger, with the same empty-or-zero rule.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As System.Data.DataRow,
                  ByVal ue_FeldName As String,
                  ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CType(ue_dr(ue_FeldName), Long) <> 0 Then
            ue_UNE.Value = CType(ue_dr(ue_FeldName), Long)
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A selected combo value always wins. Without one, ue_DBNull chooses DBNull and otherwise
    ''' ue_Wert is written. For example, Nothing with False and 5 stores 5.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As System.Data.DataRow, _
                          ByVal ue_FeldName As String, _
                          ByRef ue_UCBO As iBSuCombo, _
                          ByVal ue_DBNull As Boolean, _
                          ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CType(ue_UCBO.Value, Integer)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub
    ''' <summary>
    ''' Zero counts as empty, just like Nothing or blank text. So a 0.0 entry with ue_DBNull True
    ''' stores DBNull, and with False stores ue_Wert.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As System.Data.DataRow, _
                      ByVal ue_FeldName As String, _
                      ByRef ue_UNE As iBSuNumericEditor, _
                      ByVal ue_DBNull As Boolean, _
                      ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Double) <> 0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Double)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub


End Class
