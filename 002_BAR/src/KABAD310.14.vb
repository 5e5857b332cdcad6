' Sets one flag value ('H', '*', or '-' for blank) on every address ticked in the MAR column of
' the ADANZ grid, by updating the KZ column of KABMED for each address within PR_FIRMA and
' PROJEKT_NR. The routine first checks the flag typed into tstb_KZ and counts the marked rows. It
' then asks for confirmation through the shared ASKText/ASK dialog. Next it walks the rows with a
' progress bar and the LoeschenAktiv cancel flag, writing each step to dtPROTO. At the end that
' log goes to a text file in TMPDIR, which opens in Notepad, and the list is reloaded through
' L_HOLE_AD.
Imports BAR.iDB.SQL
Imports BAR.GL.GLModule
Imports BAR.GL.UFModule
Imports Infragistics.Win

Partial Class KABAD310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Holds the name of the routine currently running; L_KZ_UEB sets it on entry.
    ''' </summary>
    Private PR_MODUL As String = ""
    Private Sub L_KZ_UEB()
        PR_MODUL = "L_KZ_UEB"
        ASKText = ""
        ' The empty If/ElseIf branches let 'H', '*' and '-' fall through to the processing below.
        ' Any other text, including an empty box, shows the message and stops.
        If tstb_KZ.Text = "H" Then
        ElseIf tstb_KZ.Text = "*" Then
        ElseIf tstb_KZ.Text = "-" Then
        Else
            ' Each dialog is described by filling the text lines T0-T5, the buttons B0-B5 and BI
            ' in ASKText before ASK is called.
            PutItemID(ASKText, "T0", "Sie haben kein Kennzeichen eingegeben ('H', '*' und '-'(=Leerzeichen) erlaubt)!")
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
            ASK()
            ' Reopens the function menu and its flag submenu so the user can retype straight into
            ' tstb_KZ.
            tsm_Funktion.ShowDropDown()
            tsm_KZ.ShowDropDown()
            tstb_KZ.Focus()
            Exit Sub
        End If
        Dim i As Integer = 0
        Dim MAN As Integer
        Dim BLAFILE As String
        Dim sw As IO.StreamWriter

        ' Counts the ticked rows. For example, 3 ticked rows out of 10 gives i = 3, which appears
        ' in the question and later sizes the progress bar.
        For Each row As UltraWinGrid.UltraGridRow In ADANZ.Rows
            If row.Cells.Item("MAR").Value = True Then i = i + 1
        Next
        If i = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Ansätze zur Übernahme markiert!")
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
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll das Kennzeichen '" & tstb_KZ.Text & "' (-=Leerzeichen)")
        PutItemID(ASKText, "T1", "in die '" & i & "' markierten Adressen übernommen werden?")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Adressen entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Adressen 'nicht' entfernen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        MAN = 0
        ASK()
        ' DollarStatus holds the chosen button: 2 matches the B1 text (cancel and untick), and 3
        ' matches B2 (cancel but keep the ticks). Any other value runs the update.
        If DollarStatus = 2 Then
            For Each row As UltraWinGrid.UltraGridRow In ADANZ.Rows
                If row.Cells.Item("MAR").Value = True Then
                    row.Selected = False
                    row.Cells.Item("MAR").Value = False
                End If
            Next
        ElseIf DollarStatus = 3 Then
            For Each row As UltraWinGrid.UltraGridRow In ADANZ.Rows
                If row.Cells.Item("MAR").Value = True Then row.Selected = False
            Next
        Else
            ' Sizes the progress bar to the number of ticked rows. UPB.PerformStep then advances
            ' it once per processed row.
            L_PB_ANZ("EIN", i)
            ' LoeschenAktiv serves as the cancel flag, checked on every pass of the loop. The F7
            ' caption reads "Abbrechen" while the update runs.
            LoeschenAktiv = True
            iBS_SetStatusText("Kennzeichenübernahme aktiv...")
            Me.Refresh()
            F7.Text = "F7: Abbrechen"
            ' '-' stands for a blank flag, so it becomes an empty string before reaching the SQL
            ' parameter, the log and the final message.
            If tstb_KZ.Text = "-" Then tstb_KZ.Text = ""
            ' i is reused, now to count the rows processed.
            i = 0
            For Each row As UltraWinGrid.UltraGridRow In ADANZ.Rows
                ' DoEvents lets the form handle input during the loop, so LoeschenAktiv can turn
                ' False between rows. Each UPDATE runs on its own, so rows already processed keep
                ' their new flag after a cancel.
                Application.DoEvents()
                If LoeschenAktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Übernahme wurde vom Benutzer abgebrochen!")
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
                    Exit For
                End If
                If row.Cells.Item("MAR").Value = True Then
                    UPB.PerformStep()
                    ' Counted before the UPDATE runs, so a row whose update fails is still
                    ' included in i and in the closing message.
                    i = i + 1
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = "Adresse: " & iBSStr(row.Cells.Item("ADR").Value).Trim & "-->Neues Kennzeichen: " & tstb_KZ.Text
                    dtPROTO.Rows.Add(drPROTO)
                    ' ODBC uses positional '?' markers, so the order of the Parameters.Add calls
                    ' must match the order of the placeholders in the statement. The address is
                    ' trimmed the same way as in the log.
                    Using OdbcKommando As New Odbc.OdbcCommand
                        Try
                            OdbcKommando.Connection = cnnPGMKAIBS
                            OdbcKommando.Parameters.Clear()
                            OdbcKommando.CommandText = "UPDATE KABMED SET KZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                            OdbcKommando.Parameters.Add("KZ", Odbc.OdbcType.Char).Value = tstb_KZ.Text
                            OdbcKommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            OdbcKommando.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            OdbcKommando.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = iBSStr(row.Cells.Item("ADR").Value).Trim
                            OdbcKommando.CommandType = CommandType.Text
                            OdbcKommando.ExecuteNonQuery()
                        Catch ex As Exception
                            ' A failed update is written to the log and reported, and then the
                            ' loop continues with the next ticked row.
                            drPROTO = dtPROTO.NewRow
                            drPROTO.Item("TEXT") = iBSStr(row.Cells.Item("ADR").Value).Trim & "-->Übernahme von '" & iBSStr(row.Cells.Item("ADR").Value).Trim & "' fehlgeschlagen !"
                            dtPROTO.Rows.Add(drPROTO)
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Übernahme von '" & iBSStr(row.Cells.Item("ADR").Value).Trim & "' fehlgeschlagen!")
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
                        End Try
                    End Using
                End If
            Next
            ' The summary appears only if DollarStatus is 1 after the loop. The cancel and error
            ' dialogs set it to 0 before their ASK, so the outcome depends on what ASK leaves
            ' there.
            If DollarStatus = 1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Kennzeichen '" & tstb_KZ.Text & "' wurde in '" & i & "' Ansätze übernommen!")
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
            End If
            L_PB_ANZ("AUS", 0)
            ' The file name holds the user's name, and CreateText overwrites any earlier file of
            ' that name. Every row currently in dtPROTO is written, below a header with the time
            ' and the user.
            BLAFILE = TMPDIR & "\Kennzeichenübernahme_" & AppVar.BENUTZER & ".txt"
            sw = IO.File.CreateText(BLAFILE)
            sw.Write("Protokoll der Kennzeichenübernahme:  am " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)
            For Each drZeile As DataRow In dtPROTO.Rows
                sw.Write(drZeile.Item("TEXT") & vbNewLine)
            Next
            sw.Close()
            Process.Start("notepad.exe", BLAFILE)
            F7.Text = "F7: Ende"
            ' Restores the idle state: the F7 caption returns to "Ende" and the cancel flag is
            ' cleared.
            LoeschenAktiv = False
            ' Nach der Übernahme die Liste neu aufbauen
            If CB_ADR.Checked = True Then
                ' Reloads the list in the mode of the checked box: 'A', 'B' or 'P'. If none is
                ' checked, the grid is left as it is.
                L_HOLE_AD("A")
            ElseIf CB_BLA.Checked = True Then
                L_HOLE_AD("B")
            ElseIf CB_POS.Checked = True Then
                L_HOLE_AD("P")
            End If
        End If
    End Sub

End Class
