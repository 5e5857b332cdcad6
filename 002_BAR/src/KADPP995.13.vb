' Backs a form that fills a dropdown with the firm's cost types from KASKOA and runs a batch that
' fills an empty PLANER on KABPRO projects with the NAME1 of the GLADRES address named in
' BAUHERR2. It also saves an edited KAVOR text for the active program and user, and gives the
' function key buttons hover styling. Every message box is built the same way: T0–T5 texts, B0–B5
' buttons and BI are written into ASKText, DollarStatus is reset to 0, and ASK() is called. The
' callers then read DollarStatus to decide what to do next. The batch shares DruckenAktiv with
' whatever handles F7; clearing it while the loop yields cancels the run.
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Friend Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "DATEN"

    ' DATEN KAVOR
    ' DATEN KASKOA
    ' DATEN KABPRO
    ' DATEN PROTO

#End Region

#Region "DELEGATES"

    ''' <summary>
    ''' Binds DD_KA to a two-column string table built from the KASKOA rows of firm KA_FIRMA, in
    ''' NUMMER order, and preselects key "2". The DataSource is cleared first, so on an empty result
    ''' or a failed query the method returns with the dropdown left unbound. An empty result shows a
    ''' warning; a failed query is reported through Fehlermeldung.
    ''' </summary>
    Private Sub L_HOLE_KA()
        DD_KA.DataSource = Nothing
        Dim tmp_KEYWERT As Type = GetType(System.String)
        Dim tmp_BEZWERT As Type = GetType(System.String)
        Dim myKA As DataTable = New DataTable
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA
            daKASKOA.SelectCommand = cmd
            dtKASKOA = New DataTable
            dtKASKOA.Clear()
            ' A fresh DataTable on every call keeps repeated loads from piling up rows from
            ' earlier calls.
            daKASKOA.Fill(dtKASKOA)
            If dtKASKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
            Else
                ' The KEY/BEZ columns are only created when rows exist; the binding further down
                ' is only reached through this branch.
                myKA.Columns.Add("KEY", GetType(System.String))
                myKA.Columns.Add("BEZ", GetType(System.String))
                For Each TmpRow As DataRow In dtKASKOA.Rows
                    ' Trimming makes a padded number such as "2  " match the preselected value "2"
                    ' exactly.
                    myKA.Rows.Add(New Object() {iBSStr(TmpRow.Item("NUMMER")).Trim, iBSStr(TmpRow.Item("KBEZ")).Trim})
                Next
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            ' Finally also runs on the Exit Sub paths inside Try, so the command is disposed in
            ' every case.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        DD_KA.DataSource = myKA
        DD_KA.DisplayMember = "BEZ"
        DD_KA.ValueMember = "KEY"
        DD_KA.Value = "2"

        DD_KA.ForeColor = FARBE_ANZ_V
        DD_KA.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Shows only BEZ, 478 wide, with no column headers and vertically centred text. Every other
    ''' column, including the KEY used as ValueMember, is hidden but stays bound. Errors are only
    ''' reported, so a failed layout does not stop the form.
    ''' </summary>
    Private Sub DD_KA_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA.InitializeLayout
        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            DD_KA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case col.Key.ToLower
                    Case "bez"
                        col.Header.Caption = "Kostenart"
                        col.Width = 478
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        col.Hidden = True

                End Select
            Next
            ' spos goes from -1 to 0, so BEZ becomes the first visible column.
            Dim spos As Integer = -1
            spos += 1
            ' If BEZ is missing, Item throws and the catch below reports it.
            e.Layout.Bands(0).Columns.Item("BEZ").Header.VisiblePosition = spos
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
        End Try
    End Sub

    Private Sub B_PLANER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_PLANER.Click
        L_PLANER()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then loads every KABPRO project of AppVar.FIRMA with NUMMER above
    ''' "0". For each project with BAUHERR2 &gt; 0 and a blank PLANER, it looks up the GLADRES
    ''' address, writes its NAME1 into PLANER and logs the change in dtPROTO. At the end it reports
    ''' the count. If anything changed, it binds the log to PPANZ, writes it to a text file, opens
    ''' the file in Notepad and closes the form.
    ''' </summary>
    Private Sub L_PLANER()
        PrüfArt = "Planer"

        ASKText = ""
        PutItemID(ASKText, "T0", "Prüfen und Ergänzen fehlenden Planerdaten in den Projekten der Firma '" & CStr(AppVar.FIRMA))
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
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
        ' The run only continues while ASK leaves DollarStatus at 0 or 1.
        If DollarStatus > 1 Then Exit Sub

        ' The log is rebuilt on every run; each row holds MAR = False and BEZ = "NUMMER · NAME1".
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("MAR", GetType(System.Boolean))
        dtPROTO.Columns.Add("BEZ", GetType(System.String))

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Einlesen aller Projekte aktiv...")
        Me.Refresh()

        Cursor.Current = Cursors.WaitCursor
        ' The loop checks DruckenAktiv after each DoEvents; F7 is relabelled so the user can see
        ' it now cancels.
        DruckenAktiv = True
        F7.Text = "F7: Abbrechen"

        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            ' NUMMER is bound as a character value, so the comparison with "0" is done on text,
            ' not on numbers.
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        ' The progress bar is prepared with the project count; the loop advances UPB by one step
        ' per project.
        L_PB_ANZ("EIN", dtKABPRO.Rows.Count)

        ' i is raised only after the UPDATE has run; a failed UPDATE is reported and the project
        ' is neither counted nor logged.
        Dim i As Int32 = 0
        ' Both commands are created once and set up again for each project; clearing Parameters
        ' first stops parameters from piling up across rows.
        Dim cmd2 As New Odbc.OdbcCommand
        Dim cmd3 As New Odbc.OdbcCommand
        For I1 As Int32 = 0 To dtKABPRO.Rows.Count - 1

            iBS_SetStatusText("Prüfung Projekt '" & iBSStr(dtKABPRO.Rows(I1).Item("NUMMER")).Trim & "' Ergänzt: " & i)
            Me.Refresh()

            UPB.PerformStep()
            ' DoEvents lets queued clicks run, which is the only way DruckenAktiv can change while
            ' the loop is running.
            Application.DoEvents()

            ' On cancel, the UI state is restored and the run ends without the summary dialog.
            ' Updates already written stay in KABPRO.
            If DruckenAktiv = False Then
                ' ABBRUCH DER FUNKTION DURCH DEN BENUTZER

                ASKText = ""
                PutItemID(ASKText, "T0", "Der Vorgang wurde vom Benutzer abgebrochen!")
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

                F7.Text = "F7: Ende"
                DruckenAktiv = False
                L_PB_ANZ("AUS", 0)
                Cursor.Current = Cursors.Default
                iBS_SetStatusText("")
                Me.Refresh()
                cmd2.Dispose()
                Exit Sub

            End If

            ' Example: BAUHERR2 = 417 with PLANER "   " qualifies; BAUHERR2 = 0, or any non-blank
            ' PLANER, leaves the project untouched.
            If iBSInt(dtKABPRO.Rows(I1).Item("BAUHERR2")) > 0 And iBSStr(dtKABPRO.Rows(I1).Item("PLANER")).Trim = "" Then
                Try
                    cmd2.Parameters.Clear()
                    ' The address lookup goes through cnnPGMDBIBS, while the projects are read and
                    ' updated through cnnPGMKAIBS.
                    cmd2.Connection = cnnPGMDBIBS
                    cmd2.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    cmd2.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(I1).Item("BAUHERR2"))
                    cmd2.CommandType = CommandType.Text
                    daGLADRES.SelectCommand = cmd2
                    dtGLADRES = New DataTable
                    daGLADRES.Fill(dtGLADRES)
                    ' A BAUHERR2 with no matching address is skipped silently and is neither
                    ' counted nor logged.
                    If dtGLADRES.Rows.Count > 0 Then
                        Try
                            cmd3.Connection = cnnPGMKAIBS
                            cmd3.Parameters.Clear()
                            cmd3.CommandText = "UPDATE KABPRO SET PLANER = ? WHERE FIRMA = ? AND NUMMER = ?"
                            ' Only the first matching address row supplies the name.
                            cmd3.Parameters.Add("PLANER", Odbc.OdbcType.Char).Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
                            cmd3.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                            cmd3.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(I1).Item("NUMMER")).Trim
                            cmd3.CommandType = Data.CommandType.Text
                            cmd3.ExecuteNonQuery()
                            i += 1
                        Catch ex As Exception
                            Dim st As New StackTrace(True)
                            Dim fm As New Fehlermeldung(st, ex, False)
                            Continue For
                        Finally
                            If Not cmd3 Is Nothing Then cmd3.Dispose()
                        End Try
                        ' Only reached after a successful UPDATE, so the log holds exactly the i
                        ' projects that were counted.
                        drPROTO = dtPROTO.NewRow
                        drPROTO.Item("MAR") = False
                        drPROTO.Item("BEZ") = iBSStr(dtKABPRO.Rows(I1).Item("NUMMER")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
                        dtPROTO.Rows.Add(drPROTO)
                    End If

                Catch ex As Exception
                    ' A failed address lookup ends the whole run. The UI is restored without a
                    ' summary, and earlier updates remain.
                    Dim st As New StackTrace(True)
                    Dim fm As New Fehlermeldung(st, ex, False)
                    F7.Text = "F7: Ende"
                    DruckenAktiv = False
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    iBS_SetStatusText("")
                    Me.Refresh()
                    cmd2.Dispose()
                    Exit Sub
                End Try

            End If

        Next
        cmd2.Dispose()
        L_PB_ANZ("AUS", 0)
        Cursor.Current = Cursors.Default

        ' With nothing changed, the form closes after the message and no log file is written.
        If i = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden keine fehlenden Planerdaten gefunden!")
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
            Me.Close()
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & CStr(i) & "' 'Planerdaten' ergänzt!")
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

            PPANZ.DataSource = dtPROTO
            ' The file is named after the user, e.g. TMPDIR\Planerdaten_<BENUTZER>.txt. Because
            ' append is False, each run overwrites the previous log.
            Dim TextPfad As String = TMPDIR & "\Planerdaten_" & AppVar.BENUTZER & ".txt"
            Dim objWriter As New System.IO.StreamWriter(TextPfad, False, System.Text.Encoding.Default)
            objWriter.Write("Protokoll Planer: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
            Dim zA As Int32 = 0
            For Each MyRow As DataRow In dtPROTO.Rows
                zA += 1
                ' The third log row is written as "00003 · " followed by its BEZ text.
                objWriter.Write(zA.ToString("00000") & " · " & MyRow("BEZ") & vbCrLf)
            Next
            objWriter.Close()
            ' Notepad is started on the finished file before the form closes.
            Process.Start("notepad.exe", TextPfad)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' The value on entry is kept in RKAVOR_DATEN so that Leave can detect an edit. The group box
    ''' and field are enlarged fourfold here; Leave divides both by 4, so the two handlers must stay
    ''' paired.
    ''' </summary>
    Private Sub KAVOR_DATEN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KAVOR_DATEN.Enter
        RKAVOR_DATEN = KAVOR_DATEN.Value
        KAVOR_DATEN.Appearance.ForeColor = FARBE_AKT_V
        KAVOR_DATEN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Eventuell Daten ändern, dann mit der Maus das Feld verlassen.")
        GB_KAVOR.Height *= 4
        KAVOR_DATEN.Height *= 4
    End Sub

    ''' <summary>
    ''' If the text changed, asks whether to save. Only a DollarStatus of 2 (the "Updaten" choice)
    ''' writes DRVOR into the KAVOR row for the active PPANZ program key and the DD_USER user, then
    ''' mirrors the text into the grid's KOM cell. Either way, colours, sizes and the status text
    ''' are then restored.
    ''' </summary>
    Private Sub KAVOR_DATEN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KAVOR_DATEN.Leave

        If RKAVOR_DATEN <> KAVOR_DATEN.Value Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Der Datensatz wurde geändert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nicht Updaten")
            PutItemID(ASKText, "B1", "Updaten")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            If DollarStatus = 2 Then
                ' Updaten !
                Dim cmd As New Odbc.OdbcCommand
                cmd.Parameters.Clear()
                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                    cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = iBSStr(PPANZ.ActiveRow.Cells("KEY").Value).Trim
                    cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = DD_USER.Value
                    cmd.CommandType = CommandType.Text
                    daKAVOR.SelectCommand = cmd
                    dtKAVOR.Clear()
                    daKAVOR.Fill(dtKAVOR)

                    ' The builder derives its INSERT, UPDATE and DELETE statements from the SELECT
                    ' assigned just above, so it must come after that assignment.
                    Dim cmdBd As New Odbc.OdbcCommandBuilder(daKAVOR)
                    daKAVOR.InsertCommand = cmdBd.GetInsertCommand(True)
                    daKAVOR.UpdateCommand = cmdBd.GetUpdateCommand(True)
                    daKAVOR.DeleteCommand = cmdBd.GetDeleteCommand(True)

                    ' Only an existing KAVOR row for this program and user is edited; if none
                    ' exists, Rows(0) throws, the catch reports it and nothing is saved.
                    dtKAVOR.Rows(0).Item("DRVOR") = KAVOR_DATEN.Value
                    dtKAVOR.Rows(0).Item("PROGRAMM") = iBSStr(PPANZ.ActiveRow.Cells("KEY").Value).Trim
                    dtKAVOR.Rows(0).Item("BENUTZER") = DD_USER.Value
                    daKAVOR.Update(dtKAVOR)
                    ' The grid cell is only updated after the database update succeeds.
                    PPANZ.ActiveRow.Cells("KOM").Value = KAVOR_DATEN.Value
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim fm As New Fehlermeldung(st, ex, False)
                Finally
                    If Not cmd Is Nothing Then cmd.Dispose()

                End Try
            End If

        End If
        KAVOR_DATEN.ForeColor = FARBE_ANZ_V
        KAVOR_DATEN.BackColor = FARBE_ANZ_H
        ' The divisions undo the fourfold enlargement from Enter: a height of 50 becomes 200 there
        ' and 50 again here.
        GB_KAVOR.Height = GB_KAVOR.Height / 4
        KAVOR_DATEN.Height = KAVOR_DATEN.Height / 4
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Hovering makes the key bold (FTAfx, size 8), colours it with FTAbs and gives it focus; the
    ''' matching MouseLeave restores FTAbi and FTAf0. The F7, F11 and F12 handlers below follow the
    ''' same pattern.
    ''' </summary>
    Private Sub F2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()
    End Sub

    Private Sub F2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Highlights the password field with the active colours and prompts for input in the status
    ''' bar.
    ''' </summary>
    Private Sub SELECT_P_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SELECT_P.Enter
        SELECT_P.Appearance.ForeColor = FARBE_AKT_V
        SELECT_P.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Paßwort eingeben.")
        Me.Refresh()
    End Sub

#End Region

End Class
