' Builds the data for an offer printout and manages its print templates and results for the KAL250
' form. L_DEF_VB reads KABPOS rows for the current company and project and appends them to the
' "POSITION" table of LLDRUCK. L_LLDESIGNER opens the List & Label designer on LLDRUCK with "KOPF"
' as its master table. L_ANZHW reports the hint count and writes a text protocol from dtPROTO.
' L_BILI stores the offer sum for a bidder in KABPRI. L_HOLE_DV lists the KAL250 templates in
' DD_DV, and the DD_DV handlers reload the template comment and shape the dropdown; messages go
' through the shared ASKText/DollarStatus dialog state.
Imports Microsoft.Win32
Imports System.IO
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports combit.Reporting
Imports GL

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Does nothing unless CB_VB is checked. For each KABPOS row in the OZ range, it adds a pair of
    ''' rows to LLDRUCK's "POSITION" table: a position row with GRUPPE "100", then a row with GRUPPE
    ''' "999" that carries only Verbindung.
    ''' </summary>
    Private Sub L_DEF_VB()

        If CB_VB.Checked = False Then : Exit Sub : End If

        Dim icmdKABPOS As OdbcCommand = New OdbcCommand
        ' Both bounds share the same colon-separated layout with blank segments and differ only at
        ' the end, where EndOZ carries "zzz". The query keeps OZ values that sort between them.
        Dim StartOZ As String = "   :   :   :   :   :        :   "
        Dim EndOZ As String = "   :   :   :   :   :        :zzz"

        Try
            icmdKABPOS.Parameters.Clear()
            icmdKABPOS.Connection = cnnPGMKAIBS
            ' ODBC text commands bind "?" markers by position, so the parameters must be added in
            ' this order. Two parameters both named "OZ" therefore bind correctly as the lower and
            ' upper bound.
            icmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
            icmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            icmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            icmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = StartOZ
            icmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = EndOZ
            icmdKABPOS.CommandType = CommandType.Text

            daKABPOS.SelectCommand = icmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' With no matching rows, nothing is added to POSITION.
            If dtKABPOS.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            ASKText = ""
            ' The dialog text is built as keyed items in ASKText: T0 to T5 hold message lines and
            ' B0 to B5 hold button captions, with empty entries left blank. DollarStatus is reset
            ' before ASK() because ASK leaves its result there.
            PutItemID(ASKText, "T0", "Execption im SQL Script!")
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
            ' The command is disposed on every path, including after a failed fill. daKABPOS still
            ' holds it as its SelectCommand afterwards.
            If Not icmdKABPOS Is Nothing Then : icmdKABPOS.Dispose() : End If
        End Try

        Try
            For rowCount As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' KAS113_LSHIFT splits the OZ into the shared G_ fields. Only G_DROZ is used here,
                ' as the printed OZ.
                KAS113_LSHIFT(dtKABPOS.Rows(rowCount)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Dim newRow As DataRow = LLDRUCK.Tables("POSITION").NewRow
                newRow("Verbindung") = Verbindung
                newRow("GRUPPE") = "100"
                KAS113_LSHIFT(dtKABPOS.Rows(rowCount)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                newRow("OZ") = G_DROZ
                newRow("KURZTEXT") = iBSStr(dtKABPOS.Rows(rowCount)("TEXT")).Trim
                ' When RTF is active, the stored RTF_LANG text is preferred. If the trimmed
                ' RTF_LANG is empty, it is "", which equals Nothing in a VB comparison, so the
                ' plain LANG text is converted instead.
                If BAR_Global.RTF_AKTIV = True Then
                    newRow("LANGTEXT") = iBSStr(dtKABPOS.Rows(rowCount)("RTF_LANG")).Trim
                    If newRow("LANGTEXT") = Nothing Then
                        ' Assigning plain text to the RTB control and reading back its Rtf
                        ' property yields that text in RTF form for the report.
                        RTB.Text = iBSStr(dtKABPOS.Rows(rowCount)("LANG")).Trim
                        newRow("LANGTEXT") = RTB.Rtf
                    End If
                Else
                    RTB.Text = iBSStr(dtKABPOS.Rows(rowCount)("LANG")).Trim
                    newRow("LANGTEXT") = RTB.Rtf
                End If
                LLDRUCK.Tables("POSITION").Rows.Add(newRow)
                Dim leerRow As DataRow = LLDRUCK.Tables("POSITION").NewRow
                leerRow("Verbindung") = Verbindung
                leerRow("GRUPPE") = "999"
                LLDRUCK.Tables("POSITION").Rows.Add(leerRow)
            Next
        Catch ex As Exception
            ' A failure is reported through Fehlermeldung, and the loop stops there. Row pairs
            ' added before the failing row remain in POSITION.
            Dim errmsg As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False)

        End Try

    End Sub
    ''' <summary>
    ''' Opens the List &amp; Label designer on the template file _vorlage, with LLDRUCK as data and
    ''' "KOPF" as the master table exposed as fields. The file-select dialog is switched off, so the
    ''' named file is opened directly.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)

        Dim LL As ListLabel = Nothing

        Try
            Try
                LL = New ListLabel
                LL.LicensingInfo = GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim errmsg As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False)
                ' If the ListLabel object cannot be created, the method leaves at once. The outer
                ' Finally still runs, and its Nothing check skips disposal.
                Exit Sub
            End Try
            LL.CompressStorage = True
            LL.DataSource = LLDRUCK
            LL.DataMember = "KOPF"
            LL.AutoMasterMode = LlAutoMasterMode.AsFields
            LL.AutoDialogTitle = "Vorlagen-Name: KAL250..."
            LL.AutoProjectType = LlProject.List
            LL.AutoProjectFile = _vorlage
            LL.AutoShowSelectFile = False
            LL.Design()
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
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
            Exit Sub
        Finally
            ' The ListLabel instance is disposed after the designer returns or fails.
            If Not LL Is Nothing Then
                LL.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shows how many hints were listed, with the buttons "OK" and "Nicht anzeigen". Any result
    ''' above 1 in DollarStatus ends the method, so no protocol is written. Otherwise, summary lines
    ''' for skipped positions are appended to dtPROTO and the whole protocol is written to a text
    ''' file.
    ''' </summary>
    Private Sub L_ANZHW()

        ASKText = ""
        PutItemID(ASKText, "T0", "Es sind '" & AnzahlHinweise & "' Hinweise aufgelistet worden!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nicht anzeigen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
        If DollarStatus > 1 Then : Exit Sub : End If
        'Protokoll erzeugen
        If AnzahlEP0 > 0 Then
            ' Summary rows are only added when a counter is above zero. For example, AnzahlEP0 = 3
            ' adds one line reporting three positions skipped for EP = 0.
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Es wurden '" & AnzahlEP0 & "' Positionen mit 'EP = 0' überlesen!"
            dtPROTO.Rows.Add(drPROTO)
        End If
        If AnzahlLV0 > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Es wurden '" & AnzahlLV0 & "' Positionen mit 'Menge = 0' überlesen!"
            dtPROTO.Rows.Add(drPROTO)
        End If
        ' The protocol file is named per user in TMPDIR. For user "ABC" it is
        ' TMPDIR\KAL250_ABC.txt, and File.CreateText overwrites any earlier file of that name.
        Dim protokollDatei As String = TMPDIR & "\KAL250_" & AppVar.BENUTZER & ".txt"

        Using sw As StreamWriter = File.CreateText(protokollDatei)
            sw.Write("Protokoll Angebotsschreibung: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf)
            ' The project line takes KUBEZ1 from the first row of dtKABPRO, so that table must
            ' hold at least one row here.
            sw.Write("Projekt: " & iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim & vbCrLf & vbCrLf)
            For Each row As DataRow In dtPROTO.Rows
                sw.Write(row("TEXT") & vbCrLf)
            Next
        End Using

        ' The finished protocol is opened in Notepad for the user.
        Process.Start("notepad.exe", protokollDatei)
    End Sub
    ''' <summary>
    ''' Runs only when tsm_BILI is checked. It records the offer sum gpn for bidder bh_name1 in
    ''' KABPRI, either by updating that bidder's existing row or by adding a new row for the
    ''' project.
    ''' </summary>
    Private Sub L_BILI()
        If tsm_BILI.Checked = False Then : Exit Sub : End If

        ' Names longer than 80 characters are cut to their first 79.
        If bh_name1.Length > 80 Then
            bh_name1 = bh_name1.Substring(0, 79)
        End If
        Dim cmdKABPRI As OdbcCommand = New OdbcCommand
        Try
            cmdKABPRI.Parameters.Clear()
            cmdKABPRI.Connection = cnnPGMKAIBS
            cmdKABPRI.CommandText = "SELECT * FROM KABPRI WHERE FIRMA = ? AND PROJEKT = ? AND BIETER = ?"
            cmdKABPRI.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdKABPRI.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdKABPRI.Parameters.Add("BIETER", OdbcType.Char).Value = bh_name1
            cmdKABPRI.CommandType = CommandType.Text

            daKABPRI.SelectCommand = cmdKABPRI
            dtKABPRI = New DataTable
            daKABPRI.Fill(dtKABPRI)
        Catch ex As Exception
            Dim errmsg As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally

        End Try
        ' The command builder derives the insert, update and delete commands from the adapter's
        ' select command on KABPRI. Passing True makes it name the parameters after the columns.
        Dim KABPRIBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(daKABPRI)
        daKABPRI.InsertCommand = KABPRIBuilder.GetInsertCommand(True)
        daKABPRI.UpdateCommand = KABPRIBuilder.GetUpdateCommand(True)
        daKABPRI.DeleteCommand = KABPRIBuilder.GetDeleteCommand(True)

        ' When the bidder already exists, only the first matching row is changed.
        If dtKABPRI.Rows.Count > 0 Then

            dtKABPRI.Rows(0)("BIETER") = bh_name1
            dtKABPRI.Rows(0)("KOMMENTAR") = "Angebotsschreibung vom: " & Date.Today
            dtKABPRI.Rows(0)("AN_SUMME") = gpn
        Else
            'Neue Gruppe
            Try
                cmdKABPRI.Parameters.Clear()
                cmdKABPRI.Connection = cnnPGMKAIBS
                cmdKABPRI.CommandText = "SELECT * FROM KABPRI WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
                cmdKABPRI.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdKABPRI.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmdKABPRI.CommandType = CommandType.Text

                daKABPRI.SelectCommand = cmdKABPRI
                dtKABPRI = New DataTable
                daKABPRI.Fill(dtKABPRI)

                ' NUMMER continues after the highest existing NUMMER of the project; for example,
                ' a highest NUMMER of 3 gives NUMMER 4.
                Dim NewIndex As Integer = 1
                If dtKABPRI.Rows.Count > 0 Then
                    ' This relies on ORDER BY NUMMER, which puts the highest NUMMER in the last
                    ' row.
                    NewIndex = CInt(dtKABPRI.Rows(dtKABPRI.Rows.Count - 1)("NUMMER")) + 1
                End If
                Dim tmpRow As DataRow = dtKABPRI.NewRow
                tmpRow("FIRMA") = BAR_Global.PR_FIRMA
                tmpRow("PROJEKT") = BAR_Global.PROJEKT_NR
                tmpRow("NUMMER") = NewIndex
                tmpRow("BIETER") = bh_name1
                tmpRow("KOMMENTAR") = "Angebotsschreibung vom: " & Date.Today
                tmpRow("AN_SUMME") = gpn
                dtKABPRI.Rows.Add(tmpRow)
            Catch ex As Exception
                Dim errmsg As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally

            End Try

        End If
        Try
            ' Update sends the changed or added KABPRI row to the database through the generated
            ' commands.
            daKABPRI.Update(dtKABPRI)
        Catch ex As Exception
            Dim errmsg As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            If Not cmdKABPRI Is Nothing Then : cmdKABPRI.Dispose() : End If
        End Try

    End Sub
    ''' <summary>
    ''' Builds dtAnzeige with one row for each KAL250*.LST file at the top level of DRUCKVORLAGEN
    ''' and binds it to DD_DV. KEY_ holds the file name without extension and KOMM holds the display
    ''' text. If no file is found, a warning is shown instead.
    ''' </summary>
    Private Sub L_HOLE_DV()

        ' DataTable -> Drucken
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))

        Dim xKomm As String = ""
        Dim pFileName As String = ""
        Dim LLKomm As String = ""
        Dim LLFile As String = ""
        Dim rAktiv As Integer = 0
        Dim LLKommentar As LLKommentar = New LLKommentar()
        Try
            If My.Computer.FileSystem.DirectoryExists(BAR_Global.DRUCKVORLAGEN) Then
                For Each LLFile In My.Computer.FileSystem.GetFiles(BAR_Global.DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "KAL250*.LST")
                    pFileName = LLFile
                    drAnzeige = dtAnzeige.NewRow
                    drAnzeige("KEY_") = iBSStr(Path.GetFileNameWithoutExtension(pFileName)).Trim
                    drAnzeige("TEXT") = "Drucken Angebot"
                    drAnzeige("PFAD") = iBSStr(pFileName).Trim
                    drAnzeige("VERZ") = Path.GetDirectoryName(pFileName)
                    If iBSStr(LLKomm).Trim = "" Then
                        drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(pFileName)).Trim
                    Else
                        drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(pFileName)).Trim & "-->" & iBSStr(LLKomm).Trim
                    End If
                    dtAnzeige.Rows.Add(drAnzeige)
                    rAktiv = rAktiv + 1
                    ' The first template found becomes the default selection.
                    If xKomm = "" Then
                        xKomm = drAnzeige("KOMM")
                    End If
                    iBS_SetStatusText("Lesen der Druckvorlagen...(" & iBSStr(pFileName).Trim & ")")
                    ' The status text names each file as it is read, and Refresh repaints the form
                    ' so the text is visible during the loop.
                    Me.Refresh()
                Next
            End If
        Catch ex As Exception
        End Try
        ' rAktiv counts the rows added. Because errors while listing are swallowed, the count is
        ' zero both when no template exists and when listing fails before the first file.
        If rAktiv = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Für das Programm existiert 'noch' keine Druckvorlage!")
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
            DD_DV.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            DD_DV.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            ' A selection already present in DD_DV is kept; only an empty value is replaced by the
            ' default.
            If DD_DV.Value = "" Then
                DD_DV.Value = xKomm
            End If

            Try
                ' The display value may carry "-->" followed by a comment, so only the part before
                ' it is used as the file name. For example, "KAL250A-->Text" gives
                ' DRUCKVORLAGEN\KAL250A.LST.
                Dim splitValue As String() = Split(CStr(DD_DV.Value), "-->")
                LLKommentar.LeseKommentar(BAR_Global.DRUCKVORLAGEN & "\" & splitValue(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text)
            Catch ex As Exception
            End Try
        End If

    End Sub
    Private Sub DD_DV_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DD_DV.ValueChanged

        ' While StartMerker is set, selection changes do not reload the comment.
        If StartMerker = True Then : Exit Sub : End If

        ' The old comment is cleared first, so it is not left showing if reading the new template
        ' fails.
        DRUVOR_KOM.Text = ""
        Dim LLKommentar As LLKommentar = New LLKommentar()
        Try
            Dim splitValue As String() = Split(CStr(DD_DV.Value), "-->")
            LLKommentar.LeseKommentar(BAR_Global.DRUCKVORLAGEN & "\" & splitValue(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text)
        Catch ex As Exception
        End Try
        ' The dropdown is toggled after each selection change.
        DD_DV.ToggleDropdown()
    End Sub
    ''' <summary>
    ''' Shapes the template dropdown so that only the KOMM column shows, without headers, 500 wide
    ''' and in the display colours. Every other column is hidden.
    ''' </summary>
    Private Sub DD_DV_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim Band0 As UltraGridBand = e.Layout.Bands(0)
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band0.ColHeadersVisible = False
            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band0.Columns
                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case column.Key.ToLower
                    Case "komm"
                        column.Header.Caption = "Kommentar"
                        column.Width = 500
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        column.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        column.Hidden = True
                End Select
            Next
            ' The position starts at -1 and is incremented once, so KOMM gets visible position 0
            ' and appears as the first column.
            Dim ColumnPosition As Integer = -1
            ColumnPosition = ColumnPosition + 1
            e.Layout.Bands(0).Columns.Item("KOMM").Header.VisiblePosition = ColumnPosition
        Catch ex As Exception
            Dim errmsg As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        End Try
    End Sub

End Class
