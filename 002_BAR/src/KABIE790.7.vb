' Imports a line-oriented text file into many tables by reading it twice. The first pass only
' counts lines to size the step display. The second pass reads each line, checks a cancel flag,
' and dispatches the line by its leading tag to a matching L_IMPORT_* handler. After the loop, the
' form-level _OK/_NO counters for each tag are turned into report rows in dtPROTO, written to a
' per-user text file in TMPDIR, opened in Notepad and confirmed with a closing dialog. The
' counters and dtPROTO are form state, so they are reset at the start of every run.
Option Explicit On

Imports System.IO
Imports GL.UFModule
Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form Designer generierter Code"

#End Region


    ''' <summary>
    ''' Runs the whole import for the file path held in IMPORT.Value, from counter reset through the
    ''' final dialog. The import loop is wrapped in Try/Finally, so the reader is closed even if a
    ''' handler throws, but the exception still leaves the method before the report is written.
    ''' </summary>
    Private Sub L_IMPORT()

        L_KASINI()
        iBS_SetStatusText("Importdatei einlesen aktiv... ")
        Refresh()

        ' The counters are fields read by the report after the loop, so they are zeroed here.
        ' Without this, a second import in the same form would add its totals to the previous
        ' run's.
        KASMAT_OK = 0
        KASMAT_NO = 0
        KASLON_OK = 0
        KASLON_NO = 0
        KASGER_OK = 0
        KASGER_NO = 0
        KASKOA_OK = 0
        KASKOA_NO = 0
        KASKOE_OK = 0
        KASKOE_NO = 0
        KASPOA_OK = 0
        KASPOA_NO = 0
        KASGEW_OK = 0
        KASGEW_NO = 0
        KASSDA_OK = 0
        KASSDA_NO = 0
        KASPST_OK = 0
        KASPST_NO = 0
        KASKAT_OK = 0
        KASKAT_NO = 0
        KASBKR_OK = 0
        KASBKR_NO = 0
        KASTL_OK = 0
        KASTL_NO = 0
        KASEKT_OK = 0
        KASEKT_NO = 0
        KASFOR_OK = 0
        KASFOR_NO = 0

        GLME_OK = 0
        GLME_NO = 0
        GLADRES_OK = 0
        GLADRES_NO = 0
        ADUSER_OK = 0
        ADUSER_NO = 0
        ADFAUSER_OK = 0
        ADFAUSER_NO = 0
        KAUSER_OK = 0
        KAUSER_NO = 0
        KAUSERE_OK = 0
        KAUSERE_NO = 0
        KAUSERZ_OK = 0
        KAUSERZ_NO = 0
        KAVOR_OK = 0
        KAVOR_NO = 0
        FIBUCH_OK = 0
        FIBUCH_NO = 0

        ' A fresh table is built each run, so report rows from an earlier import never reappear in
        ' the new report.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))


        Dim strDatei As String = IMPORT.Value
        ' This reader decodes with the system's default ANSI code page. The counting pass at 83
        ' uses StreamReader's own default, so the two passes may decode differently, but both
        ' split lines the same way.
        Dim dsImportDatei As New StreamReader(strDatei, System.Text.Encoding.Default)
        Dim i As Integer = 0
        Dim strIBS As String = ""
        Dim strGruppe As String = ""

        iBS_SetStatusText("Maximale Zeilenanzahl ermitteln aktiv... ")
        Refresh()

        ' Any failure while counting is swallowed. iMAXZEILE then holds the lines counted up to
        ' that point, or 0 if the file could not be opened, and the import below still runs.
        Dim iMAXZEILE As Integer = 0
        Try
            Using sr As TextReader = New StreamReader(strDatei)
                strIBS = sr.ReadLine
                Do While strIBS IsNot Nothing
                    iMAXZEILE = iMAXZEILE + 1
                    strIBS = sr.ReadLine
                Loop
            End Using
        Catch ex As Exception

        End Try

        ' The line count from the first pass is passed along so that one UPB.PerformStep per line
        ' read at 105 can reach the end. For example, a 250-line file gives 250 steps.
        L_PB_ANZ("EIN", iMAXZEILE)

        iBS_SetStatusText("Importdatei einlesen aktiv... ")
        Refresh()

        ' The flag is set before the loop and tested on every line. It doubles as the cancel
        ' signal, and F7's caption is switched to match while the import runs.
        DruckenAktiv = True
        F7.Text = "F7: Abbruch"

        Try
        ' Peek returns -1 only at the end of the stream, so ReadLine inside the loop never returns
        ' Nothing and strIBS is always a string for the StartsWith tests.
        Do While dsImportDatei.Peek >= 0

            UPB.PerformStep()
            strIBS = dsImportDatei.ReadLine()
            ' Nothing in this loop sets DruckenAktiv to False. Cancellation therefore depends on
            ' DoEvents letting pending UI events run, so that code elsewhere can clear the flag
            ' before the next line's check.
            Application.DoEvents()

            ' On cancel the loop exits but the method continues. The report below is still
            ' written, with counts only for the lines handled before the cancel.
            If DruckenAktiv = False Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Der Import wurde vom Benutzer abgebrochen!")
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
                Exit Do

            End If

            ' Tags are matched with ordinal, case-sensitive StartsWith, and the first matching
            ' branch wins. A line that matches no tag is skipped without being counted. strGruppe
            ' remembers the last group, so the status text and Refresh run only when the tag
            ' changes, not on every line of a block.
            If strIBS.StartsWith("IBS_KASMAT", StringComparison.Ordinal) Then
                If strGruppe <> "KASMAT" Then
                    strGruppe = "KASMAT"
                    iBS_SetStatusText("Import 'Material' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASMAT(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASLON", StringComparison.Ordinal) Then
                If strGruppe <> "KASLON" Then
                    strGruppe = "KASLON"
                    iBS_SetStatusText("Import 'Material' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASLON(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASGER", StringComparison.Ordinal) Then
                If strGruppe <> "KASGER" Then
                    strGruppe = "KASGER"
                    iBS_SetStatusText("Import 'Gerät' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASGER(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASKOA", StringComparison.Ordinal) Then
                If strGruppe <> "KASKOA" Then
                    strGruppe = "KASKOA"
                    iBS_SetStatusText("Import 'Kostenarten' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASKOA(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASKOE", StringComparison.Ordinal) Then
                If strGruppe <> "KASKOE" Then
                    strGruppe = "KASKOE"
                    iBS_SetStatusText("Import 'Kostenarten (E)' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASKOE(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASPOA", StringComparison.Ordinal) Then
                If strGruppe <> "KASPOA" Then
                    strGruppe = "KASPOA"
                    iBS_SetStatusText("Import 'Positionsarten' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASPOA(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASGEW", StringComparison.Ordinal) Then
                If strGruppe <> "KASGEW" Then
                    strGruppe = "KASGEW"
                    iBS_SetStatusText("Import 'Warengruppen/Gewerke...' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASGEW(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASSDA", StringComparison.Ordinal) Then
                If strGruppe <> "KASSDA" Then
                    strGruppe = "KASSDA"
                    iBS_SetStatusText("Import 'Stammdatenarten' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASSDA(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASPST", StringComparison.Ordinal) Then
                If strGruppe <> "KASPST" Then
                    strGruppe = "KASPST"
                    iBS_SetStatusText("Import 'Projektstati' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASPST(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASKAT", StringComparison.Ordinal) Then
                If strGruppe <> "KASKAT" Then
                    strGruppe = "KASKAT"
                    iBS_SetStatusText("Import 'Kataloge' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASKAT(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASBKR", StringComparison.Ordinal) Then
                If strGruppe <> "KASBKR" Then
                    strGruppe = "KASBKR"
                    iBS_SetStatusText("Import 'Belegkreise' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASBKR(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASTL", StringComparison.Ordinal) Then
                If strGruppe <> "KASTL" Then
                    strGruppe = "KASTL"
                    iBS_SetStatusText("Import 'Stammteilleistungen' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASTL(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASEKT", StringComparison.Ordinal) Then
                ' This branch leaves strGruppe and the status text unchanged, so the previous
                ' group's text stays visible while these lines are imported.
                L_IMPORT_KASEKT(strIBS)
            ElseIf strIBS.StartsWith("IBS_KASFOR", StringComparison.Ordinal) Then
                If strGruppe <> "KASFOR" Then
                    strGruppe = "KASFOR"
                    iBS_SetStatusText("Import 'Formelbausteine' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_KASFOR(strIBS)
            ElseIf strIBS.StartsWith("IBS_GLADRES", StringComparison.Ordinal) Then
                If strGruppe <> "GLADRES" Then
                    strGruppe = "GLADRES"
                    iBS_SetStatusText("Import 'Adressen' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_GLADRES(strIBS)
            ElseIf strIBS.StartsWith("IBS_GLME", StringComparison.Ordinal) Then
                If strGruppe <> "GLME" Then
                    strGruppe = "GLME"
                    iBS_SetStatusText("Import 'Mengeneinheiten' aktiv... ")
                    Refresh()
                End If
                L_IMPORT_GLME(strIBS)
            ElseIf strIBS.StartsWith("ADUSER", StringComparison.Ordinal) Then
                iBS_SetStatusText("Import 'Benutzervorgaben' aktiv... ")
                Refresh()
                L_IMPORT_ADUSER(strIBS)
            ElseIf strIBS.StartsWith("ADFAUSER", StringComparison.Ordinal) Then
                L_IMPORT_ADFAUSER(strIBS)
            ElseIf strIBS.StartsWith("KAUSERE", StringComparison.Ordinal) Then
                L_IMPORT_KAUSERE(strIBS)
            ElseIf strIBS.StartsWith("KAUSERZ", StringComparison.Ordinal) Then
                L_IMPORT_KAUSERZ(strIBS)
            ElseIf strIBS.StartsWith("KAUSER", StringComparison.Ordinal) Then
                L_IMPORT_KAUSER(strIBS)
            ElseIf strIBS.StartsWith("KAVOR", StringComparison.Ordinal) Then
                L_IMPORT_KAVOR(strIBS)
            ElseIf strIBS.StartsWith("FIBUCH", StringComparison.Ordinal) Then

                iBS_SetStatusText("Import 'Buchungen' aktiv... ")
                Refresh()
                L_IMPORT_FIBUCH(strIBS)

            End If

            i = i + 1
        Loop


        Finally
            ' The Finally block closes the import reader on every path out of the loop: end of
            ' file, cancel or an exception from a handler.
            dsImportDatei.Close()
        End Try
        ' Runs after both normal completion and cancel. In the cancel case, L_PB_ANZ("AUS", 0) and
        ' the flag reset have already been done once inside the loop.
        L_PB_ANZ("AUS", 0)
        DruckenAktiv = False
        F7.Text = "F7: Ende"


        ' A group gets a report line only if at least one of its records was counted. For example,
        ' KASMAT_OK = 12 and KASMAT_NO = 0 yields "Import Materialsätze [Tabelle=KASMAT]: 12 Sätze
        ' geschrieben / 0 Sätze nicht geschrieben." Report lines follow this fixed order, not the
        ' order of the tags in the file.
        If KASMAT_OK > 0 Or KASMAT_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Materialsätze [Tabelle=KASMAT]: " & KASMAT_OK & " Sätze geschrieben / " & KASMAT_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASLON_OK > 0 Or KASLON_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Lohnansätze [Tabelle=KASLON]: " & KASLON_OK & " Sätze geschrieben / " & KASLON_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASGER_OK > 0 Or KASGER_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Geräte [Tabelle=KASGER]: " & KASGER_OK & " Sätze geschrieben / " & KASGER_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASKOA_OK > 0 Or KASKOA_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Kostenarten [Tabelle=KASKOA]: " & KASKOA_OK & " Sätze geschrieben / " & KASKOA_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASKOE_OK > 0 Or KASKOE_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Kostenarten [Tabelle=KASKOE]: " & KASKOE_OK & " Sätze geschrieben / " & KASKOE_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASPOA_OK > 0 Or KASPOA_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Positionsarten [Tabelle=KASPOA]: " & KASPOA_OK & " Sätze geschrieben / " & KASPOA_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASGEW_OK > 0 Or KASGEW_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Stammgruppen [Tabelle=KASGEW]: " & KASGEW_OK & " Sätze geschrieben / " & KASGEW_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASSDA_OK > 0 Or KASSDA_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Stammdatenarten [Tabelle=KASSDA]: " & KASSDA_OK & " Sätze geschrieben / " & KASSDA_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASPST_OK > 0 Or KASPST_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Projektstati [Tabelle=KASPST]: " & KASPST_OK & " Sätze geschrieben / " & KASPST_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASKAT_OK > 0 Or KASKAT_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Kataloge [Tabelle=KASKAT]: " & KASKAT_OK & " Sätze geschrieben / " & KASKAT_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASBKR_OK > 0 Or KASBKR_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Belegkreise [Tabelle=KASBKR]: " & KASBKR_OK & " Sätze geschrieben / " & KASBKR_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASTL_OK > 0 Or KASTL_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Stammteilleistungen [Tabelle=KASTL]: " & KASTL_OK & " Sätze geschrieben / " & KASTL_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASEKT_OK > 0 Or KASEKT_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Stammteilleistungen [Tabelle=KASEKT]: " & KASEKT_OK & " Sätze geschrieben / " & KASEKT_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KASFOR_OK > 0 Or KASFOR_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Formelbausteine [Tabelle=KASFOR]: " & KASFOR_OK & " Sätze geschrieben / " & KASFOR_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If GLADRES_OK > 0 Or GLADRES_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Adressen [Tabelle=GLADRES]: " & GLADRES_OK & " Sätze geschrieben / " & GLADRES_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If GLME_OK > 0 Or GLME_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Mengeneinheiten [Tabelle=GLME]: " & GLME_OK & " Sätze geschrieben / " & GLME_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If ADUSER_OK > 0 Or ADUSER_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Benutzer [Tabelle=ADUSER]: " & ADUSER_OK & " Sätze geschrieben / " & ADUSER_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If ADFAUSER_OK > 0 Or ADFAUSER_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Benutzer [Tabelle=ADFAUSER]: " & ADFAUSER_OK & " Sätze geschrieben / " & ADFAUSER_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KAUSER_OK > 0 Or KAUSER_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Benutzer [Tabelle=KAUSER]: " & KAUSER_OK & " Sätze geschrieben / " & KAUSER_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KAUSERE_OK > 0 Or KAUSERE_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Benutzer [Tabelle=KAUSERE]: " & KAUSERE_OK & " Sätze geschrieben / " & KAUSERE_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KAUSERZ_OK > 0 Or KAUSERZ_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Benutzer [Tabelle=KAUSERZ]: " & KAUSERZ_OK & " Sätze geschrieben / " & KAUSERZ_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If KAVOR_OK > 0 Or KAVOR_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Benutzer [Tabelle=KAVOR]: " & KAVOR_OK & " Sätze geschrieben / " & KAVOR_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If
        If FIBUCH_OK > 0 Or FIBUCH_NO > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "Import Buchungen [Tabelle=FIBUCH]: " & FIBUCH_OK & " Sätze geschrieben / " & FIBUCH_NO & " Sätze nicht geschrieben. "
            dtPROTO.Rows.Add(drPROTO)
        End If

        ' The file name depends only on the user name, so each run by the same user overwrites the
        ' previous report.
        Dim strFile As String = TMPDIR & "\" & "IMPORT_" & AppVar.BENUTZER & ".txt"
        ' File.CreateText creates the file or truncates an existing one, and writes UTF-8.
        Dim sw As IO.StreamWriter = IO.File.CreateText(strFile)

        ' Date.Now is concatenated as a string, so its format follows the current culture.
        sw.Write("Protokoll Import Stammdaten: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf)
        sw.Write("Importdatei: " & IMPORT.Value & vbCrLf & vbCrLf)

        ' Each report row becomes one CRLF-terminated line, under the two header lines and a blank
        ' line.
        For Each dr As DataRow In dtPROTO.Rows
            sw.Write(dr("TEXT") & vbCrLf)
        Next

        ' The writer must be closed before Notepad opens the file, so that all buffered text has
        ' been flushed to disk.
        sw.Close()
        ' Process.Start does not wait for Notepad to exit, so the closing dialog below appears
        ' while the report is open.
        Process.Start("notepad.exe", strFile)


        ' ASKText is emptied before the keys are added, so no entries from the dialog built during
        ' a cancel remain.
        ASKText = ""
        PutItemID(ASKText, "T0", "Ende Stammdatenimport")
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

        ' Triggers F7's click handler after the dialog returns. Its caption was set to "F7: Ende"
        ' at 273.
        F7.PerformClick()

    End Sub

End Class
