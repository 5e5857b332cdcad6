' Lets the user restructure the level numbers of a project's KABPOS entries in the OZANZ grid.
' L_OZ_LIST reads the rows whose KZ_STUFE is true, splits each OZ with KAS113_LSHIFT into the
' shared G_ fields and binds a table holding both new (S) and original (O) components to the grid.
' L_OZ_PRUEF reads the rows whose KZ_STUFE is false and closes the form at the first one that has
' a position but an empty required level part. The user can reorder rows by drag and drop. F11
' then rewrites the S columns with running counters stepped by SW_5..SW_1 and enables F8, which
' hands over to L_NEU.
Imports iBS.DATEV
Imports CYLARIA.ENTW
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Color
Imports Infragistics.Win.UltraWinProgressBar
Imports System.Runtime.InteropServices
Imports vsConst4
Imports VB = Microsoft.VisualBasic

Partial Friend Class KABNL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Funktionen"

#Region "Neue OZen aufruhen ohne Anpassung der Stufen"
    ''' <summary>
    ''' Renumbers the grid rows from top to bottom, working out each row's level from which of its
    ''' lower S cells are empty. The branch is picked by the first of G_OZST5..G_OZST2 that is
    ''' positive, and only S1 is numbered when none is. Example with five levels and every step
    ''' value 1: rows at level 5, 4, 4, 5 get S5/S4 = 1/empty, 1/1, 1/2, 2/empty, because a new
    ''' level-5 row resets St4 to 0.
    ''' </summary>
    Private Sub F11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.Click
        Dim St5 As Integer
        Dim St4 As Integer
        Dim St3 As Integer
        Dim St2 As Integer
        Dim St1 As Integer

        ' Every counter starts at 0, so the first row of a level gets exactly its step value; SW_4
        ' = 10 yields 10, 20, 30 for consecutive level-4 rows.
        St5 = 0
        St4 = 0
        St3 = 0
        St2 = 0
        St1 = 0

        For I = 0 To OZANZ.Rows.Count - 1
            ' The G_OZST fields are read as they stand when the button is clicked and are not
            ' recomputed per row, so every row takes the same branch.
            If G_OZST5 > 0 Then
                ' A row whose S4..S1 are all empty is a level-5 row. It advances St5 and resets
                ' all lower counters so that numbering below restarts under the new parent; its
                ' lower cells stay empty.
                If OZANZ.Rows(I).Cells("S4").Value = "" And _
                   OZANZ.Rows(I).Cells("S3").Value = "" And _
                   OZANZ.Rows(I).Cells("S2").Value = "" And _
                   OZANZ.Rows(I).Cells("S1").Value = "" Then
                    St5 = St5 + SW_5.Value
                    ' "##0" writes the number without leading zeros or group separators, so 7
                    ' becomes "7" and 0 becomes "0".
                    OZANZ.Rows(I).Cells("S5").Value = St5.ToString("##0")
                    St4 = 0
                    St3 = 0
                    St2 = 0
                    St1 = 0
                ElseIf OZANZ.Rows(I).Cells("S3").Value = "" And _
                   OZANZ.Rows(I).Cells("S2").Value = "" And _
                   OZANZ.Rows(I).Cells("S1").Value = "" Then
                    ' A level-4 row advances St4 and also rewrites S5 with the current parent
                    ' counter, so the child follows its renumbered parent.
                    St4 = St4 + SW_4.Value
                    OZANZ.Rows(I).Cells("S4").Value = St4.ToString("##0")
                    OZANZ.Rows(I).Cells("S5").Value = St5.ToString("##0")
                    St3 = 0
                    St2 = 0
                    St1 = 0
                ElseIf OZANZ.Rows(I).Cells("S2").Value = "" And _
                   OZANZ.Rows(I).Cells("S1").Value = "" Then
                    St3 = St3 + SW_3.Value
                    OZANZ.Rows(I).Cells("S3").Value = St3.ToString("##0")
                    OZANZ.Rows(I).Cells("S4").Value = St4.ToString("##0")
                    OZANZ.Rows(I).Cells("S5").Value = St5.ToString("##0")
                    St2 = 0
                    St1 = 0
                ElseIf OZANZ.Rows(I).Cells("S1").Value = "" Then
                    St2 = St2 + SW_2.Value
                    OZANZ.Rows(I).Cells("S2").Value = St2.ToString("##0")
                    OZANZ.Rows(I).Cells("S3").Value = St3.ToString("##0")
                    OZANZ.Rows(I).Cells("S4").Value = St4.ToString("##0")
                    OZANZ.Rows(I).Cells("S5").Value = St5.ToString("##0")
                    St1 = 0
                Else
                    ' A row with S1 filled is a level-1 row; it advances St1 and carries every
                    ' current parent counter.
                    St1 = St1 + SW_1.Value
                    OZANZ.Rows(I).Cells("S1").Value = St1.ToString("##0")
                    OZANZ.Rows(I).Cells("S2").Value = St2.ToString("##0")
                    OZANZ.Rows(I).Cells("S3").Value = St3.ToString("##0")
                    OZANZ.Rows(I).Cells("S4").Value = St4.ToString("##0")
                    OZANZ.Rows(I).Cells("S5").Value = St5.ToString("##0")
                End If
            ElseIf G_OZST4 > 0 Then
                ' With four levels in use, the same scheme starts at S4, and S5 is neither read
                ' nor written.
                If OZANZ.Rows(I).Cells("S3").Value = "" And _
                   OZANZ.Rows(I).Cells("S2").Value = "" And _
                   OZANZ.Rows(I).Cells("S1").Value = "" Then
                    St4 = St4 + SW_4.Value
                    OZANZ.Rows(I).Cells("S4").Value = St4.ToString("##0")
                    St3 = 0
                    St2 = 0
                    St1 = 0
                ElseIf OZANZ.Rows(I).Cells("S2").Value = "" And _
                   OZANZ.Rows(I).Cells("S1").Value = "" Then
                    St3 = St3 + SW_3.Value
                    OZANZ.Rows(I).Cells("S3").Value = St3.ToString("##0")
                    OZANZ.Rows(I).Cells("S4").Value = St4.ToString("##0")
                    St2 = 0
                    St1 = 0
                ElseIf OZANZ.Rows(I).Cells("S1").Value = "" Then
                    St2 = St2 + SW_2.Value
                    OZANZ.Rows(I).Cells("S2").Value = St2.ToString("##0")
                    OZANZ.Rows(I).Cells("S3").Value = St3.ToString("##0")
                    OZANZ.Rows(I).Cells("S4").Value = St4.ToString("##0")
                    St1 = 0
                Else
                    St1 = St1 + SW_1.Value
                    OZANZ.Rows(I).Cells("S1").Value = St1.ToString("##0")
                    OZANZ.Rows(I).Cells("S2").Value = St2.ToString("##0")
                    OZANZ.Rows(I).Cells("S3").Value = St3.ToString("##0")
                    OZANZ.Rows(I).Cells("S4").Value = St4.ToString("##0")
                End If
            ElseIf G_OZST3 > 0 Then
                If OZANZ.Rows(I).Cells("S2").Value = "" And _
                   OZANZ.Rows(I).Cells("S1").Value = "" Then
                    St3 = St3 + SW_3.Value
                    OZANZ.Rows(I).Cells("S3").Value = St3.ToString("##0")
                    St2 = 0
                    St1 = 0
                ElseIf OZANZ.Rows(I).Cells("S1").Value = "" Then
                    St2 = St2 + SW_2.Value
                    OZANZ.Rows(I).Cells("S2").Value = St2.ToString("##0")
                    OZANZ.Rows(I).Cells("S3").Value = St3.ToString("##0")
                    St1 = 0
                Else
                    St1 = St1 + SW_1.Value
                    OZANZ.Rows(I).Cells("S1").Value = St1.ToString("##0")
                    OZANZ.Rows(I).Cells("S2").Value = St2.ToString("##0")
                    OZANZ.Rows(I).Cells("S3").Value = St3.ToString("##0")
                End If
            ElseIf G_OZST2 > 0 Then
                ' With two levels in use, an empty S1 marks a level-2 row. Otherwise S2 is
                ' rewritten with the current St2 before St1 advances.
                If OZANZ.Rows(I).Cells("S1").Value = "" Then
                    St2 = St2 + SW_2.Value
                    OZANZ.Rows(I).Cells("S2").Value = St2.ToString("##0")
                    St1 = 0
                Else
                    OZANZ.Rows(I).Cells("S2").Value = St2.ToString("##0")
                    St1 = St1 + SW_1.Value
                    OZANZ.Rows(I).Cells("S1").Value = St1.ToString("##0")
                End If
            Else
                ' With no higher level in use, every row is numbered consecutively in S1 alone.
                St1 = St1 + SW_1.Value
                OZANZ.Rows(I).Cells("S1").Value = St1.ToString("##0")
            End If
        Next I

        ' After a renumbering run, F8 becomes available so the result can be passed to L_NEU.
        F8.Enabled = True

    End Sub
#End Region

#Region "Aufruhen der neuen OZstruktur"
    ''' <summary>
    ''' Loads the level rows of the current firm and project into dtPOS and binds it to OZANZ, with
    ''' a progress bar and status text shown while the rows are split. If there are no level rows,
    ''' the user is informed and the form closes.
    ''' </summary>
    Private Sub L_OZ_LIST()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim sqlCMD As New Odbc.OdbcCommand
        sqlCMD.Parameters.Clear()
        Try
            With sqlCMD
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' OZ > ? compares OZ as a string against the fixed value set below. ORDER BY OZ
                ' fixes the grid order, which is the order F11_Click counts in.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND OZ > ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' KZ_STUFE true selects level entries; L_OZ_PRUEF runs the same query with false.
                MacheCmdParameterBool(sqlCMD, "KZ_STUFE", True)
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                .CommandType = CommandType.Text
                daKABPOS.SelectCommand = sqlCMD
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' Exit Sub leaves before the progress bar is switched on, and the Finally block
                ' still disposes the command.
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In diesem Projekt existieren keine Stufen (Lose, Titel...)!")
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
                    Me.Close()
                    Exit Sub
                End If

                ' S5..S1 are the values F11_Click overwrites. O5..O1, OP and OI keep the
                ' components as read, TX the trimmed text and OZ the full key.
                dtPOS = New DataTable("POS")
                dtPOS.Columns.Add("S5", GetType(String))
                dtPOS.Columns.Add("S4", GetType(String))
                dtPOS.Columns.Add("S3", GetType(String))
                dtPOS.Columns.Add("S2", GetType(String))
                dtPOS.Columns.Add("S1", GetType(String))
                dtPOS.Columns.Add("TX", GetType(String))
                dtPOS.Columns.Add("OZ", GetType(String))
                dtPOS.Columns.Add("O5", GetType(String))
                dtPOS.Columns.Add("O4", GetType(String))
                dtPOS.Columns.Add("O3", GetType(String))
                dtPOS.Columns.Add("O2", GetType(String))
                dtPOS.Columns.Add("O1", GetType(String))
                dtPOS.Columns.Add("OP", GetType(String))
                dtPOS.Columns.Add("OI", GetType(String))

                ' The bar is sized to the row count, and each row advances it by one step.
                L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
                iBS_SetStatusText("Einlesen der Stufen aktiv...")
                Me.Refresh()

                For I As Integer = 0 To dtKABPOS.Rows.Count - 1
                    UPB.PerformStep()
                    ' Sleep and DoEvents on every row let the bar repaint during the loop, at a
                    ' cost of at least 5 ms per row; 1000 rows take at least 5 seconds.
                    Threading.Thread.Sleep(5)
                    Application.DoEvents()
                    ' KAS113_LSHIFT receives the row's OZ together with the shared G_ fields. The
                    ' G_ST, G_POS and G_IND values are copied into the new row right after the
                    ' call.
                    KAS113_LSHIFT(dtKABPOS.Rows(I).Item("OZ"), _
                                  G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                  G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    drPOS = dtPOS.NewRow
                    drPOS("S5") = G_ST5
                    drPOS("S4") = G_ST4
                    drPOS("S3") = G_ST3
                    drPOS("S2") = G_ST2
                    drPOS("S1") = G_ST1

                    drPOS("O5") = G_ST5
                    drPOS("O4") = G_ST4
                    drPOS("O3") = G_ST3
                    drPOS("O2") = G_ST2
                    drPOS("O1") = G_ST1

                    drPOS("OP") = G_POS
                    drPOS("OI") = G_IND

                    drPOS("TX") = iBSStr(dtKABPOS.Rows(I).Item("TEXT")).Trim
                    drPOS("OZ") = iBSStr(dtKABPOS.Rows(I).Item("OZ"))
                    dtPOS.Rows.Add(drPOS)

                Next

                ' Binding replaces whatever the grid showed before with the freshly built table.
                OZANZ.DataSource = dtPOS

            End With
        Catch ex As Exception
            ' Errors are handed to Fehlermeldung with the current stack trace, and execution then
            ' continues below the Try block.
            Dim MyStackTrace As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(MyStackTrace, ex, False, "")
        Finally
            If Not sqlCMD Is Nothing Then sqlCMD.Dispose()
        End Try

        ' Hides the bar and clears the status text after a normal run and after a caught error.
        L_PB_ANZ("AUS", 0)
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "Checken auf Fehlstufen=leer"
    ''' <summary>
    ''' Checks the non-level entries of the project. If any entry has a position but lacks a level
    ''' part that the deepest level in use requires, the user is told that no restructuring is
    ''' possible and the form closes.
    ''' </summary>
    Private Sub L_OZ_PRUEF()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim sqlCMD As New Odbc.OdbcCommand
        sqlCMD.Parameters.Clear()
        Try
            With sqlCMD
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND OZ > ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' KZ_STUFE false selects the entries that are not levels, the opposite of
                ' L_OZ_LIST.
                MacheCmdParameterBool(sqlCMD, "KZ_STUFE", False)
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                .CommandType = CommandType.Text
                daKABPOS.SelectCommand = sqlCMD
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' With no such entries there is nothing to check, and the method returns without
                ' any message.
                If dtKABPOS.Rows.Count = 0 Then
                    Exit Sub
                End If

                L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
                iBS_SetStatusText("Prüfung auf Fehlstufen aktiv...")
                Me.Refresh()

                Dim F_FEHL As Boolean = False

                For I As Integer = 0 To dtKABPOS.Rows.Count - 1
                    UPB.PerformStep()
                    Threading.Thread.Sleep(5)
                    Application.DoEvents()
                    KAS113_LSHIFT(dtKABPOS.Rows(I).Item("OZ"), _
                                  G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                  G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    ' The required parts depend on the deepest level in use, as seen after
                    ' splitting this row. For example, with G_OZST3 > 0, an entry that has a
                    ' position but an empty G_ST2 is flagged, while an entry without a position is
                    ' never flagged.
                    If G_OZST5 > 0 Then
                        If (G_ST5 = "" Or G_ST4 = "" Or G_ST3 = "" Or G_ST2 = "" Or G_ST1 = "") And G_POS <> "" Then
                            F_FEHL = True
                        End If
                    ElseIf G_OZST4 > 0 Then
                        If (G_ST4 = "" Or G_ST3 = "" Or G_ST2 = "" Or G_ST1 = "") And G_POS <> "" Then
                            F_FEHL = True
                        End If
                    ElseIf G_OZST3 > 0 Then
                        If (G_ST3 = "" Or G_ST2 = "" Or G_ST1 = "") And G_POS <> "" Then
                            F_FEHL = True
                        End If
                    ElseIf G_OZST2 > 0 Then
                        If (G_ST2 = "" Or G_ST1 = "") And G_POS <> "" Then
                            F_FEHL = True
                        End If
                    Else
                        If G_ST1 = "" And G_POS <> "" Then
                            F_FEHL = True
                        End If
                    End If

                    ' The first flagged entry is reported with its OZ and the form closes, so the
                    ' remaining rows are not checked.
                    If F_FEHL = True Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es wurde mindestens eine Fehlstufe gefunden!")
                        PutItemID(ASKText, "T1", "Es ist keine Neustrukturierung möglich!")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "Fehlstufe: " & dtKABPOS.Rows(I).Item("OZ"))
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
                        Me.Close()
                        Exit Sub
                    End If
                Next

            End With
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(MyStackTrace, ex, False, "")
        Finally
            If Not sqlCMD Is Nothing Then sqlCMD.Dispose()
        End Try

        L_PB_ANZ("AUS", 0)
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
#End Region

#Region "Doppelklick"

    ''' <summary>
    ''' Hands the grid, as arranged and renumbered, over to L_NEU.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        L_NEU()
    End Sub

#End Region

#Region "Checken ob gehoben, soll oder gesenkt"
    Private Sub OZANZ_SelectionDrag(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OZANZ.SelectionDrag
        ' The drag carries the grid's selected-rows collection as its data, which OZANZ_DragDrop
        ' reads back by the same type.
        OZANZ.DoDragDrop(OZANZ.Selected.Rows, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Allows a move, and scrolls the grid by one line while the pointer is within 20 pixels of the
    ''' top or bottom edge, so rows outside the view can be reached.
    ''' </summary>
    Private Sub OZANZ_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles OZANZ.DragOver
        e.Effect = DragDropEffects.Move

        Dim grid As UltraGrid = TryCast(sender, UltraGrid)
        ' The drag coordinates are screen coordinates and are converted to grid client coordinates
        ' before the edge test.
        Dim p As Point = grid.PointToClient(New Point(e.X, e.Y))

        ' Oberen Rand prüfen
        If p.Y < 20 Then
            OZANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ' Unteren Rand prüfen
        ElseIf p.Y > grid.Height - 20 Then
            OZANZ.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If
    End Sub

    ''' <summary>
    ''' Moves the dragged rows to the position of the row under the drop point. A drop that is not
    ''' over a row changes nothing.
    ''' </summary>
    Private Sub OZANZ_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles OZANZ.DragDrop

        Dim TargetIndex As Integer
        'Höhe=Index des Eintrags, über welchem die Maus attribuiert wird

        Dim element As UIElement = OZANZ.DisplayLayout.UIElement.ElementFromPoint(OZANZ.PointToClient(New Point(e.X, e.Y)))
        ' GetContext with True also searches parent elements, so a drop on a cell or its text
        ' resolves to the row that contains it.
        Dim row As UltraGridRow = TryCast(element.GetContext(GetType(UltraGridRow), True), UltraGridRow)

        If Not row Is Nothing Then

            TargetIndex = row.Index

            Dim sourceRows As SelectedRowsCollection = _
                CType(e.Data.GetData(GetType(SelectedRowsCollection)), _
                      SelectedRowsCollection)

            Dim RE As RowEnumerator = sourceRows.GetEnumerator

            While RE.MoveNext
                Dim RowToAdd As UltraGridRow = CType(RE.Current, UltraGridRow)

                ' Each selected row is moved to the same TargetIndex in enumeration order. The S
                ' values are not renumbered until F11 is clicked.
                OZANZ.Rows.Move(RowToAdd, TargetIndex)

            End While

        End If
    End Sub

#End Region


#End Region

End Class
