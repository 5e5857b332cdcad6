' Reads and writes this form's per-user window and option settings, runs the form's startup
' sequence, and moves data between DataRows and iBS combo and numeric editors. The settings travel
' as one key/value string in the DRVOR column of KAVOR, keyed by program name and user, and
' PutItemID and GetItemID get and set single keys in it. On Load, L_START opens both connections
' and then calls L_HOLE_VG, which needs cnnPGMKAIBS open, to apply the stored string. On
' FormClosed, L_SETZE_VG writes the current state back into the same row. The StartMerker field is
' shared by L_START, L_HOLE_VG and the Paint handler so that PRANZ is focused once, on the first
' paint.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Collections
Imports Infragistics.Win
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Imports GL
Imports Infragistics.Win.UltraWinEditors

Imports System.Runtime.InteropServices


Partial Class KABAR700
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads this user's settings string for this form, creating a default row first when none is
    ''' stored, and applies it to window bounds, ARCHIV, the menu items and the check boxes.
    ''' </summary>
    Private Sub L_HOLE_VG()

        'Wenn es in der DRVOR eine spezifische Vorgabemaske gibt, dann nimm die ansonsten schreibe den Default nach

        PRANZ.iBSFirma = AppVar.FIRMA
        ' PRANZ is given firm, program, user, layout "STANDARD" and the connection string before
        ' any KAVOR query runs.
        PRANZ.iBSProgramm = Me.Name
        PRANZ.iBSBenutzer = AppVar.BENUTZER
        PRANZ.iBSLayoutName = "STANDARD"
        PRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdGB As New Odbc.OdbcCommand

        cmdGB.Parameters.Clear()

        Try
            cmdGB.Connection = cnnPGMKAIBS
            cmdGB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdGB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdGB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdGB.CommandType = CommandType.Text
            ' The adapter keeps this select so that the command builder below can derive insert,
            ' update and delete statements from it.
            daKAVOR.SelectCommand = cmdGB
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)
            Dim cbGB As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbGB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbGB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbGB.GetDeleteCommand(True)


            Dim s1 As String = "", dr As DataRow

            ' Fill runs here a second time, and its returned row count decides the branch: 0
            ' builds and saves a default settings string, anything else reads DRVOR from the first
            ' row.
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                ' Default settings: tooltip on, window at 370/80 with size 818 x 873, not
                ' maximized; later keys such as ARCHIV stay absent until the first save.
                dr = dtKAVOR.NewRow
                PutItemID(s1, "tsm_TT", "T")
                PutItemID(s1, "X_POS", "370")
                PutItemID(s1, "Y_POS", "80")
                PutItemID(s1, "ME_X", "818")
                PutItemID(s1, "ME_Y", "873")
                PutItemID(s1, "MERKER_MAX", "F")
                dr("DRVOR") = s1
                dr("PROGRAMM") = Me.Name
                dr("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(dr)

                ' The new row is saved at once, so that L_SETZE_VG later finds a row 0 to update.
                daKAVOR.Update(dtKAVOR)
            Else
                s1 = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' Only an exact "T" maximizes; "F", an empty value or any other text restores the
            ' stored bounds.
            If iBSStr(GetItemID(s1, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else

                ' 818 x 873 is the fallback size, used when a stored value is below 200 or cannot
                ' be parsed, e.g. ME_X "150" gives width 818.
                Dim ta, tb As Integer
                ta = 818
                tb = 873
                Try
                    ta = iBSInt(GetItemID(s1, "ME_X"))
                    tb = iBSInt(GetItemID(s1, "ME_Y"))
                    If ta < 200 Then ta = 818
                    If tb < 200 Then tb = 873

                Catch ex As Exception
                    ta = 818
                    tb = 873
                End Try

                ' Positions below 10 fall back to 370/80, so a window stored at x = 5 reopens at x
                ' = 370.
                X_POS = iBSInt(GetItemID(s1, "X_POS"))
                Y_POS = iBSInt(GetItemID(s1, "Y_POS"))
                If X_POS < 10 Then X_POS = 370

                If Y_POS < 10 Then Y_POS = 80
                ' SetDesktopBounds takes location and size together, in desktop coordinates.
                Me.SetDesktopBounds(X_POS, Y_POS, ta, tb)

            End If
            ' The position is checked against each screen's right and bottom edge on the virtual
            ' desktop. The window is reset only if the stored position lies past them on every screen.
            Dim screens() As Screen = Screen.AllScreens
            Dim crit As Boolean = False
            Dim erg As String = ""
            Dim maxX, maxY As Integer

            For Each dasScreen As Screen In screens
                erg &= dasScreen.DeviceName

                maxX = dasScreen.Bounds.Right
                maxY = dasScreen.Bounds.Bottom
                ' With one 1920 x 1080 screen, X_POS 2500 passes no screen, crit stays False and
                ' the normal-size menu item is clicked to reset the window.
                If X_POS <= maxX AndAlso Y_POS <= maxY Then crit = True : Exit For

            Next
            If crit = False Then
                ' StartMerker is cleared only for the duration of the click and set back to True,
                ' which leaves the one-time focus step in the Paint handler armed.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If


            ' An empty stored ARCHIV leaves the control's current value as it is.
            If iBSStr(GetItemID(s1, "ARCHIV")) = "" Then

            Else
                ARCHIV.Value = iBSStr(GetItemID(s1, "ARCHIV"))
            End If

            If iBSStr(GetItemID(s1, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                ' "T" both ticks the menu item and calls L_SCHRIST, since setting Checked alone
                ' does not change any font here.
                If iBSStr(GetItemID(s1, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            ' These keys are trimmed before comparison, unlike tsm_SCHRIST and tsm_TT above.
            If iBSStr(GetItemID(s1, "CB_ZEITSTEMPEL")).Trim = "" Then
                CB_ZEITSTEMPEL.Checked = False
            Else
                If iBSStr(GetItemID(s1, "CB_ZEITSTEMPEL")).Trim = "T" Then
                    CB_ZEITSTEMPEL.Checked = True
                    ' The ZeitStempel field mirrors the check box, and is set only when a
                    ' non-empty value was stored.
                    ZeitStempel = True

                Else
                    CB_ZEITSTEMPEL.Checked = False
                    ZeitStempel = False
                End If
            End If
            If iBSStr(GetItemID(s1, "CB_SHUTDOWN")).Trim = "" Then
                CB_SHUTDOWN.Checked = False
            Else
                If iBSStr(GetItemID(s1, "CB_SHUTDOWN")).Trim = "T" Then
                    CB_SHUTDOWN.Checked = True

                Else
                    CB_SHUTDOWN.Checked = False
                End If
            End If


            If iBSStr(GetItemID(s1, "tsm_TT")) = "" Then
                ' keine Vorgabe, der Tooltip ist aktiv, wenn er global aktiv ist
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(s1, "tsm_TT")) = "T" Then
                    'Vorgabe auf "Aktiv", wird umgesetzt, wenn Tooltip global aktiv ist
                    tsm_TT.Checked = True
                Else
                    'Vorgabe auf "Nicht aktiv"
                    tsm_TT.Checked = False
                End If
            End If
        Catch ex As Exception
            ' A failure at any step is reported through GL.Fehlermeldung; control then falls
            ' through to the colour assignments after the Try block.
            Dim st = New StackTrace(ex, True)
            Dim myFehler As New GL.Fehlermeldung(st, ex)
        Finally
            If cmdGB IsNot Nothing Then cmdGB.Dispose()
        End Try


        ' Colours are set outside the Try, so they are applied even when reading the settings
        ' failed.
        ARCHIV.Appearance.ForeColor = FARBE_ANZ_V
        ARCHIV.Appearance.BackColor = FARBE_ANZ_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H


    End Sub

    ''' <summary>
    ''' Writes the current window state and option values back into this user's KAVOR row, replacing
    ''' only the keys set here and keeping any other keys in the string.
    ''' </summary>
    Private Sub L_SETZE_VG()


        Dim cmdGB As New Odbc.OdbcCommand

        cmdGB.Parameters.Clear()

        Try
            cmdGB.Connection = cnnPGMKAIBS
            cmdGB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdGB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdGB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdGB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdGB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbGB As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbGB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbGB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbGB.GetDeleteCommand(True)

            Dim s1 As String = ""
            ' Row 0 is expected to exist from L_HOLE_VG; with no row, Rows(0) throws and the Catch
            ' below shows the error dialog.
            s1 = dtKAVOR.Rows(0).Item("DRVOR")

            Dim dr As DataRow = dtKAVOR.Rows(0)

            If Me.WindowState = FormWindowState.Maximized Then


                PutItemID(s1, "MERKER_MAX", "T")
            Else

                PutItemID(s1, "MERKER_MAX", "F")


            End If
            ' Location and size are stored in both window states, so MERKER_MAX alone decides on
            ' reload whether they are used.
            PutItemID(s1, "X_POS", CStr(Me.Location.X))
            PutItemID(s1, "Y_POS", CStr(Me.Location.Y))
            PutItemID(s1, "ME_X", CStr(Me.Width))
            PutItemID(s1, "ME_Y", CStr(Me.Height))


            PutItemID(s1, "ARCHIV", CStr(ARCHIV.Value))

            If tsm_SCHRIST.Checked = True Then
                PutItemID(s1, "tsm_SCHRIST", "T")
            Else
                PutItemID(s1, "tsm_SCHRIST", "F")
            End If
            If CB_SHUTDOWN.Checked = True Then
                PutItemID(s1, "CB_SHUTDOWN", "T")
            Else
                PutItemID(s1, "CB_SHUTDOWN", "F")
            End If
            If CB_ZEITSTEMPEL.Checked = True Then
                PutItemID(s1, "CB_ZEITSTEMPEL", "T")
            Else
                PutItemID(s1, "CB_ZEITSTEMPEL", "F")
            End If

            If tsm_TT.Checked = True Then
                PutItemID(s1, "tsm_TT", "T")
            Else
                PutItemID(s1, "tsm_TT", "F")
            End If

            dr("DRVOR") = s1
            dr("PROGRAMM") = Me.Name
            dr("BENUTZER") = AppVar.BENUTZER
            ' Update writes the modified row through the UpdateCommand built just above.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' ASKText gets six text keys T0 to T5, six button keys B0 to B5 and the BI key, and
            ' ASK() then shows the message.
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

            ' DollarStatus is reset to 0 before ASK() is called.
            DollarStatus = 0

            ASK()
            Exit Sub
        Finally
            If cmdGB IsNot Nothing Then cmdGB.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Startup sequence: access check, shared initialisation, opening connections, window setup,
    ''' loading of data and settings, KABPRO adapter setup and tooltip state.
    ''' </summary>
    Private Sub L_START()

        ' A "700" anywhere in VerboteneVarianten blocks this form: the message is shown and the
        ' form closes before any connection is opened.
        If VerboteneVarianten.IndexOf("700") >= 0 Then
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

        KASOUT.START_INI()
        L_SCHRIST()
        PALAB(Me)

        StartMerker = True

        ' A failed open only sets DollarStatus to -999; startup continues and the later queries
        ' report their own errors.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999

        End Try

        PRANZ.Hide()

        Me.Text = Me_Text
        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = AutoScaleMode.Dpi

        ' On screens lower than 866 the form is made 50 pixels shorter than the screen, e.g. 768
        ' gives a height of 718.
        If SCREEN_VER < 866 Then

            Panel1.Anchor = AnchorStyles.Top + AnchorStyles.Left + AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        ' The order matters: L_HOLE_VG queries cnnPGMKAIBS, opened above, and sets tsm_TT, which
        ' the tooltip block at the end reads.
        L_HOLE_AR()

        L_HOLE_VG()

        L_HOLE_ST()

        L_PR_LIST("")


        Dim cmdGB As New Odbc.OdbcCommand

        cmdGB.Parameters.Clear()

        Try
            cmdGB.Connection = cnnPGMKAIBS
            ' The FIRMA = -1 select gives daKABPRO a command over KABPRO, from which the command
            ' builder below derives its insert, update and delete statements.
            cmdGB.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
            cmdGB.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdGB
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

        Catch myexeption As Exception
            Dim st = New StackTrace(myexeption, True)
            Dim myFehler As New GL.Fehlermeldung(st, myexeption)
            Exit Sub

        Finally
        End Try

        Try
            ' cbKABPRO is a field, so the builder stays tied to daKABPRO beyond this method; a
            ' failure here ends startup before the tooltip and check box steps.
            cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st = New StackTrace(ex, True)
            Dim myFehler As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' The tooltip ends up enabled only when it is on globally (TOOLTIP_EIN) and tsm_TT is
        ' checked.
        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then
                'wenn der Tooltip inaktiv ist, kann der Menüpunkt aufgrund der Vorgabe aktiv sein.
                'wenn andersherum, dann wird der Eintrag in L_HOLE_VG behandelt
                UTOOLTIP.Enabled = False
            End If
        End If
        ' All three check boxes start ticked on every start; their state is not taken from the
        ' settings string.
        CB_KAL.Checked = True
        CB_MAS.Checked = True
        CB_AUS.Checked = True
    End Sub

    ''' <summary>
    ''' Sets the font on the form's direct child controls: SCHRIST "Bold" always makes them bold;
    ''' otherwise the checked menu item makes them bold, and SCHRIST "Regular" makes them regular.
    ''' Any other SCHRIST with the item unchecked leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each dasControl As Control In Me.Controls
                dasControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each dasControl As Control In Me.Controls
                    dasControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Else

                If SCHRIST = "Regular" Then
                    For Each dasControl As Control In Me.Controls
                        dasControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                End If

            End If

        End If

    End Sub
    ' Has to be overriden for default PB functionality
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean


        ' Ctrl+F and End reach no branch of their own and go to the base handler, like every other
        ' key not listed here.
        If (keyData = (Keys.Control Or Keys.F)) Then

        ElseIf keyData = Keys.F2 Then
            ' F2, F7 or Escape, and F8 focus and click their buttons; returning True stops further
            ' handling of the key.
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

        End If

        ' Keys not handled above get the standard dialog key handling.
        Return MyBase.ProcessDialogKey(keyData)

    End Function
    'jetzt für Touch-Monitore O.K.
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Only an Enter message whose LParam equals this fixed value is turned into a Tab; other
        ' Enter presses go to the base handler unchanged.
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
        Return True

    End Function

#Region "Prozeduren zur Übergabe von DataRows in UCBOs und UNES"

    ''' <summary>
    ''' An empty field, which includes DBNull since its ToString is empty, clears the combo to
    ''' Nothing; any other value is converted with CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, _
                               ByVal ue_FeldName As String, _
                               ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        'wenn eine Vorbelegung existiert wird die Datarow in die UCBO geschrieben ...
        '7.7.09

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Empty and zero are treated alike and both give 0, whereas the Integer and Long versions
    ''' below give Nothing in that case.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, _
                             ByVal ue_FeldName As String, _
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Zero or empty gives Nothing, so a stored 0 shows as an empty editor.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, _
                              ByVal ue_FeldName As String, _
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same rule as DB2UNEInteger, with CLng instead of CInt.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, _
                           ByVal ue_FeldName As String, _
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub


    ''' <summary>
    ''' A combo with a value writes it as Integer; with Nothing, ue_DBNull chooses between DBNull
    ''' and the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, _
                             ByVal ue_FeldName As String, _
                             ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, _
                             ByVal ue_DBNull As Boolean, _
                             ByVal ue_Wert As Integer)

        '25.01.06

        If Not (ue_UCBO.Value Is Nothing) Then
            '5.9.07

            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)

        ElseIf ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert

        End If

    End Sub

    ''' <summary>
    ''' Zero counts as no value: an editor showing 0 with ue_DBNull True writes DBNull, and with
    ''' ue_DBNull False writes ue_Wert.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, _
                             ByVal ue_FeldName As String, _
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                             ByVal ue_DBNull As Boolean, _
                             ByVal ue_Wert As Double)

        '25.01.06
        If Not (ue_UNE.Value Is Nothing) Then
            If ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
            ElseIf ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert

            End If
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same rule as UNE2DBDouble, but the non-zero test uses CDbl and the stored value uses CInt,
    ''' so e.g. 2.6 passes the test and is written as 3.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, _
                              ByVal ue_FeldName As String, _
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                              ByVal ue_DBNull As Boolean, _
                              ByVal ue_Wert As Integer)

        '25.01.06
        If Not (ue_UNE.Value Is Nothing) Then
            If ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
            ElseIf ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert

            End If
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same zero and Nothing rules as UNE2DBDouble, converting with CLng.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, _
                           ByVal ue_FeldName As String, _
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                           ByVal ue_DBNull As Boolean, _
                           ByVal ue_Wert As Long)

        '25.01.06
        If Not (ue_UNE.Value Is Nothing) Then
            If ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
                ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
            ElseIf ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert

            End If
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert

            End If

        End If

    End Sub

#End Region

    ''' <summary>
    ''' L_START can close the form from within Load when access is denied; the translation step
    ''' still runs afterwards.
    ''' </summary>
    Private Sub KABAR700_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'Änderung 08.01.09
        L_START()
        'Übersetzung abteilen !!!!
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Saving and closing the connections are skipped for a blocked variant, since L_START returned
    ''' before opening anything there.
    ''' </summary>
    Private Sub KABAR700_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        If VerboteneVarianten.IndexOf("700") >= 0 Then

        Else

            ' F7 shows F7Farbe for 100 ms, then gets its normal background colour back, before the
            ' settings are saved.
            F7.BackColor = F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H

            ' Settings are saved before the connections are closed, because L_SETZE_VG uses
            ' cnnPGMKAIBS.
            L_SETZE_VG()

            Me.Dispose()


            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        ' The menu is told that the program ended only for a non-modal form, and only when
        ' AppVar.MENU is set.
        If Not Modal Then
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If

        End If

    End Sub

    Private Sub KABAR700_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABAR700_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Runs its body only once: the first paint after L_START has set StartMerker clears it and
    ''' moves focus to PRANZ, and later paints exit at once.
    ''' </summary>
    Private Sub KABAR700_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        If StartMerker = False Then Exit Sub
        StartMerker = False

        PRANZ.Focus()

    End Sub



End Class
