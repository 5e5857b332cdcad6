' Handles keyboard, click, double-click, scroll and row-activation events of the RKANZ grid. These
' events move editing between fixed columns and toggle the MARK flag. A clicked invoice row is
' copied into the first empty row of the ZEANZ grid. A "D" flag in the KABRKO table is reset to
' "N" over ODBC. When a row from another Belegkreis is activated, the user is asked whether to
' switch to it. Form and global flags carry state between events: KeineEvents swallows one click,
' BAR_Global.ScrollenAktiv swallows one double-click after a scroll, and ebene gates the
' activation path.
Imports iBSInfragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports System.Linq
Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ereignisprozeduren"
#Region "RKANZ"
#Region "KeyDown"
    Private Sub RKANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles RKANZ.KeyDown
        ' Reading ActiveCell.Column throws when no cell is active, and the Catch turns that into
        ' an early exit. An empty column key also compares equal to Nothing here, so the handler
        ' exits for it too.
        Try
            If RKANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try

        Select Case e.KeyValue
            Case Keys.Delete
                ' Delete is left unhandled so that the grid's own delete behaviour runs.
                e.Handled = False

            ' Up moves to the previous row but stays in the same column (TE01, TE08, ZSUM or ZDAT)
            ' and reopens edit mode. The checks are separate Ifs, but after the move the column
            ' key is unchanged, so at most one of them fires.
            Case Keys.Up
                If RKANZ.ActiveCell.Column.Key = "TE01" Then
                    RKANZ.PerformAction(UltraGridAction.PrevRow, True, True)
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("TE01")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If
                If RKANZ.ActiveCell.Column.Key = "TE08" Then
                    RKANZ.PerformAction(UltraGridAction.PrevRow, True, True)
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("TE08")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If
                If RKANZ.ActiveCell.Column.Key = "ZSUM" Then
                    RKANZ.PerformAction(UltraGridAction.PrevRow, True, True)
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("ZSUM")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If
                If RKANZ.ActiveCell.Column.Key = "ZDAT" Then
                    RKANZ.PerformAction(UltraGridAction.PrevRow, True, True)
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("ZDAT")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If

            ' Down moves to the next row only for TE01 and TE08. In ZSUM and ZDAT it alternates
            ' between those two cells of the same row instead. For example, Down in ZSUM lands in
            ' ZDAT, and the next Down goes back to ZSUM.
            Case Keys.Down
                If RKANZ.ActiveCell.Column.Key = "TE01" Then
                    RKANZ.PerformAction(UltraGridAction.NextRow, True, True)
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("TE01")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If
                If RKANZ.ActiveCell.Column.Key = "TE08" Then
                    RKANZ.PerformAction(UltraGridAction.NextRow, True, True)
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("TE08")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If
                If RKANZ.ActiveCell.Column.Key = "ZSUM" Then
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("ZDAT")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                ElseIf RKANZ.ActiveCell.Column.Key = "ZDAT" Then
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("ZSUM")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If

            ' Right and Left fall through with no action, so the grid's default navigation
            ' applies.
            Case Keys.Right

            Case Keys.Left

            ' Enter mirrors Down but also covers TE07. TE01, TE07 and TE08 step one row down in
            ' the same column, while ZSUM and ZDAT toggle within the row.
            Case Keys.Enter
                If RKANZ.ActiveCell.Column.Key = "TE01" Then
                    RKANZ.PerformAction(UltraGridAction.NextRow, True, True)
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("TE01")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                ElseIf RKANZ.ActiveCell.Column.Key = "TE07" Then
                    RKANZ.PerformAction(UltraGridAction.NextRow, True, True)
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("TE07")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                ElseIf RKANZ.ActiveCell.Column.Key = "TE08" Then
                    RKANZ.PerformAction(UltraGridAction.NextRow, True, True)
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("TE08")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                ElseIf RKANZ.ActiveCell.Column.Key = "ZSUM" Then
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("ZDAT")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                ElseIf RKANZ.ActiveCell.Column.Key = "ZDAT" Then
                    RKANZ.ActiveCell = RKANZ.ActiveRow.Cells("ZSUM")
                    RKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If

            ' Escape is routed to the F7 button's click handler.
            Case Keys.Escape
                F7.PerformClick()
                e.Handled = True

            Case Keys.End

            ' Space acts only in the MARK column; elsewhere the handler exits with e.Handled still
            ' False. It flips the flag and moves to the next row's MARK cell, so repeated presses
            ' mark consecutive rows. Unlike a click, Space does not change the row's Selected
            ' state.
            Case Keys.Space
                If RKANZ.ActiveCell.Column.Key <> "MARK" Then Exit Sub
                If RKANZ.ActiveRow.Cells("MARK").Value = True Then
                    RKANZ.ActiveRow.Cells("MARK").Value = False
                Else
                    RKANZ.ActiveRow.Cells("MARK").Value = True
                End If
                RKANZ.PerformAction(UltraGridAction.NextRow, False, False)
                RKANZ.ActiveRow.Cells("MARK").Activate()
                e.Handled = True
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Loads the row's invoice through L_ANZ_RK with the trimmed RENR. It stores the same number in
    ''' RNR_DoKlick before clicking F11, so the value is already set when that click is processed.
    ''' Any exception is swallowed silently.
    ''' </summary>
    Private Sub RKANZ_ClickCellButton(sender As Object, e As CellEventArgs) Handles RKANZ.ClickCellButton
        Try
            L_ANZ_RK(GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("RENR").Value).Trim)
            RNR_DoKlick = GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("RENR").Value).Trim
            F11.PerformClick()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RKANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles RKANZ.ClickCell
        ' KeineEvents is a one-shot switch: when set, this click is ignored and the flag is
        ' cleared, so only the next click is suppressed.
        If KeineEvents Then
            KeineEvents = False
        Else
            Try
                ' A click in MARK flips the flag and keeps the row's selection in step with it.
                If RKANZ.ActiveCell.Column.Key = "MARK" Then
                    If RKANZ.ActiveRow.Cells("MARK").Value = True Then
                        RKANZ.ActiveRow.Cells("MARK").Value = False
                        RKANZ.ActiveRow.Selected = False
                    Else
                        RKANZ.ActiveRow.Cells("MARK").Value = True
                        RKANZ.ActiveRow.Selected = True
                    End If
                    Exit Sub
                End If
            Catch ex As Exception
                Exit Sub
            End Try

            Try
                ' A click on RENR loads the invoice and, if ZEANZ is visible, fills only the first
                ' ZEANZ row whose RNR is blank. If no blank row exists, nothing is copied.
                If RKANZ.ActiveCell.Column.Key = "RENR" Then
                    L_ANZ_RK(GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("RENR").Value).Trim)
                    Try
                        If ZEANZ.Visible Then
                            For i As Integer = 0 To ZEANZ.Rows.Count - 1
                                If GL.GLModule.iBSStr(ZEANZ.Rows(i).Cells("RNR").Value).Trim = "" Then
                                    ZEANZ.Rows(i).Cells("RNR").Value = GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("RENR").Value).Trim
                                    ' ZSU and RSU both receive the gross RSUM, formatted with
                                    ' group separators and two decimals, and ZDA receives today's
                                    ' date.
                                    ZEANZ.Rows(i).Cells("ZSU").Value = GL.GLModule.iBSDec(RKANZ.ActiveRow.Cells("RSUM").Value).ToString("###,###,##0.00")
                                    ZEANZ.Rows(i).Cells("ZDA").Value = Today
                                    ZEANZ.Rows(i).Cells("AG1").Value = GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("AG01").Value).Trim
                                    ZEANZ.Rows(i).Cells("TE1").Value = GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("TE01").Value).Trim
                                    ZEANZ.Rows(i).Cells("RSU").Value = GL.GLModule.iBSDec(RKANZ.ActiveRow.Cells("RSUM").Value).ToString("###,###,##0.00")
                                    ZEANZ.Rows(i).Cells("UST").Value = GL.GLModule.iBSDec(RKANZ.ActiveRow.Cells("UST_").Value).ToString("##0.00")
                                    ' The net amount is the gross divided by (1 + UST_/100),
                                    ' rounded to two places with midpoint away from zero. For
                                    ' example, RSUM 119.00 at UST_ 19 gives 119 / 1.19 = 100.00,
                                    ' and 10.00 at 19 gives 8.4033… = 8.40. With UST_ 0 the net
                                    ' equals the gross.
                                    ZEANZ.Rows(i).Cells("NET").Value = Math.Round(GL.GLModule.iBSDec(RKANZ.ActiveRow.Cells("RSUM").Value) / (1 + GL.GLModule.iBSDec(RKANZ.ActiveRow.Cells("UST_").Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                                    Exit Sub
                                End If
                            Next
                        End If
                    Catch ex As Exception
                    End Try
                    ' Handling a RENR click always ends here, whether or not a ZEANZ row was
                    ' filled.
                    Exit Sub
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub RKANZ_MouseDown(sender As Object, e As MouseEventArgs) Handles RKANZ.MouseDown
    End Sub

    ''' <summary>
    ''' Scrolling sets this flag so that the next double-click is treated as part of the scroll
    ''' gesture.
    ''' </summary>
    Private Sub RKANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles RKANZ.AfterRowRegionScroll
        BAR_Global.ScrollenAktiv = True
    End Sub

    Private Sub RKANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles RKANZ.MouseDoubleClick
        ' The first double-click after a scroll only clears the flag and does nothing else.
        If BAR_Global.ScrollenAktiv Then
            BAR_Global.ScrollenAktiv = False
        Else
            Try
                If RKANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
            Catch ex As Exception
                Exit Sub
            End Try

            Dim jahr As Integer = 0
            Dim bkr As Integer = 0
            Dim teile As String()
            ' For type "R", DD_BKR holds two parts separated by a dot: for example, "7.3" gives
            ' jahr 7 and bkr 3. For other types both stay 0 in the query.
            If DD_TYP.Value = "R" Then
                teile = DD_BKR.Value.split("."c)
                jahr = GL.GLModule.iBSInt(teile(0))
                bkr = GL.GLModule.iBSInt(teile(1))
            End If

            Select Case RKANZ.ActiveCell.Column.Key
                Case "KZ__"
                    ' Only a row whose KZ__ is "D" is acted on. The matching KABRKO record is read
                    ' by firm, type, jahr, bkr and number, and KZ is set to "N" on the first hit.
                    ' That change is written back through daKABRKO, and the grid cell is updated
                    ' only when a record was found.
                    If GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("KZ__").Value).Trim = "D" Then
                        Dim renr As String = GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("RENR").Value).Trim
                        Dim cmd As New OdbcCommand
                        Try
                            cmd.Parameters.Clear()
                            cmd.Connection = cnnPGMKAIBS
                            cmd.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
                            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
                            cmd.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                            cmd.Parameters.Add("JAHR", OdbcType.Char).Value = jahr
                            cmd.Parameters.Add("BKR", OdbcType.Char).Value = bkr
                            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = renr
                            cmd.CommandType = CommandType.Text
                            daKABRKO.SelectCommand = cmd
                            dtKABRKO = New DataTable
                            daKABRKO.Fill(dtKABRKO)
                            If dtKABRKO.Rows.Count > 0 Then
                                dtKABRKO.Rows(0)("KZ") = "N"
                                daKABRKO.Update(dtKABRKO)
                                RKANZ.ActiveRow.Cells("KZ__").Value = "N"
                            End If
                        Catch ex As Exception
                            ' Failures are reported through a GL.Fehlermeldung built from the
                            ' current stack trace and the exception, and the grid cell keeps its
                            ' "D".
                            Dim fm As GL.Fehlermeldung
                            fm = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                            Exit Sub
                        End Try
                    End If
            End Select
        End If
    End Sub

    Private Sub RKANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles RKANZ.AfterRowActivate
        ' The check runs only while B_OP shows the LightSeaGreen colour and the row's BKRA differs
        ' from the selected DD_BKR. It then builds the T0–T5 texts and the B0 "OK" / B1 "switch"
        ' buttons in ASKText for the ASK dialog.
        If B_OP.BackColor = Color.LightSeaGreen And GL.GLModule.iBSStr(DD_BKR.Value).Trim <> GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("BKRA").Value).Trim Then
            ' The invoice number is captured before the dialog, because the switch branch reloads
            ' the grid through L_RK_LIST and the active row is lost.
            Dim renr As String = GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("RENR").Value).Trim
            Dim rechnung As String = GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("RENR").Value).Trim & " | " & GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("TE01").Value).Trim
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Rechnung '" & rechnung & "'")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "kann nicht angezeigt werden,da diese aus einem anderen Belegkreis (=" & RKANZ.ActiveRow.Cells("BKRA").Value & ") kommt!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "Aktueller Belegkreis = " & DD_BKR.Value)
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Umschalten auf: '" & RKANZ.ActiveRow.Cells("BKRA").Value & "'?")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
            ' DollarStatus is reset to 0 before ASK, so a value left from an earlier dialog cannot
            ' trigger either branch below.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            If BAR_Global.DollarStatus = 1 Then
                ' Status 1 keeps the current Belegkreis and moves activation to the first row
                ' whose BKRA equals DD_BKR, leaving the foreign row.
                For Each row As UltraGridRow In RKANZ.Rows
                    If DD_BKR.Value = row.Cells("BKRA").Value Then
                        row.Activated = True
                        row.Selected = True
                        Exit For
                    End If
                Next
            End If
            ' Status 2 clears SUEIN, switches DD_BKR to the row's Belegkreis and rebuilds the
            ' list. It then re-finds the remembered invoice by its trimmed number and activates
            ' it.
            If BAR_Global.DollarStatus = 2 Then
                SUEIN.Value = ""
                DD_BKR.Value = RKANZ.ActiveRow.Cells("BKRA").Value
                L_RK_LIST()
                For Each row As UltraGridRow In RKANZ.Rows
                    If GL.GLModule.iBSStr(row.Cells("RENR").Value).Trim = renr Then
                        row.Activated = True
                        row.Selected = True
                        Exit For
                    End If
                Next
            End If
        Else
            ' When the Belegkreis matches, a row is activated only outside ebene 4. ebene is set
            ' to 1 and L_SCHALTEN runs before the invoice is loaded; a row with a blank RENR is
            ' not loaded.
            If RKANZ.ActiveRow Is Nothing Then Exit Sub
            If ebene = 4 Then Exit Sub
            ebene = 1
            L_SCHALTEN()
            If GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("RENR").Value).Trim = "" Then
                Exit Sub
            End If
            L_ANZ_RK(GL.GLModule.iBSStr(RKANZ.ActiveRow.Cells("RENR").Value))
        End If
    End Sub
#End Region
#End Region

End Class
