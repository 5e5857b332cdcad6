' Loads and saves the per-user window and menu settings of this form, and loads the project header
' it shows. L_HOLE_VG reads the user's KAVOR row, inserting a default row when none exists. It
' then restores size, position and menu flags, reads the project from KABPRO for the header text,
' and disables the ST1–ST5 level fields that the project's digit counts leave unused. L_HOLE_AR
' reads the archive directory from the shared global KAVOR row. L_SETZE_VG writes the current
' window and menu state back into the user's row when the form closes. daKAVOR and dtKAVOR are
' shared by all three, so each resets the select command and clears the table before filling it.
Imports System.Data.Odbc
Imports GL

Partial Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ' Hidden when the window opens maximized; no designer piece of this form places it.
    Friend HSP_ORT As New Control

    ''' <summary>
    ''' Copies a numeric editor into a DataRow column as a Long. Nothing, an empty text or zero all
    ''' count as no entry; then the column gets DBNull when ue_DBNull is True, otherwise ue_Wert.
    ''' Example: an editor showing 0 with ue_DBNull False and ue_Wert 5 stores 5. A value CLng
    ''' cannot convert throws to the caller.
    ''' </summary>
    Private Sub UNE2DBLong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    Private Sub KABUP113_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()
        iBSTranslate.iBSTranslateControl(CType(Me, Control))
    End Sub

    ''' <summary>
    ''' Shows or hides the progress bar UPB. ART "AUS" only hides it. Any other value resets the bar
    ''' to 0 with V_MAX as its maximum and a step of 1. UPB_WiN picks the themed fill; otherwise the
    ''' fill uses the UPB_FARBE_V and UPB_FARBE_H colours with the alpha level.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        If ART = "AUS" Then
            Me.UPB.Hide()
            Return
        End If

        UPB.Value = 0
        UPB.Show()
        UPB.Maximum = V_MAX
        If UPB_WiN = True Then
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
            UPB.FillAppearance.ForeColor = UPB_FARBE_V
            UPB.FillAppearance.BackColor = UPB_FARBE_H
        End If
        UPB.Step = 1
    End Sub

    Private Sub L_HOLE_VG()
        ' Binds the OZANZ layout to the firm, this form's name, the user and the "STANDARD" layout
        ' before any settings are read.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        Dim cmd As OdbcCommand = New OdbcCommand
        cmd.Parameters.Clear()
        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete commands from the select, so
            ' daKAVOR.Update can write the default row inserted below. The True argument names
            ' parameters after columns.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim My_DRVOR As String = ""
            ' The test uses the count returned by this second Fill. Zero means the user has no row
            ' for this form yet, so a default settings string is built and inserted at once.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim Neu As DataRow
                Neu = dtKAVOR.NewRow

                ' Defaults are tooltips on, position 0/0, a 700 by 700 size and not maximized.
                ' X_POS 0 later makes the form centre on screen.
                PutItemID(My_DRVOR, "tsm_TT", "T")
                PutItemID(My_DRVOR, "X_POS", "0")
                PutItemID(My_DRVOR, "Y_POS", "0")
                PutItemID(My_DRVOR, "ME_X", "700")
                PutItemID(My_DRVOR, "ME_Y", "700")
                PutItemID(My_DRVOR, "MERKER_MAX", "F")
                Neu.Item("DRVOR") = My_DRVOR
                Neu.Item("PROGRAMM") = Me.Name
                Neu.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(Neu)
                daKAVOR.Update(dtKAVOR)
            Else
                My_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' The maximized branch skips size and position, so X_POS and Y_POS keep whatever they
            ' held before this call and feed the screen check below.
            If iBSStr(GetItemID(My_DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
                HSP_ORT.Visible = False
            Else
                Dim ERG_X As Integer = 700
                Dim ERG_Y As Integer = 700
                Try
                    ERG_X = iBSInt(GetItemID(My_DRVOR, "ME_X"))
                    ERG_Y = iBSInt(GetItemID(My_DRVOR, "ME_Y"))
                    ' A width or height under 200 falls back to 700, and a stored width of exactly
                    ' 560 resets both to 700. Example: ME_X 150, ME_Y 900 gives 700 by 900; ME_X
                    ' 560, ME_Y 900 gives 700 by 700. A conversion error also gives 700 by 700.
                    If ERG_X < 200 Then ERG_X = 700
                    If ERG_Y < 200 Then ERG_Y = 700
                    If ERG_X = 560 Then
                        ERG_X = 700
                        ERG_Y = 700
                    End If
                Catch ex As Exception
                    ERG_X = 700
                    ERG_Y = 700
                End Try
                X_POS = iBSInt(GetItemID(My_DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(My_DRVOR, "Y_POS"))
                ' X_POS 0 means centred, and Y_POS is then ignored.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ERG_X, ERG_Y)
                End If
            End If

            ' ist_h receives each screen's width and ist_b its height. The saved position counts
            ' as off-screen when it lies right of or below every screen. Example: X_POS 2500 with only
            ' a 1920-wide screen clears SO.
            Dim screens() As Screen = Screen.AllScreens
            Dim SO As Boolean = False
            Dim s_s As String = ""
            Dim ist_h, ist_b As Int32
            For i = 0 To screens.Length - 1
                s_s = s_s & screens(i).DeviceName
                ist_h = screens(i).Bounds.Width
                ist_b = screens(i).Bounds.Height
                If X_POS <= screens(i).Bounds.Right AndAlso Y_POS <= screens(i).Bounds.Bottom Then
                    SO = True
                    Exit For
                End If
            Next
            ' No screen holds the saved corner, so tsm_NORM is clicked with StartMerker False.
            ' StartMerker is set True afterwards so the Paint handler still gives OZANZ focus
            ' once.
            If SO = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If


            ' An empty key chooses the default: tsm_SCHRIST off, tsm_TT on, tsb_EXPAND on,
            ' tsm_POLI and tsm_POLI_ALT off. Otherwise only "T" checks the item and any other
            ' value unchecks it. L_SCHRIST runs only for a stored "T".
            If iBSStr(GetItemID(My_DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(My_DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(My_DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(My_DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If


            ' With an empty key the button is checked but tsm_EXPAND.Text is left as it was. Only
            ' a stored value sets the menu text to match the button.
            If iBSStr(GetItemID(My_DRVOR, "tsb_EXPAND")) = "" Then
                tsb_EXPAND.CheckState = CheckState.Checked
            Else
                If iBSStr(GetItemID(My_DRVOR, "tsb_EXPAND")) = "T" Then
                    tsb_EXPAND.CheckState = CheckState.Checked
                    tsm_EXPAND.Text = "Positionsexplorer zuklappen"
                Else
                    tsb_EXPAND.CheckState = CheckState.Unchecked
                    tsm_EXPAND.Text = "Positionsexplorer aufklappen"
                End If
            End If

            If iBSStr(GetItemID(My_DRVOR, "tsm_POLI")) = "" Then
                tsm_POLI.Checked = False
            Else
                If iBSStr(GetItemID(My_DRVOR, "tsm_POLI")) = "T" Then
                    tsm_POLI.Checked = True
                Else
                    tsm_POLI.Checked = False
                End If
            End If
            If iBSStr(GetItemID(My_DRVOR, "tsm_POLI_ALT")) = "" Then
                tsm_POLI_ALT.Checked = False
            Else
                If iBSStr(GetItemID(My_DRVOR, "tsm_POLI_ALT")) = "T" Then
                    tsm_POLI_ALT.Checked = True
                Else
                    tsm_POLI_ALT.Checked = False
                End If
            End If

        Catch ex As Exception
            ' Any error in the settings phase reports, closes the form and returns, so the project
            ' lookup below is skipped.
            Dim st As New StackTrace
            Dim Fehl As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Me.Close()
            Return
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        Dim s_cmd As OdbcCommand = New OdbcCommand

        Try

            s_cmd.Connection = cnnPGMKAIBS
            s_cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            s_cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            s_cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            s_cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = s_cmd
            daKABPRO.Fill(dtKABPRO)
            ' No project row: the message names the PROJEKT value from the first dtKAUSER row and
            ' offers a single OK button, then the form closes.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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
                Return
            End If
            Dim h3 As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim h4 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim h5 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim h6 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            ' The header joins the number and KUBEZ1 with " - " and goes as deep as the last
            ' non-empty part. A set KUBEZ3 gives all four parts even when KUBEZ2 is empty, e.g.
            ' "P1 - A -  - C"; only KUBEZ2 set gives "P1 - A - B".
            If h6 <> "" Then
                A_PROJEKT.Text = h3 & " - " & h4 & " - " & h5 & " - " & h6
            ElseIf h5 <> "" Then
                A_PROJEKT.Text = h3 & " - " & h4 & " - " & h5
            Else
                A_PROJEKT.Text = h3 & " - " & h4
            End If

            ' The digit count of each level is taken from the project row and kept in the G_
            ' fields.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))


        Catch ex As Exception
            ' Unlike the settings phase, this catch has no Return, so after Me.Close the level
            ' fields and colours below are still set.
            Dim st As New StackTrace
            Dim Fehl As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Me.Close()
        Finally
            If Not s_cmd Is Nothing Then
                s_cmd.Dispose()
            End If
        End Try


        ' The highest level with a positive count decides, and every ALT field above it is
        ' disabled. Example: G_OZST5 0, G_OZST4 0, G_OZST3 2 disables ST5_ALT and ST4_ALT. All
        ' counts zero disables all five. Lower counts are not checked once a higher one is
        ' positive, and fields are never re-enabled here.
        If G_OZST5 > 0 Then
        ElseIf G_OZST4 > 0 Then
            ST5_ALT.Enabled = False
        ElseIf G_OZST3 > 0 Then
            ST5_ALT.Enabled = False
            ST4_ALT.Enabled = False
        ElseIf G_OZST2 > 0 Then
            ST5_ALT.Enabled = False
            ST4_ALT.Enabled = False
            ST3_ALT.Enabled = False
        ElseIf G_OZST1 > 0 Then
            ST5_ALT.Enabled = False
            ST4_ALT.Enabled = False
            ST3_ALT.Enabled = False
            ST2_ALT.Enabled = False
        Else
            ST5_ALT.Enabled = False
            ST4_ALT.Enabled = False
            ST3_ALT.Enabled = False
            ST2_ALT.Enabled = False
            ST1_ALT.Enabled = False
        End If

        ' The NEU fields follow the same rule as the ALT fields above, so both sets always show
        ' the same enabled levels.
        If G_OZST5 > 0 Then
        ElseIf G_OZST4 > 0 Then
            ST5_NEU.Enabled = False
        ElseIf G_OZST3 > 0 Then
            ST5_NEU.Enabled = False
            ST4_NEU.Enabled = False
        ElseIf G_OZST2 > 0 Then
            ST5_NEU.Enabled = False
            ST4_NEU.Enabled = False
            ST3_NEU.Enabled = False
        ElseIf G_OZST1 > 0 Then
            ST5_NEU.Enabled = False
            ST4_NEU.Enabled = False
            ST3_NEU.Enabled = False
            ST2_NEU.Enabled = False
        Else
            ST5_NEU.Enabled = False
            ST4_NEU.Enabled = False
            ST3_NEU.Enabled = False
            ST2_NEU.Enabled = False
            ST1_NEU.Enabled = False
        End If

        ' Header, OZ display and the F7/F8 keys take the colours held in the shared colour fields.
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub

    ''' <summary>
    ''' Reads the archive directory from the KAVOR row stored under PROGRAMM "GLOBAL" and BENUTZER
    ''' "ALLE" into ARCHIV_Verzeichnis, warning when the row or its ARCHIV entry is missing.
    ''' </summary>
    Private Sub L_HOLE_AR()
        Dim cmd As OdbcCommand = New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim My_DRVOR As String = ""
            ' Without a global row the warning is shown, but My_DRVOR stays empty and the ARCHIV
            ' lookup below still runs on it.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globaleinstellungen ist kein Eintrag für die Archivierung vorhanden!")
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
            Else
                My_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ARCHIV_Verzeichnis = iBSStr(GetItemID(My_DRVOR, "ARCHIV"))
            If ARCHIV_Verzeichnis = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Archivierungsverzeichnis in den Globaldaten vorhanden!")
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
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim Fehl As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the user's settings string from the current window and menu state and saves it. It
    ''' reselects the row itself, so it does not depend on what L_HOLE_AR left in dtKAVOR.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As OdbcCommand = New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim My_DRVOR As String = ""
            ' Rows(0) needs an existing row. L_HOLE_VG inserts one when missing; without one the
            ' index error lands in the catch and shows the write error dialog.
            My_DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                ' Location and size are saved in both cases as the current bounds. L_HOLE_VG
                ' ignores them when MERKER_MAX is "T".
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(My_DRVOR, "MERKER_MAX", "T")
                Else
                    PutItemID(My_DRVOR, "MERKER_MAX", "F")
                End If

                PutItemID(My_DRVOR, "X_POS", CStr(Me.Location.X))
                PutItemID(My_DRVOR, "Y_POS", CStr(Me.Location.Y))
                PutItemID(My_DRVOR, "ME_X", CStr(Me.Width))
                PutItemID(My_DRVOR, "ME_Y", CStr(Me.Height))

                If tsm_SCHRIST.Checked = True Then
                    PutItemID(My_DRVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(My_DRVOR, "tsm_SCHRIST", "F")
                End If

                If tsm_TT.Checked = True Then
                    PutItemID(My_DRVOR, "tsm_TT", "T")
                Else
                    PutItemID(My_DRVOR, "tsm_TT", "F")
                End If
                If tsb_EXPAND.CheckState = CheckState.Checked Then
                    PutItemID(My_DRVOR, "tsb_EXPAND", "T")
                Else
                    PutItemID(My_DRVOR, "tsb_EXPAND", "F")
                End If

                If tsm_POLI.Checked = True Then
                    PutItemID(My_DRVOR, "tsm_POLI", "T")
                Else
                    PutItemID(My_DRVOR, "tsm_POLI", "F")
                End If
                If tsm_POLI_ALT.Checked = True Then
                    PutItemID(My_DRVOR, "tsm_POLI_ALT", "T")
                Else
                    PutItemID(My_DRVOR, "tsm_POLI_ALT", "F")
                End If


                ' Only the first row is changed, and Update writes it through the UpdateCommand
                ' built above.
                .Item("DRVOR") = My_DRVOR
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER

            End With
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Benutzervorgaben")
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
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F7 shows F7Farbe for 100 ms before returning to F7_FARBE_H; Refresh paints the colour before
    ''' Sleep blocks the UI thread. Settings are saved before Dispose and before the connections
    ''' close, since L_SETZE_VG reads the controls and queries through cnnPGMKAIBS.
    ''' </summary>
    Private Sub KABUM113_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)


        F7.BackColor = BAR_Global.F7_FARBE_H
        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABUM113_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Exit Sub
    End Sub

    Private Sub KABUM113_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub
    ''' <summary>
    ''' StartMerker acts as a one-shot. The first paint while it is True clears it and focuses
    ''' OZANZ, and later paints return at once.
    ''' </summary>
    Private Sub KABUM113_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then Exit Sub
        StartMerker = False
        OZANZ.Focus()
    End Sub

End Class
