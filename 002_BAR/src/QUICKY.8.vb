' Restores a user's saved window layout and option state for the QUICKY form from the KAVOR table,
' and writes the rows of the PFANZ grid back as a numbered program list in KAUSERZ. Each table row
' keeps its settings in one key/value string (DRVOR in KAVOR, DATEN in KAUSERZ), which
' UFModule.GetItemID and PutItemID read and update by key. L_HOLE_VG fills shared form fields such
' as x_pos, PFANZ_ZH, GridShift and PROJEKT_NR, sets menu toggles and splitters, and finishes by
' calling L_ANZ_PR. L_SETZE_PF reads the current PFANZ rows and saves them for the user.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL

Partial Public Class QUICKY
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads saved layout and toggle state into the form, creating a default KAVOR row on first
    ''' use, then loads the project number and the KABPR111 flags before building the display
    ''' through L_ANZ_PR.
    ''' </summary>
    Private Sub L_HOLE_VG()
        'Attribute-Handling
        PFANZ.iBSFirma = AppVar.FIRMA
        PFANZ.iBSProgramm = Me.Name
        PFANZ.iBSBenutzer = AppVar.BENUTZER
        PFANZ.iBSLayoutName = "STANDARD"
        PFANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PFANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        PFANZ.Hide()

        PMANZ.iBSFirma = AppVar.FIRMA
        PMANZ.iBSProgramm = Me.Name
        PMANZ.iBSBenutzer = AppVar.BENUTZER
        PMANZ.iBSLayoutName = "STANDARD"
        PMANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PMANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        PMANZ.Hide()

        PVANZ.iBSFirma = AppVar.FIRMA
        PVANZ.iBSProgramm = Me.Name
        PVANZ.iBSBenutzer = AppVar.BENUTZER
        PVANZ.iBSLayoutName = "STANDARD"
        PVANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PVANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        PVANZ.Hide()

        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' This form's own settings row is keyed by the form name and the user together.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR = ""
            Dim newRow As DataRow
            ' With no stored row, a default is written at once (position 0,0, size 850 x 530,
            ' vertical splitter 500), so later starts find a row.
            If dtKAVOR.Rows.Count = 0 Then
                newRow = dtKAVOR.NewRow
                UFModule.PutItemID(DRVOR, "X_POS", "0")
                UFModule.PutItemID(DRVOR, "Y_POS", "0")
                UFModule.PutItemID(DRVOR, "ME_X", "850")
                UFModule.PutItemID(DRVOR, "ME_Y", "530")
                UFModule.PutItemID(DRVOR, "SPLITTER_VER", "500")
                newRow.Item("DRVOR") = DRVOR
                newRow.Item("PROGRAMM") = Me.Name
                newRow.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(newRow)
                daKAVOR.Update(dtKAVOR)
            Else
                ' If several rows match, only the first one is used.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            If Modal = True Then
                x_pos = iBSInt(UFModule.GetItemID(DRVOR, "X_POS"))
                y_pos = iBSInt(UFModule.GetItemID(DRVOR, "Y_POS"))
                me_x = iBSInt(UFModule.GetItemID(DRVOR, "ME_X"))
                ' Stored sizes below the minimum are raised, for example a stored ME_X of 600
                ' becomes 850.
                If me_x < 850 Then me_x = 850
                me_y = iBSInt(UFModule.GetItemID(DRVOR, "ME_Y"))
                If me_y < 530 Then me_y = 530
                ' A position past 1500 horizontally or 1000 vertically triggers a message with a
                ' single OK button, then both coordinates are reset to 0 so the form opens
                ' centered; for example x 1600, y 200 shows the message and centers.
                If x_pos > 1500 Or y_pos > 1000 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Maske liegt außerhalb des Anzeigenbereiches und wird jetzt automatisch normiert!")
                    PutItemID(ASKText, "T1", "X-Position: " & x_pos)
                    PutItemID(ASKText, "T2", "Y-Position: " & y_pos)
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
                    Call ASK()
                    x_pos = 0
                    y_pos = 0
                End If
                ' Only x_pos decides here: x 0 with y 300 still centers the form and ignores y.
                If x_pos = 0 Then
                    StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(x_pos, y_pos, me_x, me_y)
                End If
            Else
                ' In the non-modal case the stored bounds are always applied, even 0,0, and F7 is
                ' relabelled.
                x_pos = iBSInt(UFModule.GetItemID(DRVOR, "X_POS"))
                y_pos = iBSInt(UFModule.GetItemID(DRVOR, "Y_POS"))
                me_x = iBSInt(UFModule.GetItemID(DRVOR, "ME_X"))
                If me_x < 850 Then me_x = 850
                me_y = iBSInt(UFModule.GetItemID(DRVOR, "ME_Y"))
                If me_y < 530 Then me_y = 530
                Me.SetDesktopBounds(x_pos, y_pos, me_x, me_y)
                F7.Text = "F7: Ende"
            End If

            'Bereich ermitteln
            Dim s() As Screen = Screen.AllScreens
            Dim AA As Boolean = True
            Dim xx As Integer
            Dim yy As Integer
            Dim gg As String = ""
            ' Each screen is checked on its own width and height; the first screen where x_pos or
            ' y_pos exceeds that size sets AA to False, for example x 2000 against a screen 1920
            ' wide.
            For Each Screen As Screen In s
                gg = gg & Screen.DeviceName
                xx = Screen.Bounds.Width
                yy = Screen.Bounds.Height
                If x_pos > xx Then
                    AA = False
                    Exit For
                End If
                If y_pos > yy Then
                    AA = False
                    Exit For
                End If
            Next

            ' StartMerker is False only while the tsm_NORM click is simulated and is set back to
            ' True afterwards.
            If AA = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A LetzteVariante of 0 or a missing key leaves FOLGE unchanged.
            If iBSInt(UFModule.GetItemID(DRVOR, "LetzteVariante")) > 0 Then FOLGE.Value = iBSInt(UFModule.GetItemID(DRVOR, "LetzteVariante"))

            ' Only the value "T" turns tsm_SCHRIST on, and in that case L_SCHRIST also runs; any
            ' other value leaves it off.
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                tsm_SCHRIST.Checked = True
                L_SCHRIST()
            Else
                tsm_SCHRIST.Checked = False
            End If
            ' tsm_PROENDE defaults to on: an empty or "T" value checks it, and any other value
            ' unchecks it.
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_PROENDE")) = "" Then
                tsm_PROENDE.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "tsm_PROENDE")) = "T" Then
                tsm_PROENDE.Checked = True
            Else
                tsm_PROENDE.Checked = False
            End If

            ' A stored height of 0 or a missing key becomes 40, which is also shown in the toolbar
            ' text field; PVANZ_ZH below follows the same rule.
            PFANZ_ZH = iBSInt(UFModule.GetItemID(DRVOR, "PFANZ_ZH"))
            If PFANZ_ZH = 0 Then
                PFANZ_ZH = 40
            End If
            tst_PFHOE.Text = PFANZ_ZH
            PVANZ_ZH = iBSInt(UFModule.GetItemID(DRVOR, "PVANZ_ZH"))
            If PVANZ_ZH = 0 Then
                PVANZ_ZH = 40
            End If
            tst_PVHOE.Text = PVANZ_ZH

            ' PFANZAktuell is taken as stored, which gives 0 when the key is missing.
            PFANZAktuell = iBSInt(UFModule.GetItemID(DRVOR, "PFANZAktuell"))

            ' An empty value selects tsm_PFANZ and "PRANZ" selects tsm_PMANZ; a value matching
            ' none of the listed ones checks none of the three items.
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_AUFMIT")) = "" Then
                tsm_PFANZ.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "tsm_AUFMIT")) = "PFANZ" Then
                tsm_PFANZ.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "tsm_AUFMIT")) = "PRANZ" Then
                tsm_PMANZ.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "tsm_AUFMIT")) = "FOLGE" Then
                tsm_FOLGE.Checked = True
            End If
            ' tsm_ASYNC defaults to off and tsm_TT below defaults to on; only "T" turns either of
            ' them on explicitly.
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_ASYNC")) = "" Then
                tsm_ASYNC.Checked = False
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "tsm_ASYNC")) = "T" Then
                tsm_ASYNC.Checked = True
            Else
                tsm_ASYNC.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "tsm_TT")) = "T" Then
                tsm_TT.Checked = True
            Else
                tsm_TT.Checked = False
            End If

            ' The stored count is lowered by one before tsb_GSHIFT is clicked, so the click
            ' handler starts from one below it; a stored 2 becomes 1 before the click, and 0
            ' causes no click at all.
            GridShift = iBSInt(UFModule.GetItemID(DRVOR, "GridShift"))
            If GridShift > 0 Then
                GridShift = GridShift - 1
                tsb_GSHIFT.PerformClick()
            End If

            ' Same pattern as GridShift, applied to tsb_TAUSCH.
            PMANZ_PVANZ = iBSInt(UFModule.GetItemID(DRVOR, "PMANZ_PVANZ"))
            If PMANZ_PVANZ > 0 Then
                PMANZ_PVANZ = PMANZ_PVANZ - 1
                tsb_TAUSCH.PerformClick()
            End If

            'Steuert die Größe der Splitter
            Dim aa_spl As Integer = 0
            ' The SplitterDistance setter throws when the value does not fit the container; the
            ' Catch then falls back to 500.
            Try
                aa_spl = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_VER"))
                If aa_spl = 0 Then aa_spl = 500
                SPLITTER_VER.SplitterDistance = aa_spl
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 500
            End Try

            ' Modal forms always get a horizontal splitter of 1000 and ignore the stored value;
            ' otherwise the stored value is used, or 240 when it is 0 or rejected.
            If Modal = True Then
                SPLITTER_HOR.SplitterDistance = 1000
            Else
                Try
                    aa_spl = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_HOR"))
                    If aa_spl = 0 Then aa_spl = 240
                    SPLITTER_HOR.SplitterDistance = aa_spl
                Catch ex As Exception
                    SPLITTER_HOR.SplitterDistance = 240
                End Try
            End If
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HOR.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            ' Any error above is reported and ends the method, so the project number, button
            ' colours, KABPR111 flags and L_ANZ_PR are all skipped.
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not (cmdKAVOR Is Nothing) Then
                cmdKAVOR.Dispose()
            End If
        End Try

        Dim cmdKAUSER = New OdbcCommand
        Try
            cmdKAUSER.Connection = cnnPGMKAIBS
            cmdKAUSER.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            cmdKAUSER.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAUSER.CommandType = CommandType.Text
            daKAUSER.SelectCommand = cmdKAUSER
            daKAUSER.Fill(dtKAUSER)
            ' The first KAUSER row supplies the project number; with no row, Rows(0) throws, the
            ' error is reported, and the method ends.
            PROJEKT_NR = iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")).Trim
            ' The builder derives insert, update and delete commands from the select, with
            ' parameters named after columns (True), so a later daKAUSER.Update can write dtKAUSER
            ' back.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAUSER)
            daKAUSER.InsertCommand = cb.GetInsertCommand(True)
            daKAUSER.UpdateCommand = cb.GetUpdateCommand(True)
            daKAUSER.DeleteCommand = cb.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not (cmdKAUSER Is Nothing) Then
                cmdKAUSER.Dispose()
            End If
        End Try

        'F7_FARBE
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        'F8_FARBE
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        ' This reads the KAVOR row that program KABPR111 stores for the same user, outside any
        ' Try; afterwards dtKAVOR and daKAVOR.SelectCommand refer to that row, not to QUICKY's.
        cmdKAVOR.Parameters.Clear()
        cmdKAVOR.Connection = cnnPGMKAIBS
        cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
        cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABPR111"
        cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
        cmdKAVOR.CommandType = CommandType.Text
        daKAVOR.SelectCommand = cmdKAVOR
        dtKAVOR.Clear()
        daKAVOR.Fill(dtKAVOR)
        ' With no KABPR111 row the three PROFAV flags keep their previous values; otherwise each
        ' one is True only for "T".
        If dtKAVOR.Rows.Count > 0 Then
            Dim DRVOR As String = dtKAVOR.Rows(0).Item("DRVOR")
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_PROFAV_KUBEZ2")) = "" Then
                PROFAV_KUBEZ2 = False
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "tsm_PROFAV_KUBEZ2")) = "T" Then
                PROFAV_KUBEZ2 = True
            Else
                PROFAV_KUBEZ2 = False
            End If
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_PROFAV_KUBEZ3")) = "" Then
                PROFAV_KUBEZ3 = False
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "tsm_PROFAV_KUBEZ3")) = "T" Then
                PROFAV_KUBEZ3 = True
            Else
                PROFAV_KUBEZ3 = False
            End If
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_PROFAV_KUERZEL")) = "" Then
                PROFAV_KUERZEL = False
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "tsm_PROFAV_KUERZEL")) = "T" Then
                PROFAV_KUERZEL = True
            Else
                PROFAV_KUERZEL = False
            End If
        End If

        ' The display is built only after every flag and field above has been set.
        Call L_ANZ_PR()
    End Sub

    ''' <summary>
    ''' Stores the first ten PFANZ rows in the user's KAUSERZ DATEN string as number and description
    ''' pairs under PROG_N01..PROG_N10 and PROG_B01..PROG_B10.
    ''' </summary>
    Private Sub L_SETZE_PF()
        'Lesen der Konstanten-Datei
        Dim cmdKAUSERZ = New OdbcCommand
        Dim Daten As String
        Dim newRow As DataRow
        Try
            cmdKAUSERZ.Connection = cnnPGMKAIBS
            cmdKAUSERZ.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            cmdKAUSERZ.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAUSERZ.CommandType = CommandType.Text
            daKAUSERZ.SelectCommand = cmdKAUSERZ
            ' Cleared first: only Rows(0) is read and written, and it must be the row as stored now.
            dtKAUSERZ.Clear()
            daKAUSERZ.Fill(dtKAUSERZ)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try
        ' At least one KAUSERZ row must exist for the user, because Rows(0) is read outside the
        ' Try; newRow is this fetched row, so the later assignments change it rather than add a
        ' new row.
        Daten = dtKAUSERZ.Rows(0).Item("DATEN")
        newRow = dtKAUSERZ.Rows(0)

        ' All twenty keys are blanked first, so when the grid has 3 rows, slots 04 to 10 end up
        ' empty instead of keeping older entries.
        UFModule.PutItemID(Daten, "PROG_N01", "")
        UFModule.PutItemID(Daten, "PROG_B01", "")
        UFModule.PutItemID(Daten, "PROG_N02", "")
        UFModule.PutItemID(Daten, "PROG_B02", "")
        UFModule.PutItemID(Daten, "PROG_N03", "")
        UFModule.PutItemID(Daten, "PROG_B03", "")
        UFModule.PutItemID(Daten, "PROG_N04", "")
        UFModule.PutItemID(Daten, "PROG_B04", "")
        UFModule.PutItemID(Daten, "PROG_N05", "")
        UFModule.PutItemID(Daten, "PROG_B05", "")
        UFModule.PutItemID(Daten, "PROG_N06", "")
        UFModule.PutItemID(Daten, "PROG_B06", "")
        UFModule.PutItemID(Daten, "PROG_N07", "")
        UFModule.PutItemID(Daten, "PROG_B07", "")
        UFModule.PutItemID(Daten, "PROG_N08", "")
        UFModule.PutItemID(Daten, "PROG_B08", "")
        UFModule.PutItemID(Daten, "PROG_N09", "")
        UFModule.PutItemID(Daten, "PROG_B09", "")
        UFModule.PutItemID(Daten, "PROG_N10", "")
        UFModule.PutItemID(Daten, "PROG_B10", "")

        Dim PRNummer As String = ""
        Dim PRBez As String = ""
        Dim PRZ As Integer = 0
        Try
            For Each ROW In PFANZ.Rows
                ' An exception in one row is swallowed before PRZ increases, so the next row takes
                ' its slot; if the third row throws, the fourth row fills PROG_N03.
                Try
                    ' Rows with an empty PRN or with KASFT001 are saved with an empty number and
                    ' the description "Programm".
                    If ROW.Cells("PRN").Value = "" Then
                        PRNummer = ""
                        PRBez = "Programm"
                    ElseIf ROW.Cells("PRN").Value = "KASFT001" Then
                        PRNummer = ""
                        PRBez = "Programm"
                    Else
                        PRNummer = iBSStr(ROW.Cells("PRN").Value).Trim
                        PRBez = iBSStr(ROW.Cells("PRB").Value).Trim
                    End If
                    ' PRZ is the next free slot minus one, so row n goes to slot n+1; after ten
                    ' writes PRZ is 10, which matches no branch, and further rows are ignored.
                    If PRZ = 0 Then
                        UFModule.PutItemID(Daten, "PROG_N01", PRNummer)
                        UFModule.PutItemID(Daten, "PROG_B01", PRBez)
                        PRZ = PRZ + 1
                    ElseIf PRZ = 1 Then
                        UFModule.PutItemID(Daten, "PROG_N02", PRNummer)
                        UFModule.PutItemID(Daten, "PROG_B02", PRBez)
                        PRZ = PRZ + 1
                    ElseIf PRZ = 2 Then
                        UFModule.PutItemID(Daten, "PROG_N03", PRNummer)
                        UFModule.PutItemID(Daten, "PROG_B03", PRBez)
                        PRZ = PRZ + 1
                    ElseIf PRZ = 3 Then
                        UFModule.PutItemID(Daten, "PROG_N04", PRNummer)
                        UFModule.PutItemID(Daten, "PROG_B04", PRBez)
                        PRZ = PRZ + 1
                    ElseIf PRZ = 4 Then
                        UFModule.PutItemID(Daten, "PROG_N05", PRNummer)
                        UFModule.PutItemID(Daten, "PROG_B05", PRBez)
                        PRZ = PRZ + 1
                    ElseIf PRZ = 5 Then
                        UFModule.PutItemID(Daten, "PROG_N06", PRNummer)
                        UFModule.PutItemID(Daten, "PROG_B06", PRBez)
                        PRZ = PRZ + 1
                    ElseIf PRZ = 6 Then
                        UFModule.PutItemID(Daten, "PROG_N07", PRNummer)
                        UFModule.PutItemID(Daten, "PROG_B07", PRBez)
                        PRZ = PRZ + 1
                    ElseIf PRZ = 7 Then
                        UFModule.PutItemID(Daten, "PROG_N08", PRNummer)
                        UFModule.PutItemID(Daten, "PROG_B08", PRBez)
                        PRZ = PRZ + 1
                    ElseIf PRZ = 8 Then
                        UFModule.PutItemID(Daten, "PROG_N09", PRNummer)
                        UFModule.PutItemID(Daten, "PROG_B09", PRBez)
                        PRZ = PRZ + 1
                    ElseIf PRZ = 9 Then
                        UFModule.PutItemID(Daten, "PROG_N10", PRNummer)
                        UFModule.PutItemID(Daten, "PROG_B10", PRBez)
                        PRZ = PRZ + 1
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        newRow.Item("DATEN") = Daten
        newRow.Item("BENUTZER") = AppVar.BENUTZER

        Try
            ' A failed update is reported, but the method still ends normally and the command is
            ' disposed.
            daKAUSERZ.Update(dtKAUSERZ)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not (cmdKAUSERZ Is Nothing) Then
                cmdKAUSERZ.Dispose()
            End If
        End Try

    End Sub

End Class
