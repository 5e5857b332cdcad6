' Event handlers and one helper for the BGK allocation form: opening the info window, keeping the
' options menu open, copying allocation lines from project '0', deleting marked grid lines, and
' summing position prices. Every message box is built the same way: ASKText is cleared, filled
' through PutItemID with text slots T0–T5, button captions B0–B5 and an icon code in BI, and then
' ASK is called. The caller reads the button that was pressed from DollarStatus afterwards.
' Database work goes through ODBC commands on cnnPGMKAIBS with positional '?' parameters, filling
' shared adapters and tables such as daKABULV/dtKABULV. Any exception is handed to
' GL.Fehlermeldung together with a fresh StackTrace, and the handler usually stops there.
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports System.Data.OleDb
Imports System.Windows.Forms.TextBox
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Printing
Imports GL

Partial Class KABUB220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens the info window only after the info directory is known. The directory comes from the
    ''' single KAVOR row for program 'GLOBAL' and user 'ALLE'. Its DRVOR field holds keyed items,
    ''' and GetItemID extracts the 'INFO' entry from it.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click


        Dim lastcmd As New Odbc.OdbcCommand
        lastcmd.Parameters.Clear()
        Try
            lastcmd.Connection = cnnPGMKAIBS
            lastcmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            lastcmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            lastcmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            lastcmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = lastcmd
            ' dtKAVOR is cleared before the fill, so only the global row just read is in it and
            ' Rows(0) is that row.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim XDrvOR As String = ""
            ' Without the global row or its INFO entry there is no info directory, so the info window is not opened.
            If dtKAVOR.Rows.Count = 0 OrElse iBSStr(GetItemID(iBSStr(dtKAVOR.Rows(0)("DRVOR")), "INFO")).Trim = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
            Else
                XDrvOR = dtKAVOR.Rows(0)("DRVOR")
            End If
            ' PROGRAMM_INFO is set before ANZINFO is created. The sub-folder '\BGK Ermittlung' is
            ' appended to the trimmed INFO directory, so a directory 'X:\Info' gives 'X:\Info\BGK
            ' Ermittlung'.
            PROGRAMM_INFO = iBSStr(GetItemID(XDrvOR, "INFO")).Trim & "\BGK Ermittlung"
        Catch ex As Exception
            Dim STrace As New StackTrace()
            Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(STrace, ex)
            ' A failed read leaves PROGRAMM_INFO as it was and does not open the window.
            Exit Sub
        Finally
            If lastcmd IsNot Nothing Then lastcmd.Dispose()
        End Try

        Dim neue_Ansicht As New ANZINFO
        ' Making the info window an owned form ties it to this form. It still gets its own taskbar
        ' entry and this form's caption.
        AddOwnedForm(neue_Ansicht)
        neue_Ansicht.ShowInTaskbar = True
        neue_Ansicht.Text = Me.Text
        Try
            neue_Ansicht.Show()
            neue_Ansicht.Activate()
        Catch ex As Exception
            Dim STrace As New StackTrace()
            Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(STrace, ex)
            Exit Sub
        Finally
        End Try


    End Sub

    ''' <summary>
    ''' The Excel export option and the landscape option both reopen the options menu and its export
    ''' sub-menu, so that after the click the menu stays open for further choices.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reopens only the top-level options menu, so it stays visible after this option is toggled.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click

        KAS111_FASTVIEWER_CLIENT()

    End Sub

    ''' <summary>
    ''' While StartMerker is set, check-state changes are ignored, so L_SCHRIST only runs for
    ''' changes made outside that phase.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker Then Exit Sub

        Call L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Replaces this project's allocation lines (VERFAHREN 'A', NUMMER above 8999) with copies of
    ''' the same lines from project '0'. The user confirms first. The source is checked before
    ''' anything is deleted, the target lines are deleted, the source is read again, and each row is
    ''' re-added under PROJEKT_NR.
    ''' </summary>
    Private Sub tsm_ERZ_0_Click(sender As Object, e As EventArgs) Handles tsm_ERZ_0.Click
        ASKText = ""
        PutItemID(ASKText, "T0", "Die BGK Umlageermittlung aus dem Projekt '0' wird in dieses Projekt übernommen!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Achtung: Ggf. schon vorhandene Daten im Zielprojekt werden überschrieben!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' After the OK/Abbruch prompt, any DollarStatus above 1 ends the copy before the database
        ' is touched.
        If DollarStatus > 1 Then Exit Sub

        Dim lastcmd As New Odbc.OdbcCommand
        Try
            lastcmd.Parameters.Clear()
            lastcmd.Connection = cnnPGMKAIBS
            lastcmd.CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ? " & _
                                                                                               "ORDER BY NUMMER"
            lastcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            lastcmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = "0"
            lastcmd.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "A"
            lastcmd.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = 8999
            lastcmd.CommandType = CommandType.Text
            daKABULV.SelectCommand = lastcmd
            ' dtKABULV is replaced by a new DataTable, so columns from an earlier fill with
            ' another shape do not carry over into this query's result.
            dtKABULV.Clear()
            dtKABULV = New DataTable
            daKABULV.Fill(dtKABULV)
            ' An empty source stops the copy here, so the target project's lines are not deleted
            ' when there is nothing to replace them with.
            If dtKABULV.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt '0' enthält keine BGK Umlagezeilen!")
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

        Catch ex As Exception
            Dim STrace As New StackTrace()
            Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(STrace, ex)
            Exit Sub
        Finally
            If lastcmd IsNot Nothing Then lastcmd.Dispose()
        End Try


        Try
            lastcmd.Connection = cnnPGMKAIBS
            lastcmd.Parameters.Clear()
            ' Deletes the target project's lines in the same NUMMER range that the copy will
            ' insert. The copied rows keep their NUMMER values, so no old and new rows with the
            ' same key end up side by side.
            lastcmd.CommandText = "DELETE FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ?"
            lastcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            lastcmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            lastcmd.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "A"
            lastcmd.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = 8999
            lastcmd.CommandType = CommandType.Text
            Dim Ergebnis As Integer = lastcmd.ExecuteNonQuery()
        Catch ex As Exception
            Dim STrace As New StackTrace()
            Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(STrace, ex)
            Exit Sub
        Finally
            If lastcmd IsNot Nothing Then lastcmd.Dispose()
        End Try


        Try
            lastcmd.Parameters.Clear()
            lastcmd.Connection = cnnPGMKAIBS
            ' The source rows are read again with the same filter as the check above. That table
            ' becomes the one the loop copies from and writes through daKABULV.
            lastcmd.CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ? " & _
                                                                                           "ORDER BY NUMMER"
            lastcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            lastcmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = "0"
            lastcmd.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "A"
            lastcmd.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = 8999
            lastcmd.CommandType = CommandType.Text
            daKABULV.SelectCommand = lastcmd
            dtKABULV.Clear()
            dtKABULV = New DataTable
            daKABULV.Fill(dtKABULV)
        Catch ex As Exception
            Dim STrace As New StackTrace
            Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(STrace, ex)
            Exit Sub
        Finally
            If lastcmd IsNot Nothing Then lastcmd.Dispose()
        End Try

        Dim Zeile As Integer = 0
        ' The upper bound is evaluated once, so the rows added inside the loop are not visited
        ' again. When the loop completes, Zeile equals the number of source rows (3 rows leave
        ' Zeile at 3), and that value is reported as the copied count.
        For Zeile = 0 To dtKABULV.Rows.Count - 1
            Dim Zeile_alt As DataRow
            Dim Zeile_neu As DataRow
            Zeile_alt = dtKABULV.Rows(Zeile)
            Zeile_neu = dtKABULV.NewRow
            ' Every column is copied by name, and then only PROJEKT is changed. The new row
            ' carries the source NUMMER and all other values unchanged.
            For Each dcol As DataColumn In dtKABULV.Columns
                Zeile_neu(dcol.ColumnName) = Zeile_alt(dcol.ColumnName)
            Next
            Try
                Zeile_neu("PROJEKT") = PROJEKT_NR
                dtKABULV.Rows.Add(Zeile_neu)
                Try
                    ' The adapter is updated after each single added row. A failure stops the
                    ' copy, and rows already written stay in the target project.
                    daKABULV.Update(dtKABULV)
                Catch ex As Exception
                    Dim STrace As New StackTrace()
                    Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(STrace, ex)
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim STrace As New StackTrace()
                Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(STrace, ex)
                Exit Sub
            Finally
            End Try
        Next
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & Zeile & "' Umlagezeilen kopiert.")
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
        ' The form's display is refreshed through L_ANZ after the confirmation, so the copied
        ' lines become visible.
        L_ANZ()

    End Sub

    ''' <summary>
    ''' Deletes the grid rows whose MAR cell is checked. It counts them first, asks for confirmation
    ''' with the count shown in slot T2, and then removes them from the database and the grid.
    ''' </summary>
    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        ASKText = ""
        'Vorab: Ermitteln, ob überhaupt Zeilen Markiert sind, sonst gibts auch nichts zu erledigen.
        Dim AnzahlMark As Integer = 0
        For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In BGEIN.Rows
            If Zeile.Cells("MAR").Value = True Then AnzahlMark += 1
        Next
        If AnzahlMark = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Zeilen zum Löschen markiert!")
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
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", AnzahlMark)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "markierten Zeilen gelöscht werden?")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            Dim j As Integer = 0
            ASK()
            ' A result of 2 is treated as cancel. Every mark is cleared and each row is
            ' deselected, and nothing is deleted.
            If DollarStatus = 2 Then
                For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In BGEIN.Rows
                    If Zeile.Cells("MAR").Value = True Then
                        Zeile.Selected = False
                        Zeile.Cells("MAR").Value = False
                    End If
                Next
            Else
                Call L_PB_ANZ("EIN", AnzahlMark)
                iBS_SetStatusText("Löschen der Zeilen aktiv...")
                Me.Refresh()
                F7.Text = "F7: Abbrechen"
                ' AnzahlMark is reused from here on to count only the successful database
                ' deletions. That count is the number shown in the final message.
                AnzahlMark = 0
                Dim lastcmd As New Odbc.OdbcCommand
                ' The rows are iterated over a list copy because Zeile.Delete removes rows from
                ' BGEIN.Rows during the loop. Enumerating the live collection while changing it
                ' would fail.
                For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In BGEIN.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().ToList()
                    ' DoEvents lets the form repaint and take other input between rows, while F7
                    ' is labelled 'Abbrechen' for the duration.
                    Application.DoEvents()
                    If Zeile.Cells("MAR").Value = True Then
                        UPB.PerformStep()
                        ' Only rows with a ZEI number above 0 have a KABULV record to delete,
                        ' keyed by that number. Marked rows with ZEI 0 are removed from the grid
                        ' only and do not raise the deleted count.
                        If iBSInt(Zeile.Cells("ZEI").Value) > 0 Then
                            Try
                                lastcmd.Connection = cnnPGMKAIBS
                                lastcmd.Parameters.Clear()
                                lastcmd.CommandText = "DELETE FROM KABULV WHERE FIRMA = ? AND PROJEKT = ?" & _
                                                                                         " AND VERFAHREN = ?" & _
                                                                                         " AND NUMMER = ?"
                                lastcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                lastcmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                lastcmd.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "A"
                                lastcmd.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(Zeile.Cells("ZEI").Value)
                                lastcmd.CommandType = CommandType.Text
                                Dim Ergebnis As Integer = lastcmd.ExecuteNonQuery()
                                AnzahlMark += 1
                            Catch ex As Exception
                                Dim STrace As New StackTrace()
                                Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(STrace, ex)
                                ' On a failed delete the mark is cleared, so the check below keeps
                                ' the row in the grid and it is not counted.
                                Zeile.Cells("MAR").Value = False
                            Finally
                                If lastcmd IsNot Nothing Then lastcmd.Dispose()
                            End Try
                        End If
                    End If
                    If Zeile.Cells("MAR").Value = True Then
                        ' Delete(False) removes the row from the grid without a confirmation
                        ' prompt. That prompt would otherwise appear for every row.
                        Zeile.Delete(False)
                    End If
                Next
                ' MerkerÄnderung records that the form's data changed. The progress display is
                ' switched off and F7 gets its 'Ende' label back.
                MerkerÄnderung = True
                Call L_PB_ANZ("AUS", 0)
                F7.Text = "F7: Ende"
                ASKText = ""
                PutItemID(ASKText, "T0", "Es wurden " & AnzahlMark & " Zeilen gelöscht!")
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
                L_ANZ()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns through _sum the total of GP_KAL over the project's KABPOS rows where KZ_STUFE is
    ''' false and OZ sorts after the fixed padded bound. For example, rows with 100.50 and 20 give
    ''' 120.50.
    ''' </summary>
    Public Sub L_HOLE_PS(ByRef _sum As Decimal)
        Dim lastcmd As New Odbc.OdbcCommand
        Try
            lastcmd.Connection = cnnPGMKAIBS
            lastcmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?" & _
                    " AND KZ_STUFE = ?" & _
                    " AND OZ > ?" & _
                    " ORDER BY OZ"
            lastcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            lastcmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' KZ_STUFE is bound through MacheCmdParameterBool rather than Parameters.Add, in the
            ' same position as its '?' in the query.
            MacheCmdParameterBool(lastcmd, "KZ_STUFE", False)
            ' OZ is compared as text against this fixed-width bound, so the filter depends on OZ
            ' values using the same padding and separators.
            lastcmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            lastcmd.CommandType = CommandType.Text
            daKABPOS.SelectCommand = lastcmd
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' _sum is reset only after a successful fill. If the query throws, the caller's
            ' previous value is left unchanged, and no rows at all give 0.
            _sum = 0
            Dim z As Int32
            For z = 0 To dtKABPOS.Rows.Count - 1
                ' iBSDec converts each GP_KAL value before it is added, including empty values.
                _sum += iBSDec(dtKABPOS.Rows(z)("GP_KAL"))
            Next

        Catch ex As Exception
            Dim STrace As New StackTrace
            Dim Fehler As GL.Fehlermeldung = New GL.Fehlermeldung(STrace, ex)
        Finally
            If lastcmd IsNot Nothing Then lastcmd.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' The BGK share may only be entered when VERTEILUNG is '1' ('Rest auf Lohn'). For any other
    ''' distribution a message is shown and the handler exits. AKT_FELD and the highlight colours
    ''' are then left untouched.
    ''' </summary>
    Private Sub BGK_Enter(sender As Object, e As EventArgs) Handles BGK.Enter
        If VERTEILUNG.Value <> "1" Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Der BGK Anteil kann nur bei der Verteilungsart 'Rest auf Lohn' eingegebenn werden!")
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
        ' AKT_FELD records BGK as the active field. The active-field colours and status text mark
        ' it for the user.
        AKT_FELD = "BGK"

        BGK.Appearance.ForeColor = FARBE_AKT_V
        BGK.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Prozentsatz oder Betrag für die BGK Ermittlung außer 'Lohn'!")
        Me.Refresh()
    End Sub

    Private Sub BGK_KeyDown(sender As Object, e As KeyEventArgs) Handles BGK.KeyDown
        ' Of the keys listed, only Enter does anything: it moves the focus to the F8 button.
        ' Arrows, PageDown, Home, Tab, F16 and End are caught and ignored here, and all other keys
        ' are left to the control.
        Select Case e.KeyValue
            Case Keys.Up 'Up arrow
            Case Keys.Down 'down arrow
            Case Keys.Right 'right arrow
            Case Keys.Left 'left arrow
            Case Keys.PageDown 'page down
            Case Keys.Home 'home
            Case Keys.Tab 'tab
            Case Keys.Enter 'enter
                F8.Focus()
            Case Keys.F16
            Case Keys.End   'End

        End Select

    End Sub

End Class
