' Handlers for a surcharge-factor form: creating the next surcharge group, menu options, an info
' window, two percentage fields, hover styling for the F7 and F8 buttons, and setting every factor
' equal. A new group is made by picking the next free letter from the rows of DD_ZG and confirming
' through ASK. It then calls L_SPEICHERN and copies every KABKOA and KABKOE row of group A for the
' current firm and project under the new letter. Finally it reloads the groups through L_HOLE_GR
' and puts the cursor into the factor grid. Dialogs are built as keyed text in the shared ASKText
' with PutItemID, and the chosen button comes back in DollarStatus.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports iBSGLModule
Imports GL

Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders

Partial Friend Class KABZG111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Globale Deklarationen"
#End Region

    ''' <summary>
    ''' Creates the next surcharge group. The new letter comes from how many group rows DD_ZG holds,
    ''' not from the letters they contain, so it assumes the existing groups fill A, B, C and so on
    ''' without gaps.
    ''' </summary>
    Private Sub tsbNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_NEU.Click

        ASKText = ""
        Dim GR_New As String = ""
        Dim l As Integer = 0

        ' Reads row after row until reading one fails, which marks the first free index. Example:
        ' with groups A, B and C the read at index 3 throws, so the new group is "D". When all 25
        ' reads succeed, the loop runs to its end and l finishes at 25.
        For l = 0 To 24
            Try
                GR_New = CStr(DD_ZG.Rows.All(l).Cells.Item("ZGR").value)
            Catch excArt As Exception
                ' Index 0 has no letter, so a failure there lets the loop go on to index 1, giving
                ' "B". The mapping skips J and Q, and index 24 has no letter either, so a failure
                ' at 24 also lets the loop finish with l at 25.
                If l = 1 Then
                    GR_New = "B"
                    Exit For
                ElseIf l = 2 Then
                    GR_New = "C"
                    Exit For
                ElseIf l = 3 Then
                    GR_New = "D"
                    Exit For
                ElseIf l = 4 Then
                    GR_New = "E"
                    Exit For
                ElseIf l = 5 Then
                    GR_New = "F"
                    Exit For
                ElseIf l = 6 Then
                    GR_New = "G"
                    Exit For
                ElseIf l = 7 Then
                    GR_New = "H"
                    Exit For
                ElseIf l = 8 Then
                    GR_New = "I"
                    Exit For
                ElseIf l = 9 Then
                    GR_New = "K"
                    Exit For
                ElseIf l = 10 Then
                    GR_New = "L"
                    Exit For
                ElseIf l = 11 Then
                    GR_New = "M"
                    Exit For
                ElseIf l = 12 Then
                    GR_New = "N"
                    Exit For
                ElseIf l = 13 Then
                    GR_New = "O"
                    Exit For
                ElseIf l = 14 Then
                    GR_New = "P"
                    Exit For
                ElseIf l = 15 Then
                    GR_New = "R"
                    Exit For
                ElseIf l = 16 Then
                    GR_New = "S"
                    Exit For
                ElseIf l = 17 Then
                    GR_New = "T"
                    Exit For
                ElseIf l = 18 Then
                    GR_New = "U"
                    Exit For
                ElseIf l = 19 Then
                    GR_New = "V"
                    Exit For
                ElseIf l = 20 Then
                    GR_New = "W"
                    Exit For
                ElseIf l = 21 Then
                    GR_New = "X"
                    Exit For
                ElseIf l = 22 Then
                    GR_New = "Y"
                    Exit For
                ElseIf l = 23 Then
                    GR_New = "Z"
                    Exit For
                End If

            End Try
        Next

        ' l exceeds 24 only when the loop ran out without an Exit For. This happens when every
        ' read succeeded or when the first failure came at index 24.
        If l > 24 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Alle Zuschlagsgruppen [A,B,...,Z] sind ausgeschöpft!")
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
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Zuschlagsgruppe")
            PutItemID(ASKText, "T1", "'" & GR_New & "'")
            PutItemID(ASKText, "T2", "neu angelegt werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbrechen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' A DollarStatus of 2 after ASK ends the method before anything is saved or copied.
            ' Any other value goes ahead with the creation.
            If DollarStatus = 2 Then
                Exit Sub
            End If

            ' L_SPEICHERN runs before any copying, so its work stays in place even if the copy
            ' below stops early.
            L_SPEICHERN()

            Dim dbCommand As New System.Data.Odbc.OdbcCommand
            Try

                dbCommand.Parameters.Clear()
                dbCommand.Connection = cnnPGMKAIBS

                ' The source is always group A of the current firm and project. Ordering by NUMMER
                ' makes the copies go in number order.
                dbCommand.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
                dbCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA

                dbCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                dbCommand.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"

                dbCommand.CommandType = CommandType.Text
                daKABKOA.SelectCommand = dbCommand

                dtKABKOA.Clear()
                ' The old table is replaced by a fresh one, so its columns come only from this
                ' query's result.
                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)
                ' With no group A cost rows the method ends silently. Nothing is copied, the
                ' KABKOE step is skipped and the group list is not reloaded, although L_SPEICHERN
                ' has already run.
                If dtKABKOA.Rows.Count = 0 Then
                    Exit Sub
                End If
            Catch excep As Exception
                Dim st As New StackTrace()
                Dim ErrTXT As String = ""
                Dim MyError As New GL.Fehlermeldung(st, excep, False, ErrTXT)
                Exit Sub
            Finally
                dbCommand.Dispose()
            End Try

            '*****************************************************************************************************
            '** Alle Kostenarten zur Gruppe A abholen und kopieren

            For l = 0 To dtKABKOA.Rows.Count - 1
                ' VB evaluates the For upper bound once, so the rows added inside the loop are not
                ' copied again. Example: with 5 group A rows the bound stays 4 while the table
                ' grows to 10.
                Dim Row1 As DataRow = dtKABKOA.Rows(l)
                Dim Neu As DataRow = dtKABKOA.NewRow
                iBS_SetStatusText("Kopiere Kostenart: " & iBSStr(dtKABKOA.Rows(l).Item("NUMMER")).Trim)
                Refresh()

                ' Every column is copied first, then the group and the amount and hour columns are
                ' overwritten. All other fields, such as NUMMER, keep the group A values.
                For Each col As DataColumn In dtKABKOA.Columns : Neu(col.ColumnName) = Row1(col.ColumnName) : Next
                Try
                    ' The new group starts with all cost and hour totals at zero. The string "0"
                    ' is converted to each column's own data type when assigned.
                    Neu("GRUPPE") = GR_New
                    Neu("KOS_D") = "0"
                    Neu("KOS_I") = "0"
                    Neu("KOS_U") = "0"
                    Neu("KOS_F") = "0"
                    Neu("KOS_NEP") = "0"
                    Neu("KOS_VA") = "0"
                    Neu("KOS_FA") = "0"
                    Neu("KOS_GS") = "0"
                    Neu("KOS_IST") = "0"
                    Neu("STUNDEN") = "0"
                    Neu("STUNDEN_F") = "0"
                    Neu("STD_VA") = "0"
                    Neu("STD_FA") = "0"
                    Neu("STD_GS") = "0"
                    Neu("STD_IST") = "0"
                    dtKABKOA.Rows.Add(Neu)
                    Try
                        ' Update sends only added or changed rows, so each pass inserts just the
                        ' row added in that pass. If it fails, the error is reported and the method
                        ' stops; rows inserted in earlier passes stay in the database.
                        daKABKOA.Update(dtKABKOA)
                    Catch excArt As Exception
                        Dim st As New StackTrace()
                        Dim ErrTXT As String = ""
                        Dim MyError As New GL.Fehlermeldung(st, excArt, False, ErrTXT)
                        Exit Sub
                    End Try
                Catch excep As Exception
                    Dim st As New StackTrace()
                    Dim ErrTXT As String = ""
                    Dim MyError As New GL.Fehlermeldung(st, excep, False, ErrTXT)
                    Exit Sub

                Finally

                End Try
            Next

            Dim cdbCommand As New System.Data.Odbc.OdbcCommand

            Try

                cdbCommand.Parameters.Clear()
                cdbCommand.Connection = cnnPGMKAIBS

                ' Same copy pattern for the KABKOE rows of group A.
                cdbCommand.CommandText = "SELECT * FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
                cdbCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA

                cdbCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                cdbCommand.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"

                cdbCommand.CommandType = CommandType.Text
                daKABKOE.SelectCommand = cdbCommand

                dtKABKOE.Clear()
                dtKABKOE = New DataTable
                daKABKOE.Fill(dtKABKOE)
                ' Unlike the KABKOA step, an empty KABKOE result is not a stop. The method goes on
                ' to reload the groups.
                If dtKABKOE.Rows.Count > 0 Then

                    For l = 0 To dtKABKOE.Rows.Count - 1
                        iBS_SetStatusText("Kopiere Sachkonto: " & iBSStr(dtKABKOE.Rows(l).Item("NUMMER")).Trim)
                        Refresh()
                        Dim Row1 As DataRow = dtKABKOE.Rows(l)
                        Dim Neu As DataRow = dtKABKOE.NewRow
                        For Each col As DataColumn In dtKABKOE.Columns : Neu(col.ColumnName) = Row1(col.ColumnName) : Next


                        Try
                            ' Only the group letter changes here, so the KABKOE copies keep every
                            ' value of their group A rows, unlike the zeroed KABKOA copies.
                            Neu("GRUPPE") = GR_New
                            dtKABKOE.Rows.Add(Neu)
                            Try
                                daKABKOE.Update(dtKABKOE)
                            Catch excArt As Exception
                                Dim st As New StackTrace()
                                Dim ErrTXT As String = ""
                                Dim MyError As New GL.Fehlermeldung(st, excArt, False, ErrTXT)
                                Exit Sub
                            End Try
                        Catch epSK As Exception
                            Dim st As New StackTrace()
                            Dim ErrTXT As String = ""
                            Dim MyError As New GL.Fehlermeldung(st, epSK, False, ErrTXT)
                            Exit Sub
                        Finally

                        End Try
                    Next
                End If

            Catch excArt As Exception
                Dim st As New StackTrace()
                Dim ErrTXT As String = ""
                Dim MyError As New GL.Fehlermeldung(st, excArt, False, ErrTXT)
                Exit Sub
            Finally
                cdbCommand.Dispose()
            End Try

            ' The group list is reloaded before DD_ZG is set, so the new letter is already among
            ' its values.
            L_HOLE_GR()

            DD_ZG.Value = GR_New
            ae_merker = True
            ZFANZ.Focus()
            ' Puts the cursor on the ZFAK cell of the first row in edit mode so the new group's
            ' factor can be typed straight away. This needs ZFANZ to hold at least one row.
            ZFANZ.Rows(0).Cells("ZFAK").Activated = True
            ZFANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)

        End If
    End Sub

#Region "Menues Optionen"
    ''' <summary>
    ''' Turns UTOOLTIP on or off to match the menu item's check state.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        ' Reopening the options dropdown keeps the menu open after the click, so several options
        ' can be set in a row.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reopens both the options menu and its export submenu so the submenu stays visible after the
    ''' choice.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        ' Reads the global settings row to find the INFO directory and then opens the info window
        ' for this form.
        Dim dbCommand As New System.Data.Odbc.OdbcCommand
        dbCommand.Parameters.Clear()
        Try
            dbCommand.Connection = cnnPGMKAIBS
            dbCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            dbCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            dbCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            dbCommand.CommandType = CommandType.Text
            daKAVOR.SelectCommand = dbCommand

            dtKAVOR.Clear()
            ' Here the table is cleared but not replaced, so Fill reloads rows into the existing
            ' table and its columns.
            daKAVOR.Fill(dtKAVOR)
            Dim TXTfelder As String = ""
            ' An empty result or a query error stops the method before the INFO form opens.
            If dtKAVOR.Rows.Count = 0 Then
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                TXTfelder = dtKAVOR.Rows(0).Item("DRVOR")
                ' DRVOR holds keyed text; the INFO entry gives the directory, and
                ' "\Zuschlagsfaktoren Projekt" is appended to form PROGRAMM_INFO. Only the first
                ' matching row is used.
                PROGRAMM_INFO = iBSStr(GetItemID(TXTfelder, "INFO")).Trim & "\Zuschlagsfaktoren Projekt"
            End If

        Catch excp As Exception
            Dim st As New StackTrace()
            Dim ErrTXT As String = ""
            Dim MyError As New GL.Fehlermeldung(st, excp, False, ErrTXT)
            Exit Sub
        Finally
            dbCommand.Dispose()
        End Try

        '*******************************************************************************************************
        ' INFO anzeigen
        Dim frmINFO As New ANZINFO
        ' Adding the window as an owned form ties it to this form, so it stays in front of it and
        ' closes together with it.
        AddOwnedForm(frmINFO)
        frmINFO.ShowInTaskbar = True
        frmINFO.Text = "Zuschlagsfaktoren Projekt"
        Try
            frmINFO.Show()
            frmINFO.Activate()
        Catch excep As Exception
            Dim st As New StackTrace()
            Dim ErrTXT As String = ""
            Dim MyError As New GL.Fehlermeldung(st, excep, False, ErrTXT)
            Exit Sub
        Finally

        End Try

    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        ' Menu entry that only calls KAS111_FASTVIEWER_CLIENT.
        Call KAS111_FASTVIEWER_CLIENT()

    End Sub


#End Region

#Region "LN_PRO"
    Private Sub SK_PRO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SK_PRO.Enter
        ' Switches to the active colours while the field has focus; the Leave handler restores the
        ' display colours.
        SK_PRO.Appearance.ForeColor = FARBE_AKT_V
        SK_PRO.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    Private Sub SK_PRO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SK_PRO.KeyDown
        ' Down and Enter move to LN_PRO, Up keeps the focus here, and F16 clicks the F7 button.
        ' The other listed keys do nothing.
        Select Case e.KeyValue
            Case Keys.Up
                SK_PRO.Focus()
            Case Keys.Down
                LN_PRO.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                LN_PRO.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub SK_PRO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SK_PRO.Leave
        ' Normalises the entry to two decimals, so 12.5 becomes "12.50" and .5 becomes "0.50".
        SK_PRO.Value = iBSDec(SK_PRO.Value).ToString("##0.00")
        SK_PRO.Appearance.ForeColor = FARBE_ANZ_V
        SK_PRO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        ' Recalculation runs after every exit from the field, whether or not the value changed.
        L_RECHNEN()

    End Sub
#End Region

#Region "LN_PRO"
    Private Sub LN_PRO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LN_PRO.Enter
        LN_PRO.Appearance.ForeColor = FARBE_AKT_V
        LN_PRO.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to SK_PRO and Down stays here, while Enter moves on to the F8 button. As in
    ''' SK_PRO, F16 clicks F7.
    ''' </summary>
    Private Sub LN_PRO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LN_PRO.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                SK_PRO.Focus()
            Case Keys.Down
                LN_PRO.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                F8.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub LN_PRO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LN_PRO.Leave
        ' Same two-decimal formatting as SK_PRO, followed by the same recalculation.
        LN_PRO.Value = iBSDec(LN_PRO.Value).ToString("##0.00")
        LN_PRO.Appearance.ForeColor = FARBE_ANZ_V
        LN_PRO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        L_RECHNEN()

    End Sub
#End Region

    ''' <summary>
    ''' Reopens the options menu so it stays open after this item is clicked.
    ''' </summary>
    Private Sub tsm_BGK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_BGK.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_AGK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_AGK.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_WUG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WUG.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is set, changes of this check state do not run L_SCHRIST or reopen the
        ' menu.
        If StartMerker = True Then
            Exit Sub
        End If

        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

#Region "F7"
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        ' A new bold Font is made on each mouse entry. Moving the mouse over the button also gives
        ' it the focus.
        F7.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        Dim fntAlt As System.Drawing.Font = F7.Font
        F7.Font = FTAf0
        ' Disposes the font created on entry, because a Font holds system resources. The IsNot
        ' test keeps the shared FTAf0 from being disposed while it is still assigned.
        If fntAlt IsNot FTAf0 Then fntAlt.Dispose()
    End Sub
#End Region

#Region "F8"
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        ' Same hover handling as F7: a new bold font on entry and focus on the button.
        F8.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        Dim fntAlt As System.Drawing.Font = F8.Font
        F8.Font = FTAf0
        ' Disposes the entry font unless it is the shared FTAf0, as for F7.
        If fntAlt IsNot FTAf0 Then fntAlt.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' Copies the factor of the first row to every other row of ZFANZ after a confirmation.
    ''' </summary>
    Private Sub tsm_ZFAK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ZFAK.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die Zuschlagsfaktoren in allen Kostenarten gleich gesetzt werden?")
        PutItemID(ASKText, "T1", "")
        ' The dialog shows the base factor with six decimals, so 1.25 appears as 1.250000.
        PutItemID(ASKText, "T2", "Basisfaktor = " & iBSDec(ZFANZ.Rows(0).Cells.Item("ZFA").Value).ToString("###,##0.000000"))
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
        ' Any button after the first, such as Abbruch, leaves DollarStatus above 1 and cancels
        ' without changing anything.
        If DollarStatus > 1 Then
            Exit Sub
        End If

        Dim ZF_ALLE As Decimal = iBSDec(ZFANZ.Rows(0).Cells.Item("ZFA").Value)

        ' Starts at index 1 because row 0 holds the base value. With a single row nothing changes.
        For l = 1 To ZFANZ.Rows.Count - 1
            ZFANZ.Rows(l).Cells.Item("ZFA").Value = ZF_ALLE
        Next

    End Sub

End Class
