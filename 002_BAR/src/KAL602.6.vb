' Loads project data for the KAL602 form over ODBC and keeps per-user form settings. L_HOLE_PR
' reads the project record, stores its outline-number digit counts and puts the project into the
' title, or closes the form if the project is missing. L_HOLE_BA builds the project's file folder
' path, and L_HOLE_PA fills two dropdowns. L_HOLE_VG and L_SETZE_VG read and write one KAVOR row
' per form and user through the shared daKAVOR/dtKAVOR. L_SETZE_VG expects that row to exist, and
' L_HOLE_VG creates it when it is missing.
Imports GL

Partial Public Class KAL602
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds BAUAKTE_PROJEKT from the base folder BAUAKTE, the folder held under key BAUAKTE in
    ''' the KABPRZ field DATEN, and an optional subfolder BAUAKTE_PR. With base "Akten", folder
    ''' "P123" and subfolder "Plaene", the result is "Akten\P123\Plaene".
    ''' </summary>
    Private Sub L_HOLE_BA()
        If BAUAKTE = "" Then Exit Sub
        ' Cleared first so that every early exit below leaves an empty path instead of one from an
        ' earlier project.
        BAUAKTE_PROJEKT = ""
        Dim BAUAKTE_ORDNER As String = ""
        Dim cmd As New Odbc.OdbcCommand()

        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmd
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count = 0 Then
                Exit Sub
            End If


            BAUAKTE_ORDNER = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE"))
            ' A folder value shorter than four characters, such as "AB", is treated as unset, so
            ' BAUAKTE_PROJEKT stays empty.
            If BAUAKTE_ORDNER.Length < 4 Then
                Exit Sub
            End If
            If iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUAKTE_ORDNER
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUAKTE_ORDNER & "\" & BAUAKTE_PR
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()

        End Try
    End Sub
    ''' <summary>
    ''' Loads the KABPRO project row for PR_FIRMA and PROJEKT_NR, then copies the digit counts per
    ''' outline level into the G_OZ* globals and appends the number and KUBEZ1 to the form title.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd

            ' dtKABPRO is filled without being recreated here, so only the first row is read
            ' below.
            daKABPRO.Fill(dtKABPRO)
            If dtKABPRO.Rows.Count = 0 Then

                ' Builds the keyed string for ASK: T0 holds the message text and B0 labels the
                ' single OK button. All other text and button keys are set empty.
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
                Call ASK()

                ' With no project the form cannot work, so it is closed after the message is
                ' shown.
                Call L_ENDE()
                Exit Sub
            End If
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))
            Dim ProjektNummer As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim KUBEZ1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim KUBEZ2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim KUBEZ3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim


            ' Me_Text is the base title, so repeated calls do not stack project suffixes.
            Me.Text = Me_Text & " [" & ProjektNummer & " / " & KUBEZ1 & "]"


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
            Call L_ENDE()
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Uses its own local connection, which hides the shared cnnPGMKAIBS field. It is opened before
    ''' the Try block and disposed in Finally.
    ''' </summary>
    Public Sub L_HOLE_PA()
        Dim cnnPGMKAIBS As New Odbc.OdbcConnection
        cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
        cnnPGMKAIBS.Open()
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmd
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

            ' Appends an empty row so both dropdowns offer a blank choice; setting Value to ""
            ' then starts them with nothing chosen.
            dtKABPOA.Rows.Add()

            DD_NUPA.DataSource = dtKABPOA
            DD_NUPA.ValueMember = "KEY"
            DD_NUPA.DisplayMember = "BEZEICHNUNG"
            DD_NUPA.Value = ""

            DD_NIPA.DataSource = dtKABPOA
            DD_NIPA.ValueMember = "KEY"
            DD_NIPA.DisplayMember = "BEZEICHNUNG"
            DD_NIPA.Value = ""

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
            cnnPGMKAIBS.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Restores the saved settings for this form name and user. If no KAVOR row exists, it first
    ''' inserts one with position 0/0, so later calls, including L_SETZE_VG, can rely on Rows(0).
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives the insert, update and delete commands from the SELECT,
            ' so daKAVOR.Update can write the new or changed row back.
            Dim cmdbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdbKAVOR.GetDeleteCommand(True)
            Dim neueZeile As DataRow
            Dim SCHLUESSEL As String = ""

            If dtKAVOR.Rows.Count = 0 Then
                neueZeile = dtKAVOR.NewRow
                PutItemID(SCHLUESSEL, "X_POS", "0")
                PutItemID(SCHLUESSEL, "Y_POS", "0")
                neueZeile.Item("DRVOR") = SCHLUESSEL
                neueZeile.Item("PROGRAMM") = Me.Name
                neueZeile.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(neueZeile)
                daKAVOR.Update(dtKAVOR)
            Else
                SCHLUESSEL = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            x_pos = iBSInt(GetItemID(SCHLUESSEL, "X_POS"))
            y_pos = iBSInt(GetItemID(SCHLUESSEL, "Y_POS"))
            ' Stored coordinates above 500 are discarded. A saved X of 650 becomes 0, and the form
            ' then opens centred.
            If x_pos > 500 Then x_pos = 0
            If y_pos > 500 Then y_pos = 0

            ' A zero in either coordinate means no usable position, so the form is centred instead
            ' of placed.
            If (x_pos = 0 Or y_pos = 0) Then
                Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If
            Dim screens() As Screen = Screen.AllScreens()
            Dim x_ok As Boolean = True
            Dim s_name As String = ""
            For Each onescreen As Screen In screens
                s_name = s_name & onescreen.DeviceName
                Dim x_wid As Integer
                Dim y_hoch As Integer
                With onescreen.Bounds
                    x_wid = .Width
                    y_hoch = .Height
                    ' Each screen is checked on its own width and height only, not on its offset.
                    ' With x_pos 400 and screens 1920 and 300 pixels wide, the second screen fails
                    ' the check, and the window is reset to its standard size and position.
                    If x_pos > x_wid Then
                        x_ok = False
                        Exit For
                    End If
                    If y_pos > y_hoch Then
                        x_ok = False
                        Exit For
                    End If
                End With
            Next


            If Not x_ok Then
                ' StartMerker is False only for the duration of the programmatic click.
                StartMerker = False          ' iBS-Fenster auf Standardgröße und Position bringen
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            DD_DRU.Text = iBSStr(GetItemID(SCHLUESSEL, "DD_DRU"))

            ' An empty or "P" output code selects PDF; V, D and W select their checkboxes; any
            ' other non-empty code selects CB_EXL.
            If iBSStr(GetItemID(SCHLUESSEL, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                If iBSStr(GetItemID(SCHLUESSEL, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                ElseIf iBSStr(GetItemID(SCHLUESSEL, "AUSGABE")).Trim = "V" Then
                    CB_VOR.Checked = True
                ElseIf iBSStr(GetItemID(SCHLUESSEL, "AUSGABE")).Trim = "D" Then
                    CB_DRD.Checked = True
                ElseIf iBSStr(GetItemID(SCHLUESSEL, "AUSGABE")).Trim = "W" Then
                    CB_DRW.Checked = True
                Else
                    CB_EXL.Checked = True
                End If
            End If

            ' Only "T" turns the option on, and it also runs L_SCHRIST; empty or any other value
            ' leaves it off.
            If iBSStr(GetItemID(SCHLUESSEL, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(SCHLUESSEL, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(SCHLUESSEL, "EFB")) = "" Then
                CB_EFB.Checked = False
            Else
                If iBSStr(GetItemID(SCHLUESSEL, "EFB")) = "T" Then
                    CB_EFB.Checked = True
                Else
                    CB_EFB.Checked = False
                End If
            End If
            ' Unlike the other flags, an empty value defaults to checked here.
            If iBSStr(GetItemID(SCHLUESSEL, "tsm_Meldung")).Trim = "" Then
                tsm_Meldung.Checked = True
            Else
                If iBSStr(GetItemID(SCHLUESSEL, "tsm_Meldung")).Trim = "T" Then
                    tsm_Meldung.Checked = True
                Else
                    tsm_Meldung.Checked = False
                End If
            End If
            ' With no saved template, "KAL602" is used.
            If iBSStr(GetItemID(SCHLUESSEL, "Vorlage")).Trim = "" Then
                DD_DV.Value = "KAL602"
            Else
                DD_DV.Value = iBSStr(GetItemID(SCHLUESSEL, "Vorlage")).Trim
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the current position, template, printer, output mode and flags back into the DRVOR
    ''' string of the existing KAVOR row. Keys that are not rewritten keep their stored values.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As New Odbc.OdbcCommand()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cmdbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdbKAVOR.GetDeleteCommand(True)

            Dim SCHLUESSEL As String = ""
            ' Reads Rows(0) directly, so this relies on the row that L_HOLE_VG inserts when none
            ' exists.
            SCHLUESSEL = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                ' Location is saved as is, but L_HOLE_VG ignores values above 500 when reading it
                ' back.
                PutItemID(SCHLUESSEL, "X_POS", CStr(Me.Location.X))
                PutItemID(SCHLUESSEL, "Y_POS", CStr(Me.Location.Y))
                PutItemID(SCHLUESSEL, "Vorlage", DD_DV.Value)
                PutItemID(SCHLUESSEL, "DD_DRU", DD_DRU.Text)
                ' If no output checkbox is checked, AUSGABE keeps its previously stored code.
                If CB_PDF.Checked Then
                    PutItemID(SCHLUESSEL, "AUSGABE", "P")
                ElseIf CB_VOR.Checked Then
                    PutItemID(SCHLUESSEL, "AUSGABE", "V")
                ElseIf CB_DRD.Checked Then
                    PutItemID(SCHLUESSEL, "AUSGABE", "D")
                ElseIf CB_DRW.Checked Then
                    PutItemID(SCHLUESSEL, "AUSGABE", "W")
                ElseIf CB_EXL.Checked Then
                    PutItemID(SCHLUESSEL, "AUSGABE", "E")
                End If
                If tsm_SCHRIST.Checked Then
                    PutItemID(SCHLUESSEL, "tsm_SCHRIST", "T")
                Else
                    PutItemID(SCHLUESSEL, "tsm_SCHRIST", "F")
                End If
                If CB_EFB.Checked Then
                    PutItemID(SCHLUESSEL, "EFB", "T")
                Else
                    PutItemID(SCHLUESSEL, "EFB", "F")
                End If
                If tsm_Meldung.Checked Then
                    PutItemID(SCHLUESSEL, "tsm_Meldung", "T")
                Else
                    PutItemID(SCHLUESSEL, "tsm_Meldung", "F")
                End If
                .Item("DRVOR") = SCHLUESSEL
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try



    End Sub
End Class
