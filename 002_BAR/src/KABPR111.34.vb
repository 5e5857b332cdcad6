' Handles three toolbar actions of a project form: stepping to the next row of the visible grid,
' rebuilding the project list, and making the project in H_NUMMER the user's current project. F6
' reads a key from the grid in view, sets the level to 1 and reloads through L_SCHALTEN and
' L_ANZ_PRO. L_PR_AKT reopens the shared ODBC connection, loads the user's KAUSER row into the
' table held in BAR_Global and writes firm and project back. It reports the outcome through an ASK
' dialog built in BAR_Global.ASKText. After a successful save it refreshes captions and colours,
' reloads the project, highlights a matching history-grid row and records the entry in the combo
' box and ten history text boxes.
Imports CYLARIA.ENTW
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.Click

        KASOUT.SOUND("Page_Turn", 0)
        Dim aStr As String = ""
        ' The view menu picks the grid: list or group view steps PRANZ and reads its NUMMER
        ' column, while any other view steps STANZ and reads TNR.
        If tsm_ANZ_LI.Checked = True Or tsm_ANZ_GR.Checked = True Then
            PRANZ.PerformAction(UltraGridAction.BelowRow, False, False)
            Try
                ' If no row is active after the move, for example in an empty grid, reading
                ' ActiveRow throws and the handler ends silently without reloading anything.
                aStr = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
            Catch ex As Exception
                Exit Sub
            End Try
        Else
            ' Ends any open cell edit before stepping to the next row.
            STANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
            STANZ.PerformAction(UltraGridAction.BelowRow, False, False)
            Try
                aStr = iBSStr(STANZ.ActiveRow.Cells("TNR").Value).Trim
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        ' A blank key, such as a row whose cell is empty, also stops here, so the search box and
        ' the level are left untouched.
        If aStr = "" Then Exit Sub
        tstb_SUEIN.Text = ""

        ' Ebene is set to 1 before L_SCHALTEN and L_ANZ_PRO run, so both work at the first level
        ' for the project just stepped to.
        Ebene = 1
        L_SCHALTEN()
        L_ANZ_PRO(aStr)

    End Sub

    Private Sub tsm_ZEBRA_Click(sender As Object, e As EventArgs)
        ' P_TRE is cleared before L_PR_LIST runs, so the list is rebuilt with that flag off.
        P_TRE = False
        L_PR_LIST()
    End Sub

    Private Sub F4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F4.Click
        ' Passing "N" makes L_PR_AKT show the confirmation dialog after a successful save; any
        ' other value saves without it.
        L_PR_AKT("N")

    End Sub

    ''' <summary>
    ''' A failure while connecting or querying is reported through Fehlermeldung and ends the method
    ''' with no UI change. A failure while writing shows a warning dialog whatever _ruhe holds. The
    ''' UI updates below the Try run only after a successful write.
    ''' </summary>
    Private Sub L_PR_AKT(ByVal _ruhe As String)
        '------------------
        'Aktuelles Projekt
        '------------------

        cnnPGMKAIBS.Close()
        ' The connection is closed, disposed, given the connection string again and reopened, so
        ' each call starts from a fresh connection built from the current AppVar.cnnStrgKAIBS.
        cnnPGMKAIBS.Dispose()
        Try
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            Dim _fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        Dim cmdKat As New Odbc.OdbcCommand
        Try
            With cmdKat
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
                ' The user name is bound as a Char parameter to the positional ? placeholder that
                ' ODBC commands use.
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
                BAR_Global.daKAUSER.SelectCommand = cmdKat
                ' The table is cleared before Fill so that it holds only this user's rows instead
                ' of appending them to an earlier load.
                BAR_Global.dtKAUSER.Clear()
                BAR_Global.daKAUSER.Fill(BAR_Global.dtKAUSER)
                ' The builder derives insert, update and delete commands from the SELECT, with
                ' column names as parameter names. The Update call below needs these commands to
                ' write the changed row back.
                Dim bKAUSER As New Odbc.OdbcCommandBuilder(BAR_Global.daKAUSER)
                BAR_Global.daKAUSER.InsertCommand = bKAUSER.GetInsertCommand(True)
                BAR_Global.daKAUSER.UpdateCommand = bKAUSER.GetUpdateCommand(True)
                BAR_Global.daKAUSER.DeleteCommand = bKAUSER.GetDeleteCommand(True)
        Catch ex As Exception
            Dim _fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        Try
                ' Only the first row is changed. If the user has no KAUSER row, Rows(0) throws and
                ' the outer Catch reports it, skipping everything that follows.
                BAR_Global.dtKAUSER.Rows(0).Item("FIRMA") = AppVar.FIRMA
                BAR_Global.dtKAUSER.Rows(0).Item("PROJEKT") = iBSStr(H_NUMMER.Value).Trim
                L_ANI("NUMMER", H_NUMMER.Value)

                Try
                    ' For user "zq" only, KUBEZ1 of the active PRANZ row is also passed to L_ANI;
                    ' a missing active row is ignored.
                    If AppVar.BENUTZER = "zq" Then
                        L_ANI("KUBEZ1", iBSStr(PRANZ.ActiveRow.Cells("KUBEZ1").Value))
                    End If
                Catch ex As Exception

                End Try

                Try
                    ' If writing fails, the Catch below shows a warning and exits, so PROJEKT_NR,
                    ' the captions and the history keep the previous project.
                    BAR_Global.daKAUSER.Update(BAR_Global.dtKAUSER)
                    BAR_Global.PROJEKT_NR = iBSStr(H_NUMMER.Value).Trim

                    Dim _SX1 As String = ""
                    Dim _SX2 As String = ""
                    Dim _SX3 As String = ""
                    ' Each description cell is read in its own Try, so a missing row or column
                    ' leaves only that dialog line empty.
                    Try
                        _SX1 = iBSStr(PRANZ.ActiveRow.Cells("KUBEZ1").Value).Trim
                    Catch ex As Exception

                    End Try
                    Try
                        _SX2 = iBSStr(PRANZ.ActiveRow.Cells("KUBEZ2").Value).Trim
                    Catch ex As Exception

                    End Try
                    Try
                        _SX3 = iBSStr(PRANZ.ActiveRow.Cells("KUBEZ3").Value).Trim
                    Catch ex As Exception

                    End Try

                    If _ruhe = "N" Then
                        BAR_Global.ASKText = ""
                        ' ASKText is built as keyed items: T0 to T5 are text lines, B0 to B5 are
                        ' button captions with only OK filled, and BI is "I" here and "W" in the
                        ' failure dialog. DollarStatus is reset to 0 before ASK is shown.
                        PutItemID(BAR_Global.ASKText, "T0", "Das Projekt '" & BAR_Global.PROJEKT_NR & "' ist jetzt das aktuelle Projekt!")
                        PutItemID(BAR_Global.ASKText, "T1", "")
                        PutItemID(BAR_Global.ASKText, "T2", _SX1)
                        PutItemID(BAR_Global.ASKText, "T3", _SX2)
                        PutItemID(BAR_Global.ASKText, "T4", _SX3)
                        PutItemID(BAR_Global.ASKText, "T5", "")
                        PutItemID(BAR_Global.ASKText, "B0", "OK")
                        PutItemID(BAR_Global.ASKText, "B1", "")
                        PutItemID(BAR_Global.ASKText, "B2", "")
                        PutItemID(BAR_Global.ASKText, "B3", "")
                        PutItemID(BAR_Global.ASKText, "B4", "")
                        PutItemID(BAR_Global.ASKText, "B5", "")
                        PutItemID(BAR_Global.ASKText, "BI", "I")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                    End If
                Catch ex As Exception
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Das Projekt konnte nicht als aktuelle Projekt gespeichert werden [Fehler beim Schreiben des aktuellen Projektes]!")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "Eventuell ist noch das 'alte' Programm oder ein anderes Startprogramm aktiv?")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "Falls ja, bitte beide beenden und dann neu anwählen.")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End Try
        Catch ex As Exception
            Dim _fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmdKat.Dispose()
        End Try

        F4.Text = "F4: " & H_NUMMER.Value & "-->Aktuelles Projekt [" & BAR_Global.PROJEKT_NR & "]"
        B_AKT.Text = BAR_Global.PROJEKT_NR
        ' Substring(0, 5) keeps the first five characters of the long time string; for example,
        ' "14:07:32" becomes "14:07".
        Me.Text = AlteStruktur & "[" & BAR_Global.PR_FIRMA & "] · " & Me.Me_Text & " · " & AppVar.BENUTZER & " · " & AppVar.FIRMA & " - " & AppVar.BEZ_FIRMA & " · " & H_NUMMER.Value & " - " & A_PROJEKT.Value & " [" & Date.Now.ToLongDateString() & " / " & Date.Now.ToLongTimeString().Substring(0, 5) & "]"

        ' B_AKT now holds PROJEKT_NR, the trimmed H_NUMMER. So the fields get FARBE_WIF_H when the
        ' untrimmed value matches it and turn pink otherwise; for example, "123 " against "123"
        ' turns them pink.
        If B_AKT.Text = H_NUMMER.Value Then
            H_NUMMER.Appearance.BackColor = BAR_Global.FARBE_WIF_H
            A_PROJEKT.Appearance.BackColor = BAR_Global.FARBE_WIF_H

        Else
            H_NUMMER.Appearance.BackColor = Color.Pink
            A_PROJEKT.Appearance.BackColor = Color.Pink

        End If

        L_ANZ_PRO(H_NUMMER.Value)

        ' A blank description becomes "????" so that the search term and the history entries are
        ' never empty; an empty term would match the first row scanned through IndexOf.
        If iBSStr(KUBEZ1.Value).Trim = "" Then KUBEZ1.Value = "????"
        Dim _found As Boolean = False
        Dim _suche As String = KUBEZ1.Value
        Dim _PRO As String = ""
        If tsm_PVANZ_alt.Checked Then
            ' The shown history grid is scanned from row 9 down to row 0 for a PRO cell that
            ' contains the description, so the grid needs at least ten rows.
            For i As Integer = 9 To 0 Step -1
                _PRO = PVANZ_alt.Rows(i).Cells("PRO").Value
                If _PRO.IndexOf(_suche) >= 0 Then
                    _found = True
                    Exit For
                End If
            Next i
            If _found Then
                ' On a hit, the grid is walked again as an animation. Each row from the bottom
                ' gets the up icon, the form repaints after a 2 ms pause, its selection is cleared
                ' and its icon switches to play. The walk stops at the first matching row, which
                ' is then activated and selected.
                For i As Integer = 9 To 0 Step -1
                    PVANZ_alt.Rows(i).RowSelectorAppearance.Image = My.Resources.up_16
                    System.Threading.Thread.Sleep(2)
                    Me.Refresh()
                    PVANZ_alt.Rows(i).Selected = False
                    PVANZ_alt.Rows(i).Activated = False

                    PVANZ_alt.Rows(i).RowSelectorAppearance.Image = My.Resources.play_16
                    _PRO = PVANZ_alt.Rows(i).Cells("PRO").Value
                    If _PRO.IndexOf(_suche) >= 0 Then
                        PVANZ_alt.Rows(i).Activated = True
                        PVANZ_alt.Rows(i).Selected = True
                        Exit For
                    End If
                Next i
            Else
                ' With no match, every row is deselected and deactivated so that no history entry
                ' looks current.
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In PVANZ_alt.Rows
                    row.Selected = False
                    row.Activated = False
                Next
            End If
            H_NUMMER.Focus()
        Else
            ' Same two-pass search and animation as above, applied to PVANZ when the old history
            ' view is off.
            For i As Integer = 9 To 0 Step -1
                _PRO = PVANZ.Rows(i).Cells("PRO").Value
                If _PRO.IndexOf(_suche) >= 0 Then
                    _found = True
                    Exit For
                End If
            Next i
            If _found Then
                For i As Integer = 9 To 0 Step -1
                    PVANZ.Rows(i).RowSelectorAppearance.Image = My.Resources.up_16
                    System.Threading.Thread.Sleep(2)
                    Me.Refresh()
                    PVANZ.Rows(i).Selected = False
                    PVANZ.Rows(i).Activated = False

                    PVANZ.Rows(i).RowSelectorAppearance.Image = My.Resources.play_16
                    _PRO = PVANZ.Rows(i).Cells("PRO").Value
                    If _PRO.IndexOf(_suche) >= 0 Then
                        PVANZ.Rows(i).Activated = True
                        PVANZ.Rows(i).Selected = True
                        Exit For
                    End If
                Next i
            Else
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In PVANZ.Rows
                    row.Selected = False
                    row.Activated = False
                Next
            End If
            H_NUMMER.Focus()
        End If
        ' If the exact "number · description" entry is already listed, the method ends here, so
        ' neither the combo box nor the text boxes get a duplicate.
        For i As Integer = 0 To tscb_LPROJEKT.Items.Count - 1
            If tscb_LPROJEKT.Items(i) = H_NUMMER.Value & " · " & KUBEZ1.Value Then
                Exit Sub
            End If
        Next
        tscb_LPROJEKT.Items.Add(H_NUMMER.Value & " · " & KUBEZ1.Value)
        ' Selected rather than typed in: under Mono, setting Text to a listed entry raises
        ' TextChanged with the old text first, which made tscb_LPROJEKT_TextChanged run L_PR_AKT again.
        tscb_LPROJEKT.SelectedIndex = tscb_LPROJEKT.Items.Count - 1
        ' The first empty box from tstb_01 to tstb_10 receives the entry. When all ten are filled,
        ' each box takes the next one's text, the oldest entry in tstb_01 is dropped, and tstb_10
        ' gets the new one.
        If tstb_01.Text = "" Then
            tstb_01.Text = H_NUMMER.Value & " · " & KUBEZ1.Value
        ElseIf tstb_02.Text = "" Then
            tstb_02.Text = H_NUMMER.Value & " · " & KUBEZ1.Value
        ElseIf tstb_03.Text = "" Then
            tstb_03.Text = H_NUMMER.Value & " · " & KUBEZ1.Value
        ElseIf tstb_04.Text = "" Then
            tstb_04.Text = H_NUMMER.Value & " · " & KUBEZ1.Value
        ElseIf tstb_05.Text = "" Then
            tstb_05.Text = H_NUMMER.Value & " · " & KUBEZ1.Value
        ElseIf tstb_06.Text = "" Then
            tstb_06.Text = H_NUMMER.Value & " · " & KUBEZ1.Value
        ElseIf tstb_07.Text = "" Then
            tstb_07.Text = H_NUMMER.Value & " · " & KUBEZ1.Value
        ElseIf tstb_08.Text = "" Then
            tstb_08.Text = H_NUMMER.Value & " · " & KUBEZ1.Value
        ElseIf tstb_09.Text = "" Then
            tstb_09.Text = H_NUMMER.Value & " · " & KUBEZ1.Value
        ElseIf tstb_10.Text = "" Then
            tstb_10.Text = H_NUMMER.Value & " · " & KUBEZ1.Value
        Else
            tstb_01.Text = tstb_02.Text
            tstb_02.Text = tstb_03.Text
            tstb_03.Text = tstb_04.Text
            tstb_04.Text = tstb_05.Text
            tstb_05.Text = tstb_06.Text
            tstb_06.Text = tstb_07.Text
            tstb_07.Text = tstb_08.Text
            tstb_08.Text = tstb_09.Text
            tstb_09.Text = tstb_10.Text
            tstb_10.Text = H_NUMMER.Value & " · " & KUBEZ1.Value
        End If
    End Sub


End Class
