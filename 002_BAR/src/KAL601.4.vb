' Partial form code for the KAL601 screen. It fills a dropdown with the KAL601*.LST print
' templates found in DRUCKVORLAGEN, opens a chosen template in the List & Label designer bound to
' LLDRUCK, drives the UPB progress bar, and loads project data: the KABPRO header, the
' KABPRZ-based file path and the KABKOA cost types. L_NR checks the project lock, then zeroes
' every cost type through L_KA_UP, then opens KABNR220 modally. The methods share the form-level
' connection cnnPGMKAIBS, the keys PR_FIRMA and PROJEKT_NR, and the adapter/table pairs
' daKABKOA/dtKABKOA, daKABPRZ/dtKABPRZ and daKABPRO/dtKABPRO. Every user message is built by
' filling ASKText key by key, setting DollarStatus to 0 and calling ASK.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports GL
Imports GL.iBSVariable
Imports GL.UFModule

Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL.GLModule

Imports Infragistics.Win.UltraWinProgressBar

Partial Public Class KAL601
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Creates a List &amp; Label instance, binds it to LLDRUCK with KOPF as the master table and
    ''' opens the designer straight on the file named in _vorlage. ue_WOHER is not read here. Any
    ''' exception from setup or Design becomes a single-button message, and the Finally disposes the
    ''' instance on every path, including the early Return below.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, _
                             ByVal _vorlage As String)
        Dim LL As combit.Reporting.ListLabel = Nothing

        Try
            Try
                LL = New combit.Reporting.ListLabel
                '***** Lizensierungsinfo uebergeben
                LL.LicensingInfo = GLDLLVar.LL_LicensingInfo
            Catch Ex As Exception
                ' If construction or licensing fails, the error is reported and the method returns
                ' without opening the designer. The outer Finally still runs, and the Nothing
                ' check there covers the case where no instance was created.
                Dim ST As New System.Diagnostics.StackTrace(True)
                Dim Fehler As New Fehlermeldung(ST, Ex, False)
                Return
            End Try

            LL.CompressStorage = True                            'Immer true, da die Verlage o. projekte usw. in der 32 bit landen sonst

            LL.DataSource = LLDRUCK
            LL.DataMember = "KOPF"

            LL.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsFields           'das System die Umschaltung 16 <-> 32 bit
            LL.AutoDialogTitle = "Vorlagen-Name: KAL601..."
            LL.AutoProjectType = combit.Reporting.LlProject.List               'alle Vorlagen dieser Auflistung werden angezeigt
            LL.AutoProjectFile = _vorlage                                        'hier sortieren sich die Vorlagen raus
            ' With file selection turned off, the designer opens _vorlage directly instead of
            ' first asking the user to pick a project file.
            LL.AutoShowSelectFile = False
            LL.Design()
        Catch ex As Exception
            ' Same message layout as every other message in this file: T0 carries the text, T1–T5
            ' and B1–B5 stay empty and B0 is the only button. Only T0 and the BI value change
            ' between messages.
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
        Finally
            If LL IsNot Nothing Then LL.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Hides UPB for the whole run. On the locked-project exit, and when the dialog throws, the
    ''' method leaves before the last line, so UPB stays hidden on those paths.
    ''' </summary>
    Private Sub L_NR()
        'NUMMER EINSETZEN
        UPB.Visible = False

        ' Any exception in the lock check is swallowed and processing continues as if the project
        ' were not locked, for example when dtKASPST has no rows.
        Try
            '***** Prüfen ob Projekt gesperrt ist
            If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Nachrechnung möglich, da das Projekt über den Projektstatus gesperrt ist!")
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
            End If
        Catch ex As Exception

        End Try


        '***** 11.12.2008: Kostenarten auf 0 setzen
        L_KA_UP()

        Dim KAL601_1 As New KABNR220
        KAL601_1.ShowInTaskbar = False
        Try
            ' The form is disabled while the modal dialog runs. The Finally re-enables it even
            ' when ShowDialog throws.
            Me.Enabled = False
            KAL601_1.ShowDialog()
            KAL601_1.Dispose()
        Catch Ex As Exception
            Dim ST As New System.Diagnostics.StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, Ex, False)
            Return
        Finally
            Me.Enabled = True
        End Try

        UPB.Visible = True
    End Sub

    ''' <summary>
    ''' Reloads every KABKOA row for the current firm and project into dtKABKOA and sets the 16 cost
    ''' and hour columns to 0. It then writes the rows back through daKABKOA.Update, so that adapter
    ''' needs an update command for KABKOA. The status text is cleared only when every step
    ''' succeeds.
    ''' </summary>
    Public Sub L_KA_UP()
        Me.iBS_SetStatusText("Nullsetzen der Kostenarten aktiv...")
        Me.Refresh()

        Dim CMD As New OdbcCommand
        Try
            '***** Kosten der Kostenarten holen
            CMD.Parameters.Clear()

            CMD.Connection = cnnPGMKAIBS
            ' ODBC binds the "?" placeholders by position, not by parameter name. FIRMA must
            ' therefore be added before PROJEKT, matching their order in the WHERE clause.
            CMD.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = iBSStr(PROJEKT_NR).Trim
            CMD.CommandType = CommandType.Text
            daKABKOA.SelectCommand = CMD
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            ' When there are no rows, a message is shown and the method exits. CMD is still
            ' disposed by the Finally, but the status text stays at "Nullsetzen der Kostenarten
            ' aktiv..." because the clearing at the end is skipped.
            If dtKABKOA.Rows.Count = 0 Then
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, ex, False)
            Exit Sub
        Finally
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try

        'KOSTEN BLANKZIEHEN
        Dim i As Integer
        ' Each row becomes Modified, so Update sends one write per row. For example, a row with
        ' KOS_D 1200 and STUNDEN 8 is stored with both set to 0.
        For i = 0 To dtKABKOA.Rows.Count - 1
            dtKABKOA.Rows(i)("KOS_D") = 0
            dtKABKOA.Rows(i)("KOS_I") = 0
            dtKABKOA.Rows(i)("KOS_U") = 0
            dtKABKOA.Rows(i)("KOS_F") = 0
            dtKABKOA.Rows(i)("KOS_V") = 0
            dtKABKOA.Rows(i)("KOS_NEP") = 0
            dtKABKOA.Rows(i)("KOS_VA") = 0
            dtKABKOA.Rows(i)("KOS_FA") = 0
            dtKABKOA.Rows(i)("KOS_GS") = 0
            dtKABKOA.Rows(i)("KOS_IST") = 0
            dtKABKOA.Rows(i)("STUNDEN") = 0
            dtKABKOA.Rows(i)("STUNDEN_F") = 0
            dtKABKOA.Rows(i)("STD_VA") = 0
            dtKABKOA.Rows(i)("STD_FA") = 0
            dtKABKOA.Rows(i)("STD_GS") = 0
            dtKABKOA.Rows(i)("STD_IST") = 0
        Next i
        Try
            ' If the write fails, the error is reported and the method exits with the status text
            ' still set.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, ex, False)
            Exit Sub
        End Try
        'KOSTEN BLANKZIEHEN

        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Builds dtAnzeige with five string columns and one row per KAL601*.LST file in the top level
    ''' of DRUCKVORLAGEN. GISFehler counts the rows added. Finding no file shows a warning and
    ''' closes the form. Otherwise the table becomes the source of DD_DV, with the first file
    ''' preselected.
    ''' </summary>
    Private Sub L_HOLE_DV()
        '***** GIS Daten zur Auswahl holen
        Dim vorwahl As String = ""
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))
        Dim GISFile As String
        Dim GISCode As String
        Dim GISMemo As String
        Dim GISFehler As Integer = 0
        Dim LL As New LLKommentar

        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
            For Each Foundfile As String In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "KAL601*.LST")
                GISFile = Foundfile
                GISCode = ""
                GISMemo = ""

                drAnzeige = dtAnzeige.NewRow
                drAnzeige("KEY_") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(GISFile)).Trim
                drAnzeige("TEXT") = "Drucken von LV Positionen"
                drAnzeige("PFAD") = iBSStr(GISFile).Trim
                drAnzeige("VERZ") = System.IO.Path.GetDirectoryName(GISFile)
                ' GISMemo is reset to empty for every file, so KOMM equals KEY_ here. For example,
                ' a file KAL601A.LST gives both KEY_ and KOMM the value "KAL601A".
                If iBSStr(GISMemo).Trim = "" Then
                    drAnzeige("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(GISFile)).Trim
                Else
                    drAnzeige("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(GISFile)).Trim & "-->" & iBSStr(GISMemo).Trim
                End If
                dtAnzeige.Rows.Add(drAnzeige)
                GISFehler = GISFehler + 1

                '***** Ersten Kommentar als Vorbelegung nehmen
                If vorwahl = "" Then
                    vorwahl = drAnzeige.Item("KOMM")
                End If
            Next
        End If

        ' Zero means the directory is missing or holds no matching template. In that case the form
        ' closes right after the message.
        If GISFehler = 0 Then
            '* Kein GIS File in 51 gefunden
            ASKText = ""
            PutItemID(ASKText, "T0", "Für das Programm existiert keine Druckvorlage!")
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
            Me.Close()
        Else
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H
            DD_DV.DataSource = dtAnzeige 'Hier wird die Combo gefüllt
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            DD_DV.Value = vorwahl

            ' The PDF form is checked only after the dropdown is filled. A missing file gives a
            ' warning but does not close the form.
            If System.IO.File.Exists(DRUCKVORLAGEN & "\KAL601.PDF") = False Then
                '* AW Vorlage fehlt
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Formular 'KAL601.PDF' fehlt in den Druckvorlagen.")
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
        End If
    End Sub

    ''' <summary>
    ''' While StartMerker is True the change is ignored. Otherwise each value change toggles the
    ''' dropdown between open and closed.
    ''' </summary>
    Private Sub DD_DV_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_DV.ValueChanged
        If StartMerker = True Then Exit Sub
        DD_DV.ToggleDropdown()
    End Sub

    ''' <summary>
    ''' Hides the header row and every column except KOMM, which gets a width of 500 and the display
    ''' colours. The KOMM lookup is case-insensitive through ToLower. The explicit position step
    ''' moves r from -1 to 0, which puts KOMM first.
    ''' </summary>
    Private Sub DD_DRV_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            Dim r As Integer

            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False
            Dim ugrid As UltraGridColumn
            For Each ugrid In band.Columns
                ugrid.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ugrid.Header.Appearance.BackColor = HeaderFarbe
                ugrid.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case ugrid.Key.ToLower
                    Case "komm"
                        ugrid.Header.Caption = "Kommentar"
                        ugrid.Width = 500
                        ugrid.CellAppearance.TextHAlign = HAlign.Left
                        ugrid.CellAppearance.ForeColor = FARBE_ANZ_V
                        ugrid.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        ugrid.Hidden = True
                End Select
            Next

            '***** Anordnung der Felder
            r = -1
            r = r + 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = r
        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, ex)
        End Try
    End Sub

    ''' <summary>
    ''' ART "AUS" only hides the bar and ignores V_MAX. Any other value resets the bar to 0, makes
    ''' it as wide as DD_DRU, sets Maximum to V_MAX with a step of 1, and uses either themed or
    ''' fixed UPB colours depending on UPB_WiN.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            Exit Sub
        Else
            UPB.Value = 0
            UPB.Width = DD_DRU.Width
            UPB.Show()
            UPB.Maximum = V_MAX

            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' When BAUAKTE is empty, the method returns before BAUAKTE_PROJEKT is reset, so that field
    ''' keeps its earlier value. Otherwise it is cleared first and filled only if the first KABPRZ
    ''' row holds a BAUAKTE entry in DATEN that is at least 4 characters long.
    ''' </summary>
    Private Sub L_HOLE_BA()
        If BAUAKTE = "" Then Exit Sub

        Dim BAZNR As String
        BAUAKTE_PROJEKT = ""
        BAZNR = ""

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = iBSStr(PROJEKT_NR).Trim
            cmd.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmd
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count = 0 Then
                Exit Sub
            Else
                'BA kostenst.
                BAZNR = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE"))
                If BAZNR.Length < 4 Then
                    Exit Sub
                End If
                ' Example: with BAUAKTE "X:\Akten" and BAZNR "1234", the path is "X:\Akten\1234".
                ' With BAUAKTE_PR set to "Plan", it becomes "X:\Akten\1234\Plan".
                If iBSStr(BAUAKTE_PR).Trim = "" Then
                    BAUAKTE_PROJEKT = BAUAKTE & "\" & BAZNR
                Else
                    BAUAKTE_PROJEKT = BAUAKTE & "\" & BAZNR & "\" & BAUAKTE_PR
                End If
            End If
        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace(True)
            Dim Fehler As New Fehlermeldung(ST, ex, False)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the project header, puts its number and first description into the window title and
    ''' passes USTNR as an integer to L_HOLE_MW. A missing project or any exception ends the form
    ''' through L_ENDE. dtKABPRO is not recreated before Fill, unlike the other tables here, so rows
    ''' already in it stay and Rows(0) is the first of them.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim cmd As New OdbcCommand

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(PROJEKT_NR).Trim
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                ' The message takes the project number from the first dtKAUSER row, not from
                ' PROJEKT_NR, which was the value used in the query.
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                L_ENDE()
                Exit Sub
            End If
            Dim PROJEKT_NUMMER As String
            Dim PROJEKT_TEXT As String
            Dim PROJEKT_TEXT1 As String
            'Wenn die Projektnummer übernommen wurde sofort anzeigen
            PROJEKT_NUMMER = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            PROJEKT_TEXT = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            PROJEKT_TEXT1 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim PROJEKT_STATUS As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            ' Example: with Me_Text "Kalkulation", NUMMER "P100" and KUBEZ1 "Neubau", the title
            ' becomes "Kalkulation [P100 / Neubau]".
            Me.Text = Me_Text & " [" & PROJEKT_NUMMER & " / " & PROJEKT_TEXT & "]"

            '->MWST....
            L_HOLE_MW(iBSInt(dtKABPRO.Rows(0).Item("USTNR")))
        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace(True)
            ' After the error is reported, L_ENDE is called on this path too, so a failed load
            ' ends the form the same way a missing project does.
            Dim Fehler As New Fehlermeldung(ST, ex, True)
            L_ENDE()
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub


End Class
