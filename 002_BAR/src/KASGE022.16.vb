' Fills the device-group dropdown and sets the label of the number field from stored settings.
' L_HOLE_GR reads the firm's KASGEW rows of type "G" through cnnPGMKAIBS into dtKASGEW, copies
' them into a KEY/DAT table with a leading blank entry, and binds that to DD_GRUPPE.
' DD_GRUPPE_InitializeLayout then lays out the bound dropdown so only the DAT text can be seen.
' L_HOLE_SM reads or first creates the KAVOR settings row for program "STAUF" and user "ALLE",
' stores the GE_ST1 to GE_ST5 widths in the gest fields, and writes a digit pattern built from
' them into ozmas and LB_Nummer.
Imports GL

Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_GR()
        Dim cmdO As New Odbc.OdbcCommand

        cmdO.Parameters.Clear()

        Try
            ' OPEN
            cmdO.Connection = cnnPGMKAIBS
            ' NUMMER is bound as Char, so "> '0'" is a text comparison: it leaves out "0" and
            ' anything that sorts before it as text, and ORDER BY sorts the numbers as text too.
            cmdO.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER > ? ORDER BY NUMMER"
            cmdO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.GW_FIRMA
            cmdO.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "G"
            cmdO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmdO.CommandType = CommandType.Text
            ' ADAPT
            daKASGEW.SelectCommand = cmdO
            ' A new table on each call, so rows from an earlier load never mix with this one.
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)
            ' With no groups the dropdown keeps whatever it was bound to before; Finally still
            ' disposes the command.
            If dtKASGEW.Rows.Count = 0 Then
                Exit Sub
            End If
            Dim dt As New DataTable
            Dim zeile As Integer
            Dim strNUMMER, strLÖSCH As String
            dt.Columns.Add("KEY", GetType(String))
            dt.Columns.Add("DAT", GetType(String))
            ' The blank first row gives a choice whose value is the empty key, which reads as no
            ' group.
            dt.Rows.Add("", "")
            For zeile = 0 To dtKASGEW.Rows.Count - 1
                strNUMMER = iBSStr(dtKASGEW.Rows(zeile).Item("NUMMER")).Trim
                strLÖSCH = iBSStr(dtKASGEW.Rows(zeile).Item("BEZ1")).Trim
                ' KEY holds only the trimmed number, while DAT shows number and BEZ1 text, e.g.
                ' "12 Pumpen".
                dt.Rows.Add(strNUMMER, strNUMMER + " " + strLÖSCH)
            Next
            ' Clearing DataSource first makes the dropdown rebind from scratch, so the layout
            ' handler below formats the new table.
            DD_GRUPPE.DataSource = Nothing
            DD_GRUPPE.DataSource = dt
            DD_GRUPPE.DisplayMember = "DAT"
            DD_GRUPPE.ValueMember = "KEY"
        Catch ex As Exception
            Dim objSysDiag As New System.Diagnostics.StackTrace
            Dim objF As New Fehlermeldung(objSysDiag, ex, False, "")
        Finally
            If cmdO IsNot Nothing Then
                cmdO.Dispose()
            End If
        End Try
    End Sub
    Private Sub DD_GRUPPE_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_GRUPPE.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands.Item(0)
            DD_GRUPPE.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Global.System.Drawing.Color.DarkBlue
            DD_GRUPPE.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Global.System.Drawing.Color.LightBlue
            ' All columns go into the single group "T1" on one level, with its header hidden.
            Band.LevelCount = 1
            Band.GroupHeadersVisible = False
            Band.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            Dim aColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn

            For Each aColumn In Band.Columns
                ' Disabled cells make the list read-only, so a row can only be picked, not edited.
                aColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                aColumn.Group = Band.Groups.Item("T1")
                Select Case aColumn.Key.ToLower
                    Case "dat"
                        aColumn.Header.Caption = "Gerätegruppe"
                        aColumn.Header.ToolTipText = "Gerätegruppe."
                        aColumn.Width = 600
                        aColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        aColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        aColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        aColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        aColumn.Level = 0
                    ' KEY is hidden here but is still the ValueMember set in L_HOLE_GR.
                    Case Else
                        aColumn.Hidden = True
                End Select
            Next aColumn
            Dim i As Integer = 0
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = i : i = i + 1
        Catch ex As Exception
            Dim objSysDiag As New System.Diagnostics.StackTrace
            Dim objF As New Fehlermeldung(objSysDiag, ex, False, "")
        End Try
    End Sub
    Public Sub L_HOLE_SM()
        Dim cmdO As New Odbc.OdbcCommand
        Dim drVOR As String
        Dim strPKT, strST5, strST4, strST3, strST2, strST1 As String
        cmdO.Parameters.Clear()
        Try
            'Hole die Masken-Variable "ORIGINAL" aus "KAVOR".-> drVOR
            cmdO.Connection = cnnPGMKAIBS
            cmdO.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdO.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "STAUF"
            cmdO.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdO.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdO
            ' dtKAVOR is cleared and reused rather than recreated, so the command builder below
            ' gets the current schema.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' UPDATE-Anweisung setzen
            Dim cmd_ORG As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            ' The builder needs the filled schema; the insert command must exist before
            ' daKAVOR.Update writes a new default row.
            daKAVOR.InsertCommand = cmd_ORG.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmd_ORG.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmd_ORG.GetDeleteCommand(True)
            drVOR = ""
            ' First run for this program/user: every item is written to drVOR as "F" or "0" and
            ' saved as a new row, so later calls read it back.
            If dtKAVOR.Rows.Count = 0 Then
                Dim row As DataRow
                row = dtKAVOR.NewRow()
                PutItemID(drVOR, "TL_GRU", "F")             'FREI
                PutItemID(drVOR, "MA_GRU", "F")             'FREI
                PutItemID(drVOR, "GE_GRU", "F")             'FREI
                PutItemID(drVOR, "LO_GRU", "F")             'FREI
                PutItemID(drVOR, "TL_ST5", "0")             'FREI
                PutItemID(drVOR, "TL_ST4", "0")             'FREI
                PutItemID(drVOR, "TL_ST3", "0")             'FREI
                PutItemID(drVOR, "TL_ST2", "0")             'FREI
                PutItemID(drVOR, "TL_ST1", "0")             'FREI
                PutItemID(drVOR, "MA_ST5", "0")             'FREI
                PutItemID(drVOR, "MA_ST4", "0")             'FREI
                PutItemID(drVOR, "MA_ST3", "0")             'FREI
                PutItemID(drVOR, "MA_ST2", "0")             'FREI
                PutItemID(drVOR, "MA_ST1", "0")             'FREI
                PutItemID(drVOR, "GE_ST5", "0")             'FREI
                PutItemID(drVOR, "GE_ST4", "0")             'FREI
                PutItemID(drVOR, "GE_ST3", "0")             'FREI
                PutItemID(drVOR, "GE_ST2", "0")             'FREI
                PutItemID(drVOR, "GE_ST1", "0")             'FREI
                PutItemID(drVOR, "LO_ST5", "0")             'FREI
                PutItemID(drVOR, "LO_ST4", "0")             'FREI
                PutItemID(drVOR, "LO_ST3", "0")             'FREI
                PutItemID(drVOR, "LO_ST2", "0")             'FREI
                PutItemID(drVOR, "LO_ST1", "0")             'FREI
                PutItemID(drVOR, "X_POS", "0")             'FREI
                PutItemID(drVOR, "Y_POS", "0")             'FREI
                row("DRVOR") = drVOR
                row("PROGRAMM") = "STAUF"
                row("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(row)
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first row counts if several exist for the same program and user.
                drVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If

            ' These gest fields are class-level, so other code can read the widths after this
            ' call.
            gest5 = iBSInt(GetItemID(drVOR, "GE_ST5"))
            gest4 = iBSInt(GetItemID(drVOR, "GE_ST4"))
            gest3 = iBSInt(GetItemID(drVOR, "GE_ST3"))
            gest2 = iBSInt(GetItemID(drVOR, "GE_ST2"))
            gest1 = iBSInt(GetItemID(drVOR, "GE_ST1"))

            strPKT = "..."
            strST5 = ""
            strST4 = ""
            strST3 = ""
            strST2 = ""
            strST1 = ""
            ' The highest level with a width above zero picks the branch, and every lower level's
            ' width is used as well. Each level adds that many of its digit, e.g. gest3=2,
            ' gest2=1, gest1=3 gives "11"+"2"+"333"+"..." = "112333...". A width above 3 makes
            ' Substring throw, which leads to the Catch with LB_Nummer unchanged.
            If gest5 > 0 Then
                strST5 = "111"
                strST4 = "222"
                strST3 = "333"
                strST2 = "444"
                strST1 = "555"
                ozmas = strST5.Substring(0, gest5) & strST4.Substring(0, gest4) & strST3.Substring(0, gest3) & strST2.Substring(0, gest2) & strST1.Substring(0, gest1) & strPKT
            ElseIf gest4 > 0 Then
                strST4 = "111"
                strST3 = "222"
                strST2 = "333"
                strST1 = "444"
                ozmas = strST4.Substring(0, gest4) & strST3.Substring(0, gest3) & strST2.Substring(0, gest2) & strST1.Substring(0, gest1) & strPKT
            ElseIf gest3 > 0 Then
                strST3 = "111"
                strST2 = "222"
                strST1 = "333"
                ozmas = strST3.Substring(0, gest3) & strST2.Substring(0, gest2) & strST1.Substring(0, gest1) & strPKT
            ElseIf gest2 > 0 Then
                strST2 = "111"
                strST1 = "222"
                ozmas = strST2.Substring(0, gest2) & strST1.Substring(0, gest1) & strPKT
            ElseIf gest1 > 0 Then
                strST1 = "111"
                ozmas = strST1.Substring(0, gest1) & strPKT
            Else
                ozmas = strPKT
            End If
            ' GE_GRU "T" always gives the bare caption; otherwise the pattern is shown only when
            ' gest1 is not zero.
            If iBSStr(GetItemID(drVOR, "GE_GRU")) = "T" Then
                Me.LB_Nummer.Text = "Nummer"
            Else
                If gest1 = 0 Then
                    Me.LB_Nummer.Text = "Nummer"
                Else
                    Me.LB_Nummer.Text = "Nummer  [" & ozmas & "]"
                End If
            End If
        Catch ex As Exception
            Dim objSysDiag As New System.Diagnostics.StackTrace
            Dim objF As New Fehlermeldung(objSysDiag, ex, False, "")
            ' Exit Sub still runs the Finally block, so the command is disposed either way.
            Exit Sub
        Finally
            If cmdO IsNot Nothing Then
                cmdO.Dispose()
            End If
        End Try
    End Sub

End Class
