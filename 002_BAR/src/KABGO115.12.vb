' Links a project's positions (OZ) with trades, using the tables KABPOS, KABGOZ and KASGEW over
' the ODBC connection cnnPGMKAIBS, always filtered by PR_FIRMA and PROJEKT_NR. L_HOLE_SG fills the
' SGANZ trade grid and drives the progress bar through L_PB_ANZ. Clicking a trade then does one of
' two things. In single-assignment mode it toggles a KABGOZ link between that trade and the first
' marked OZANZ position. Otherwise it makes that trade the global current one and calls L_HOLE_GO.
' The adapters daKABPOS, daKABGOZ and daKASGEW and their tables are form-level state, so each
' query reassigns them and overwrites the previous command and data.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Drawing.SystemIcons
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Excel
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinTabbedMdi
Imports Infragistics.Win.UltraWinToolbars.Tools
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Shared.Styles
Imports GL


Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Returns its results only through the ByRef parameters. A missing position yields a notice in
    ''' _tex and empty _lvm and _dim. In that case and on an exception, _doz, _stu and _poa are left
    ''' as they were.
    ''' </summary>
    Private Sub L_LESE_OZ(ByRef _oz_ As String, _
                          ByRef _doz As String, _
                          ByRef _lvm As String, _
                          ByRef _dim As String, _
                          ByRef _tex As String, _
                          ByRef _stu As String, _
                          ByRef _poa As String)
        Dim cmm As New OdbcCommand
        cmm.Parameters.Clear()
        Try
            cmm.Connection = cnnPGMKAIBS
            cmm.CommandText = "SELECT * FROM KABPOS " & _
                                      "WHERE FIRMA = ? AND " & _
                                            "PROJEKT = ? AND " & _
                                            "OZ = ?"
            cmm.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmm.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmm.Parameters.Add("OZ", OdbcType.Char).Value = _oz_
            cmm.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmm
            ' A fresh table is created each time, so Rows(0) is always the row just read for this
            ' OZ.
            dtKABPOS = New DataTable : daKABPOS.Fill(dtKABPOS)
            If dtKABPOS.Rows.Count = 0 Then
                _tex = "Die Position ist nicht mehr vorhanden!"
                _lvm = ""
                _dim = ""
                Exit Sub
            Else
                ' The raw OZ, the G_ OZ globals and _doz are handed to KAS113.KAS113_LSHIFT. _stu
                ' below is built from G_ST5 down to G_ST1 only after this call.
                Call KAS113.KAS113_LSHIFT(dtKABPOS.Rows(0).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _doz)
                ' The quantity is formatted with three decimals and group separators, so 1234.5
                ' becomes "1,234.500" in a culture that uses commas for grouping.
                _lvm = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000")
                _dim = iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim
                _tex = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim
                _stu = G_ST5 & G_ST4 & G_ST3 & G_ST2 & G_ST1
            End If
        Catch myException As Exception
            Dim stTrace As New StackTrace()
            ' The error is reported through GL.Fehlermeldung, and the method returns before the
            ' POSART lookup below. That lookup would otherwise read a row that may not exist.
            Dim FEM1 As GL.Fehlermeldung = New GL.Fehlermeldung(stTrace, myException, False, "")
            Exit Sub
        Finally
            If Not cmm Is Nothing Then cmm.Dispose()
        End Try
        ' Selecting the POSART value in PART makes its active row carry the type flags read next.
        PART.Value = iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim
        ' The flags are checked in a fixed priority. NEP wins over NURTEXT, and NURTEXT wins over
        ' FIKTIV. If none is set, _poa is an empty string.
        If iBSBool(PART.ActiveRow.Cells("NEP").Value) Then
            _poa = "***NEP"
        ElseIf iBSBool(PART.ActiveRow.Cells("NURTEXT").Value) Then
            _poa = "Text"
        ElseIf iBSBool(PART.ActiveRow.Cells("FIKTIV").Value) Then
            _poa = "Fiktiv"
        Else
            _poa = ""
        End If
    End Sub
    ''' <summary>
    ''' Collects every trade linked to the position with SUB = 0 into one string, joined by "·" in
    ''' GEWERK order. For example, the rows "100" and "220" give "100·220". No rows, or an error
    ''' before the first row, leaves "".
    ''' </summary>
    Private Sub L_LESE_PG(ByRef _oz As String, _
                          ByRef _ozgw As String)
        _ozgw = ""
        Dim cmm As New OdbcCommand
        Try
            cmm.Connection = cnnPGMKAIBS
            cmm.CommandText = "SELECT GEWERK FROM KABGOZ " & _
                                       "WHERE FIRMA = ? AND " & _
                                             "PROJEKT = ? AND " & _
                                             "OZ = ? AND " & _
                                             "SUB = ? " & _
                           "ORDER BY GEWERK"
            cmm.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmm.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmm.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            cmm.Parameters.Add("SUB", OdbcType.Int).Value = 0
            cmm.CommandType = CommandType.Text
            ' This replaces the shared daKABGOZ command and dtKABGOZ table, which SGANZ_ClickCell
            ' also uses.
            daKABGOZ.SelectCommand = cmm
            dtKABGOZ = New DataTable : daKABGOZ.Fill(dtKABGOZ)
            If dtKABGOZ.Rows.Count = 0 Then Exit Sub
            For i = 0 To dtKABGOZ.Rows.Count - 1
                If _ozgw = "" Then
                    _ozgw = iBSStr(dtKABGOZ.Rows(i).Item("GEWERK")).Trim
                Else
                    _ozgw = _ozgw & "·" & iBSStr(dtKABGOZ.Rows(i).Item("GEWERK")).Trim
                End If
            Next i
        Catch myException As Exception
            Dim stTrace As New StackTrace()
            Dim FEM1 As GL.Fehlermeldung = New GL.Fehlermeldung(stTrace, myException, False, "")
        Finally
            If Not cmm Is Nothing Then cmm.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' ART "AUS" hides the bar and clears the status text. Any other value resets, sizes, scales
    ''' and styles the bar for about V_MAX steps.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, _
                         ByVal V_MAX As Integer)
        If ART = "AUS" Then
            Me.UPB.Hide()
            iBS_SetStatusText("")
        Else
            UPB.Value = 0
            ' The bar takes the width of Panel1 left after the widths of F1, F2, F4, F7, F8 and
            ' F12 are subtracted.
            UPB.Width = Panel1.Width - _
                        F1.Width - _
                        F2.Width - _
                        F4.Width - _
                        F7.Width - _
                        F8.Width - _
                        F12.Width
            UPB.Show()
            ' Counts under 50 are kept as they are. Larger counts are divided by a band-dependent
            ' factor, minus 1, rounded away from zero. For example, 75 gives 75/10-1 = 6.5, so 7.
            ' 250 gives 4, 1500 gives 7 and 12000 gives 11.
            If V_MAX < 50 Then
                'Nichts
            ElseIf V_MAX < 100 Then
                V_MAX = Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 500 Then
                V_MAX = Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 1000 Then
                V_MAX = Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 2000 Then
                V_MAX = Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 3000 Then
                V_MAX = Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 4000 Then
                V_MAX = Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 5000 Then
                V_MAX = Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero)
            Else
                V_MAX = Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero)
            End If
            ' Step stays 1 while Maximum is the reduced value, so for larger lists the bar reaches
            ' its maximum before every row has called PerformStep.
            UPB.Maximum = V_MAX
            ' UPB_WiN keeps the themed look. Otherwise the theme is made transparent and the
            ' colours UPB_FARBE_V and UPB_FARBE_H are used.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the trade grid SGANZ from KASGEW entries of type "P" for GW_FIRMA, ordered by BEZ1.
    ''' Every row's MAR flag starts as False.
    ''' </summary>
    Private Sub L_HOLE_SG()
        Dim SGANZdt As New System.Data.DataTable : Dim SGANZcmm As New OdbcCommand
        Dim SGANZRow As DataRow
        Try
            SGANZcmm.Connection = cnnPGMKAIBS
            SGANZcmm.CommandText = "SELECT * FROM KASGEW " & _
                                          "WHERE FIRMA = ? AND " & _
                                                "TYP =   ? " & _
                                   "ORDER BY BEZ1"
            SGANZcmm.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            SGANZcmm.Parameters.Add("TYP", OdbcType.Char).Value = "P"
            SGANZcmm.CommandType = CommandType.Text
            daKASGEW.SelectCommand = SGANZcmm
            dtKASGEW = New DataTable : daKASGEW.Fill(dtKASGEW)
            If dtKASGEW.Rows.Count = 0 Then
                ' The message for ASK is assembled as keyed items. T0 to T5 are text lines and B0
                ' to B5 are button captions, and only B0 is used here.
                ASKText = "" : PutItemID(ASKText, "T0", "Es sind keine Gewerke vorhanden!")
                PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "F")
                ' With no trades the dialog is shown and L_ENDE is called. Exit Sub then skips
                ' binding the grid; the Finally block still disposes the command.
                DollarStatus = 0 : ASK() : L_ENDE() : Exit Sub
            End If
            ' The bar is sized by the number of rows read, before the loop that steps it once per
            ' row.
            L_PB_ANZ("EIN", dtKASGEW.Rows.Count)
            SGANZdt.Columns.Add("GNR", Type.GetType("System.String"))
            SGANZdt.Columns.Add("BEZ", Type.GetType("System.String"))
            SGANZdt.Columns.Add("B01", Type.GetType("System.String"))
            SGANZdt.Columns.Add("B02", Type.GetType("System.String"))
            SGANZdt.Columns.Add("B03", Type.GetType("System.String"))
            SGANZdt.Columns.Add("B04", Type.GetType("System.String"))
            SGANZdt.Columns.Add("B05", Type.GetType("System.String"))
            SGANZdt.Columns.Add("B06", Type.GetType("System.String"))
            SGANZdt.Columns.Add("B07", Type.GetType("System.String"))
            SGANZdt.Columns.Add("B08", Type.GetType("System.String"))
            SGANZdt.Columns.Add("B09", Type.GetType("System.String"))
            SGANZdt.Columns.Add("B10", Type.GetType("System.String"))
            SGANZdt.Columns.Add("MAR", Type.GetType("System.Boolean"))
            For Each SGANZRow In dtKASGEW.Rows
                UPB.PerformStep()
                ' SUB01 to SUB10 pass through iBSInt but are stored in the string columns B01 to
                ' B10.
                SGANZdt.Rows.Add(iBSStr(SGANZRow("NUMMER")).Trim, iBSStr(SGANZRow("BEZ1")).Trim, iBSInt(SGANZRow("SUB01")), _
                               iBSInt(SGANZRow("SUB02")), iBSInt(SGANZRow("SUB03")), iBSInt(SGANZRow("SUB04")), iBSInt(SGANZRow("SUB05")), _
                               iBSInt(SGANZRow("SUB06")), iBSInt(SGANZRow("SUB07")), iBSInt(SGANZRow("SUB08")), _
                               iBSInt(SGANZRow("SUB09")), iBSInt(SGANZRow("SUB10")), False)
            Next SGANZRow
        Catch myException As Exception
            Dim stTrace As New StackTrace()
            Dim FEM1 As GL.Fehlermeldung = New GL.Fehlermeldung(stTrace, myException, False, "")
        Finally
            If Not SGANZcmm Is Nothing Then SGANZcmm.Dispose()
        End Try
        ' Clearing DataSource first forces SGANZ to rebind to the new table. If an exception
        ' occurred, whatever rows were built so far are still shown.
        SGANZ.DataSource = Nothing
        SGANZ.DataSource = SGANZdt : SGANZ.Show() : L_PB_ANZ("AUS", 0)
    End Sub

    ''' <summary>
    ''' Sets the form-level flag nichts_machen, as the expand and collapse handlers below also do.
    ''' </summary>
    Private Sub SGANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As RowScrollRegionEventArgs) Handles SGANZ.AfterRowRegionScroll
        nichts_machen = True
    End Sub
    Private Sub SGANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As RowEventArgs) Handles SGANZ.AfterRowExpanded
        nichts_machen = True
    End Sub
    Private Sub SGANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles SGANZ.AfterRowCollapsed
        nichts_machen = True
    End Sub
    Private Sub SGANZ_ClickCell(ByVal sender As Object, ByVal e As ClickCellEventArgs) Handles SGANZ.ClickCell
        Dim oz As String = ""
        Dim pg As String = ""
        Dim NewAktRow As DataRow
        If SGANZ.ActiveRow Is Nothing Then Exit Sub
        ' With tsm_EIZ checked, a click toggles the link between this trade and a marked position.
        ' Otherwise it selects the trade as the current one.
        If tsm_EIZ.Checked = True Then
            ' Only the first position with MARK set is processed. The method exits at the end of
            ' that iteration.
            For Each ozrow As UltraGridRow In OZANZ.Rows
                If ozrow.Cells("MARK").Value = True Then
                    oz = ozrow.Cells("OZ__").Value
                    If oz = "" Then Exit Sub
                    ' MAR and the row selection are toggled before the database is checked. The
                    ' stored link itself is toggled below by existence, not by this flag.
                    If SGANZ.ActiveRow.Cells("MAR").Value = True Then
                        SGANZ.ActiveRow.Cells("MAR").Value = False
                        SGANZ.ActiveRow.Selected = False
                    Else
                        SGANZ.ActiveRow.Cells("MAR").Value = True
                        SGANZ.ActiveRow.Selected = True
                    End If
                    pg = iBSStr(SGANZ.ActiveRow.Cells("GNR").Value).Trim
                    'KABGOZ auslesen und löschen, wenn Treffer und Einträge verwalten
                    Dim cmm As New OdbcCommand
                    cmm.Parameters.Clear()
                    Try
                        cmm.Connection = cnnPGMKAIBS
                        cmm.CommandText = "SELECT * FROM KABGOZ " & _
                                          "WHERE FIRMA = ? AND " & _
                                                "PROJEKT = ? AND " & _
                                                "GEWERK = ? AND " & _
                                                "OZ = ?"
                        cmm.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmm.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        cmm.Parameters.Add("GEWERK", OdbcType.Char).Value = pg
                        cmm.Parameters.Add("OZ", OdbcType.Char).Value = oz
                        cmm.CommandType = CommandType.Text
                        daKABGOZ.SelectCommand = cmm
                        ' The previous table is emptied and replaced, so Fill returns only the
                        ' links for this trade and position.
                        dtKABGOZ.Clear() : dtKABGOZ = New DataTable : daKABGOZ.Fill(dtKABGOZ)
                        ' No link exists yet, so one is added with SUB = 0 through
                        ' daKABGOZ.Update. Its trade is appended to the position's GEWA display
                        ' with the "·" separator.
                        If dtKABGOZ.Rows.Count = 0 Then
                            Try
                                NewAktRow = dtKABGOZ.NewRow
                                NewAktRow.Item("FIRMA") = PR_FIRMA
                                NewAktRow.Item("PROJEKT") = PROJEKT_NR
                                NewAktRow.Item("GEWERK") = pg
                                NewAktRow.Item("OZ") = oz
                                NewAktRow.Item("SUB") = 0
                                dtKABGOZ.Rows.Add(NewAktRow)
                                daKABGOZ.Update(dtKABGOZ)
                            Catch myException As Exception
                                Dim stTrace As New StackTrace()
                                Dim FEM1 As GL.Fehlermeldung = New GL.Fehlermeldung(stTrace, myException, False, "")
                                Exit Sub
                            Finally
                            End Try
                            If ozrow.Cells("GEWA").Value = "" Then
                                ozrow.Cells("GEWA").Value = pg
                            Else
                                ozrow.Cells("GEWA").Value = ozrow.Cells("GEWA").Value & "·" & pg
                            End If
                        Else
                            ' The command used for the lookup is reused for the DELETE, which
                            ' removes matching links of any SUB value.
                            cmm.Connection = cnnPGMKAIBS
                            cmm.Parameters.Clear()
                            cmm.CommandText = "DELETE FROM KABGOZ " & _
                                              "WHERE FIRMA = ? AND " & _
                                                    "PROJEKT = ? AND " & _
                                                    "GEWERK = ? AND " & _
                                                    "OZ = ?"
                            cmm.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            cmm.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            cmm.Parameters.Add("GEWERK", OdbcType.Char).Value = pg
                            cmm.Parameters.Add("OZ", OdbcType.Char).Value = oz
                            cmm.CommandType = CommandType.Text
                            cmm.ExecuteNonQuery()
                            ' GEWA is rebuilt from the database through L_LESE_PG, which lists
                            ' only SUB = 0 links. That call also reassigns daKABGOZ and dtKABGOZ.
                            Dim gw As String = "" : L_LESE_PG(oz, gw)
                            ozrow.Cells("GEWA").Value = gw
                        End If
                    Catch myException As Exception
                        Dim stTrace As New StackTrace()
                        Dim FEM1 As GL.Fehlermeldung = New GL.Fehlermeldung(stTrace, myException, False, "")
                        Exit Sub
                    Finally
                        If Not cmm Is Nothing Then cmm.Dispose()
                    End Try
                    ' After each toggle, every mark and selection in both grids is cleared, so the
                    ' next assignment starts from a fresh marking.
                    For Each markrow As UltraGridRow In OZANZ.Rows
                        If markrow.Selected Or markrow.Cells("MARK").Value = True Then
                            markrow.Selected = False : markrow.Cells("MARK").Value = False
                        End If
                    Next markrow
                    For Each sgrow As UltraGridRow In SGANZ.Rows
                        If sgrow.Selected Or sgrow.Cells("MAR").Value = True Then
                            sgrow.Selected = False : sgrow.Cells("MAR").Value = False
                        End If
                    Next sgrow
                    Exit Sub
                End If
            Next ozrow
            ' Reached only when no OZANZ row has MARK set. The user is told to mark a position,
            ' with a hint that single assignment is switched on.
            ASKText = "" : PutItemID(ASKText, "T0", "Sie haben keine Position markiert!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "Hinweis: Eventuell ist die Option:")
            PutItemID(ASKText, "T3", "'Einzelzuordnung Position-->Gewerk'") : PutItemID(ASKText, "T4", "aktiviert!?")
            PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "I")
            DollarStatus = 0 : ASK()
        Else
            ' The chosen trade's number and name become globals in BAR_Global.
            BAR_Global.GEWERK_NR = iBSStr(SGANZ.ActiveRow.Cells("GNR").Value).Trim
            BAR_Global.GEWERK_BZ = iBSStr(SGANZ.ActiveRow.Cells("BEZ").Value).Trim
            ' Every SGANZ row is visited, so any row whose GNR matches ends up active and
            ' selected.
            For Each pgrow As UltraGridRow In SGANZ.Rows
                If iBSStr(pgrow.Cells("GNR").Value).Trim = BAR_Global.GEWERK_NR Then
                    pgrow.Activated = True : pgrow.Selected = True
                Else
                    pgrow.Activated = False : pgrow.Selected = False
                End If
            Next pgrow
            ' In PGANZ the loop stops at the first row whose PNR matches, and rows after it keep
            ' their previous state.
            For Each pgrow As UltraGridRow In PGANZ.Rows
                If iBSStr(pgrow.Cells("PNR").Value).Trim = BAR_Global.GEWERK_NR Then
                    pgrow.Activated = True : pgrow.Selected = True
                    Exit For
                Else
                    pgrow.Activated = False : pgrow.Selected = False
                End If
            Next pgrow
            L_HOLE_GO()
        End If
    End Sub

    ''' <summary>
    ''' Toggling the option reloads the trade list, which resets every MAR flag. The options menu is
    ''' then reopened so it stays visible.
    ''' </summary>
    Private Sub tsm_EIZ_Click(sender As Object, e As EventArgs) Handles tsm_EIZ.Click
        Call L_HOLE_SG() : tsm_OPTIONEN.ShowDropDown()
    End Sub
End Class
