' Manages trade assignment for the KAL250 form. L_HOLE_GW reads the company's type-P trades from
' KASGEW into the one-column table dtGW that feeds the DD_GW dropdown, and DD_GW_InitializeLayout
' styles that dropdown when it is bound. L_MACHE_GW writes the first entry of GWNR to a KABPOS
' position, to a new KABGOZ row, or to both, depending on MerkerGewerk. The KASGW006 menu item
' opens a modal dialog and then reloads the dropdown. L_KABMED separately totals the ERG values of
' matching KABMED rows, and all queries run on the shared cnnPGMKAIBS connection.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen Allgemein"

    'Merker für Gewerkzuweisung..

#End Region

#Region "LOAD"

    Private Sub L_HOLE_GW()

        ' Unbinding first means that when the query returns no rows, the early exit below leaves
        ' the dropdown empty rather than showing stale entries.
        DD_GW.DataSource = Nothing
        DD_GW.DisplayLayout.ValueLists.Clear()

        Dim cmdCommand As New OdbcCommand

        Try
            cmdCommand.Connection = cnnPGMKAIBS
            ' The menu check decides the list order, alphabetical by description or by trade
            ' number.
            If tsm_GEWERK.Checked = True Then
                cmdCommand.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? ORDER BY BEZ1"
            Else
                cmdCommand.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER"
            End If
            cmdCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            cmdCommand.Parameters.Add("TYP", OdbcType.Char).Value = "P"
            cmdCommand.CommandType = CommandType.Text
            daKASGEW.SelectCommand = cmdCommand
            dtKASGEW = New DataTable
            daKASGEW.Fill(dtKASGEW)

            ' Exit Sub inside the Try still runs the Finally block, so the command is disposed.
            If dtKASGEW.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            ' The error is reported but execution continues, so the list below is built from
            ' whatever dtKASGEW holds at that point.
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdCommand Is Nothing Then
                cmdCommand.Dispose()
            End If
        End Try

        dtGW.Clear()
        dtGW.Columns.Clear()
        dtGW.Columns.Add("GW", GetType(String))

        drGW = dtGW.NewRow

        ' The leading empty row lets the user choose no trade.
        dtGW.Rows.Add(New Object() {""})
        For i As Integer = 0 To (dtKASGEW.Rows.Count - 1)
            ' Trade number 0 is never offered in the list.
            If iBSStr(dtKASGEW.Rows(i).Item("NUMMER")).Trim = "0" Then
                Continue For
            End If
            drGW = dtGW.NewRow

            ' For example, NUMMER " 12 " and BEZ1 "Elektro " give "12 Elektro"; because value and
            ' display members are the same column, the selected value carries both number and
            ' text.
            dtGW.Rows.Add(New Object() {iBSStr(dtKASGEW.Rows(i).Item("NUMMER")).Trim & " " & iBSStr(dtKASGEW.Rows(i).Item("BEZ1")).Trim})
        Next

        DD_GW.DataSource = dtGW
        DD_GW.ValueMember = "GW"
        DD_GW.DisplayMember = "GW"
        DD_GW.Appearance.ForeColor = FARBE_ANZ_V
        DD_GW.Appearance.BackColor = FARBE_ANZ_H
    End Sub

#End Region

#Region "FUNCTIONS"

    Private Sub L_MACHE_GW(ByVal _oz As String)

        Try
            ' VB's Or evaluates both sides, so an unset or empty GWNR throws here and the Catch
            ' turns that into a silent exit.
            If _oz = "" Or GWNR(0) = "" Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' "B" writes to both targets, "P" only to the position, and "G" only to the assignment
        ' table; any other value writes nothing.
        If MerkerGewerk = "B" Or MerkerGewerk = "P" Then
            Try

                'Gewerk in Leistungspositionen zuweisen
                Dim cmdCommand As New OdbcCommand
                cmdCommand.Connection = cnnPGMKAIBS
                cmdCommand.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdCommand.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                cmdCommand.CommandType = CommandType.Text
                daKABPO1.SelectCommand = cmdCommand
                dtKABPO1 = New DataTable
                daKABPO1.Fill(dtKABPO1)

                If dtKABPO1.Rows.Count > 0 Then
                    ' Only the first matching position receives the trade. A failed Update is
                    ' reported, and the position keeps its old trade.
                    dtKABPO1.Rows(0).Item("GEWERK") = GWNR(0)
                    Try
                        daKABPO1.Update(dtKABPO1)
                    Catch ex As Exception
                        Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
                    Finally

                    End Try
                End If

            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try
        End If

        If MerkerGewerk = "B" Or MerkerGewerk = "G" Then
            'Gewerk in Gewerkezuweisung uz
            Dim drGO As DataRow
            Try
                drGO = dtKABGOZ.NewRow

                drGO.Item("FIRMA") = PR_FIRMA
                drGO.Item("PROJEKT") = PROJEKT_NR
                drGO.Item("GEWERK") = GWNR(0)
                drGO.Item("OZ") = _oz
                ' New assignment rows always get SUB 0.
                drGO.Item("SUB") = 0

                dtKABGOZ.Rows.Add(drGO)
                daKABGOZ.Update(dtKABGOZ)
            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                ' Clearing in Finally empties dtKABGOZ whether or not Update succeeded, so the
                ' next call starts with no leftover rows and a failed insert is not retried.
                dtKABGOZ.Clear()
            End Try
        End If

    End Sub

    Private Sub tsm_KASGW006_Click(sender As Object, e As EventArgs) Handles tsm_KASGW006.Click
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            Dim newMDIChild As New Form
            newMDIChild = My.Forms.KASGW006
            Try
                ' The form stays disabled while the dialog is open; Finally re-enables it even
                ' after an error.
                Me.Enabled = False
                newMDIChild.AutoScroll = True
                newMDIChild.ShowInTaskbar = False
                newMDIChild.ShowDialog()
                newMDIChild.Dispose()
            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
                ' After an error, this exit skips the dropdown reload below.
                Exit Sub
            Finally
                Me.Enabled = True
            End Try

        Catch ex As Exception

        End Try

        ' Reloading lets changes made in the dialog appear in the dropdown.
        L_HOLE_GW()
    End Sub

    Private Sub DD_GW_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_GW.InitializeLayout
        Try
            Dim bnd As UltraGridBand = e.Layout.Bands(0)
            DD_GW.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_GW.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            bnd.ColHeadersVisible = False

            For Each col As UltraGridColumn In bnd.Columns
                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = HeaderFarbe
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Dim sk As String = col.Key.ToLower()
                Select Case sk
                    Case "gw"
                        col.Header.Caption = "Gewerk"
                        ' The single visible column takes the full dropdown width.
                        col.Width = DD_GW.Width
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        ' Any column other than GW is hidden.
                        col.Hidden = True
                End Select

            Next
            Dim ipos As Integer = -1
            ipos += 1
            ' ipos ends at 0, so GW is the first visible column.
            e.Layout.Bands(0).Columns("GW").Header.VisiblePosition = ipos

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Public Sub L_KABMED(ByVal _oz As String, ByRef _lv As Decimal)

        ' Resetting the ByRef total means the caller gets 0 when no rows match or the query fails.
        _lv = 0

        Dim cmdCommand As New OdbcCommand
        cmdCommand.Parameters.Clear()

        Try
            cmdCommand.Connection = cnnPGMKAIBS
            cmdCommand.CommandText = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01 FROM KABMED, KABMEK WHERE KABMEK.FIRMA = ? AND KABMEK.PROJEKT = ? AND KABMED.PROJEKT = ? AND KABMEK.BLATT = KABMED.BLATT AND KABMED.OZ = ? AND KABMEK.AKTIV_KZ = ? AND KABMED.MKZ = ? ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"

            ' ODBC binds "?" markers by position, not name, so the parameters must be added in
            ' this order: FIRMA, KABMEK.PROJEKT, KABMED.PROJEKT, OZ, AKTIV_KZ, MKZ; the same
            ' project number is deliberately bound twice.
            cmdCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdCommand.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            DBZugriff.MacheCmdParameterBool(cmdCommand, "AKTIV_KZ", True)
            cmdCommand.Parameters.Add("MKZ", OdbcType.Int).Value = 3

            cmdCommand.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdCommand
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count > 0 Then
                For i As Integer = 0 To (dtKABMED.Rows.Count - 1)
                    ' Rows marked "H" or "*" add nothing; for example, ERG 10.5 with KZ empty, 4
                    ' with KZ "H" and 2 with KZ empty give a total of 12.5.
                    If iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "H" Or iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "*" Then
                        Continue For
                    End If
                    _lv += iBSDec(dtKABMED.Rows(i).Item("ERG"))
                Next

                Exit Sub
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            ' If the loop fails part way, _lv keeps the sum gathered before the error; if the
            ' query itself fails, it stays 0.
            Exit Sub
        Finally
            If Not cmdCommand Is Nothing Then
                cmdCommand.Dispose()
            End If
        End Try

    End Sub

#End Region

End Class
