' Loads and saves per-user form preferences as one key/value text held in the DRVOR column of the
' KAVOR row matched by the form's Name and the current user. L_HOLE_VG first gives four display
' controls the same company, user, connection and layout settings. It then reads that row,
' creating it with a zero position when absent, and restores the window position and the option,
' dropdown and template controls from the keys, using defaults for empty keys. L_SETZE_VG re-reads
' the same row, writes the current control states into the key text and saves it through the
' shared adapter daKAVOR and table dtKAVOR. L_SETZE_VG expects the row to exist already, so for a
' user with no saved row L_HOLE_VG must run first.
Imports GL
Imports GL.iBSVariable

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Restores saved preferences into the form; an exception at any step goes to Fehlermeldung and
    ''' every control after that step keeps its designer state.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' Each of the four controls gets identical settings, and the form's Name passed as program
        ' is the same value used below to select the KAVOR row.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        BLANZ.iBSFirma = AppVar.FIRMA
        BLANZ.iBSProgramm = Name
        BLANZ.iBSBenutzer = AppVar.BENUTZER
        BLANZ.iBSLayoutName = "STANDARD"
        BLANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BLANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        UPANZ.iBSFirma = AppVar.FIRMA
        UPANZ.iBSProgramm = Name
        UPANZ.iBSBenutzer = AppVar.BENUTZER
        UPANZ.iBSLayoutName = "STANDARD"
        UPANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        UPANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional: the first ? takes the form Name and the second the
            ' user, so the Add order below must match the placeholder order.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives its INSERT, UPDATE and DELETE statements from the
            ' SelectCommand assigned just above, so that assignment must come first; passing True
            ' names the parameters after the columns.
            Dim cmdb As Odbc.OdbcCommandBuilder
            cmdb = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdb.GetDeleteCommand(True)

            Dim item As String = ""

            ' A first-time user gets a new row whose key text holds only X_POS=0 and Y_POS=0,
            ' saved at once; this row is what L_SETZE_VG later reads as Rows(0).
            If dtKAVOR.Rows.Count = 0 Then
                Dim drNew As DataRow = dtKAVOR.NewRow
                PutItemID(item, "X_POS", "0")
                PutItemID(item, "Y_POS", "0")
                drNew("DRVOR") = item
                drNew("PROGRAMM") = Name
                drNew("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drNew)
                daKAVOR.Update(dtKAVOR)
            Else
                ' A DBNull in DRVOR makes CStr throw, and the outer Catch then skips all restoring
                ' below.
                item = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If
            x_pos = iBSInt(GetItemID(item, "X_POS"))
            y_pos = iBSInt(GetItemID(item, "Y_POS"))
            ' ZENTRIERT=T overrides any saved coordinates by zeroing them, which sends the form to
            ' CenterScreen below.
            If iBSStr(GetItemID(item, "ZENTRIERT")) = "T" Then
                tsm_CENTER.Checked = True
                x_pos = 0
                y_pos = 0
            End If

            ' Or means one zero coordinate is enough: a saved point of (0, 120) centers the form
            ' instead of placing it at the left edge.
            If x_pos = 0 Or y_pos = 0 Then
                StartPosition = FormStartPosition.CenterScreen
            Else
                SetDesktopBounds(x_pos, y_pos, Width, Height)
            End If

            Dim allScreens As Screen() = Screen.AllScreens
            Dim ok As Boolean = False
            Dim screens As String = ""

            ' The saved point is valid when it is not past the right or bottom edge of one of the
            ' screens; only when it is past those of every screen is the layout reset.
            For Each aScreen As Screen In allScreens
                screens = screens & aScreen.DeviceName
                Dim w = aScreen.Bounds.Width
                Dim h = aScreen.Bounds.Height


                ' Example with one 1920x1080 screen at the origin: Right is 1920 and Bottom 1080,
                ' so a saved (2500, 100) fails and triggers the reset, while (1900, 1000) passes
                ' even though most of the window may lie off-screen.
                If x_pos <= aScreen.Bounds.Right AndAlso y_pos <= aScreen.Bounds.Bottom Then
                    Ok = True
                End If

            Next aScreen
            ' StartMerker is False only for the duration of the simulated tsm_NORM click and set
            ' back to True after it.
            If Ok = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If


            ' "T" checks the control, any other non-empty value clears it, and an empty value
            ' takes the first branch's default; the tsm_ keys and CB_NURSU are compared without
            ' Trim, while the other keys are trimmed first.
            If iBSStr(GetItemID(item, "tsm_MIT_BT")) = "" Then
                tsm_MIT_BT.Checked = False
            Else
                If iBSStr(GetItemID(item, "tsm_MIT_BT")) = "T" Then
                    tsm_MIT_BT.Checked = True
                Else
                    tsm_MIT_BT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(item, "tsm_MIT_PE")) = "" Then
                CB_MIT_PE.Checked = False
            Else
                If iBSStr(GetItemID(item, "tsm_MIT_PE")) = "T" Then
                    CB_MIT_PE.Checked = True
                Else
                    CB_MIT_PE.Checked = False
                End If
            End If

            ' Unlike tsm_MIT_BT and tsm_MIT_PE, an empty tsm_SS key leaves the control checked.
            If iBSStr(GetItemID(item, "tsm_SS")) = "" Then
                tsm_SS.Checked = True
            Else
                If iBSStr(GetItemID(item, "tsm_SS")) = "T" Then
                    tsm_SS.Checked = True
                Else
                    tsm_SS.Checked = False
                End If
            End If


            ' Only one control of each pair is set here and the other is left alone; "L" or empty
            ' selects CB_SOLL_LV, and any other letter, including the "V" that L_SETZE_VG writes,
            ' selects CB_SOLL_VA.
            If iBSStr(GetItemID(item, "Mengen_SOL")).Trim = "" Then
                CB_SOLL_LV.Checked = True
            Else
                If iBSStr(GetItemID(item, "Mengen_SOL")).Trim = "L" Then
                    CB_SOLL_LV.Checked = True
                Else
                    CB_SOLL_VA.Checked = True
                End If
            End If
            ' Empty or "M" selects CB_IST_MAS; L_SETZE_VG writes "S" otherwise, which lands in the
            ' CB_IST_SFA branch.
            If iBSStr(GetItemID(item, "Mengen_IST")).Trim = "" Then
                CB_IST_MAS.Checked = True
            Else
                If iBSStr(GetItemID(item, "Mengen_IST")).Trim = "M" Then
                    CB_IST_MAS.Checked = True
                Else
                    CB_IST_SFA.Checked = True
                End If
            End If
            If iBSStr(GetItemID(item, "NUR_VOB")).Trim = "" Then
                CB_NUR_VOB.Checked = False
            Else
                If iBSStr(GetItemID(item, "NUR_VOB")).Trim = "T" Then
                    CB_NUR_VOB.Checked = True
                Else
                    CB_NUR_VOB.Checked = False
                End If
            End If

            ' MIME and MEME take the raw key text without Trim; L_SETZE_VG writes them back with
            ' CStr of their Value.
            MIME.Value = iBSStr(GetItemID(item, "MIME"))
            MEME.Value = iBSStr(GetItemID(item, "MEME"))

            ' An empty MIT_NA key leaves CB_MIT_NA checked, while NUR_SB, MIT_KA, CB_SOL and
            ' CB_IST below default to unchecked.
            If iBSStr(GetItemID(item, "MIT_NA")).Trim = "" Then
                CB_MIT_NA.Checked = True
            Else
                If iBSStr(GetItemID(item, "MIT_NA")).Trim = "T" Then
                    CB_MIT_NA.Checked = True
                Else
                    CB_MIT_NA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(item, "NUR_SB")).Trim = "" Then
                CB_NUR_SB.Checked = False
            Else
                If iBSStr(GetItemID(item, "NUR_SB")).Trim = "T" Then
                    CB_NUR_SB.Checked = True
                Else
                    CB_NUR_SB.Checked = False
                End If
            End If

            If iBSStr(GetItemID(item, "MIT_KA")).Trim = "" Then
                CB_MIT_KA.Checked = False
            Else
                If iBSStr(GetItemID(item, "MIT_KA")).Trim = "T" Then
                    CB_MIT_KA.Checked = True
                Else
                    CB_MIT_KA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(item, "CB_SOL")).Trim = "" Then
                CB_SOL.Checked = False
            Else
                If iBSStr(GetItemID(item, "CB_SOL")).Trim = "T" Then
                    CB_SOL.Checked = True
                Else
                    CB_SOL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(item, "CB_IST")).Trim = "" Then
                CB_IST.Checked = False
            Else
                If iBSStr(GetItemID(item, "CB_IST")).Trim = "T" Then
                    CB_IST.Checked = True
                Else
                    CB_IST.Checked = False
                End If
            End If

            DD_DRU.Text = iBSStr(GetItemID(item, "DD_DRU"))

            ' P selects PDF, V CB_VOR, D CB_DRD, W CB_DRW, X XPS; any other letter, including the
            ' "E" that L_SETZE_VG stores for CB_EXL, ends in the CB_EXL branch.
            If iBSStr(GetItemID(item, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                If iBSStr(GetItemID(item, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                ElseIf iBSStr(GetItemID(item, "AUSGABE")).Trim = "V" Then
                    CB_VOR.Checked = True
                ElseIf iBSStr(GetItemID(item, "AUSGABE")).Trim = "D" Then
                    CB_DRD.Checked = True
                ElseIf iBSStr(GetItemID(item, "AUSGABE")).Trim = "W" Then
                    CB_DRW.Checked = True
                ElseIf iBSStr(GetItemID(item, "AUSGABE")).Trim = "X" Then
                    CB_XPS.Checked = True
                Else
                    CB_EXL.Checked = True
                End If

            End If


            ' A "T" also calls L_SCHRIST, so that method runs during load only when the saved
            ' value is exactly "T".
            If iBSStr(GetItemID(item, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(item, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            ' Only "T" or "F" change tsm_Meldung; an empty or other value leaves the designer
            ' state, unlike the other keys, which have an explicit default.
            If iBSStr(GetItemID(item, "tsm_Meldung")) = "T" Then
                tsm_Meldung.Checked = True
            ElseIf iBSStr(GetItemID(item, "tsm_Meldung")) = "F" Then
                tsm_Meldung.Checked = False
            End If
            ' An empty Vorlage falls back to "KAL373" and reads no template comment; a saved one
            ' is also used to fill DRUVOR_KOM.
            If iBSStr(GetItemID(item, "Vorlage")).Trim = "" Then
                DD_DV.Value = "KAL373"
            Else
                DD_DV.Value = iBSStr(GetItemID(item, "Vorlage")).Trim
                Dim kom As New LLKommentar
                Try
                    ' The part before the first "-->" names the template file: a value
                    ' "ABC-->text" gives DRUCKVORLAGEN & "\ABC.LST"; a failure reading it is
                    ' swallowed so the remaining keys still load.
                    Dim Vorlage() As String = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
                    kom.LeseKommentar(DRUCKVORLAGEN & "\" & Vorlage(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")

                Catch ex As Exception

                End Try
            End If


            If iBSStr(GetItemID(item, "CB_EXL_ZWI")).Trim = "" Then
                CB_EXL_ZWI.Checked = False
            Else
                If iBSStr(GetItemID(item, "CB_EXL_ZWI")).Trim = "T" Then
                    CB_EXL_ZWI.Checked = True
                Else
                    CB_EXL_ZWI.Checked = False
                End If
            End If

            If iBSStr(GetItemID(item, "CB_NURSU")) = "" Then
                CB_NURSU.Checked = False
            Else
                If iBSStr(GetItemID(item, "CB_NURSU")) = "T" Then
                    CB_NURSU.Checked = True
                Else
                    CB_NURSU.Checked = False
                End If
            End If

        Catch ex As Exception
            ' The error is reported through Fehlermeldung with the current stack trace, and the
            ' method returns without rethrowing.
            Dim x As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current control states back into the user's KAVOR row; with no row present,
    ''' Rows(0) throws, the error goes to Fehlermeldung and nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()


        Try
            cmd.Connection = cnnPGMKAIBS
            ' The query and builder setup repeat L_HOLE_VG, so the row is re-read before the
            ' change and the write commands are rebuilt for this fill.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cmdb As Odbc.OdbcCommandBuilder
            cmdb = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdb.GetDeleteCommand(True)

            Dim item As String = ""

            ' item starts from the stored text rather than empty, so PutItemID writes into the
            ' existing key list.
            item = CStr(dtKAVOR.Rows(0)("DRVOR"))

            With dtKAVOR.Rows(0)
                ' The position is stored even when tsm_CENTER is checked; on the next load
                ' ZENTRIERT=T discards it.
                PutItemID(item, "X_POS", CStr(Location.X))
                PutItemID(item, "Y_POS", CStr(Location.Y))

                PutItemID(item, "Vorlage", CStr(DD_DV.Value))
                PutItemID(item, "DD_DRU", DD_DRU.Text)

                If tsm_CENTER.Checked = True Then
                    PutItemID(item, "ZENTRIERT", "T")
                Else
                    PutItemID(item, "ZENTRIERT", "F")
                End If
                If tsm_MIT_BT.Checked = True Then
                    PutItemID(item, "tsm_MIT_BT", "T")
                Else
                    PutItemID(item, "tsm_MIT_BT", "F")
                End If
                If CB_MIT_PE.Checked = True Then
                    PutItemID(item, "tsm_MIT_PE", "T")
                Else
                    PutItemID(item, "tsm_MIT_PE", "F")
                End If

                If tsm_SS.Checked = True Then
                    PutItemID(item, "tsm_SS", "T")
                Else
                    PutItemID(item, "tsm_SS", "F")
                End If


                ' Each pair is saved from one control only: if CB_SOLL_LV is unchecked, "V" is
                ' stored whatever the state of CB_SOLL_VA.
                If CB_SOLL_LV.Checked = True Then
                    PutItemID(item, "Mengen_SOL", "L")
                Else
                    PutItemID(item, "Mengen_SOL", "V")
                End If
                If CB_IST_MAS.Checked = True Then
                    PutItemID(item, "Mengen_IST", "M")
                Else
                    PutItemID(item, "Mengen_IST", "S")
                End If
                If CB_NUR_VOB.Checked = True Then
                    PutItemID(item, "NUR_VOB", "T")
                Else
                    PutItemID(item, "NUR_VOB", "F")
                End If

                PutItemID(item, "MIME", CStr(MIME.Value))
                PutItemID(item, "MEME", CStr(MEME.Value))

                If CB_MIT_NA.Checked = True Then
                    PutItemID(item, "MIT_NA", "T")
                Else
                    PutItemID(item, "MIT_NA", "F")
                End If

                If CB_NUR_SB.Checked = True Then
                    PutItemID(item, "NUR_SB", "T")
                Else
                    PutItemID(item, "NUR_SB", "F")
                End If

                If CB_MIT_KA.Checked = True Then
                    PutItemID(item, "MIT_KA", "T")
                Else
                    PutItemID(item, "MIT_KA", "F")
                End If

                If CB_SOL.Checked = True Then
                    PutItemID(item, "CB_SOL", "T")
                Else
                    PutItemID(item, "CB_SOL", "F")
                End If
                If CB_IST.Checked = True Then
                    PutItemID(item, "CB_IST", "T")
                Else
                    PutItemID(item, "CB_IST", "F")
                End If

                ' The first checked control in this order decides; if none is checked, AUSGABE is
                ' not rewritten and keeps the value item already had.
                If CB_PDF.Checked = True Then
                    PutItemID(item, "AUSGABE", "P")
                ElseIf CB_VOR.Checked = True Then
                    PutItemID(item, "AUSGABE", "V")
                ElseIf CB_DRD.Checked = True Then
                    PutItemID(item, "AUSGABE", "D")
                ElseIf CB_DRW.Checked = True Then
                    PutItemID(item, "AUSGABE", "W")
                ElseIf CB_EXL.Checked = True Then
                    PutItemID(item, "AUSGABE", "E")
                ElseIf CB_XPS.Checked = True Then
                    PutItemID(item, "AUSGABE", "X")
                End If

                If tsm_SCHRIST.Checked = True Then
                    PutItemID(item, "tsm_SCHRIST", "T")
                Else
                    PutItemID(item, "tsm_SCHRIST", "F")
                End If

                If tsm_Meldung.Checked = True Then
                    PutItemID(item, "tsm_Meldung", "T")
                Else
                    PutItemID(item, "tsm_Meldung", "F")
                End If

                If CB_EXL_ZWI.Checked = True Then
                    PutItemID(item, "CB_EXL_ZWI", "T")
                Else
                    PutItemID(item, "CB_EXL_ZWI", "F")
                End If

                If CB_NURSU.Checked = True Then
                    PutItemID(item, "CB_NURSU", "T")
                Else
                    PutItemID(item, "CB_NURSU", "F")
                End If

                ' PROGRAMM and BENUTZER get the same values the row was selected by, so only
                ' DRVOR's content changes.
                .Item("DRVOR") = item
                .Item("PROGRAMM") = Name
                .Item("BENUTZER") = AppVar.BENUTZER

            End With

            ' Update sends the modified row through the UpdateCommand built by the command builder
            ' above.
            daKAVOR.Update(dtKAVOR)


        Catch ex As Exception
            ' As in L_HOLE_VG, the error is reported and not rethrown, so a failed save is not
            ' signalled to the caller.
            Dim x As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub

End Class
