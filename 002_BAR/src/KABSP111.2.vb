' Loads the price rows of table KABPRI for the current firm and project into the grid SPEIN,
' writes the edited grid back, and handles editing, key navigation and row marking in the grid.
' CB_SUB picks the working range: numbers 500 to 999 when checked, 0 to 499 otherwise, and
' loading, deleting and renumbering all follow that choice. Saving calls L_LOE_SP to delete the
' range, inserts each kept grid row through dtKABPRI and daKABPRI, and then calls L_ANZ to reload.
' Because L_SPEICHERN builds new rows with dtKABPRI.NewRow, L_ANZ must have filled dtKABPRI with
' the table's columns before a save.
Option Explicit On
Imports System.Data.Odbc
Imports GL
Partial Class KABSP111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Rebuilds the grid from the database. It first detaches the data source and clears value
    ''' lists, then fills dtKABPRI and copies values cell by cell into grid rows by index. The grid
    ''' must therefore already have rows at those indexes.
    ''' </summary>
    Private Sub L_ANZ()
        SPEIN.DataSource = Nothing
        SPEIN.DisplayLayout.ValueLists.Clear()

        L_SPINI()
        Dim datCommand As New OdbcCommand
        Try

            'Daten aufbereiten
            datCommand.Parameters.Clear()
            datCommand.Connection = cnnPGMKAIBS
            ' Any other sort state also orders by bidder, so ABSOLUT order applies only when
            ' tsm_SORT_ASU is checked.
            If tsm_SORT_BIE.Checked = True Then
                datCommand.CommandText = "" & _
                "SELECT * FROM KABPRI " & _
                "WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER >= ? AND NUMMER <= ?) " & _
                "ORDER BY BIETER ASC"
            ElseIf tsm_SORT_ASU.Checked = True Then
                datCommand.CommandText = "" & _
                "SELECT * FROM KABPRI " & _
                "WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER >= ? AND NUMMER <= ?) " & _
                "ORDER BY ABSOLUT ASC"
            Else
                datCommand.CommandText = "" & _
                "SELECT * FROM KABPRI " & _
                "WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER >= ? AND NUMMER <= ?) " & _
                "ORDER BY BIETER ASC"
            End If

            ' ODBC binds the ? markers by position, not by name, so these four parameters must be
            ' added in the order of the WHERE clause. That is why the two NUMMER entries may share
            ' a name: the first is the lower bound and the second the upper.
            datCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            datCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_AKT
            If CB_SUB.Checked = True Then
                datCommand.Parameters.Add("NUMMER", OdbcType.Int).Value = 500
                datCommand.Parameters.Add("NUMMER", OdbcType.Int).Value = 999
            Else
                datCommand.Parameters.Add("NUMMER", OdbcType.Int).Value = 0
                datCommand.Parameters.Add("NUMMER", OdbcType.Int).Value = 499
            End If
            datCommand.CommandType = CommandType.Text
            'Die Daten zuweisen
            daKABPRI.SelectCommand = datCommand
            dtKABPRI = New DataTable
            daKABPRI.Fill(dtKABPRI)
            ' With no rows the method returns before L_PB_ANZ runs, and the grid keeps the state
            ' L_SPINI left.
            If dtKABPRI.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            ' A failed query is passed to GL.Fehlermeldung and the method returns, so no grid
            ' cells are written.
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If datCommand IsNot Nothing Then
                datCommand.Dispose()
            End If
        End Try

        L_PB_ANZ("EIN", dtKABPRI.Rows.Count)

        ' Finds the lowest nonzero ABSOLUT as the base for the PRO column. Zero rows are skipped,
        ' so an unpriced bidder never becomes the base. Example: ABSOLUT values 0, 120000 and
        ' 100000 give MinAb = 100000. If every row is zero, MinAb keeps its start value.
        Dim MinAb As Decimal = 9999999999D
        Dim GesAbs As Decimal = 0
        For ZZ As Integer = 0 To dtKABPRI.Rows.Count - 1
            GesAbs = iBSDec(dtKABPRI.Rows(ZZ).Item("ABSOLUT"))
            If GesAbs = 0 Then Continue For

            If GesAbs < MinAb Then
                MinAb = GesAbs
            End If

        Next


        ' CNTR is the next grid row to fill. It only advances when a row passes the number filter,
        ' so grid rows stay packed even when database rows are skipped.
        Dim CNTR As Integer = 0


        For ZZ1 As Integer = 0 To dtKABPRI.Rows.Count - 1
            If CB_SUB.Checked = True Then
                ' Only numbers above 500 are copied in the side-offer range. This matches L_LOE_SP
                ' and L_SPEICHERN, which delete above 500 and number new rows from 501.
                If iBsInt(dtKABPRI.Rows(ZZ1).Item("NUMMER")) > 500 Then
                    Me.SPEIN.Rows(CNTR).Cells("BIE").Value = iBSStr(dtKABPRI.Rows(ZZ1).Item("BIETER")).Trim
                    Me.SPEIN.Rows(CNTR).Cells("SUM").Value = iBSDec(dtKABPRI.Rows(ZZ1).Item("AN_SUMME")).ToString("###,###,##0.00")
                    Me.SPEIN.Rows(CNTR).Cells("ABP").Value = iBSDec(dtKABPRI.Rows(ZZ1).Item("ABGEBOT_PR")).ToString("##0.00")
                    ' For side offers NEU is taken as stored in ABSOLUT and is not recalculated
                    ' here.
                    Me.SPEIN.Rows(CNTR).Cells("NEU").Value = iBSDec(dtKABPRI.Rows(ZZ1).Item("ABSOLUT")).ToString("###,###,##0.00")
                    Me.SPEIN.Rows(CNTR).Cells("KOM").Value = iBSStr(dtKABPRI.Rows(ZZ1).Item("KOMMENTAR")).Trim
                    Me.SPEIN.Rows(CNTR).Cells("WIV").Value = dtKABPRI.Rows(ZZ1).Item("WIVO")
                    Me.SPEIN.Rows(CNTR).Cells("BNR").Value = iBsInt(dtKABPRI.Rows(ZZ1).Item("ADRESSE"))
                    Me.SPEIN.Rows(CNTR).Cells("NA_").Value = iBSDec(dtKABPRI.Rows(ZZ1).Item("AB_SUMME")).ToString("###,###,##0.00")
                    If Me.SPEIN.Rows(ZZ1).Cells("NA_").Value = "0,00" Then
                        Me.SPEIN.Rows(ZZ1).Cells("NA_").Value = ""
                    End If
                    If MinAb = 0 Then
                        Me.SPEIN.Rows(CNTR).Cells("PRO").Value = "0,00"
                    Else
                        ' PRO is the percentage above the cheapest bid, worked out from the NEU
                        ' cell just written. Example: NEU 110000 and MinAb 100000 give 110000 *
                        ' 100 / 100000 - 100 = 10.00.
                        Me.SPEIN.Rows(CNTR).Cells("PRO").Value = (Math.Round((((iBSDec(Me.SPEIN.Rows(CNTR).Cells("NEU").Value) * 100) / MinAb) - 100), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                    End If

                    CNTR = CNTR + 1
                End If

            Else
                ' Any exception while filling a main-offer row ends the loop, so the rows already
                ' written stay and the rest are left out.
                Try


                    If iBsInt(dtKABPRI.Rows(ZZ1).Item("NUMMER")) < 500 Then
                        Me.SPEIN.Rows(CNTR).Cells("BIE").Value = iBSStr(dtKABPRI.Rows(ZZ1).Item("BIETER")).Trim
                        Me.SPEIN.Rows(CNTR).Cells("SUM").Value = iBSDec(dtKABPRI.Rows(ZZ1).Item("AN_SUMME")).ToString("###,###,##0.00")
                        Me.SPEIN.Rows(CNTR).Cells("ABP").Value = iBSDec(dtKABPRI.Rows(ZZ1).Item("ABGEBOT_PR")).ToString("##0.00")
                        ' NEU is the offer sum minus the percentage reduction, rounded to two
                        ' places with midpoints away from zero. Example: AN_SUMME 200000 and
                        ' ABGEBOT_PR 5 give 200000 - 10000 = 190000.00.
                        Me.SPEIN.Rows(CNTR).Cells("NEU").Value = Math.Round((iBSDec(dtKABPRI.Rows(ZZ1).Item("AN_SUMME")) - ((iBSDec(dtKABPRI.Rows(ZZ1).Item("AN_SUMME")) * iBSDec(dtKABPRI.Rows(ZZ1).Item("ABGEBOT_PR"))) / 100)), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Me.SPEIN.Rows(CNTR).Cells("KOM").Value = iBSStr(dtKABPRI.Rows(ZZ1).Item("KOMMENTAR")).Trim
                        Me.SPEIN.Rows(CNTR).Cells("WIV").Value = dtKABPRI.Rows(ZZ1).Item("WIVO")
                        Me.SPEIN.Rows(CNTR).Cells("BNR").Value = iBsInt(dtKABPRI.Rows(ZZ1).Item("ADRESSE"))
                        Me.SPEIN.Rows(CNTR).Cells("NA_").Value = iBSDec(dtKABPRI.Rows(ZZ1).Item("AB_SUMME")).ToString("###,###,##0.00")
                        If Me.SPEIN.Rows(ZZ1).Cells("NA_").Value = "0,00" Then
                            Me.SPEIN.Rows(ZZ1).Cells("NA_").Value = ""
                        End If

                        CNTR = CNTR + 1
                    End If

                Catch
                    Exit For
                End Try
            End If

        Next

        ' L_PB_ANZ is called with "EIN" and the row count before the loops and with "AUS" and 0
        ' after them.
        L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' Replaces every stored row of the current range with the grid's contents. Because the whole
    ''' range is deleted before anything is inserted, a grid row that is skipped here is gone from
    ''' the table after the save.
    ''' </summary>
    Public Sub L_SPEICHERN()
        iBS_SetStatusText("Speichern der Bieter aktiv...")
        Me.Refresh()
        Dim nummer As Integer = 0
        Dim ANZ_MNR As Integer = 0

        ' The counter starts at the range's base and is raised before each insert. Side offers are
        ' therefore numbered from 501 and main offers from 1.
        If CB_SUB.Checked = True Then
            nummer = 500
        End If


        Dim datRow As DataRow
        Dim wiv As String
        Try
            ' An error from the delete goes to the outer Catch, which reports it and returns
            ' before any insert or reload.
            L_LOE_SP()
            For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In SPEIN.Rows
                ' Rows with no bidder name and rows marked in MAR are skipped. Marking a row and
                ' saving therefore removes it from the table.
                If Row.Cells("BIE").Value = "" Or Row.Cells("MAR").Value = True Then
                    Continue For
                End If

                If Row.Activated = True Then
                    Row.Activated = False
                Else
                    Row.Activated = True
                End If
                Try

                    iBS_SetStatusText("Speichern '" & Row.Cells("BIE").Value & "' aktiv...")
                    Me.Refresh()
                    datRow = dtKABPRI.NewRow
                    nummer = nummer + 1
                    datRow("FIRMA") = BAR_Global.PR_FIRMA
                    datRow("PROJEKT") = BAR_Global.PROJEKT_AKT
                    datRow("NUMMER") = nummer
                    datRow("BIETER") = Row.Cells("BIE").Value
                    datRow("ADRESSE") = iBsInt(Row.Cells("BNR").Value)
                    datRow("KOMMENTAR") = Row.Cells("KOM").Value
                    datRow("AN_SUMME") = iBSDec(Row.Cells("SUM").Value)
                    datRow("ABGEBOT_PR") = iBSDec(Row.Cells("ABP").Value)
                    datRow("AB_SUMME") = iBSDec(Row.Cells("NA_").Value)
                    ' ABSOLUT is stored with the same formula L_ANZ uses for NEU. Example: SUM
                    ' 1000.05 and ABP 10 give 1000.05 - 100.005 = 900.045, which rounds to 900.05.
                    datRow("ABSOLUT") = Math.Round((iBSDec(Row.Cells("SUM").Value) - ((iBSDec(Row.Cells("SUM").Value) * iBSDec(Row.Cells("ABP").Value)) / 100)), 2, MidpointRounding.AwayFromZero)

                    Try 'Wiedervorlage - weil Test Leer
                        ' A non-empty value is cut to its first ten characters. If it is shorter,
                        ' Substring throws, the empty Catch leaves WIVO unassigned, and the row is
                        ' still added and saved.
                        If iBSStr(Row.Cells("WIV").Value) = "" Then
                            datRow("WIVO") = ""
                        Else
                            wiv = Row.Cells("WIV").Value
                            datRow("WIVO") = wiv.Substring(0, 10)
                        End If
                    Catch ex As Exception

                    End Try


                    dtKABPRI.Rows.Add(datRow)
                    ' Each row is written to the database right after it is added. If one insert
                    ' fails, the error is shown, that row is dropped and the later rows are still
                    ' written.
                    daKABPRI.Update(dtKABPRI)
                    ' ANZ_MNR counts only rows whose update returned without an exception. The
                    ' message below depends on this count.
                    ANZ_MNR = ANZ_MNR + 1
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim FM As New GL.Fehlermeldung(st, ex, False, "")
                    ' Removing the failed row keeps it out of dtKABPRI, so the next Update call
                    ' does not try to insert it again.
                    If datRow IsNot Nothing AndAlso datRow.RowState = DataRowState.Added Then
                        dtKABPRI.Rows.Remove(datRow)
                    End If
                Finally

                End Try
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try


        ' With nothing saved, a message is shown. In both cases the grid is reloaded to show the
        ' stored rows, new numbers and recalculated values.
        If ANZ_MNR = 0 Then
            ' ASKText is reset first so no items from an earlier prompt remain. Only T0 and B0 get
            ' text and the other slots are set empty. DollarStatus is set to 0 before BAR_Subs.ASK
            ' is called.
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Nichts zum Speichern gefunden!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            L_ANZ()
        Else


            iBS_SetStatusText("")
            Me.Refresh()
            L_ANZ()

        End If
    End Sub

    ''' <summary>
    ''' Exceptions are rethrown to L_SPEICHERN. The command is disposed in Finally on both success
    ''' and failure.
    ''' </summary>
    Private Sub L_LOE_SP()
        Dim Oap As New OdbcCommand
        ' Deletes only the range being edited, so saving main offers leaves side offers untouched
        ' and the other way round. Errors are passed on to the caller.
        If CB_SUB.Checked = True Then
            Try
                Oap.Connection = cnnPGMKAIBS
                Oap.Parameters.Clear()
                Oap.CommandText = "" & _
                "DELETE FROM KABPRI " & _
                "WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER > 500"
                Oap.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                Oap.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_AKT
                Oap.CommandType = CommandType.Text
                ' Deleting zero rows is not an error, because a range may have been empty. The
                ' method ends here either way.
                If Oap.ExecuteNonQuery = 0 Then
                    Exit Sub
                End If
            Catch ex As Exception
                Throw
            Finally
                If Oap IsNot Nothing Then
                    Oap.Dispose()
                End If
            End Try
            ' This return keeps the main-offer delete below from also running when the side-offer
            ' range is active.
            Exit Sub
        End If
        Try
            Oap.Connection = cnnPGMKAIBS
            Oap.Parameters.Clear()
            Oap.CommandText = "" & _
            "DELETE FROM KABPRI " & _
            "WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER < 500"
            Oap.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            Oap.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_AKT
            Oap.CommandType = CommandType.Text
            If Oap.ExecuteNonQuery = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Throw
        Finally
            If Oap IsNot Nothing Then
                Oap.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When KeineEvents is set, the handler does nothing. Otherwise it only checks the active cell,
    ''' and it also returns when no cell is active, since reading its key then throws.
    ''' </summary>
    Private Sub SPEIN_AfterExitEditMode(sender As Object, e As EventArgs) Handles SPEIN.AfterExitEditMode
        If KeineEvents = True Then Exit Sub
        Try
            If Me.SPEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Sets a status text for the column just entered and puts the cell straight into edit mode.
    ''' Columns not listed, such as MAR, are activated without entering edit mode.
    ''' </summary>
    Private Sub SPEIN_AfterCellActivate(sender As Object, e As EventArgs) Handles SPEIN.AfterCellActivate
        If KeineEvents = True Then Exit Sub
        Try
            If Me.SPEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally
        End Try

        Select Case SPEIN.ActiveCell.Column.Key
            Case "BIE"
                iBS_SetStatusText("Bietername")
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

            Case "SUM"
                iBS_SetStatusText("Angebotssumme")
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

            Case "ABP"
                iBS_SetStatusText("Abgebot in %")
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

            Case "NA_"
                iBS_SetStatusText("Nebenangebot")
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

            Case "WIV"
                iBS_SetStatusText("Wiedervorlagedatum")
                ' The WIV cell of the active row is given UDT_BDA as its editor before editing
                ' starts.
                SPEIN.DisplayLayout.ActiveRow.Cells("WIV").EditorComponent = UDT_BDA
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

            Case "KOM"
                iBS_SetStatusText("Kommentar")
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)


        End Select
    End Sub

    ''' <summary>
    ''' Keys that set Handled to True replace the grid's own handling. Listed keys with an empty
    ''' Case, and keys not listed, fall through with Handled left False.
    ''' </summary>
    Private Sub SPEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SPEIN.KeyDown
        Try
            If SPEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally
        End Try

        ' Up, Down and Enter move one cell and reopen edit mode. Enter moves down like the Down
        ' key.
        Select Case e.KeyValue

            Case Keys.Delete
                e.Handled = False
            Case Keys.Up
                Me.SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, True, True)
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Down
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
                ' Page keys move one row and always land on the bidder column, whichever column
                ' was active.
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                SPEIN.ActiveRow.Cells("BIE").Activated = True
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.PageUp
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                SPEIN.ActiveRow.Cells("BIE").Activated = True
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Enter
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Escape
                ' Escape closes the whole form, so any unsaved grid edits are not written.
                Me.Close()
                e.Handled = True
            Case Keys.End
            Case Keys.Space
                ' Space toggles the mark only in the MAR column and then moves to the next row, so
                ' a run of rows can be marked key by key. In other columns Space keeps its normal
                ' behaviour.
                If SPEIN.ActiveCell.Column.Key = "MAR" Then

                    If Me.SPEIN.ActiveRow.Cells("MAR").Value = True Then
                        Me.SPEIN.ActiveRow.Cells("MAR").Value = False
                    Else
                        Me.SPEIN.ActiveRow.Cells("MAR").Value = True
                    End If
                    SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                    e.Handled = True
                End If
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Home

        End Select


    End Sub

    Private Sub SPEIN_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs)
        nichts_machen = True
    End Sub

    ''' <summary>
    ''' Clicking a MAR cell toggles the mark and keeps the row's selection and colour in step with
    ''' it. Marked rows turn Aqua, and unmarked rows get BAR_Global.POANZ_FARBE_H1. L_SPEICHERN
    ''' skips marked rows.
    ''' </summary>
    Private Sub SPEIN_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles SPEIN.ClickCell
        ' While StartMerker is set, clicks are ignored. A click with no active row also does
        ' nothing.
        If StartMerker = True Then Exit Sub
        If SPEIN.ActiveRow Is Nothing Then Exit Sub
        If SPEIN.ActiveCell.Column.Key <> "MAR" Then Exit Sub
        'Wenn es die Marke "setzen" war
        If Me.SPEIN.ActiveRow.Cells("MAR").Value = True Then
            Me.SPEIN.ActiveRow.Cells("MAR").Value = False
            Me.SPEIN.ActiveRow.Selected = False
            Me.SPEIN.ActiveRow.Appearance.BackColor = BAR_Global.POANZ_FARBE_H1
        Else


            Me.SPEIN.ActiveRow.Cells("MAR").Value = True
            Me.SPEIN.ActiveRow.Selected = True
            Me.SPEIN.ActiveRow.Appearance.BackColor = Color.Aqua
        End If
    End Sub

End Class
