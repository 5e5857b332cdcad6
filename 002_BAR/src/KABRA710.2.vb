' Lists the zip archives of the directory held in the string ARCHIV in the grid ARANZ and
' rearchives the ones the user marks. L_LESE_AR must run first: it binds a table with a boolean
' MAR mark column and a BEZ name column to ARANZ. The key handler and the MAR header click set or
' invert those marks. L_REARCHIV then reads the marks and checks the options PROJEKT, MUSTER and
' ADDIDENT, asking for confirmation through ASKText, ASK and DollarStatus. It opens one modal
' ARCHIV dialog per marked row in mode "R", collects protocol lines in dtRA710 and finally closes
' the form.
Imports System.IO
Imports Infragistics.Win
Imports GL

Partial Friend Class KABRA710
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_REARCHIV()

        iBS_SetStatusText("Rearchivierung aktiv...")
        Refresh()

        ASKText = ""
        Dim H_ZAHL As Integer = 0

        ' Only the count of marked rows matters here; each row is checked again later in the loop
        ' that does the work.
        For Each MYZEILEN As UltraWinGrid.UltraGridRow In ARANZ.Rows
            If MYZEILEN.Cells("MAR").Value = True Then
                H_ZAHL = H_ZAHL + 1
            End If
        Next

        ' Each message is built by filling every T, B and BI key of ASKText and blanking the
        ' unused ones, then resetting DollarStatus to 0 before ASK so an earlier result cannot
        ' leak into the checks that follow.
        If H_ZAHL = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Projekt(e) zum Rearchivieren markiert!")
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
            ARANZ.Focus()
            Exit Sub
        End If

        Dim MYARCHIV As ARCHIV


        ' The check does not stop the run: with two or more marked rows a new project number is
        ' cleared after the warning, and the run continues with an empty PROJEKT.
        If H_ZAHL > 1 And PROJEKT.Value <> "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Bei mehr als einem markierten Projekt kann keine neue Projektnummer vergeben werden!")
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

            PROJEKT.Value = ""

        End If

        If GL.iBSStr(MUSTER.Value).Trim() <> "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben ein Muster zur Konvertierung der Projektnummer aktiviert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Soll diese Konvertierung tatsächlich angewandt werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Abbruch")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' A result of 1 aborts the run before anything is archived and returns focus to the
            ' pattern field.
            If DollarStatus = 1 Then
                MUSTER.Focus()
                Exit Sub
            End If
        End If

        ' iBSInt is applied twice so the value shown in the question is the same number later
        ' passed to each dialog as ADDIDENT.
        If GL.iBSInt(ADDIDENT.Value) > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen tatsächlich alle Adressidentnummern der Adressen um '" & GL.iBSInt(ADDIDENT.Value).ToString("######") & "' erhöht werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Soll diese Konvertierung tatsächlich angewandt werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Abbruch")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                ADDIDENT.Focus()
                Exit Sub
            End If
        End If


        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die '" & H_ZAHL & "' markierten Projekt(e) jetzt rearchiviert werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Dateien entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Dateien 'nicht' entfernen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' A result of 2 unmarks the marked rows and a result of 3 only deselects them; either way
        ' nothing is archived. This matches the B1 and B2 labels if ASK counts buttons from 1,
        ' which also fits the MUSTER check treating 1 as its first button.
        If DollarStatus > 1 Then
            For Each MYZEILEN As UltraWinGrid.UltraGridRow In ARANZ.Rows
                If MYZEILEN.Cells("MAR").Value = True Then
                    MYZEILEN.Selected = False
                    If DollarStatus = 2 Then
                        MYZEILEN.Cells("MAR").Value = False
                    End If
                End If
            Next
            Exit Sub
        End If

        Cursor().Current = Cursors.WaitCursor

        ' The protocol table and the counter H_RA710 are reset on every run. H_RA710 is only read
        ' further down, where any value above zero writes and opens the protocol file.
        dtRA710 = New DataTable("PROTO")
        dtRA710.Columns.Add("TEXT", GetType(String))
        H_RA710 = 0


        Dim TBEZ As String = ""

        For Each MYZEILEN As UltraWinGrid.UltraGridRow In ARANZ.Rows
            If MYZEILEN.Cells("MAR").Value = True Then
                Try
                    ' An unreadable BEZ cell falls back to an empty name rather than aborting the
                    ' loop.
                    TBEZ = CStr(MYZEILEN.Cells("BEZ").Value)
                Catch ex As Exception
                    TBEZ = ""
                End Try
                MYARCHIV = New ARCHIV
                MYARCHIV.ShowInTaskbar = False
                ' BEZ is the file path with the ARCHIV prefix cut off, as built in L_LESE_AR, so
                ' it is joined back onto the directory here.
                MYARCHIV.PRO_NR = ARCHIV & "\" & TBEZ
                MYARCHIV.FA_NEU = FIRMA.Value
                MYARCHIV.PR_NEU = PROJEKT.Value
                MYARCHIV.AR_DAT = ARCHIV
                MYARCHIV.AR_ART = "R"
                If CB_KAL.Checked = True Then
                    MYARCHIV.CB_KAL = True
                Else
                    MYARCHIV.CB_KAL = False
                End If
                If CB_MAS.Checked = True Then
                    MYARCHIV.CB_MAS = True
                Else
                    MYARCHIV.CB_MAS = False
                End If
                If CB_AUS.Checked = True Then
                    MYARCHIV.CB_AUS = True
                Else
                    MYARCHIV.CB_AUS = False
                End If
                If CB_PRO.Checked = True Then
                    MYARCHIV.CB_PRO = True
                Else
                    MYARCHIV.CB_PRO = False
                End If
                If CB_POS.Checked = True Then
                    MYARCHIV.CB_POS = True
                Else
                    MYARCHIV.CB_POS = False
                End If

                MYARCHIV.Mit_FIBUCH = "F"
                If CB_FIBUCH.Checked = True Then
                    MYARCHIV.Mit_FIBUCH = "T"
                End If

                ' The pattern is right-padded with spaces to exactly 10 characters, e.g. "AB"
                ' becomes "AB" plus eight spaces. Longer text is left unchanged, and after the
                ' first row the padding has nothing left to do.
                If MUSTER.Text <> "" And MUSTER.TextLength < 10 Then
                    Do While MUSTER.TextLength <> 10
                        MUSTER.Text = MUSTER.Text & " "
                    Loop
                End If

                MYARCHIV.MUSTER = MUSTER.Value
                MYARCHIV.ADDIDENT = GL.iBSInt(ADDIDENT.Value)

                ' The protocol line is added before the dialog runs, so a project is listed even
                ' if its dialog then fails.
                drRA710 = dtRA710.NewRow

                drRA710.Item("TEXT") = "Rearchivierung Projekt: " & MYZEILEN.Cells("BEZ").Value
                dtRA710.Rows.Add(drRA710)

                ' The form is disabled while the modal dialog runs and re-enabled in Finally. An
                ' exception reports the error and leaves the method, so later rows keep their
                ' marks and no summary or protocol follows.
                Try
                    Enabled = False

                    MYARCHIV.ShowDialog()

                Catch ex As Exception

                    Dim neuerFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")

                    Exit Sub

                Finally
                    Enabled = True
                    MYARCHIV.Dispose()
                End Try

            End If
            ' Every row, marked or not, ends up deselected and unmarked once the loop has passed
            ' it.
            MYZEILEN.Selected = False
            MYZEILEN.Cells("MAR").Value = False

        Next

        Cursor().Current = Cursors.Default

        ASKText = ""
        ' The summary reports the marked count H_ZAHL, not a count of dialogs that finished.
        PutItemID(ASKText, "T0", "Es wurden '" & H_ZAHL & "' Projekt(e) rearchiviert.")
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

        If H_RA710 > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind '" & H_RA710 & "' Hinweise und|oder Warnungen aufgelistet worden!")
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

            Dim swProxy As StreamWriter

            ' The file name depends only on the user, so File.CreateText overwrites the protocol
            ' of that user's previous run.
            Dim T_TXTFILE As String = TMPDIR & "\ARCHIV_" & AppVar.BENUTZER & ".txt"
            swProxy = File.CreateText(T_TXTFILE)
            swProxy.Write("Protokoll Rearchivierung: " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf)

            For Each dr As DataRow In dtRA710.Rows
                swProxy.Write(dr.Item("TEXT") & vbCrLf)
            Next

            swProxy.Close()

            Process.Start("notepad.exe", T_TXTFILE)

        End If
        ' The form closes after every completed run, whether or not a protocol was written.
        Close()
    End Sub

    Private Sub L_LESE_AR()
        ' An empty directory string leaves silently without touching the grid.
        If ARCHIV = "" Then Exit Sub

        If Directory.Exists(ARCHIV) = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Verzeichnis '" & ARCHIV & "' ist nicht vorhanden!")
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

        ' Only files directly in the directory are listed, not files in subdirectories.
        Dim rootDir As String() = System.IO.Directory.GetFiles(ARCHIV, "*.zip")

        Dim COUNT As Integer = rootDir.Length
        If COUNT = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Archivdateien [XXX.ZIP] im Verzeichnis '" & ARCHIV & "' vorhanden!")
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
            ' With no archives, the grid is hidden rather than cleared.
            ARANZ.Hide()
            Exit Sub
        End If

        ' The directory string's length is used to cut each full path down to the part after the
        ' directory. For ARCHIV "D:\AR" and file "D:\AR\P1.zip", LEN_DIR is 5 and BEZ becomes
        ' "\P1.zip".
        Dim LEN_DIR As Integer = ARCHIV.Length
        Dim LEN As Integer = 0

        Dim ZEIL As DataTable = New DataTable
        ZEIL.TableName = "DAT"

        ZEIL.Columns.Add("MAR", GetType(Boolean))
        ZEIL.Columns.Add("BEZ", GetType(String))
        ZEIL.Columns.Add("VOM", GetType(DateTime))

        Dim I As Integer
        For I = 0 To rootDir.Length - 1
            LEN = rootDir(I).Length
            ' Files whose name contains "sqldeveloper" in any letter case are left out of the
            ' list.
            If rootDir(I).Substring(LEN_DIR, LEN - LEN_DIR).ToLower.IndexOf("sqldeveloper") >= 0 Then
                ' nix
            Else
                ' Every listed archive starts unmarked, with its file date in VOM.
                ZEIL.Rows.Add(False, rootDir(I).Substring(LEN_DIR, LEN - LEN_DIR), FileDateTime(rootDir(I)))
            End If
        Next

        ' Rebinding replaces any earlier list and its marks.
        ARANZ.DataSource = ZEIL
        ARANZ.Show()
    End Sub
    Private Sub ARANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ARANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                ' Enter is taken over so that it moves to the cell below instead of its default
                ' grid behaviour.
                ARANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowCell, True, True)
                e.Handled = True
                Exit Sub
            Case Keys.End
            Case Keys.Space
                ' Space toggles the mark of the active row and steps down a row, so repeated
                ' presses mark consecutive archives.
                If ARANZ.ActiveRow Is Nothing Then Exit Sub
                If ARANZ.ActiveRow.Cells("MAR").Value = True Then
                    ARANZ.ActiveRow.Cells("MAR").Value = False
                Else
                    ARANZ.ActiveRow.Cells("MAR").Value = True
                End If
                ARANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
        End Select
    End Sub

    Private Sub ARANZ_BeforeSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles ARANZ.BeforeSortChange

        Try

            ' Only the top band is handled; sorting in child bands is ignored.
            If e.Band.Index > 0 Then
                Exit Sub
            End If

            Dim MYARANZ As UltraWinGrid.UltraGrid = sender

            If (e.SortedColumns.Count > 0) Then
                Dim KEY As String = ""
                ' A sort request on the MAR column inverts every row's mark, so one header click
                ' marks all unmarked rows and unmarks all marked ones.
                If e.SortedColumns(0).Key.ToUpper = "MAR" Then
                    ' MARKIERUNGEN AUFHEBEN | HINZUFÜGEN
                    For Each MYZEILEN As UltraWinGrid.UltraGridRow In ARANZ.Rows
                        If MYZEILEN.Cells("MAR").Value = True Then
                            MYZEILEN.Cells("MAR").Value = False
                        Else
                            MYZEILEN.Cells("MAR").Value = True
                        End If
                    Next

                End If
            End If

        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and not rethrown into the grid event.
            Dim neuerFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
End Class
