' Lets the user assign a trade chosen in the DD_GW dropdown to every position marked in the OZANZ
' grid, or remove that assignment again. L_GEWERK checks the marks and the choice, then asks
' through the ASK dialog, whose answer arrives in DollarStatus. For each marked row it loads the
' KABPOS record by FIRMA, PROJEKT and OZ, sets or clears its GEWERK, and inserts or deletes the
' matching KABGOZ link row. L_HOLE_GW fills the dropdown from KASGEW with "number description"
' strings, and L_GEWERK keeps only the number before the first space. The toolbar handlers pass
' their clicks on to the matching menu items.
Imports System.Windows.Forms
Imports GL

Partial Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "GEWERK ZUORDNEN"
    ''' <summary>
    ''' Runs the whole assign/remove dialog flow; ASKText is rebuilt from empty before every ASK
    ''' call because PutItemID writes the texts and buttons into it.
    ''' </summary>
    Private Sub L_GEWERK()

        ASKText = ""
        ' pos first counts the marked rows for the prompt; each branch below resets it to count
        ' its own results.
        Dim pos = 0
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            If row.Cells("MARK").Value = True Then
                pos += 1
            End If
        Next row
        ' With nothing marked the user gets an info box and focus returns to the grid before any
        ' database work.
        If pos = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Positionen markiert!")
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
            OZANZ.Focus()
            Exit Sub
        End If
        ' A null dropdown value becomes "", and splitting "" still yields one empty element, so
        ' ss(0) is always present; "12 Elektro" gives ss(0) = "12".
        Dim ss() As String = If(DD_GW.Value Is Nothing, "", DD_GW.Value.ToString).Split(" ")
        If ss(0) = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben kein Gewerk gewählt!")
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
            DD_GW.Focus()
            Exit Sub
        End If

        ASKText = ""
        ' Buttons B0..B2 are OK, Entfernen and Abbruch; the checks below treat DollarStatus 2 as
        ' Entfernen and 3 as Abbruch, and any other value goes on to assign.
        PutItemID(ASKText, "T0", "Soll das Gewerk '" & ss(0) & "' in die " & pos & " markierten Positionen übernommen werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "(Alternativ können auch bereits definierte Zuordnungen wieder entfernt werden!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Entfernen")
        PutItemID(ASKText, "B2", "Abbruch")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()

        ' Remove path: pos now counts only the positions whose GEWERK was actually cleared.
        If DollarStatus = 2 Then
            iBS_SetStatusText("Löschen der Gewerkezuordnung der Positionen aktiv...")
            Me.Refresh()
            Dim cmdCMD As New System.Data.Odbc.OdbcCommand
            Dim strBeginn As String = ""
            pos = 0
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                If row.Cells("MARK").Value = True Then

                    ' Activating the row and refreshing the form shows the user which position is
                    ' being processed.
                    row.Activated = True
                    row.Selected = False
                    Me.Refresh()

                    strBeginn = iBSStr(row.Cells("OZ__").Value)

                    ' The one command object is reused for each row, so its parameters must be
                    ' cleared, or Add would append to the previous row's set.
                    cmdCMD.Parameters.Clear()
                    Try
                        cmdCMD.Connection = cnnPGMKAIBS
                        cmdCMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        cmdCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        cmdCMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = strBeginn
                        cmdCMD.CommandType = CommandType.Text
                        daKABPOS.SelectCommand = cmdCMD
                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)
                    Catch ex As Exception
                    End Try
                    ' GEWERK is cleared only when it equals the chosen trade; with 5 marked rows
                    ' of which 2 hold "12", removing "12" touches 2 and the message reports 2.
                    If dtKABPOS.Rows.Count > 0 Then
                        If iBSStr(dtKABPOS.Rows(0).Item("GEWERK")).Trim = ss(0) Then
                            dtKABPOS.Rows(0).Item("GEWERK") = ""
                            Try
                                daKABPOS.Update(dtKABPOS)
                                ' The grid cell is updated directly, because this path ends
                                ' without reloading the list.
                                row.Cells("GWNR").Value = ""
                                pos += 1
                            Catch ex As Exception
                                Dim FE As New Fehlermeldung(New StackTrace, ex, False)
                            End Try
                        End If
                    End If

                    ' The KABGOZ link row is deleted for every marked row, even when the KABPOS
                    ' record held a different trade or was not found.
                    cmdCMD.Parameters.Clear()
                    Try
                        cmdCMD.Connection = cnnPGMKAIBS
                        cmdCMD.CommandText = "DELETE KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND OZ = ?"
                        cmdCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        cmdCMD.Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = ss(0)
                        cmdCMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = strBeginn
                        cmdCMD.CommandType = CommandType.Text
                        cmdCMD.ExecuteNonQuery()
                    Catch ex As Exception
                        Dim FE As New Fehlermeldung(New StackTrace, ex, False)
                    Finally
                    End Try

                End If
                ' In this path the mark is cleared on every row, marked or not.
                row.Activated = False
                row.Cells("MARK").Value = False
            Next row
            If cmdCMD IsNot Nothing Then cmdCMD.Dispose()

            ASKText = ""
            PutItemID(ASKText, "T0", "Das Gewerk '" & ss(0) & "' wurde bei '" & pos & "' Positionen entfernt!")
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
        ' Abbruch ends without changes.
        If DollarStatus = 3 Then
            Exit Sub
        End If

        iBS_SetStatusText("Gewerkeübernahme der Positionen aktiv...")
        Me.Refresh()

        Dim strOZ As String = ""
        Dim cmduCMD As New System.Data.Odbc.OdbcCommand
        ' Assign path: pos is raised before the record lookup, so the final count also includes
        ' marked rows that had no KABPOS record.
        pos = 0
        For Each urow As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            If urow.Cells("MARK").Value = True Then
                pos += 1
                urow.Activated = True
                urow.Selected = False
                Me.Refresh()

                strOZ = iBSStr(urow.Cells("OZ__").Value)

                ' Same reuse pattern as the remove loop: clear the parameters, then bind this
                ' row's OZ.
                cmduCMD.Parameters.Clear()
                Try
                    cmduCMD.Connection = cnnPGMKAIBS
                    cmduCMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmduCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmduCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmduCMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = strOZ
                    cmduCMD.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmduCMD
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                Catch ex As Exception
                End Try
                ' Without a KABPOS record the row is skipped and no KABGOZ link row is written.
                If dtKABPOS.Rows.Count = 0 Then
                    urow.Activated = False
                    Continue For
                End If
                ' Any trade already stored on the position is overwritten.
                dtKABPOS.Rows(0).Item("GEWERK") = ss(0)
                ' A failed save shows a lock message; the second button (DollarStatus 2) retries
                ' the update once, otherwise the position stays unsaved but the link insert below
                ' still runs.
                Try
                    daKABPOS.Update(dtKABPOS)
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Position kann nicht gespeichert werden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Die Position wird von einer anderen Anwendung/Benutzer gesperrt!")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Andere Anwendung verlassen und noch einmal probieren")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    If DollarStatus = 2 Then
                        Try
                            daKABPOS.Update(dtKABPOS)
                        Catch ex2 As Exception
                            Dim FE As New Fehlermeldung(New StackTrace, ex2, False)
                        End Try
                    End If
                End Try
                ' Adds one link row with SUB 0 through daKABGOZ; insert errors are ignored, and
                ' the Clear in Finally empties dtKABGOZ so each Update sends only that row.
                Try
                    Dim r As DataRow = dtKABGOZ.NewRow
                    r.Item("FIRMA") = PR_FIRMA
                    r.Item("PROJEKT") = PROJEKT_NR
                    r.Item("GEWERK") = ss(0)
                    r.Item("OZ") = strOZ
                    r.Item("SUB") = 0
                    dtKABGOZ.Rows.Add(r)
                    daKABGOZ.Update(dtKABGOZ)
                Catch ex As Exception
                Finally
                    dtKABGOZ.Clear()
                End Try
            Else

            End If
            ' Marks are left set in this path; the reload below rebuilds the grid from the
            ' database.
            urow.Activated = False
        Next urow
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & pos & "' Positionen bearbeitet!")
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

        If cmduCMD IsNot Nothing Then cmduCMD.Dispose()

        ' Re-reading and re-listing the positions makes the grid show the new trades.
        L_OZ_LESEN()
        L_OZ_LIST()

    End Sub

    Private Sub B_GEWERK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_GEWERK.Click
        L_GEWERK()
    End Sub

    ''' <summary>
    ''' Rebuilds the trade list using the current Checked state of tsm_GEWERK and reopens the
    ''' options menu so it stays visible.
    ''' </summary>
    Private Sub tsm_GEWERK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GEWERK.Click
        L_HOLE_GW()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Loads type "P" trades for GW_FIRMA, sorted by BEZ1 when tsm_GEWERK is checked and by NUMMER
    ''' otherwise.
    ''' </summary>
    Private Sub L_HOLE_GW()
        ' The old source and value lists are dropped first, so an empty or failed query leaves the
        ' dropdown without entries.
        DD_GW.DataSource = Nothing
        DD_GW.DisplayLayout.ValueLists.Clear()

        Dim cmd As New System.Data.Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            If tsm_GEWERK.Checked Then
                cmd.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? ORDER BY BEZ1"
            Else
                cmd.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER"
            End If
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
            cmd.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "P"
            cmd.CommandType = CommandType.Text
            daKASGEW.SelectCommand = cmd
            dtKASGEW = New DataTable
            daKASGEW.Fill(dtKASGEW)
            ' No trades: return with the dropdown emptied.
            If dtKASGEW.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim FE As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' dtGW is rebuilt with the single column GW; its first row is blank, which L_GEWERK
        ' rejects as "no trade chosen".
        dtGW.Clear()
        dtGW.Columns.Clear()
        dtGW.Columns.Add("GW", GetType(String))

        drGW = dtGW.NewRow
        dtGW.Rows.Add("")

        For ii As Integer = 0 To dtKASGEW.Rows.Count - 1
            ' Entries whose NUMMER is "0" are left out of the list.
            If iBSStr(dtKASGEW.Rows(ii).Item("NUMMER")).Trim = "0" Then Continue For
            drGW = dtGW.NewRow
            ' Each entry is number plus description, e.g. NUMMER "12" and BEZ1 "Elektro" give "12
            ' Elektro", which L_GEWERK splits at the space.
            dtGW.Rows.Add(iBSStr(dtKASGEW.Rows(ii).Item("NUMMER")).Trim & " " & iBSStr(dtKASGEW.Rows(ii).Item("BEZ1")).Trim)
        Next ii
        DD_GW.DataSource = dtGW
        DD_GW.ValueMember = "GW"
        DD_GW.DisplayMember = "GW"
        DD_GW.Appearance.ForeColor = FARBE_ANZ_V
        DD_GW.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Shows the dropdown as one headerless column GW as wide as the control, and hides all other
    ''' columns.
    ''' </summary>
    Private Sub DD_GW_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_GW.InitializeLayout
        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            DD_GW.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_GW.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False

            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each column In band.Columns
                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Bottom
                column.Header.Appearance.BackColor = HeaderFarbe
                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case column.Key.ToLower
                    Case "gw"
                        column.Header.Caption = "Gewerk"
                        column.Width = DD_GW.Width
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        column.Hidden = True
                End Select
            Next column
            ' col_pos counts up from -1, so GW gets visible position 0.
            Dim col_pos As Integer = -1

            col_pos += 1
            e.Layout.Bands(0).Columns("GW").Header.VisiblePosition = col_pos
        Catch ex As Exception
            Dim FE As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Sub

#End Region
#Region "Symbolleiste NEU"

    ''' <summary>
    ''' Toolbar buttons call PerformClick on their menu items, so each action runs through the menu
    ''' handler.
    ''' </summary>
    Private Sub tsb_LVVA_Click(sender As Object, e As EventArgs) Handles tsb_LVVA.Click
        tsm_LVVA.PerformClick()

    End Sub

    Private Sub tsb_VALV_Click(sender As Object, e As EventArgs) Handles tsb_VALV.Click
        tsm_VALV.PerformClick()
    End Sub

    Private Sub tsb_FALV_Click(sender As Object, e As EventArgs) Handles tsb_FALV.Click
        tsm_FALV.PerformClick()
    End Sub

    Private Sub tsb_FAVA_Click(sender As Object, e As EventArgs) Handles tsb_FAVA.Click
        tsm_FAVA.PerformClick()
    End Sub

#End Region

    ''' <summary>
    ''' Runs L_EP_UEB when the B_EP button is clicked.
    ''' </summary>
    Private Sub B_EP_Click(sender As Object, e As EventArgs) Handles B_EP.Click
        L_EP_UEB()

    End Sub
End Class
