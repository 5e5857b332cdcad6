' Finds and lists projects of the current company in which every non-stage position has a zero
' calculated, target and invoiced unit price. It also lists the saved mask presets of a chosen
' user and fills the user dropdown those presets are filtered by. L_PROJEKT confirms through ASK
' and loads the KABPRO projects. For each project it compares the count of all positions with the
' count of zero-price positions, collects matches in dtPROTO, binds them to PPANZ and writes a
' text log. L_KAVOR rebuilds dtPROTO from the KAVOR rows of DD_USER.Value, so L_HOLE_US has to
' have bound DD_USER first. Both listings share dtPROTO, drPROTO, the UPB progress bar driven by
' L_PB_ANZ, and the ASKText/DollarStatus dialog convention.
#Region "Imports"
Imports System.Data.Odbc
Imports System.IO
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
#End Region

Partial Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_PROJEKT()
        ASKText = ""
        PutItemID(ASKText, "T0", "Prüfen und Auflisten aller Projekte der Firma '" & AppVar.FIRMA & "', bei denen [in allen Positionen!]:")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "1. der kalkulierte EP = 0 ist")
        PutItemID(ASKText, "T3", "2. der Ziel-EP = 0 ist")
        PutItemID(ASKText, "T4", "3. der fakturierte EP = 0 ist.")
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
        ' ASK leaves the pressed button in DollarStatus. Any value above 1 ends the method before
        ' a table is built or a query runs.
        If DollarStatus > 1 Then Return

        ' dtPROTO is replaced on every run, so the grid never mixes results of an earlier listing
        ' with this one.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("MAR", GetType(Boolean))
        dtPROTO.Columns.Add("BEZ", GetType(String))
        dtPROTO.Columns.Add("BEN", GetType(String))

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Einlesen aller leeren Projekte aktiv...")
        Refresh()
        Cursor.Current = Cursors.WaitCursor
        ' DruckenAktiv acts as the running flag. The loop re-reads it after each DoEvents, so
        ' clearing it while events are processed stops the scan at the next project.
        DruckenAktiv = True
        F7.Text = "F7: Abbrechen"

        Dim Anz_Ges As Integer = 0
        Dim Anz_Pos As Integer = 0
        Dim AnzLeer As Integer = 0
        Dim cmdKABPRO As New OdbcCommand
        Try
            With cmdKABPRO
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS

                .CommandText = ("SELECT NUMMER, KUBEZ1 FROM KABPRO WHERE " &
                                "FIRMA = ? AND " &
                                "NUMMER <> ? " &
                                "ORDER BY NUMMER")

                .Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                ' Project number "0" is excluded from the scan. The parameters bind by position to
                ' the two '?' markers, FIRMA first.
                .Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

                .CommandType = CommandType.Text
                daKABPRO.SelectCommand = cmdKABPRO
                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)
            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex)
            ' If the project query fails, the method ends here with nothing listed and no log
            ' written.
            Exit Sub
        Finally
            cmdKABPRO.Dispose()
        End Try

        ' The progress bar is sized to the project count, and the loop advances it one step per
        ' project.
        Call L_PB_ANZ("EIN", dtKABPRO.Rows.Count)

        For i = 0 To dtKABPRO.Rows.Count - 1
            ' The status text shows the zero-based loop index, the total project count and the
            ' number of empty projects found so far.
            iBS_SetStatusText("Prüfung Projekt [" & i & " | " & dtKABPRO.Rows.Count & " | " & AnzLeer & "] aktiv...[" & iBSStr(dtKABPRO.Rows(i)("NUMMER")).Trim & "]")
            Refresh()

            UPB.PerformStep()
            ' DoEvents lets pending UI events run inside this long loop. Without it, nothing could
            ' change DruckenAktiv before the check below.
            Application.DoEvents() '<--Wichtig
            If DruckenAktiv = False Then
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
                Call L_PB_ANZ("AUS", 0)
                Cursor.Current = Cursors.Default
                iBS_SetStatusText("")
                Refresh()
                ' On cancel the collected rows are discarded: the grid is not rebound and no log
                ' file is written.
                Exit Sub '<-- AB HIER GEHT ES NICHT WEITER!
            End If

            Dim cmdKABPOS As New OdbcCommand
            Try
                With cmdKABPOS
                    .Parameters.Clear()
                    .Connection = cnnPGMKAIBS
                    .CommandText = ("SELECT PROJEKT,OZ FROM KABPOS WHERE " &
                                    "FIRMA = ? AND " &
                                    "PROJEKT = ? AND " &
                                    "KZ_STUFE = ?")

                    .Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(i)("NUMMER")).Trim
                    ' Only positions whose KZ_STUFE flag is false are counted. The DBZugriff
                    ' helper adds this value as the third positional parameter.
                    DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)

                    .CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmdKABPOS
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                End With
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim F As New Fehlermeldung(st, ex)
                F7.Text = "F7: Ende"
                DruckenAktiv = False
                Call L_PB_ANZ("AUS", 0)
                Cursor.Current = Cursors.Default
                iBS_SetStatusText("")
                Exit Sub
            Finally
                cmdKABPOS.Dispose()
            End Try

            ' Anz_Ges holds the number of non-stage positions of this project and is the reference
            ' for the zero-price count below.
            Anz_Ges = dtKABPOS.Rows.Count

            ' A project without any non-stage position is skipped and never reported as empty.
            If Anz_Ges > 0 Then
                Try
                    With cmdKABPOS
                        ' The same command object is reused, so its three earlier parameters must
                        ' be cleared before the six new ones are added in order.
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        .CommandText = ("SELECT PROJEKT,OZ FROM KABPOS WHERE " &
                                        "FIRMA = ?  AND " &
                                        "PROJEKT = ? AND " &
                                        "KZ_STUFE = ? AND " &
                                        "EP_KAL = ? AND " &
                                        "EP_ZIEL = ? AND " &
                                        "EP_FAK = ? " &
                                        "ORDER BY PROJEKT")

                        .Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(i)("NUMMER")).Trim
                        DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                        ' ODBC binds '?' markers by position, not by parameter name. All three
                        ' price parameters carry 0, so each price column is compared with 0
                        ' whichever marker it lands on.
                        .Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0
                        .Parameters.Add("EP_FAK", OdbcType.Decimal).Value = 0
                        .Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0

                        .CommandType = CommandType.Text
                        daKABPOS.SelectCommand = cmdKABPOS
                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)
                    End With
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim F As New Fehlermeldung(st, ex)
                    F7.Text = "F7: Ende"
                    DruckenAktiv = False
                    Call L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    iBS_SetStatusText("")
                    Exit Sub
                Finally
                    cmdKABPOS.Dispose()
                End Try
                ' Anz_Pos counts the non-stage positions whose three unit prices all equal 0.
                Anz_Pos = dtKABPOS.Rows.Count
                ' A project is empty only if every non-stage position matched. For example, 12
                ' positions with 12 matches is listed, while 12 with 11 matches is not.
                If Anz_Ges = Anz_Pos Then
                    AnzLeer += 1
                    drPROTO = dtPROTO.NewRow
                    drPROTO("MAR") = False
                    ' The entry reads project number · short name · [position count], for example
                    ' "4711 · Name · [12]".
                    drPROTO("BEZ") = iBSStr(dtKABPRO.Rows(i)("NUMMER")).Trim & " · " &
                                 iBSStr(dtKABPRO.Rows(i)("KUBEZ1")).Trim & " · [" & Anz_Ges & "]"
                    dtPROTO.Rows.Add(drPROTO)
                End If
            End If

        Next

        ' After the loop finishes, the progress bar, the F7 caption, the running flag and the
        ' cursor are reset before the result dialog is shown.
        Call L_PB_ANZ("AUS", 0)
        F7.Text = "F7: Ende"
        DruckenAktiv = False

        Cursor.Current = Cursors.Default

        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & AnzLeer & "' 'leere' Projekte gefunden!")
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

        ' The grid is bound only after the summary dialog. Its rows start with MAR set to false.
        PPANZ.DataSource = dtPROTO

        ' The log path depends only on TMPDIR and the user, so File.CreateText overwrites the
        ' previous log of the same user on each run.
        Dim strDateiName As String = TMPDIR & "\Leere_Projekte_" & AppVar.BENUTZER & ".txt"
        Dim n As StreamWriter = File.CreateText(strDateiName)
        n.Write("Protokoll Leerprojekte: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
        Dim l As New Integer
        l = 0
        For Each row As DataRow In dtPROTO.Rows
            l += 1
            ' Entries are numbered from 1 and padded to five digits, so the first line starts with
            ' 00001.
            n.Write(l.ToString("00000") & " · " & row("BEZ") & vbCrLf)
        Next
        n.Close()
        ' Notepad is started on the finished file only after the writer has been closed.
        Process.Start("notepad.exe", strDateiName)

    End Sub

    Private Sub B_KAVOR_Click(sender As Object, e As EventArgs) Handles B_KAVOR.Click
        Call L_KAVOR()
    End Sub

    Private Sub L_KAVOR()
        ' PrüfArt is set to KAVOR before loading, marking which listing fills the shared grid.
        PrüfArt = "KAVOR"
        iBS_SetStatusText("Anzeige aller Maskenvorgaben aktiv...")
        Refresh()
        Cursor.Current = Cursors.WaitCursor
        Dim cmdKAVOR As New OdbcCommand
        Try
            With cmdKAVOR
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = ("SELECT * FROM KAVOR WHERE " &
                                    "BENUTZER = ? " &
                                    "ORDER BY PROGRAMM")

                ' The filter is the selected dropdown key. If "ALLE" is selected, that text is
                ' passed literally as the BENUTZER value.
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = DD_USER.Value
                .CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR
                dtKAVOR = New DataTable
                daKAVOR.Fill(dtKAVOR)
            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex)
            ' A failed query ends the method before the confirmation dialog appears.
            Exit Sub
        Finally
            cmdKAVOR.Dispose()
        End Try

        ASKText = ""
        PutItemID(ASKText, "T0", "Anzeigen (und evtl. Löschen) der vorhandenen Maskenvorgaben.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Benutzer: " & DD_USER.Value)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()
        ' The user sees the target user before anything is listed. A status above 1 clears the
        ' status text and stops without touching the grid.
        If DollarStatus > 1 Then
            iBS_SetStatusText("")
            Refresh()
            Exit Sub
        End If

        ' The progress bar is sized to the preset count, and each preset row below advances it by
        ' one step.
        Call L_PB_ANZ("EIN", dtKAVOR.Rows.Count)
        Cursor.Current = Cursors.WaitCursor
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("MAR", GetType(Boolean))
        dtPROTO.Columns.Add("BEZ", GetType(String))
        dtPROTO.Columns.Add("TYP", GetType(String))
        ' TYP and KEY identify each grid row as a KAVOR preset, with its PROGRAMM value as the
        ' key. KOM carries the DRVOR text.
        dtPROTO.Columns.Add("KEY", GetType(String))
        dtPROTO.Columns.Add("KOM", GetType(String))

        ' AnzFeh is reset here but not incremented by this listing.
        AnzFeh = 0
        For i = 0 To dtKAVOR.Rows.Count - 1
            UPB.PerformStep()
            drPROTO = dtPROTO.NewRow
            drPROTO("MAR") = False
            drPROTO("BEZ") = iBSStr(dtKAVOR.Rows(i)("PROGRAMM")).Trim
            drPROTO("KOM") = iBSStr(dtKAVOR.Rows(i)("DRVOR")).Trim
            drPROTO("TYP") = "KAVOR"
            drPROTO("KEY") = iBSStr(dtKAVOR.Rows(i)("PROGRAMM")).Trim
            dtPROTO.Rows.Add(drPROTO)
        Next

        Cursor.Current = Cursors.Arrow
        Call L_PB_ANZ("AUS", 0)
        iBS_SetStatusText("")
        Refresh()

        PPANZ.DataSource = dtPROTO

        ASKText = ""
        ' The reported count is the number of KAVOR rows read, which equals the number of grid
        ' rows added.
        PutItemID(ASKText, "T0", "Es wurden '" & dtKAVOR.Rows.Count & "' Datensätze gefunden!")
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

        ' F12 is enabled only once a preset listing has been bound to the grid.
        F12.Enabled = True

    End Sub

    Private Sub L_HOLE_US()
        ' The old binding is removed first, so a failed reload leaves the dropdown empty rather
        ' than showing a stale list.
        DD_USER.DataSource = Nothing
        Dim dtKBS As New DataTable
        Dim cmdADFAUSER As New OdbcCommand
        cmdADFAUSER.Parameters.Clear()
        Try
            With cmdADFAUSER
                .Connection = cnnPGMDBIBS
                ' The join keeps only users with an ADFAUSER entry for the given procedure.
                ' DISTINCT drops duplicate user rows.
                .CommandText = ("SELECT DISTINCT ADUSER.BENUTZER, ADUSER.KZ_ADMIN, ADUSER.NAME " &
                                "FROM ADUSER,ADFAUSER " &
                                "WHERE ADUSER.BENUTZER = ADFAUSER.BENUTZER AND " &
                                "ADFAUSER.VERFAHREN = ? " &
                                "ORDER BY BENUTZER")
                .Parameters.Add("VERFAHREN", OdbcType.Char).Value = "KA"
                .CommandType = CommandType.Text
                daADFAUSER.SelectCommand = cmdADFAUSER
                dtADFAUSER = New DataTable
                dtADFAUSER.Clear()
                daADFAUSER.Fill(dtADFAUSER)

                ' If no user is found, a warning appears and the method ends with DD_USER unbound
                ' and without an "ALLE" entry.
                If dtADFAUSER.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Benutzer für Verfahren 'KA' gefunden!")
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

                dtKBS.Columns.Add("KEY", GetType(String))
                dtKBS.Columns.Add("BEZ", GetType(String))

                For Each row As DataRow In dtADFAUSER.Rows
                    ' Both KEY and BEZ take the trimmed user ID, so the dropdown shows IDs rather
                    ' than the NAME column.
                    dtKBS.Rows.Add(iBSStr(row("BENUTZER")).Trim,
                       iBSStr(row("BENUTZER")).Trim)
                Next
            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            cmdADFAUSER.Dispose()
        End Try
        ' "ALLE" is appended after the sorted user rows, so it is always the last entry of the
        ' list.
        dtKBS.Rows.Add("ALLE", "ALLE")

        DD_USER.DataSource = dtKBS
        DD_USER.DisplayMember = "BEZ"
        DD_USER.ValueMember = "KEY"

        ' The current user is preselected by key. L_KAVOR later reads this value as its filter.
        DD_USER.Value = AppVar.BENUTZER

        DD_USER.ForeColor = FARBE_ANZ_V
        DD_USER.BackColor = FARBE_ANZ_H

    End Sub

    Private Sub DD_USER_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_USER.InitializeLayout
        Try
            ' Only the first band is configured, because the dropdown is bound to the flat
            ' two-column table built by L_HOLE_US.
            Dim band_DD As UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            DD_USER.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_USER.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim col As UltraWinGrid.UltraGridColumn
            ' Column headers are hidden, so the Caption set below does not appear in the dropdown.
            band_DD.ColHeadersVisible = False
            For Each col In band_DD.Columns
                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' Column keys are compared in lower case. Only BEZ stays visible, and every other
                ' column, including KEY, is hidden.
                Select Case col.Key.ToLower
                    Case "bez"
                        col.Header.Caption = "Benutzer"
                        col.Width = 478
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        col.Hidden = True
                End Select
            Next

            ' The counter starts at -1 and is raised to 0, placing BEZ at the first visible
            ' position.
            Dim position As Integer = -1
            position += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = position
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

    End Sub

End Class
