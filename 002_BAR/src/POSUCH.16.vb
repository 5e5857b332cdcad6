' Partial code of the POSUCH form that searches positions across projects and switches the current
' project. L_HOLE_AR reads the archive directory from the global KAVOR settings row. tsm_PRO_Click
' lets the user pick a project through PRSUCH, then loads its KABPRO row to set the window title,
' PROJEKT_NR and the stage widths G_OZST5 to G_OZIND before calling L_OZ_LIST. The UEBERALL box
' runs a case-insensitive text search over KABPOS for every project of firm PR_FIRMA, formats each
' hit with the stage widths of its own project (from L_HOLE_OZMASKE, falling back to the G_OZ*
' values), and writes the result to a text file opened in Notepad. All queries go through the
' shared connection cnnPGMKAIBS, and the F2 to F12 handlers only restyle buttons on hover.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports System.Drawing.Printing
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Graphics
Imports Infragistics.Win.UltraWinGrid


Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads the KAVOR row for PROGRAMM "GLOBAL" and BENUTZER "ALLE" into dtKAVOR, gives daKAVOR
    ''' derived write commands, and sets ARCHIV_Verzeichnis from the ARCHIV item of that row's DRVOR
    ''' field. A missing row and an empty archive value each show a message but do not end the
    ''' method, so ARCHIV_Verzeichnis can end up empty. Errors are passed to Fehlermeldung and not
    ''' rethrown.
    ''' </summary>
    Private Sub L_HOLE_AR()
        Dim cmdDB As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            ' Clearing first keeps repeated calls from appending a second copy of the settings
            ' row.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim odc As OdbcCommandBuilder
            ' The builder derives the insert, update and delete statements from the SELECT on
            ' KAVOR. Passing True makes the generated parameters use the column names.
            odc = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = odc.GetInsertCommand(True)
            daKAVOR.UpdateCommand = odc.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = odc.GetDeleteCommand(True)
            ' Stays empty when no row exists, so the ARCHIV lookup below still runs on an empty
            ' string.
            Dim sDRVOR As String = ""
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
                ' Only the first matching row is read, even if several exist.
                sDRVOR = dtKAVOR.Rows(0)("DRVOR")
            End If
            ' DRVOR is read as a keyed item string, the same form that PutItemID builds for
            ' ASKText.
            ARCHIV_Verzeichnis = iBSStr(GetItemID(sDRVOR, "ARCHIV"))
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
            Dim x As Fehlermeldung
            ' Creating the Fehlermeldung object is the whole error handling here. The instance is
            ' not used afterwards.
            x = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
        Finally
            ' The command is disposed on every path, even though daKAVOR still holds it as
            ' SelectCommand.
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first KABPRO row for firm PR_FIRMA and project number sPRJ. It returns Nothing
    ''' when no row exists or the query throws. The search uses this row to read the per-project
    ''' stage widths OZ_S5_STELLEN to OZ_IX_STELLEN.
    ''' </summary>
    Private Function L_HOLE_OZMASKE(ByVal sPRJ As String) As DataRow
        Dim dtMASKE As New DataTable
        Try
            Using cmdDB As New System.Data.Odbc.OdbcCommand("SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?", cnnPGMKAIBS)
                cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdDB.Parameters.Add("NUMMER", OdbcType.Char).Value = sPRJ
                Using daMASKE As New OdbcDataAdapter(cmdDB)
                    daMASKE.Fill(dtMASKE)
                End Using
            End Using
        Catch ex As Exception
            Dim x As Fehlermeldung
            x = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
            Return Nothing
        End Try
        ' The caller treats Nothing as "use the G_OZ* widths of the currently loaded project".
        If dtMASKE.Rows.Count = 0 Then Return Nothing
        ' The row stays usable after return because it still belongs to dtMASKE.
        Return dtMASKE.Rows(0)
    End Function

    ''' <summary>
    ''' On hover the button takes colour FTAbs, a new bold 8-point font of family FTAfx and the
    ''' focus. The leave handler restores FTAbi and FTAf0. F3, F7, F8 and F12 repeat this pair
    ''' exactly.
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

    Private Sub F3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F3.Focus()
    End Sub
    Private Sub F3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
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
    ''' Toggles the search box. Hiding it sends focus back to OZANZ. Showing it recolours it and
    ''' focuses it, which fires UEBERALL_Enter and its status text.
    ''' </summary>
    Private Sub tsm_U_Click(sender As Object, e As System.EventArgs) Handles tsm_U.Click
        If UEBERALL.Visible = True Then
            UEBERALL.Visible = False
            OZANZ.Focus()
            Return
        End If
        UEBERALL.Visible = True
        UEBERALL.Appearance.ForeColor = Color.Black
        UEBERALL.Appearance.BackColor = Color.Wheat
        UEBERALL.Focus()
    End Sub

    ''' <summary>
    ''' Refresh repaints at once so the status text is visible before the user starts typing.
    ''' </summary>
    Private Sub UEBERALL_Enter(sender As Object, e As System.EventArgs) Handles UEBERALL.Enter
        iBS_SetStatusText("Suchen nach diesem Text in den Positionen (Kurz- und Langtext) aller Projekte (Enter=Suchen eingegebenen Text, ESC=Abbruch).")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Enter runs the search across all projects. Navigation keys and Tab are ignored. Escape only
    ''' refocuses the box and does not hide it.
    ''' </summary>
    Private Sub UEBERALL_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles UEBERALL.KeyDown
        ' While StartMerker is True, every keystroke in the box is ignored.
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Right, Keys.Left, Keys.Home, Keys.End
                Exit Sub
            Case Keys.Enter
                ' Pressing Enter on blank input closes the box, the same way tsm_U does.
                If iBSStr(UEBERALL.Value).Trim = "" Then
                    UEBERALL.Visible = False
                    OZANZ.Focus()
                    Exit Select
                End If
                ' The length is checked after trimming. For example, " ab " becomes "ab", length
                ' 2, which is rejected and focus stays in the box.
                If iBSStr(UEBERALL.Value).Trim.Length() < 3 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie müssen hierbei mindestens '3' Stellen eingeben!")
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
                    UEBERALL.Focus()
                    Exit Select
                End If
                Cursor.Current = Cursors.WaitCursor
                Dim cmdDB As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand
                cmdDB.Parameters.Clear()
                Try
                    cmdDB.Connection = cnnPGMKAIBS
                    ' The match is case-insensitive because both columns and the pattern are
                    ' lowered. Input " Beton" becomes "%beton%" and matches it anywhere in the
                    ' short or long text. Hits of all projects come back ordered by OZ.
                    cmdDB.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? " &
                        "AND (LOWER(RTF_LANG) LIKE ? OR LOWER(TEXT) LIKE ?) ORDER BY OZ"
                    cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    ' ODBC binds the ? placeholders by position, so the Add order FIRMA, RTF_LANG,
                    ' TEXT must follow the SQL and the names are not used for binding.
                    cmdDB.Parameters.Add("RTF_LANG", OdbcType.Char).Value = "%" & iBSStr(UEBERALL.Value).Trim().ToLower() & "%"
                    cmdDB.Parameters.Add("TEXT", OdbcType.Char).Value = "%" & iBSStr(UEBERALL.Value).Trim().ToLower() & "%"
                    cmdDB.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmdDB
                    ' A fresh table is created before Fill. If Fill fails, the error is reported
                    ' and the search ends.
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                Catch ex As Exception
                    Dim x As Fehlermeldung
                    x = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
                    Exit Select
                Finally
                    If Not cmdDB Is Nothing Then cmdDB.Dispose()
                End Try
                ' The zero-hit message shows UEBERALL.Value untrimmed, as typed.
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Suchbegriff:")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "'" & UEBERALL.Value & "'")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "wurde in keinem Projekt gefunden!?")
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
                    UEBERALL.Focus()
                    Exit Select
                End If
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Suchbegriff '" & UEBERALL.Value & "'")
                PutItemID(ASKText, "T1", "")
                ' The user sees the hit count before the report is built.
                PutItemID(ASKText, "T2", "wurde in '" & dtKABPOS.Rows.Count & "' Position(en) gefunden!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK und Anzeigen")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                ' Only a DollarStatus of 1 after ASK continues to the report. Any other value ends
                ' the search here.
                If DollarStatus <> 1 Then Exit Select
                'Proto-Tabelle füllen
                dtPROTO = New DataTable("PROTO")
                dtPROTO.Columns.Add("TEXT", GetType(System.String))
                Dim sDTEXT As String = ""
                ' Caches the KABPRO lookup per project number, so each project is queried once.
                ' For example, 50 hits from 3 projects cost 3 queries. A Nothing result is cached
                ' as well, so a missing project is not queried again.
                Dim dicMASKE As New System.Collections.Generic.Dictionary(Of String, DataRow)
                Dim drMASKE As DataRow = Nothing
                For i As Integer = 0 To dtKABPOS.Rows.Count - 1
                    ' G_DROZ is built with the stage widths of the project each hit belongs to.
                    ' The widths in G_OZST5 to G_OZIND are used only when that project is not
                    ' found.
                    Dim sPRJ As String = iBSStr(dtKABPOS.Rows(i)("PROJEKT"))
                    If Not dicMASKE.TryGetValue(sPRJ, drMASKE) Then
                        drMASKE = L_HOLE_OZMASKE(sPRJ)
                        dicMASKE.Add(sPRJ, drMASKE)
                    End If
                    If drMASKE Is Nothing Then
                        KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                                     G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    Else
                        ' The project's columns are passed in the same order as the fallback
                        ' G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND.
                        KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), iBSInt(drMASKE("OZ_S5_STELLEN")), iBSInt(drMASKE("OZ_S4_STELLEN")),
                                     iBSInt(drMASKE("OZ_S3_STELLEN")), iBSInt(drMASKE("OZ_S2_STELLEN")), iBSInt(drMASKE("OZ_S1_STELLEN")),
                                     iBSInt(drMASKE("OZ_PO_STELLEN")), iBSInt(drMASKE("OZ_IX_STELLEN")),
                                     G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    End If
                    drPROTO = dtPROTO.NewRow
                    ' CR/LF pairs become spaces so each hit stays on one line of the file. A
                    ' 55-character text keeps only its first 40 characters.
                    sDTEXT = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")
                    If sDTEXT.Length > 40 Then sDTEXT = sDTEXT.Substring(0, 40)

                    ' Rows with KZ_STUFE set are labelled Los/Titel with no quantity. Other rows
                    ' get LV_MENGE and DIM. The format string follows the current culture: 1234.5
                    ' prints as "1,234.500" under English settings and "1.234,500" under German
                    ' ones.
                    If iBSBool(dtKABPOS.Rows(i)("KZ_STUFE")) = True Then
                        drPROTO("TEXT") = "Projekt: '" & iBSStr(dtKABPOS.Rows(i)("PROJEKT")).Trim() & "' -->Los/Titel: '" & G_DROZ & "' " & sDTEXT
                    Else
                        drPROTO("TEXT") = "Projekt: '" & iBSStr(dtKABPOS.Rows(i)("PROJEKT")).Trim() & "' -->Position: '" & G_DROZ & "' " & iBSDec(dtKABPOS.Rows(i)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(i)("DIM")).Trim() & " " & sDTEXT
                    End If
                    dtPROTO.Rows.Add(drPROTO)
                Next  'Proto-Tabelle füllen
                Dim sNotepadDatei As String
                ' There is one file per user in TMPDIR, and CreateText overwrites the previous
                ' search's file each time.
                sNotepadDatei = TMPDIR & "\Suchen_Positionen_" & AppVar.BENUTZER & ".txt"
                Dim LVSTRING As System.IO.StreamWriter = System.IO.File.CreateText(sNotepadDatei)
                ' The layout is a header with the search term, current time and user name, a blank
                ' line, one line per hit, a blank line and then the hit count.
                LVSTRING.Write("Suchen in allen Projekten nach: '" & iBSStr(UEBERALL.Value).Trim() & "' am: " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
                For Each dr As DataRow In dtPROTO.Rows
                    LVSTRING.Write(dr("TEXT") & vbCrLf)
                Next
                LVSTRING.Write(vbCrLf & "Anzahl Treffer: '" & dtKABPOS.Rows.Count & "'")
                ' Closing flushes the file before Notepad opens it.
                LVSTRING.Close()
                ' Process.Start does not wait for Notepad, so focus returns to the search box
                ' straight away.
                System.Diagnostics.Process.Start("notepad.exe", sNotepadDatei)

                UEBERALL.Focus()
            Case Keys.Tab
                Exit Sub
            Case Keys.Escape
                UEBERALL.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Any move of focus into OZANZ hides the search box, whatever caused it.
    ''' </summary>
    Private Sub OZANZ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.GotFocus
        UEBERALL.Visible = False
    End Sub

    ''' <summary>
    ''' Shows KABPO113 modally with this form disabled, then reloads the list. Finally re-enables
    ''' the form even when the dialog throws. In that case the method returns without calling
    ''' L_OZ_LIST.
    ''' </summary>
    Private Sub tsm_KABPO113_Click(sender As Object, e As EventArgs) Handles tsm_KABPO113.Click
        Cursor.Current = Cursors.WaitCursor
        Dim KABPO113 As New KABPO113()
        KABPO113.ShowInTaskbar = False
        Try
            Me.Enabled = False : KABPO113.ShowDialog() : KABPO113.Dispose()
        Catch ex As Exception
            Dim x As Fehlermeldung
            x = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_OZ_LIST()
    End Sub

    ''' <summary>
    ''' Puts the marker "PROZUF_NR" into PROZUF_NR and shows PRSUCH. Afterwards, any other non-empty
    ''' value is taken as the chosen project number. That project's KABPRO row then sets the title,
    ''' the stage widths and PROJEKT_NR before L_OZ_LIST reloads.
    ''' </summary>
    Private Sub tsm_PRO_Click(sender As Object, e As EventArgs) Handles tsm_PRO.Click
        Dim PRSUCH As New PRSUCH()
        PRSUCH.ShowInTaskbar = False
        PROZUF_NR = "PROZUF_NR"
        Try
            Me.Enabled = False : PRSUCH.ShowDialog() : PRSUCH.Dispose()
        Catch ex As Exception
            Dim x As Fehlermeldung
            x = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' The marker still being present, or an empty value, means nothing was chosen. The marker
        ' is cleared and the current project stays loaded.
        If PROZUF_NR = "" Or PROZUF_NR = "PROZUF_NR" Then
            PROZUF_NR = ""
        Else
            Dim cmdDB As System.Data.Odbc.OdbcCommand
            cmdDB = New System.Data.Odbc.OdbcCommand
            Try
                cmdDB.Parameters.Clear()
                cmdDB.Connection = cnnPGMKAIBS
                cmdDB.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdDB.Parameters.Add("NUMMER", OdbcType.Char).Value = PROZUF_NR
                cmdDB.CommandType = CommandType.Text
                daKABPRO.SelectCommand = cmdDB
                dtKABPRO.Clear()
                daKABPRO.Fill(dtKABPRO)
                If dtKABPRO.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Projekt " & PROZUF_NR & " nicht gefunden!")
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
                    ' Exit Sub inside Try still runs Finally, so the command is disposed.
                    ' PROJEKT_NR and the list stay on the previous project.
                    Exit Sub
                End If
                Dim NR As String = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
                Dim KUBEZ1 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
                Dim KUBEZ2 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
                Dim KUBEZ3 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
                ' Empty trailing parts are dropped: "4711", "A", "", "" gives "4711 - A". KUBEZ2
                ' is only checked when KUBEZ3 is empty, so "4711", "A", "", "C" gives "4711 - A -
                ' - C".
                If KUBEZ3 <> "" Then
                    PROJEKT_ANZ = NR & " - " & KUBEZ1 & " - " & KUBEZ2 & " - " & KUBEZ3
                ElseIf KUBEZ2 <> "" Then
                    PROJEKT_ANZ = NR & " - " & KUBEZ1 & " - " & KUBEZ2
                Else
                    PROJEKT_ANZ = NR & " - " & KUBEZ1
                End If
                ' The title is Me_Text followed by the project text and the OZ_MASKE value, each
                ' in brackets.
                Me.Text = Me_Text & "[" & PROJEKT_ANZ & "][" & iBSStr(dtKABPRO.Rows(0)("OZ_MASKE")).Trim & "]"
                ' These widths are set before L_OZ_LIST runs. The position search also uses them
                ' for hits whose project has no KABPRO row.
                G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
                G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
                G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
                G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
                G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
                G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
                G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))
            Catch ex As Exception
                Dim x As Fehlermeldung
                x = New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False)
            Finally
                cmdDB.Dispose()
            End Try
            ' PROJEKT_NR is set only after the row has been loaded, and then L_OZ_LIST refreshes
            ' the display for the new project.
            PROJEKT_NR = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
            L_OZ_LIST()
        End If
    End Sub

End Class
