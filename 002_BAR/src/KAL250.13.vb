' Builds and runs the OZANZ position grid. L_OZ_TREE4 splits each position number (OZ) from
' dtKABPOS into stage parts with KAS113_LSHIFT. It sorts the rows into a five-level DataSet joined
' by DataRelations, or calls L_OZ_LIST if that fails. It also fills the VON and BIS range fields
' from the first and last positions. The grid event handlers reuse the shared G_ stage fields,
' toggle the MARK column, format LV Menge edits, load a clicked position's texts from KABPOS, and
' copy the active row's stages into the *_akt fields.
Imports GL
Imports Infragistics.Win

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Fills OZANZ with a tree of tables: stage 4, stage 3, stage 2, stage 1 and positions. The VON
    ''' fields come from the first position, the BIS fields from the last one.
    ''' </summary>
    Private Sub L_OZ_TREE4()
        Try
            Dim dtsOZ_TREE As New DataSet

            ' Each level's table repeats the stage parts of all its ancestors. The composite
            ' relations built after the loop match on those columns. TX holds the display text and
            ' OZ the raw position number.
            Dim dt_S4 As DataTable = New DataTable
            dt_S4.TableName = "st4"
            dt_S4.Columns.Add("S4", GetType(String))
            dt_S4.Columns.Add("TX", GetType(String))
            dt_S4.Columns.Add("OZ", GetType(String))
            dtsOZ_TREE.Tables.Add(dt_S4)

            Dim dt_S3 As DataTable = New DataTable
            dt_S3.TableName = "st3"
            dt_S3.Columns.Add("S4", GetType(String))
            dt_S3.Columns.Add("S3", GetType(String))
            dt_S3.Columns.Add("TX", GetType(String))
            dt_S3.Columns.Add("OZ", GetType(String))
            dtsOZ_TREE.Tables.Add(dt_S3)

            Dim dt_S2 As DataTable = New DataTable
            dt_S2.TableName = "st2"
            dt_S2.Columns.Add("S4", GetType(String))
            dt_S2.Columns.Add("S3", GetType(String))
            dt_S2.Columns.Add("S2", GetType(String))
            dt_S2.Columns.Add("TX", GetType(String))
            dt_S2.Columns.Add("OZ", GetType(String))
            dtsOZ_TREE.Tables.Add(dt_S2)

            Dim dt_S1 As DataTable = New DataTable
            dt_S1.TableName = "st1"
            dt_S1.Columns.Add("S4", GetType(String))
            dt_S1.Columns.Add("S3", GetType(String))
            dt_S1.Columns.Add("S2", GetType(String))
            dt_S1.Columns.Add("S1", GetType(String))
            dt_S1.Columns.Add("TX", GetType(String))
            dt_S1.Columns.Add("OZ", GetType(String))
            dtsOZ_TREE.Tables.Add(dt_S1)

            Dim dt_S0 As DataTable = New DataTable
            dt_S0.TableName = "pos"
            dt_S0.Columns.Add("S4", GetType(String))
            dt_S0.Columns.Add("S3", GetType(String))
            dt_S0.Columns.Add("S2", GetType(String))
            dt_S0.Columns.Add("S1", GetType(String))
            dt_S0.Columns.Add("S0", GetType(String))
            dt_S0.Columns.Add("TX", GetType(String))
            dt_S0.Columns.Add("OZ", GetType(String))
            dtsOZ_TREE.Tables.Add(dt_S0)

            ' ZF is the progress counter remainder. ZE remembers the last header level read: 3
            ' after stage 4, 2 after stage 3, 1 after stage 2, and 0 after stage 1 or a position.
            ' Rows of any other kind leave ZE unchanged.
            Dim ZF As Integer
            Dim ZE As Integer = 0

            Cursor.Current = Cursors.WaitCursor

            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For I As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' The step interval grows with the row count. With 300 rows ZF is I Mod 50, so the
                ' bar steps at I = 50, 100, 150, 200 and 250. Under 50 rows ZF stays 0, so it
                ' steps on every row after the first.
                If dtKABPOS.Rows.Count < 50 Then
                    ZF = 0
                Else
                    If dtKABPOS.Rows.Count < 100 Then
                        ZF = I Mod 10
                    Else
                        If dtKABPOS.Rows.Count < 500 Then
                            ZF = I Mod 50
                        Else
                            If dtKABPOS.Rows.Count < 1000 Then
                                ZF = I Mod 100
                            Else
                                If dtKABPOS.Rows.Count < 2000 Then
                                    ZF = I Mod 200
                                Else
                                    If dtKABPOS.Rows.Count < 3000 Then
                                        ZF = I Mod 300
                                    Else
                                        If dtKABPOS.Rows.Count < 4000 Then
                                            ZF = I Mod 400
                                        Else
                                            If dtKABPOS.Rows.Count < 5000 Then
                                                ZF = I Mod 500
                                            Else
                                                ZF = I Mod 1000
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                If ZF = 0 And I > 0 Then
                    ' Refresh repaints the form during the long loop, so the progress bar and
                    ' status text stay current.
                    Me.UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & CStr(I) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim G_OZ As String = iBSStr(dtKABPOS.Rows(I)("OZ"))
                Dim G_ZTXT As String = iBSStr(dtKABPOS.Rows(I)("TEXT"))

                ' The split results are read back from the shared G_ fields, which later handlers
                ' in this class overwrite again.
                KAS113_LSHIFT(G_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                              G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Dim G_PX As String = G_DROZ & " " & G_ZTXT

                ' POS_VON being empty marks the first position, so only that one seeds the VON
                ' range fields.
                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5 : ST4_VON.Value = G_ST4 : ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2 : ST1_VON.Value = G_ST1 : POS_VON.Value = G_POS
                End If

                If G_POS <> "" Then
                    LetzteOZ = iBSStr(dtKABPOS.Rows(I)("OZ"))
                    ' A position that follows a header directly, with stages in between skipped,
                    ' needs parent rows for those stages. For example, after a stage 4 header ZE
                    ' is 3, so placeholder stage 3, 2 and 1 rows labelled Fehlstufe are added
                    ' first. Their TX joins the stage parts with dots.
                    If ZE = 3 Then
                        dt_S3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dt_S2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt_S1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If ZE = 2 Then
                        dt_S2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt_S1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If ZE = 1 Then
                        dt_S1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' In Visual Basic a string equals Nothing when it is empty too. A position
                    ' with no index keys on G_POS alone, otherwise on G_POS_G_IND.
                    If G_IND = Nothing Then
                        dt_S0.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_PX, G_OZ)
                    Else
                        dt_S0.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, G_PX, G_OZ)
                    End If
                    ZE = 0
                Else
                    ' A stage 1 header first adds any stage 3 or stage 2 placeholders that are
                    ' still open. It then closes the chain by setting ZE to 0.
                    If G_ST1 <> "" Then
                        If ZE = 3 Then
                            dt_S3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                            dt_S2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        End If
                        If ZE = 2 Then
                            dt_S2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        End If
                        dt_S1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_PX, G_OZ)
                        ZE = 0
                    Else
                        If G_ST2 <> "" Then
                            If ZE = 3 Then
                                dt_S3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                            End If
                            dt_S2.Rows.Add(G_ST4, G_ST3, G_ST2, G_PX, G_OZ)
                            ZE = 1
                        Else
                            If G_ST3 <> "" Then
                                dt_S3.Rows.Add(G_ST4, G_ST3, G_PX, G_OZ)
                                ZE = 2
                            Else
                                If G_ST4 <> "" Then
                                    dt_S4.Rows.Add(G_ST4, G_PX, G_OZ)
                                    ZE = 3
                                Else
                                    ' A row with no stages and no position but an index goes into
                                    ' the top table, keyed by its index.
                                    If G_POS = "" And G_IND <> "" Then
                                        dt_S4.Rows.Add(G_IND, G_IND & " " & G_PX, G_OZ)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            ' Each relation links a level to the next on all shared stage columns. By ADO.NET
            ' default this also creates unique and foreign key constraints. Duplicate parent keys
            ' or child rows without a parent make Relations.Add throw, and the code then reaches
            ' the catch.
            Dim Parent_Column_S4(0), Child_Column_S4(0) As DataColumn
            Parent_Column_S4(0) = dtsOZ_TREE.Tables("st4").Columns("S4")
            Child_Column_S4(0) = dtsOZ_TREE.Tables("st3").Columns("S4")
            Dim Relation_S4 As DataRelation = New DataRelation("S4_S3", _
                Parent_Column_S4, Child_Column_S4)
            dtsOZ_TREE.Relations.Add(Relation_S4)

            Dim Parent_Column_S3(1), Child_Column_S3(1) As DataColumn
            Parent_Column_S3(0) = dtsOZ_TREE.Tables("st3").Columns("S4")
            Child_Column_S3(0) = dtsOZ_TREE.Tables("st2").Columns("S4")
            Parent_Column_S3(1) = dtsOZ_TREE.Tables("st3").Columns("S3")
            Child_Column_S3(1) = dtsOZ_TREE.Tables("st2").Columns("S3")
            Dim Relation_S3 As DataRelation = New DataRelation("S3_S2", _
                Parent_Column_S3, Child_Column_S3)
            dtsOZ_TREE.Relations.Add(Relation_S3)

            Dim Parent_Column_S2(2), Child_Column_S2(2) As DataColumn
            Parent_Column_S2(0) = dtsOZ_TREE.Tables("st2").Columns("S4")
            Child_Column_S2(0) = dtsOZ_TREE.Tables("st1").Columns("S4")
            Parent_Column_S2(1) = dtsOZ_TREE.Tables("st2").Columns("S3")
            Child_Column_S2(1) = dtsOZ_TREE.Tables("st1").Columns("S3")
            Parent_Column_S2(2) = dtsOZ_TREE.Tables("st2").Columns("S2")
            Child_Column_S2(2) = dtsOZ_TREE.Tables("st1").Columns("S2")
            Dim Relation_S2 As DataRelation = New DataRelation("S2_S1", _
                Parent_Column_S2, Child_Column_S2)
            dtsOZ_TREE.Relations.Add(Relation_S2)

            Dim Parent_Column_S1(3), Child_Column_S1(3) As DataColumn
            Parent_Column_S1(0) = dtsOZ_TREE.Tables("st1").Columns("S4")
            Child_Column_S1(0) = dtsOZ_TREE.Tables("pos").Columns("S4")
            Parent_Column_S1(1) = dtsOZ_TREE.Tables("st1").Columns("S3")
            Child_Column_S1(1) = dtsOZ_TREE.Tables("pos").Columns("S3")
            Parent_Column_S1(2) = dtsOZ_TREE.Tables("st1").Columns("S2")
            Child_Column_S1(2) = dtsOZ_TREE.Tables("pos").Columns("S2")
            Parent_Column_S1(3) = dtsOZ_TREE.Tables("st1").Columns("S1")
            Child_Column_S1(3) = dtsOZ_TREE.Tables("pos").Columns("S1")
            Dim Relation_S1 As DataRelation = New DataRelation("S1_S0", _
                Parent_Column_S1, Child_Column_S1)
            dtsOZ_TREE.Relations.Add(Relation_S1)

            ' The grid shows the DataSet's bands following the relation chain st4 to pos.
            Me.OZANZ.DataSource = dtsOZ_TREE

        Catch ex As Exception
            ' Any failure while building the tree leads to L_OZ_LIST instead.
            L_OZ_LIST()
        Finally

        End Try

        ' This runs even after the fallback. LetzteOZ holds the last OZ that had a position part,
        ' and its stages fill the BIS range fields.
        KAS113_LSHIFT(LetzteOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                      G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        ST5_BIS.Value = G_ST5 : ST4_BIS.Value = G_ST4 : ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2 : ST1_BIS.Value = G_ST1 : POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)

    End Sub


    Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown

        ' Setting e.Handled keeps the grid from also processing Enter or Space itself. Leaving
        ' edit mode commits the current cell.
        Select Case e.KeyValue

            Case Windows.Forms.Keys.Enter
                Me.OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                e.Handled = True

            Case Windows.Forms.Keys.Space

                ' Space flips the MARK flag of the active row.
                If Me.OZANZ.ActiveRow.Cells("MARK").Value = True Then
                    Me.OZANZ.ActiveRow.Cells("MARK").Value = False
                Else
                    Me.OZANZ.ActiveRow.Cells("MARK").Value = True
                End If
                Me.OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                e.Handled = True

        End Select

    End Sub

    Private Sub OZANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterExitEditMode
        Dim DW As Decimal
        ' Only LV Menge edits are reformatted. Values that iBSDec cannot convert are skipped
        ' silently.
        If CStr(Me.OZANZ.ActiveCell.Column.Header.Caption) = "LV Menge" Then
            Try
                DW = iBSDec(Me.OZANZ.ActiveCell.Value)
                ' The format gives three decimals with group separators, so 1234.5 becomes
                ' 1,234.500 with the current culture's separators. The red text marks the edited
                ' cell.
                Me.OZANZ.ActiveCell.Value = DW.ToString("###,###,##0.000")
                Me.OZANZ.ActiveCell.Appearance.ForeColor = Color.Red
                ' Anzahl_LVM counts each exit from an LV Menge cell, whether or not the value
                ' changed.
                Anzahl_LVM = Anzahl_LVM + 1
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub OZANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles OZANZ.ClickCell

        Try
            ' The position texts are loaded only when P_TRE is False.
            If Not P_TRE Then
                Dim G_OZ As String = CStr(Me.OZANZ.ActiveRow.Cells("OZ__").Value)

                Dim cmdDBF As New System.Data.Odbc.OdbcCommand
                cmdDBF.Connection = Me.cnnPGMKAIBS
                ' ODBC binds ? placeholders by position, so the three parameters must stay in the
                ' order FIRMA, PROJEKT, OZ.
                cmdDBF.CommandText = "SELECT * " & _
                                        "FROM KABPOS " & _
                                        "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdDBF.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdDBF.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdDBF.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = G_OZ
                cmdDBF.CommandType = CommandType.Text
                Me.daKABPO1.SelectCommand = cmdDBF

                dtKABPO1 = New DataTable
                Me.daKABPO1.Fill(dtKABPO1)

                If dtKABPO1.Rows.Count > 0 Then
                    ' Only the first matching row is used. PLANER shows its TEXT and LANG
                    ' separated by a line break.
                    Me.PLANER.Text = dtKABPO1.Rows(0)("TEXT") & vbCrLf & dtKABPO1.Rows(0)("LANG")

                    Call KAS113_LSHIFT(G_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                          G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    Me.IBSLabel8.Text = "Texte der Position: " & G_DROZ
                    ' The Planer button is hidden and the Text button shown while a position's
                    ' texts are displayed.
                    Me.B_PLANER.Visible = False
                    Me.B_TEXT.Visible = True

                End If

            End If

        Catch ex As Exception
            ' Errors in the lookup are reported through GL.Fehlermeldung, and the click handling
            ' below still runs.
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try


        Try
            ' A click in the column with an empty caption toggles MARK and keeps the row's
            ' selection in step with it. A click in LV Menge opens the cell for editing.
            If Me.OZANZ.ActiveCell.Column.Header.Caption = "" Then
                Try
                    If Me.OZANZ.ActiveRow.Cells("MARK").Value = True Then
                        Me.OZANZ.ActiveRow.Cells("MARK").Value = False
                        Me.OZANZ.ActiveRow.Selected = False
                    Else
                        Me.OZANZ.ActiveRow.Cells("MARK").Value = True
                        Me.OZANZ.ActiveRow.Selected = True
                    End If
                Catch ex As Exception

                End Try
            Else
                If CStr(Me.OZANZ.ActiveCell.Column.Header.Caption) = "LV Menge" Then
                    Try
                        Me.OZANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    Catch ex As Exception

                    End Try
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub OZANZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.Click
        ' Each click toggles the selection of the clicked cell.
        Me.OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ToggleCellSel, False, False)
    End Sub

    Private Sub OZANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate
        Dim G_OZ As String = ""

        ' StartMerker blocks this handler while it is True, and a missing active row ends it as
        ' well.
        If StartMerker = True Then Exit Sub

        If Me.OZANZ.ActiveRow Is Nothing Then Exit Sub

        Try
            ' Rows without an OZ cell, such as those in a band that lacks it, throw here and are
            ' ignored.
            G_OZ = CStr(Me.OZANZ.ActiveRow.Cells("OZ").Value)
        Catch ex As Exception
            Exit Sub
        End Try

        KAS113_LSHIFT(G_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                      G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        ' The active row's stages are kept in the *_akt fields.
        st5_akt = G_ST5 : st4_akt = G_ST4 : st3_akt = G_ST3
        st2_akt = G_ST2 : st1_akt = G_ST1 : pos_akt = G_POS
        ind_akt = G_IND

    End Sub

    Private Sub OZANZ_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange

        Try

            ' Only sorting of the root band is handled here.
            If e.Band.Index > 0 Then
                Exit Sub
            End If

            Dim grid As UltraWinGrid.UltraGrid = CType(sender, UltraWinGrid.UltraGrid)


            If e.SortedColumns.Count > 0 Then

                Dim strSortDir As String = ""

                ' Sorting by MARK inverts the MARK flag on every root row before the sort is
                ' applied.
                If e.SortedColumns(0).Key.ToUpper = "MARK" Then
                    Dim gridrow As Infragistics.Win.UltraWinGrid.UltraGridRow
                    For Each gridrow In Me.OZANZ.Rows

                        If gridrow.Cells("MARK").Value = True Then
                            gridrow.Cells("MARK").Value = False
                        Else
                            gridrow.Cells("MARK").Value = True
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        End Try

    End Sub

End Class
