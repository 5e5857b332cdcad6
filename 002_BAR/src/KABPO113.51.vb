' Maintains a project's position list. It removes the row whose OZ equals LEPO from the bound
' outline tables, removes extra spaces from every position's long text in the database, totals the
' project's calculated prices and opens a search box over the position list. The methods share the
' form's state: LEPO, the G_OZST level values, PROJEKT_NR, PR_FIRMA and the ODBC connection
' cnnPGMKAIBS. Each dialog is built by filling ASKText key by key with PutItemID, setting
' DollarStatus to 0 and calling ASK. The space removal loads all positions into dtKABPOS, rewrites
' them one by one, writes each back through daKABPOS and collects failures in dtPROTO for a text
' protocol.
Imports CYLARIA.ENTW.Programmgeruest
Imports System.Data.Odbc
Imports GL

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Deletes at most one row, the first whose OZ equals LEPO, searching DS_OZANZ table by table
    ''' in index order. The highest nonzero outline level decides how many tables are searched. It
    ''' then rebinds the grids, or reloads the list with L_OZ_LIST if anything throws.
    ''' </summary>
    Private Sub L_OZANZ_DE()
        '******************
        Dim ip As Integer
        '******************
        If tsb_EXPAND.CheckState = CheckState.Unchecked Then
            ' Only when the toggle is unchecked are all rows expanded and the toggle checked. Its
            ' image then switches twice, with a refresh and a 100 ms pause between, so the change
            ' can be seen.
            OZANZ.Rows.ExpandAll(True)
            tsb_EXPAND.CheckState = CheckState.Checked
            '
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
        End If
        '
        Try
            ' The first nonzero level from 5 down wins. For example, G_OZST5 = 0, G_OZST4 = 0 and
            ' G_OZST3 = 2 search tables 0 to 3. Level 5 searches six tables and level 1 only two.
            If G_OZST5 > 0 Then
                For ip = 0 To DS_OZANZ.Tables(0).Rows.Count - 1
                    If DS_OZANZ.Tables(0).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(0).Rows(ip).Delete()
                        ' Exit Try stops all further searching after the first deletion, so an OZ
                        ' repeated in a later table stays.
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(1).Rows.Count - 1
                    If DS_OZANZ.Tables(1).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(1).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(2).Rows.Count - 1
                    If DS_OZANZ.Tables(2).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(2).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(3).Rows.Count - 1
                    If DS_OZANZ.Tables(3).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(3).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(4).Rows.Count - 1
                    If DS_OZANZ.Tables(4).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(4).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(5).Rows.Count - 1
                    If DS_OZANZ.Tables(5).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(5).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
            ElseIf G_OZST4 > 0 Then
                For ip = 0 To DS_OZANZ.Tables(0).Rows.Count - 1
                    If DS_OZANZ.Tables(0).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(0).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(1).Rows.Count - 1
                    If DS_OZANZ.Tables(1).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(1).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(2).Rows.Count - 1
                    If DS_OZANZ.Tables(2).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(2).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(3).Rows.Count - 1
                    If DS_OZANZ.Tables(3).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(3).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(4).Rows.Count - 1
                    If DS_OZANZ.Tables(4).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(4).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
            ElseIf G_OZST3 > 0 Then
                For ip = 0 To DS_OZANZ.Tables(0).Rows.Count - 1
                    If DS_OZANZ.Tables(0).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(0).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(1).Rows.Count - 1
                    If DS_OZANZ.Tables(1).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(1).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(2).Rows.Count - 1
                    If DS_OZANZ.Tables(2).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(2).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(3).Rows.Count - 1
                    If DS_OZANZ.Tables(3).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(3).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
            ElseIf G_OZST2 > 0 Then
                For ip = 0 To DS_OZANZ.Tables(0).Rows.Count - 1
                    If DS_OZANZ.Tables(0).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(0).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(1).Rows.Count - 1
                    If DS_OZANZ.Tables(1).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(1).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(2).Rows.Count - 1
                    If DS_OZANZ.Tables(2).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(2).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
            ElseIf G_OZST1 > 0 Then
                For ip = 0 To DS_OZANZ.Tables(0).Rows.Count - 1
                    If DS_OZANZ.Tables(0).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(0).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
                For ip = 0 To DS_OZANZ.Tables(1).Rows.Count - 1
                    If DS_OZANZ.Tables(1).Rows(ip).Item("OZ") = LEPO Then
                        DS_OZANZ.Tables(1).Rows(ip).Delete()
                        Exit Try
                    End If
                Next ip
            Else
                ' With every level at zero, the method leaves without touching or rebinding the
                ' grids.
                Exit Sub
            End If
        Catch ex As Exception
            ' Any exception, for example from a table index the data set doesn't have, rebuilds
            ' the list with L_OZ_LIST instead of rebinding.
            L_OZ_LIST()
            Exit Sub
        End Try
        '
        OZANZ.DataSource = DS_OZANZ
        ' ROANZ shows the same data set only when the open project is the reference project.
        If PROJEKT_NR = PROJEKT_REF Then
            ROANZ.DataSource = DS_OZANZ
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then loads every position of the project ordered by OZ. For each long
    ''' text it collapses repeated spaces and line breaks and writes the row back right away. It
    ''' ends with a success message or an error protocol opened in Notepad.
    ''' </summary>
    Private Sub tsm_RTF_CR_Click(sender As Object, e As EventArgs) Handles tsm_RTF_CR.Click
        '******************************************************************
        Dim iCMD As OdbcCommand
        '
        '******************************************************************

        ASKText = ""
        PutItemID(ASKText, "T0", " Bei den Langtexten werden überflüssige Leerzeichen entfernt.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", " Hinweis: Aus '2' hintereinander folgenden Leerzeichen wird '1'!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "!")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        ' DollarStatus must be reset before each ASK, because the dialog's result is read from it
        ' afterwards.
        DollarStatus = 0
        ASK()
        ' Any result above 1 ends the handler before any data is read or changed.
        If DollarStatus > 1 Then
            Exit Sub
        End If

        ' The protocol table and its counter are rebuilt on each run, so only failures of this run
        ' are reported.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(System.String))
        nrPROTO = 0

        iCMD = New OdbcCommand
        iCMD.Parameters.Clear()
        iCMD.Connection = cnnPGMKAIBS
        iCMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
        iCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        iCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        iCMD.CommandType = CommandType.Text
        ' The same adapter later runs Update on this table, so its select command must stay bound
        ' to this project's rows.
        daKABPOS.SelectCommand = iCMD
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)

        ' With no positions, an info message is shown and nothing else happens.
        If dtKABPOS.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", " Keine Positionen im Projekt vorhanden!")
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
            Exit Sub
        End If

        '*************************************
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        '*************************************

        Dim lauf As Integer
        Dim pba As Integer

        lauf = 0 : pba = 0
        ' The loop variable ic is declared by the loop itself.
        For ic = 0 To dtKABPOS.Rows.Count - 1

            ' Sets how often the progress bar steps, based on the total row count. With 750 rows,
            ' pba is ic Mod 100, so it steps at ic = 100 through 700, seven times. Under 50 rows,
            ' pba is always 0, so every row after the first steps it.
            If dtKABPOS.Rows.Count < 50 Then
                pba = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                pba = ic Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                pba = ic Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                pba = ic Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                pba = ic Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                pba = ic Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                pba = ic Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                pba = ic Mod 500
            Else
                pba = ic Mod 1000
            End If
            ' Skipping ic = 0 avoids a step before any row is done.
            If pba = 0 And ic > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & ic & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If
            '
            Call KAS113_LSHIFT(dtKABPOS.Rows(ic).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            '
            iBS_SetStatusText("Position: " & G_DROZ)
            ' G_DROZ, passed to KAS113_LSHIFT with this row's OZ, is the value shown here and in
            ' protocol lines.
            Me.Refresh()
            '
            If iBSStr(dtKABPOS.Rows(ic).Item("RTF_LANG")) <> "" Then
                ' The counter for space passes is reset per row, so each text gets its own limit
                ' of 500 passes.
                Try
                    lauf = 0
                    ' The stored RTF is loaded into the RichTextBox so its plain text can be
                    ' edited. Line breaks become spaces first, so the space pass below also merges
                    ' the gaps they leave.
                    RichTextBox.Rtf = dtKABPOS.Rows(ic).Item("RTF_LANG")
                    RichTextBox.Text = RichTextBox.Text.Replace(vbNewLine, " ")
                    ' Non-breaking spaces are turned into ordinary spaces, so words they joined
                    ' stay separated.
                    RichTextBox.Text = RichTextBox.Text.Replace(Chr(160), " ")
                    ' Collapsing starts when a run of two spaces exists. Once it does,
                    ' every double space in the text is reduced. Each pass shrinks a run of n
                    ' spaces to about n/2, e.g. 5 to 3 to 2 to 1 in three passes, and 500 passes
                    ' bound the loop.
                    If RichTextBox.Text.IndexOf("  ") >= 0 Then
                        While RichTextBox.Text.IndexOf("  ") >= 0
                            lauf = lauf + 1
                            RichTextBox.Text = RichTextBox.Text.Replace("  ", " ")
                            If lauf > 500 Then Exit While
                        End While
                    End If
                    '
                    RichTextBox.Text = RichTextBox.Text.Replace(vbNewLine, " ")
                    Dim neuX As String = iBSStr(RichTextBox.Text).Trim()
                    RichTextBox.Text = neuX
                    ' RTF_LANG is read back from the control after its text has been replaced, and
                    ' LANG gets the plain text, so both columns carry the same cleaned content.
                    dtKABPOS.Rows(ic).Item("RTF_LANG") = RichTextBox.Rtf
                    dtKABPOS.Rows(ic).Item("LANG") = RichTextBox.Text
                Catch ex As Exception
                    ' A failure is only logged with the position and the loop goes on. The row is
                    ' still sent to the Update call below.
                    nrPROTO = nrPROTO + 1
                    drPROTO = dtPROTO.NewRow()
                    drPROTO.Item("TEXT") = "Leerzeichenreduzierung fehlgeschlagen an Position: " & G_DROZ
                    dtPROTO.Rows.Add(drPROTO)
                End Try
            End If
            '
            Try
                ' Update runs once per position, so each pass writes the rows changed since the
                ' last successful call. A row whose update throws is reverted, so it is not sent
                ' again on later passes.
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                nrPROTO = nrPROTO + 1
                drPROTO = dtPROTO.NewRow()
                drPROTO.Item("TEXT") = "Leerzeichenreduzierung [Update] fehlgeschlagen an Position: " & G_DROZ
                dtPROTO.Rows.Add(drPROTO)
                dtKABPOS.Rows(ic).RejectChanges()
            End Try
        Next ic
        '*************************************
        L_PB_ANZ("AUS", 0)
        ' Progress display, status text and cursor are reset before the closing dialog, whether or
        ' not errors occurred.
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow
        '*************************************
        If nrPROTO = 0 Then
            ASKText = ""
            ' The count is every loaded row, including positions with no long text that were left
            ' unchanged.
            PutItemID(ASKText, "T0", " Es wurden '" & dtKABPOS.Rows.Count & "' Positionen normiert.")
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
            Exit Sub
        Else
            ASKText = ""
            ' After the error message, the protocol lines are written to a per-user text file in
            ' TMPDIR, one line per entry, under a header with the time and user name.
            PutItemID(ASKText, "T0", " Es wurden '" & nrPROTO & "' Fehler festgestellt!")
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
            '
            Dim TMPFILE As String = TMPDIR & "\Umlaut_Normierung_" & AppVar.BENUTZER & ".txt"
            ' CreateText overwrites any protocol file from an earlier run by the same user.
            Dim protostr As IO.StreamWriter = IO.File.CreateText(TMPFILE)
            protostr.Write("Protokoll RTF Normierung vom " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)
            For Each dr As DataRow In dtPROTO.Rows
                protostr.Write(dr.Item("TEXT") & vbNewLine)
            Next
            protostr.Close()
            ' Notepad opens the protocol. The handler then continues without waiting for it.
            System.Diagnostics.Process.Start("notepad.exe", TMPFILE)
        End If
        ' Reached only after the error branch, because the success branch leaves with Exit Sub
        ' above.
        Call L_ANZ_OZ(LEPO)
    End Sub

    ''' <summary>
    ''' Shows the sum of GP_KAL over all positions of the current firm and project in GESAMT_B,
    ''' formatted as an amount in euros.
    ''' </summary>
    Private Sub L_SUMME_PROJEKT()
        '***********************
        Dim iCMD As OdbcCommand
        '***********************
        iCMD = New OdbcCommand
        Try
            iCMD.Connection = cnnPGMKAIBS
            iCMD.CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
            iCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            iCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' The scalar goes through iBSDec before formatting. Group and decimal separators
            ' follow the current culture, so 1234567.5 shows as 1.234.567,50 € under a German
            ' culture. Zero shows as 0,00 €, because the last integer digit and both decimals are
            ' fixed.
            iCMD.CommandType = CommandType.Text
            '
            GESAMT_B.Value = iBSDec(iCMD.ExecuteScalar()).ToString("###,###,###,##0.00") & " €"
        Catch ex As Exception
            ' A failure creates a Fehlermeldung with the stack trace and exception, and GESAMT_B
            ' keeps its previous value.
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not iCMD Is Nothing Then
                iCMD.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Switches the view from the outline grid to FIANZ, filled from dtPOS, and places the search
    ''' box SUPOS where the progress bar UPB sits, as wide as the splitter.
    ''' </summary>
    Private Sub tsm_F_Click(sender As Object, e As EventArgs) Handles tsm_F.Click
        SUPOS.Visible = True
        SUPOS.Width = SPLITTER_HL2.Width
        OZANZ.Hide()
        FIANZ.Show()
        FIANZ.Dock = DockStyle.Fill
        SUPOS.Location = New Point(UPB.Location.X, UPB.Location.Y)
        SUPOS.Appearance.ForeColor = Color.Black
        SUPOS.Appearance.BackColor = Color.Wheat
        ' Typed input is forced to lower case.
        SUPOS.CharacterCasing = CharacterCasing.Lower
        FIANZ.DataSource = dtPOS
        ' Focusing SUPOS raises its Enter event, which shows the usage hint in the status bar.
        SUPOS.Focus()
    End Sub

    ''' <summary>
    ''' Each time the search box gets focus, the status bar shows how the search is used and ended.
    ''' </summary>
    Private Sub SUPOS_Enter(sender As Object, e As EventArgs) Handles SUPOS.Enter
        iBS_SetStatusText("Dynamisches Suchen im LV. Nach Eingabe des Suchbegriffes die gewünschte Position anklicken und anzeigen oder mit 'Enter' in die Trefferliste verzweigen. 'ESC' oder 'F7' beendet diese Funktion.")
        Me.Refresh()
    End Sub
End Class
