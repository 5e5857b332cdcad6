' Deletes projects from the project management form after a chain of confirmation dialogs,
' launches external tools, sets fixed splitter positions and lets the user pick and reset colours.
' Every dialog is built the same way: ASKText is cleared, text lines T0–T5, buttons B0–B5 and the
' icon code BI are written into it with PutItemID, DollarStatus is set to 0 and ASK is called. The
' button the user picks is then read back from DollarStatus. The delete handler runs in a fixed
' order: refusal checks, three dialogs, the database delete, the pinboard cleanup, an optional
' folder delete, a log entry, and finally a refresh of the project list.
Imports System.IO
Imports GL
Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_LOESCHEN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_LOESCHEN.Click

        ' The folder name is read before anything is deleted, so the later question about the
        ' folder uses the value the form showed when the handler started.
        Dim BauakteName As String

        BauakteName = H_BAUAKTE.Value

        ' A "111L" entry in VerboteneVarianten denies this user the delete right. The handler then
        ' only shows a notice and changes nothing.
        If VerboteneVarianten.IndexOf("111L") >= 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie dürfen keine Projekt löschen!")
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

            Exit Sub
        End If

        ASKText = ""
        ' Project number "0" is refused outright. The check compares the text "0", so a value such
        ' as "00" would not match it.
        If H_NUMMER.Value = "0" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Projekt '0' ist das Vorlagenprojekt und kann nicht gelöscht werden!")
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

            Exit Sub
        End If

        ' The delete lock checkbox blocks the delete. As with the other refusals, the dialog only
        ' offers OK and the handler ends.
        If CB_LOESCHSPERRE.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Projekt '" & H_NUMMER.Value & "' kann nicht gelöscht werden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Grund: Die Löschsperre ist gesetzt.")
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

            Exit Sub
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", "Sind Sie sicher, dass Sie das Projekt:")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "'" & H_NUMMER.Value & "'")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "mit allen dazugehörenden Daten löschen wollen?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "JA")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' The first of two confirmations. A status of 1 after this dialog ends the handler with
        ' nothing deleted.
        If DollarStatus = 1 Then Exit Sub

        ' ASKText is not cleared here, but every key is rewritten, so the dialog text from before
        ' is fully replaced.
        PutItemID(ASKText, "T0", "Wirklich Löschen?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Nein")
        PutItemID(ASKText, "B1", "JA")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' The second confirmation has the same rule: a status of 1 stops the handler before any
        ' data is touched.
        If DollarStatus = 1 Then Exit Sub

        PutItemID(ASKText, "T0", "Sie sollten das Projekt jetzt 'sicherheitshalber' archivieren!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()

        ' The archive suggestion only decides whether KABAR700 is called. Whichever button is
        ' chosen, the delete goes on afterwards.
        If DollarStatus = 1 Then L_AUFRUF("KABAR700")


        ' The number is copied before the click below. All later steps, including the log text and
        ' the list update, use this copy and not whatever H_NUMMER holds afterwards.
        Dim PR_Nummer As String
        PR_Nummer = H_NUMMER.Value

        F5.PerformClick()


        iBS_SetStatusText("Projekt '" & PR_Nummer & "' wird gelöscht...")
        Me.Refresh()


        SOUND("plop", 500)

        'Nur das Projekt löschen..., meldet sich bei einem Fehler selbst (ASK oder -1 in DollarStatus), dann endet das Löschen hier:
        DollarStatus = 0
        KAS111_LOEPRO(PR_FIRMA, PR_Nummer)
        If DollarStatus <> 0 Then Exit Sub

        Try
            Dim SPLITTER() As String
            Dim SPLITTER12() As String
            ' Scans the PVANZ grid for a pinboard cell naming the deleted project. The cell text
            ' is split at its line break, and the first line is split at "/". For example,
            ' "K/4711" followed by a second line "Hallenbau" gives "4711" as the number compared
            ' against PR_Nummer.
            For I1 = 0 To PVANZ.Rows.Count - 1
                SPLITTER = iBSStr(PVANZ.Rows(I1).Cells("PRO").Value).Split(vbCrLf)
                SPLITTER12 = SPLITTER(0).Split("/")
                Try
                    ' A cell with no second line or no "/" raises an index error here. The inner
                    ' Catch swallows it, so the loop simply moves on to the next row.
                    If SPLITTER(1) <> "" Then
                        If SPLITTER12(1) = PR_Nummer Then
                            ' A matching cell is reset to its one-based position as two digits:
                            ' row index 2 becomes "03". Only the first match is reset, because the
                            ' loop exits right after it.
                            PVANZ.Rows(I1).Cells("PRO").Value = (I1 + 1).ToString("00")
                            L_SETZE_LP()
                            Exit For
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            ' Errors outside the per-row Try are passed to Fehlermeldung, and the delete still
            ' continues with the success message.
            Dim MyStatement As New StackTrace
            Dim Fehler = New Fehlermeldung(MyStatement, ex, False, "")
        End Try

        Me.iBS_SetStatusText("Das Projekt '" & PR_Nummer & "' wurde von: " & AppVar.BENUTZERNAME & " gelöscht!")
        Me.Refresh()


        ASKText = ""
        PutItemID(ASKText, "T0", "Das Projekt '" & PR_Nummer & "' wurde von: " & AppVar.BENUTZERNAME & " gelöscht!")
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

        ' The folder is only offered for deletion when the name saved at the start is non-empty
        ' and that folder exists under BAUAKTE.
        If Directory.Exists(BAUAKTE & "\" & BauakteName) And BauakteName <> "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Bauakte:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", BauakteName)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "für dieses Projekt ebenfalls gelöscht werden?")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Ja")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            If DollarStatus = 1 Then
                Try
                    ' Deletes recursively, with all subfolders and files. If this fails, the user
                    ' sees the folder name in a warning and the exception goes to Fehlermeldung.
                    Directory.Delete(BAUAKTE & "\" & BauakteName, True)
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Löschen der Bauakte:")
                    PutItemID(ASKText, "T1", BauakteName)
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

                    Dim MyStatement As New StackTrace
                    Dim Fehler = New Fehlermeldung(MyStatement, ex, False, "")

                End Try

            End If

        End If


        Dim ODBCCMD = New Odbc.OdbcCommand
        ODBCCMD.Parameters.Clear()
        ODBCCMD.Connection = cnnPGMDBIBS
        ' This query is only used to load the ADPROTO columns with the FIRMA = -1 filter. The
        ' command builder needs this select command to generate the insert, update and delete
        ' statements, so it must be set and filled first.
        ODBCCMD.CommandText = "SELECT * FROM ADPROTO WHERE FIRMA = -1"
        ODBCCMD.CommandType = CommandType.Text
        daADPROTO.SelectCommand = ODBCCMD
        dtADPROTO.Clear()
        daADPROTO.Fill(dtADPROTO)
        Dim DB_Comand = New Odbc.OdbcCommandBuilder(daADPROTO)
        ' Passing True makes the generated commands name their parameters after the columns.
        daADPROTO.InsertCommand = DB_Comand.GetInsertCommand(True)
        daADPROTO.UpdateCommand = DB_Comand.GetUpdateCommand(True)
        daADPROTO.DeleteCommand = DB_Comand.GetDeleteCommand(True)

        ' The log text is stored under the key BEZ in the same PutItemID format the dialogs use.
        ' LFDNR is always 1 and DATZEIT is the local time of the delete.
        Dim Daten As String = ""
        PutItemID(Daten, "BEZ", "Das Projekt '" & PR_Nummer & "' wurde von '" & AppVar.BENUTZER & "' (in der Projektverwaltung) gelöscht.")
        Dim ROW = dtADPROTO.NewRow

        ROW("DATEN") = Daten
        ROW("FIRMA") = AppVar.FIRMA
        ROW("VERFAHREN") = "KA"
        ROW("TABNAME") = "KABPRO"
        ROW("DATZEIT") = DateTime.Now
        ROW("LFDNR") = 1
        ROW("BENUTZER") = AppVar.BENUTZER
        ROW("PROGRAMM") = "KABPR111"
        Try
            dtADPROTO.Rows.Add(ROW)
            ' Update writes the newly added row. A failure here is swallowed, so the project stays
            ' deleted even if no log entry was written.
            daADPROTO.Update(dtADPROTO)
        Catch ex As Exception
        End Try

        Dim i3 As Integer

        ' In the LI or GR view the deleted project's row is removed from PRANZ directly, without a
        ' reload. Only the first row whose NUMMER equals PR_Nummer is removed. The other two views
        ' are rebuilt by their own load routines, and if no view option is checked the list is
        ' left as it is.
        If tsm_ANZ_LI.Checked Or tsm_ANZ_GR.Checked Then
            For i3 = 0 To Me.PRANZ.Rows.Count - 1
                If Me.PRANZ.Rows(i3).Cells("NUMMER").Value = PR_Nummer Then
                    Try
                        Me.PRANZ.Rows(i3).Delete(False)
                    Catch ex As Exception
                    End Try
                    Exit For
                End If
            Next
        ElseIf tsm_ANZ_ST.Checked Then
            L_PR_ST()
        ElseIf tsm_ANZ_AG.Checked Then
            L_PR_AG()
        End If

    End Sub

    ''' <summary>
    ''' The four FastViewer menu entries share two routines. tsm_FAVI and tsm_FastClient both call
    ''' the client routine, while tsm_FAVI_Master and tsm_FastMaster both call the master routine.
    ''' </summary>
    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_FAVI_Master_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI_Master.Click
        KAS111_FASTVIEWER_MASTER()
    End Sub

    Private Sub tsm_FastMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FastMaster.Click
        KAS111_FASTVIEWER_MASTER()
    End Sub

    Private Sub tsm_FastClient_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FastClient.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' Starts a program at a fixed path. If the file is missing or cannot be started, Process.Start
    ''' throws and the error goes to Fehlermeldung without a dialog. The launchers below follow the
    ''' same pattern.
    ''' </summary>
    Private Sub tsm_FastMaster_Alt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FastMaster_Alt.Click
        Dim myProcess As New Process()

        Try
            myProcess.StartInfo.FileName = "E:\fvw.exe"
            myProcess.Start() 'Start the process

        Catch ex As Exception
            Dim MyStatement As New StackTrace
            Dim Fehler = New Fehlermeldung(MyStatement, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_Explorer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_Explorer.Click
        Dim myProcess As New Process()

        Try
            myProcess.StartInfo.FileName = "C:\windows\Explorer.exe"
            myProcess.Start() 'Start the process

        Catch ex As Exception
            Dim MyStatement As New StackTrace
            Dim Fehler = New Fehlermeldung(MyStatement, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_FileZilla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FileZilla.Click
        Dim myProcess As New Process()

        Try
            myProcess.StartInfo.FileName = "C:\Program Files\FileZilla FTP Client\filezilla.exe"
            myProcess.Start() 'Start the process

        Catch ex As Exception
            Dim MyStatement As New StackTrace
            Dim Fehler = New Fehlermeldung(MyStatement, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_UltraEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_UltraEdit.Click
        Dim myProcess As New Process()

        Try
            myProcess.StartInfo.FileName = "C:\Program Files (x86)\UltraEdit\UEDIT32.EXE"
            myProcess.Start() 'Start the process

        Catch ex As Exception
            Dim MyStatement As New StackTrace
            Dim Fehler = New Fehlermeldung(MyStatement, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The SQL tool path comes from SQL_DEVELOPER, not from a fixed path. An empty value is
    ''' reported with a plain MessageBox and nothing is started.
    ''' </summary>
    Private Sub tsm_SQL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SQL.Click
        If SQL_DEVELOPER = "" Then
            MessageBox.Show("Der Eintrag für den 'SQL DEVELOPER' fehlt in den Globaldaten!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Exit Sub
        End If
        Dim myProcess As New Process()

        Try
            myProcess.StartInfo.FileName = SQL_DEVELOPER
            myProcess.Start() 'Start the process

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Aufrufen von: " & SQL_DEVELOPER)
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

            Dim MyStatement As New StackTrace
            Dim Fehler = New Fehlermeldung(MyStatement, ex, False, "")

        End Try
    End Sub

    Private Sub tsm_DOS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_DOS.Click
        Dim myProcess As New Process()

        Try
            myProcess.StartInfo.FileName = "C:\WINDOWS\system32\cmd.exe"
            myProcess.Start() 'Start the process

        Catch ex As Exception
            Dim MyStatement As New StackTrace
            Dim Fehler = New Fehlermeldung(MyStatement, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_PicPick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PicPick.Click
        Dim myProcess As New Process()

        Try
            myProcess.StartInfo.FileName = "C:\Program Files (x86)\PicPick\picpick.exe"
            myProcess.Start() 'Start the process

        Catch ex As Exception
            Dim MyStatement As New StackTrace
            Dim Fehler = New Fehlermeldung(MyStatement, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets fixed pixel positions for all seven splitters. SplitterDistance throws if a value does
    ''' not fit inside the current size of its container or its minimum panel sizes.
    ''' </summary>
    Private Sub tsm_1920_Splitter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_1920_Splitter.Click
        SPLITTER_VER.SplitterDistance = 758
        SPLITTER_HLI.SplitterDistance = 418

        SPLITTER_RV1.SplitterDistance = 144
        SPLITTER_RV2.SplitterDistance = 597
        SPLITTER_RV3.SplitterDistance = 116


        SPLITTER_VRE.SplitterDistance = 566
        SPLITTER_HRE.SplitterDistance = 750

    End Sub

    ''' <summary>
    ''' The colour pickers all work the same way. The current stored components go to L_FARBE in R,
    ''' G and B, and the same variables are read back as the chosen colour. A negative DollarStatus
    ''' means the choice was abandoned, so the stored colour stays as it was.
    ''' </summary>
    Private Sub tsm_FARBE_SAANZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FARBE_SAANZ.Click

        Dim R As Integer = SAANZ_HR
        Dim G As Integer = SAANZ_HG
        Dim B As Integer = SAANZ_HB

        L_FARBE(R, G, B)

        If DollarStatus < 0 Then Exit Sub

        ' Choosing a custom colour turns off the standard colour option, so the menu state matches
        ' the colour being shown.
        tsm_FARBE_STANDARD.Checked = False

        SAANZ_HR = R
        SAANZ_HG = G
        SAANZ_HB = B

        ' Alpha 255 makes the colour opaque. Color.FromArgb throws if any component is outside
        ' 0–255, so L_FARBE must return values in that range.
        SAANZ_BC = Color.FromArgb(255, R, G, B)

        ' Storing SAANZ_BC alone does not change the display. L_SETZE_VG and the reload by
        ' L_HOLE_SA are needed for the grid to pick up the colour.
        L_SETZE_VG()
        L_HOLE_SA("")

    End Sub

    Private Sub tsm_FARBE_PFANZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FARBE_PFANZ.Click

        Dim R As Integer = PVANZ_HR
        Dim G As Integer = PVANZ_HG
        Dim B As Integer = PVANZ_HB

        L_FARBE(R, G, B)

        If DollarStatus < 0 Then Exit Sub

        tsm_FARBE_STANDARD.Checked = False

        PVANZ_HR = R
        PVANZ_HG = G
        PVANZ_HB = B

        ' Same sequence as the SAANZ colour, but for PVANZ, with L_HOLE_PF doing the reload.
        PVANZ_BC = Color.FromArgb(255, R, G, B)
        L_SETZE_VG()
        L_HOLE_PF()

    End Sub

    Private Sub tsm_FARBE_PR111_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FARBE_PR111.Click

        Dim R As Integer = PR111_HR
        Dim G As Integer = PR111_HG
        Dim B As Integer = PR111_HB

        L_FARBE(R, G, B)

        If DollarStatus < 0 Then Exit Sub

        tsm_FARBE_STANDARD.Checked = False

        PR111_HR = R
        PR111_HG = G
        PR111_HB = B

        ' The form colour is applied directly to BackColor, so no grid reload is needed.
        Me.BackColor = Color.FromArgb(255, R, G, B)

    End Sub

    ''' <summary>
    ''' Both grid colours are rebuilt from their stored components and the grids are reloaded,
    ''' whatever the checkbox state. Only the form background depends on the check: the fixed light
    ''' grey 240,240,240 when it is set, otherwise the stored PR111 colour.
    ''' </summary>
    Private Sub tsm_FARBE_STANDARD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FARBE_STANDARD.Click

        SAANZ_BC = Color.FromArgb(255, SAANZ_HR, SAANZ_HG, SAANZ_HB)
        PVANZ_BC = Color.FromArgb(255, PVANZ_HR, PVANZ_HG, PVANZ_HB)
        L_SETZE_VG()
        L_HOLE_PF()
        L_HOLE_SA("")


        If tsm_FARBE_STANDARD.Checked Then
            Me.BackColor = Color.FromArgb(255, 240, 240, 240)
        Else
            Me.BackColor = Color.FromArgb(255, PR111_HR, PR111_HG, PR111_HB)
        End If

    End Sub

End Class
