' Handles events of a form that lists rows of the KABMED, KABPOS and KABKTR tables for the current
' firm and project. Its main tasks are: keeping the form from being minimized while it is modal,
' building a totals view per KTR value, opening other forms modally and then restoring the current
' OZ, and importing a line-based text file with a protocol written afterwards. Shared form state
' carries data between steps: the ODBC adapters and tables, ASKText and DollarStatus for ASK
' prompts, and OZAktuell, POSUCH_OZ and VerbindungsOffizier for positions passed to and from the
' child forms. L_HOLE_KTS depends on L_LESE_KTR and L_LESE_EP, which return their results through
' ByRef parameters.
Imports GL
Imports Infragistics.Win
Imports System.IO

Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' A modal form cannot be minimized here, so the handler shows a prompt and then puts the
    ''' window back to Normal; a non-modal form may be minimized freely.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        If Me.Modal = True Then
            If Me.WindowState = FormWindowState.Minimized Then
                ' ASKText is cleared before each key is filled, so nothing from an earlier prompt
                ' carries into this one.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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
                Me.WindowState = FormWindowState.Normal
            End If
        End If

    End Sub

    Private Sub tsb_GSHIFT_Click(sender As Object, e As EventArgs) Handles tsb_GSHIFT.Click 'Für 20"-Monitore

        ' GridShift is reset to 0 just before the test, so every click takes the first branch and
        ' moves the splitters again, 100 pixels toward each other per click.
        GridShift = 0 'Schiebeschalter zurück

        If GridShift = 0 Then 'neu

            SPLITTER_HL2.Location = New Point(SPLITTER_HL2.Location.X + 100, SPLITTER_HL2.Location.Y)
            SPLITTER_HRE.Location = New Point(SPLITTER_HRE.Location.X - 100, SPLITTER_HRE.Location.Y)

            GridShift = 1 'Schiebeschalter

        ElseIf GridShift = 1 Then 'zurück

        End If

    End Sub

    Private Sub tsb_KTR_Click(sender As Object, e As EventArgs) Handles tsb_KTR.Click

        BPANZ.Hide() : BSANZ.Show()
        L_HOLE_KTS()

    End Sub

    ''' <summary>
    ''' Builds one summary row per KTR value in dtBPO and shows those rows in BSANZ. Each row's
    ''' total is the sum over its KABMED rows of EP_FAK times ERG, rounded to cents per row. The
    ''' grand total over all groups goes to SummeBlatt.
    ''' </summary>
    Private Sub L_HOLE_KTS()

        Dim _bes As New Odbc.OdbcCommand

        Cursor.Current = Cursors.WaitCursor

        ' The DOZ and TEX columns of dtBPO hold the KTR number and its description, and GPF holds
        ' the formatted total. The other columns stay empty.
        dtBPO = New Data.DataTable
        dtBPO.Columns.Add("DOZ", GetType(String))
        dtBPO.Columns.Add("MEN", GetType(String))
        dtBPO.Columns.Add("DIM", GetType(String))
        dtBPO.Columns.Add("TEX", GetType(String))
        dtBPO.Columns.Add("EPF", GetType(String))
        dtBPO.Columns.Add("GPF", GetType(String))
        dtBPO.Columns.Add("OZ_", GetType(String))

        Try

            _bes.Connection = cnnPGMKAIBS
            ' The ORDER BY clause is required: the loop below finds group boundaries by comparing
            ' each row with the previous KTR and OZ, so unsorted rows would split one KTR into
            ' several summary rows.
            _bes.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY KTR ASC, OZ ASC"
            _bes.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            _bes.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

            _bes.CommandType = CommandType.Text
            daBOZ.SelectCommand = _bes

            dtBOZ = New Data.DataTable
            daBOZ.Fill(dtBOZ)

            If dtBOZ.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenträger gefunden!")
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
                ' Leaving here when no rows come back keeps the Rows(0) reads below from running
                ' on an empty table.
                Exit Sub
            End If

        Catch ex As Exception

            Dim FM As New Fehlermeldung(New StackTrace(), ex)
            ' When the query fails, the error is reported and the method returns, so dtBPO is
            ' never bound.
            Exit Sub

        Finally

            If Not _bes Is Nothing Then _bes.Dispose()

        End Try

        Dim _EP_EINZ As Decimal = 0
        Dim _HERK As Decimal = 0
        Dim _HART As Decimal = 0

        ' The first row's KTR and OZ seed the group-change checks. A blank KTR is listed as "Ohne
        ' Ktr" and is not looked up.
        Dim _KTR_WECHSEL As String = iBSStr(dtBOZ.Rows(0).Item("KTR")).Trim
        Dim _KTR_BEZ As String = ""

        If _KTR_WECHSEL = "" Then _KTR_BEZ = "Ohne Ktr"
        If _KTR_WECHSEL <> "" Then L_LESE_KTR(_KTR_WECHSEL, _KTR_BEZ)

        Dim _OZ_WECHSEL As String = dtBOZ.Rows(0).Item("OZ")

        L_LESE_EP(_OZ_WECHSEL, _EP_EINZ)

        Dim i4 As Integer
        For i4 = 0 To dtBOZ.Rows.Count - 1

            ' When KTR changes, the finished group is written out and added to the grand total
            ' before the new group starts. The row at i4 still falls through to the OZ check and
            ' the sum below, so it counts toward the new group.
            If _KTR_WECHSEL <> iBSStr(dtBOZ.Rows(i4).Item("KTR")).Trim Then

                dtBPO.Rows.Add(_KTR_WECHSEL, "", "", _KTR_BEZ, "", _HERK.ToString("###,###,##0.00"), "")
                _KTR_WECHSEL = iBSStr(dtBOZ.Rows(i4).Item("KTR")).Trim

                _HART += _HERK

                ' Clearing the OZ marker forces the unit price to be read again on the new group's
                ' first row, even when its OZ matches the last row of the previous group.
                _OZ_WECHSEL = ""
                _HERK = 0

                _KTR_BEZ = ""
                If _KTR_WECHSEL = "" Then _KTR_BEZ = "Ohne Ktr"
                If _KTR_WECHSEL <> "" Then L_LESE_KTR(_KTR_WECHSEL, _KTR_BEZ)

            End If

            If _OZ_WECHSEL <> dtBOZ.Rows(i4).Item("OZ") Then
                _OZ_WECHSEL = dtBOZ.Rows(i4).Item("OZ")
                L_LESE_EP(_OZ_WECHSEL, _EP_EINZ)
            End If

            ' Rows whose KZ is "*" or "H" add nothing to the sum. Example: EP_FAK 12.345 times ERG
            ' 3 gives 37.035, and rounding away from zero makes it 37.04.
            If iBSStr(dtBOZ.Rows(i4).Item("KZ")).Trim <> "*" And iBSStr(dtBOZ.Rows(i4).Item("KZ")).Trim <> "H" Then
                _HERK = _HERK + Math.Round((_EP_EINZ * iBSDec(dtBOZ.Rows(i4).Item("ERG"))), 2, MidpointRounding.AwayFromZero)
            End If

        Next i4

        ' The last group never meets a KTR change inside the loop, so it is written out and added
        ' here.
        dtBPO.Rows.Add(_KTR_WECHSEL, "", "", _KTR_BEZ, "", _HERK.ToString("###,###,##0.00"), "")
        _HART += _HERK

        ' The per-group values are shown with two decimals, but the grand total uses three, e.g.
        ' 1234.5 becomes "Σ 1,234.500 €" with the current culture's separators.
        SummeBlatt = "Σ " & _HART.ToString("###,###,##0.000") & " €"

        BPANZ.Hide() : tsb_KTR.Checked = False : BSANZ.Show()

        BSANZ.DataSource = dtBPO

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns the BEZ text of KTR number _ktr through _bez. It gives "????" when no row exists and
    ''' leaves _bez unchanged when the query throws.
    ''' </summary>
    Private Sub L_LESE_KTR(_ktr As String, ByRef _bez As String)

        Dim _bes As New Odbc.OdbcCommand

        Try

            _bes.Connection = cnnPGMKAIBS
            _bes.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
            _bes.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            _bes.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' ODBC binds the ? markers in the order parameters are added, not by name, so this
            ' third parameter supplies NUMMER.
            _bes.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _ktr

            _bes.CommandType = CommandType.Text
            daKABKTR.SelectCommand = _bes

            dtKABKTR = New Data.DataTable
            daKABKTR.Fill(dtKABKTR)

            If dtKABKTR.Rows.Count = 0 Then
                _bez = "????"
                Exit Sub
            End If

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace(), ex)
            Exit Sub

        Finally

            If Not _bes Is Nothing Then _bes.Dispose()

        End Try

        _bez = iBSStr(dtKABKTR.Rows(0).Item("BEZ")).Trim

    End Sub

    ''' <summary>
    ''' Returns EP_FAK for one OZ through _ep. The value is preset to 0 and stays 0 when no row is
    ''' found or the query throws, because the exception is swallowed.
    ''' </summary>
    Private Sub L_LESE_EP(_oz As String, ByRef _ep As Decimal)

        _ep = 0

        Dim _bes As New Odbc.OdbcCommand

        Try

            _bes.Parameters.Clear()

            _bes.Connection = cnnPGMKAIBS
            _bes.CommandText = "SELECT EP_FAK FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            _bes.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            _bes.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            _bes.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz

            _bes.CommandType = CommandType.Text
            daKABPOS2.SelectCommand = _bes

            dtKABPOS2 = New Data.DataTable
            daKABPOS2.Fill(dtKABPOS2)

            If dtKABPOS2.Rows.Count > 0 Then _ep = iBSDec(dtKABPOS2.Rows(0).Item("EP_FAK"))

        Catch ex As Exception

        Finally

            If Not _bes Is Nothing Then _bes.Dispose()

        End Try

    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' StartMerker makes these handlers do nothing while it is set, so setting the Checked
        ' state in code does not trigger their actions.
        If StartMerker Then Exit Sub

        L_SCHRIST()

        ' Reopening the Optionen menu keeps it open after the item is toggled.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_KEIN_BLA_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_KEIN_BLA.CheckedChanged

        If StartMerker Then Exit Sub

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Passes the active MEANZ row's ADR to L_ME_AE91. For formulas 23 and 25 the row must be the
    ''' first line of the formula. The check passes when the row is the grid's first row, when the
    ''' previous row has a different FNR, or when the previous row's TEK contains '=' after its
    ''' first character. Otherwise a prompt is shown and nothing is passed.
    ''' </summary>
    Private Sub tsm_MEKOR_Click(sender As Object, e As EventArgs) Handles tsm_MEKOR.Click

        If MEANZ.ActiveRow Is Nothing Then Exit Sub

        Dim i4 As Integer = iBSInt(MEANZ.ActiveRow.Cells("FNR").Value)
        Dim i9 As Integer = MEANZ.ActiveRow.Index

        If i9 > 0 Then
            If i4 = 23 Then
                If iBSInt(MEANZ.Rows(i9 - 1).Cells("FNR").Value) = 23 Then
                    If iBSStr(MEANZ.Rows(i9 - 1).Cells("TEK").Value).Trim.IndexOf(ChrW(61)) > 0 Then
                    Else
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Wählen Sie bitte die erste Ansatzeile der Formel '23'!")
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
                End If
            End If
            If i4 = 25 Then
                If iBSInt(MEANZ.Rows(i9 - 1).Cells("FNR").Value) = 25 Then
                    If iBSStr(MEANZ.Rows(i9 - 1).Cells("TEK").Value).Trim.IndexOf(ChrW(61)) > 0 Then
                    Else
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Wählen Sie bitte die erste Ansatzeile der Formel '25'!")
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
                End If
            End If
        End If

        L_ME_AE91(iBSStr(MEANZ.ActiveRow.Cells("ADR").Value).Trim)

    End Sub

    Private Sub tsm_MEPLUS_Click(sender As Object, e As EventArgs) Handles tsm_MEPLUS.Click

        MEANZ.PerformAction(UltraWinGrid.UltraGridAction.AppendRow)

    End Sub

    Private Sub tsm_MEMINUS_Click(sender As Object, e As EventArgs) Handles tsm_MEMINUS.Click

        MEANZ.PerformAction(UltraWinGrid.UltraGridAction.DeleteRows)

    End Sub

    Private Sub tsm_KABAD310_Click(sender As Object, e As EventArgs) Handles tsm_KABAD310.Click

        ' The BLATT value is saved here and restored at the end, so the view keeps showing the
        ' same sheet after the dialog.
        Dim _merker_blatt As String = iBSStr(BLATT.Value).Trim

        Cursor.Current = Cursors.WaitCursor
        ' POSUCH_OZ tells KABAD310 the current OZ. The dialog can report a different OZ back
        ' through VerbindungsOffizier.
        POSUCH_OZ = OZAktuell

        Dim XKABAD310 As New KABAD310 : XKABAD310.ShowInTaskbar = False

        Try

            ' The form is disabled while the dialog is open and re-enabled in Finally. If the
            ' dialog throws, the method returns without reloading.
            Me.Enabled = False : XKABAD310.ShowDialog() : XKABAD310.Dispose()

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace(), ex)
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        L_HOLE_BL()

        'zurück auf ursprüngliches
        Dim _such_blatt As String = ""

        ' The OZ and BL values are read from VerbindungsOffizier, and the string is then cleared
        ' so a later call does not read them again.
        If VerbindungsOffizier <> "" Then
            POSUCH_OZ = GetItemID(VerbindungsOffizier, "OZ")
            _such_blatt = GetItemID(VerbindungsOffizier, "BL")
            VerbindungsOffizier = ""
        End If

        If POSUCH_OZ = OZAktuell Then
            L_ANZ_OZ()

        Else
            OZAktuell = POSUCH_OZ
            'Blatt#OZ aufbauen
            L_ANZ_OZ()

            Dim item As Infragistics.Win.UltraWinGrid.UltraGridRow
            ' Every BPANZ row is activated in turn, and then the row whose OZ_ matches OZAktuell
            ' is activated and selected.
            For Each item In BPANZ.Rows
                item.Activated = True : item.Selected = True
            Next

            'dto. OZ in BPO zurück setzen
            For Each _row As UltraWinGrid.UltraGridRow In BPANZ.Rows
                If iBSStr((_row.Cells("OZ_").Value)) = OZAktuell Then
                    _row.Activated = True : _row.Selected = True
                    Exit For
                End If
            Next

            'LETZTE POS --> LEPO
            LEPO = OZAktuell
            For Each _row As UltraWinGrid.UltraGridRow In OZANZ.Rows
                If L_HOLE_OZ(_row) = True Then
                    Exit For
                End If
            Next

        End If

        BLATT.Value = _merker_blatt

    End Sub

    Private Sub tsm_KABTA315_Click(sender As Object, e As EventArgs) Handles tsm_KABTA315.Click

        Cursor.Current = Cursors.WaitCursor

        ' Works like tsm_KABAD310_Click, but without passing an OZ in or restoring one afterwards;
        ' it only reloads with L_HOLE_BL.
        Dim XKABTA315 As New KABTA315 : XKABTA315.ShowInTaskbar = False

        Try

            Me.Enabled = False : XKABTA315.ShowDialog() : XKABTA315.Dispose()

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace(), ex)
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        L_HOLE_BL()

    End Sub

    Private Sub tsm_ANZ_LT_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_LT.Click

        tsm_OPTIONEN.ShowDropDown()
        If tsm_ANZ_LT.Checked = True Then
            L_KABAL220()
            Try
                ' Errors from KABAL220_ANZ are ignored, so a failed refresh does not stop the
                ' form.
                X_KABAL220.KABAL220_ANZ()
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Shows the owned KABAL220 window, creating it when the reference is Nothing. If Show or
    ''' Activate throws, the reference is dropped and a new form is created. This is retried until
    ''' _versuch exceeds 5, i.e. up to seven attempts, after which the method gives up silently.
    ''' </summary>
    Private Sub L_KABAL220()

        Cursor.Current = Cursors.WaitCursor

        Dim _versuch As Integer = 0

NEU:
        If X_KABAL220 Is Nothing Then
            X_KABAL220 = New KABAL220 : AddOwnedForm(X_KABAL220) : X_KABAL220.ShowInTaskbar = False

        Else
            X_KABAL220.WindowState = FormWindowState.Normal
        End If

        Try
            X_KABAL220.Show() : X_KABAL220.Activate()
        Catch ex As Exception
            If _versuch > 5 Then Exit Sub
            _versuch = _versuch + 1
            X_KABAL220 = Nothing
            GoTo NEU
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub tsm_DD_KOM_Click(sender As Object, e As EventArgs) Handles tsm_DD_KOM.Click

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_IMPORT_DEL_Click(sender As Object, e As EventArgs) Handles tsm_IMPORT_DEL.Click

        ' Reopens both menus so the Import submenu stays visible after this item is clicked.
        tsm_FUNKTIONEN.ShowDropDown() : tsm_IMPORT.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Reads the chosen file line by line. Lines starting with IBS_MEK or IBS_MED go to their
    ''' import routines. The line counts are then shown, the dtPROTO lines are written to a protocol
    ''' file that opens in Notepad, and the sheet is reloaded.
    ''' </summary>
    Private Sub tsm_IMPORT_Click(sender As Object, e As EventArgs) Handles tsm_IMPORT.Click

        Dim _DateiName As String = ""
        Dim _DirName As String = ""

        ' L_HOLE_AR supplies the start folder for the dialog. When it returns "", the method stops
        ' after the file is chosen, before anything is read.
        L_HOLE_AR(_DirName)
        tsm_FUNKTIONEN.HideDropDown()

        'Filebox

        OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.InitialDirectory = _DirName : OFD.FileName = ""
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            _DateiName = OFD.FileName
        Else
            Exit Sub
        End If

        If _DirName = "" Then Exit Sub

        Me.iBS_SetStatusText("Importdatei einlesen aktiv... ")
        Me.Refresh()

        'Output-Datei anlegen
        dtPROTO = New Data.DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))

        Dim Datei As String = _DateiName

        ' Encoding.Default reads the file with the system's ANSI code page, not UTF-8.
        Dim toStreamReader As New StreamReader(Datei, System.Text.Encoding.Default)

        Dim lesen As String = ""
        Dim _merker As String = ""

        ' The counters are reset here and shown after the loop, so they cover only this import.
        ImportAnz = 0 : ImportFel = 0

        While toStreamReader.Peek >= 0
            lesen = toStreamReader.ReadLine
            ' The first seven characters select the record type. A shorter line is compared as a
            ' whole, so it matches neither case and is skipped.
            Select Case If(lesen.Length >= 7, lesen.Substring(0, 7), lesen)
                Case "IBS_MEK"
                    ' The IBS_MEK line is handed to L_IMPORT_KABMEK before its PROJEKT value is
                    ' compared. On a mismatch the reader is closed and the method returns without
                    ' a summary, a protocol or a reload.
                    L_IMPORT_KABMEK(lesen)
                    If iBSStr(GetItemID(lesen, "PROJEKT")).Trim <> PROJEKT_NR Then
                        toStreamReader.Close()
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Importdatei enthält Daten des Projektes '" & iBSStr(GetItemID(lesen, "PROJEKT")).Trim & "' und nicht ")
                        PutItemID(ASKText, "T1", "Daten des aktuellen Projektes '" & PROJEKT_NR & "'! Abbruch!")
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
                Case "IBS_MED"
                    ' _merker makes the status text change and refresh happen only once, on the
                    ' first IBS_MED line, rather than on every line.
                    If _merker <> "KABMED" Then _merker = "KABMED" : Me.iBS_SetStatusText("Import 'Daten' aktiv... ") : Me.Refresh()
                    L_IMPORT_KABMED(lesen)
            End Select
        End While

        toStreamReader.Close()

        'Anzahl Bestandsdaten ausgeben

        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & ImportAnz & "' Datensätze eingelesen.")
        PutItemID(ASKText, "T1", "Es wurden '" & ImportFel & "' Datensätze 'nicht' eingelesen!")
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

        ' The protocol file name depends only on the user, so File.CreateText overwrites that
        ' user's protocol from the previous import.
        Dim _path As String = TMPDIR.Trim & "\" & "Import_Blatt_" & BENUTZER.Trim & ".txt"
        Dim objWriter As System.IO.StreamWriter = System.IO.File.CreateText(_path)

        'Datei-Kopfsatz
        objWriter.Write("Protokoll Import eines Aufmaßblattes: " & _DirName & " am " & Date.Now & " von: " & BENUTZERNAME & vbCrLf & vbCrLf)

        For Each protrow As Data.DataRow In dtPROTO.Rows
            objWriter.Write(protrow.Item("TEXT") & vbCrLf)
        Next

        objWriter.Close()

        ' Notepad is started on the protocol file. Reloading with L_HOLE_BL follows immediately,
        ' without waiting for Notepad to close.
        Process.Start("notepad.exe", _path)

        'Blatt#Neuzeichnen
        L_HOLE_BL()

        Exit Sub

    End Sub

End Class
