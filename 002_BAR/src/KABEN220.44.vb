' Splits each NUMMER in dtKASLON_ALL into up to four fixed-width segments, files each row into one
' of four related tables by its depth, and binds the resulting DataSet to the LOANZ grid so rows
' nest under their parents. Grid clicks and the Enter key then read the active row's TNR or OZ
' cell and pass it to L_HOLE_LO, with the logru and lotre flags choosing the column and branch.
' Arrow, page and double-click input move through the tree or expand and collapse it. If the tree
' cannot be built, the Catch branch shows a message, clears lotre and calls L_LO_EIN, so later
' clicks take the non-tree path. KeineEvents links the double-click and click handlers: a double
' click sets it, and the following ClickCell clears it and returns.
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "DataTable"
#End Region


    ''' <summary>
    ''' Segment widths are taken in reverse order: lost3 is the width of the first (top) segment,
    ''' lost2 the second, lost1 the third, and whatever remains of the number is the position part.
    ''' </summary>
    Private Sub L_LO_TREE3(lost1, lost2, lost3)
        Dim a As String = ""
        Dim b As String = ""
        Dim c As String = ""
        Dim d As String = ""
        Dim stella As Integer = 0
        Try
            ' Each lower table repeats every key column of the levels above it, so the relations
            ' can match on composite keys; TX holds the number plus its BEZ text, and OZ holds the
            ' full number.
            Dim dsST3 As New DataSet
            Dim st3 As New DataTable
            st3.TableName = "st3"
            st3.Columns.Add("S3", GetType(String))
            st3.Columns.Add("TX", GetType(String))
            st3.Columns.Add("OZ", GetType(String))
            dsST3.Tables.Add(st3)
            Dim st2 As New DataTable
            st2.TableName = "st2"
            st2.Columns.Add("S3", GetType(String))
            st2.Columns.Add("S2", GetType(String))
            st2.Columns.Add("TX", GetType(String))
            st2.Columns.Add("OZ", GetType(String))
            dsST3.Tables.Add(st2)
            Dim st1 As New DataTable
            st1.TableName = "st1"
            st1.Columns.Add("S3", GetType(String))
            st1.Columns.Add("S2", GetType(String))
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))
            dsST3.Tables.Add(st1)
            Dim pos As New DataTable
            pos.TableName = "pos"
            pos.Columns.Add("S3", GetType(String))
            pos.Columns.Add("S2", GetType(String))
            pos.Columns.Add("S1", GetType(String))
            pos.Columns.Add("S0", GetType(String))
            pos.Columns.Add("TX", GetType(String))
            pos.Columns.Add("OZ", GetType(String))
            dsST3.Tables.Add(pos)


            ' bef remembers the level of the previous row: 2 after a top row, 1 after a
            ' second-level row, 0 after anything deeper; it decides whether filler rows are
            ' needed.
            Dim bef As Integer = 0
            Dim Nummer, bez, TXT, lonr As String
            Dim stdg As Double
            For s1 = 0 To dtKASLON_ALL.Rows.Count - 1

                Nummer = iBSStr(dtKASLON_ALL.Rows(s1)("NUMMER")).Trim
                bez = iBSStr(dtKASLON_ALL.Rows(s1)("BEZ")).Trim
                TXT = Nummer & " " & bez
                lonr = iBSStr(dtKASLON_ALL.Rows(s1)("ME")).Trim
                stdg = CType(iBSDec(dtKASLON_ALL.Rows(s1)("STD")).ToString("###,###,##0.0000"), Double)
                ' With lost3=2, lost2=2 and lost1=2, NUMMER 1234567 gives a=12, b=34, c=56, d=7
                ' and goes to pos, while 1234 gives b=34 with c and d empty and goes to st2. A
                ' number whose length ends partway through a segment makes Substring throw, which
                ' ends in the Catch branch.
                a = Nummer.Substring(0, lost3)
                stella = Nummer.Length
                If stella > lost3 Then
                    b = Nummer.Substring(lost3, lost2)
                Else
                    b = ""
                End If
                If stella > lost3 + lost2 Then
                    c = Nummer.Substring(lost3 + lost2, lost1)
                Else
                    c = ""
                End If
                If stella > lost1 + lost2 + lost3 Then
                    d = Nummer.Substring(lost3 + lost2 + lost1, stella - lost1 - lost2 - lost3)
                Else
                    d = ""
                End If
                ' A position that directly follows a top or second-level row gets "Fehlstufe"
                ' filler rows at each level down to its own. This gives the position a parent to
                ' hang under.
                If d <> "" Then
                    If bef = 2 Then
                        st2.Rows.Add(a, b, a & "." & b, "Fehlstufe")
                        bef = 1
                    End If
                    ' Because the previous block sets bef to 1, a position right after a top row
                    ' gets both filler levels, and one right after a second-level row gets only
                    ' the st1 filler.
                    If bef = 1 Then
                        st1.Rows.Add(a, b, c, a & "." & b, "Fehlstufe")
                    End If
                    pos.Rows.Add(a, b, c, d, TXT, Nummer)
                    bef = 0
                Else

                    If c <> "" Then
                        st1.Rows.Add(a, b, c, TXT, Nummer)
                        bef = 0
                    Else
                        If b <> "" Then
                            st2.Rows.Add(a, b, TXT, Nummer)
                            bef = 1
                        Else
                            ' If a is empty too, nothing is added and bef keeps its previous
                            ' value.
                            If a <> "" Then
                                st3.Rows.Add(a, TXT, Nummer)
                                bef = 2
                            End If
                        End If
                    End If
                End If


            Next

            Dim dr1, dr2, dr3 As DataColumn
            ' Zuordnung DataRelation (WK - ST - PO)
            dr1 = dsST3.Tables("st3").Columns("S3")
            dr2 = dsST3.Tables("st2").Columns("S3")
            ' Adding a relation also creates a unique constraint on the parent columns and a
            ' foreign key on the child columns, so duplicate parent keys or a child row with no
            ' matching parent throw here and end in the Catch branch.
            Dim S3_S2 As New DataRelation("S3_S2", dr1, dr2)
            dsST3.Relations.Add(S3_S2)

            dr1 = dsST3.Tables("st2").Columns("S3")
            Dim dr2a As DataColumn = dsST3.Tables("st2").Columns("S2")
            dr2 = dsST3.Tables("st1").Columns("S3")
            Dim dr1a As DataColumn = dsST3.Tables("st1").Columns("S2")
            ' S2_S1 and S1_S0 match on every key above the child's own level, so a second-level
            ' key only has to be unique within its top-level key, and likewise one level down.
            Dim S2_S1 As New DataRelation("S2_S1", {dr1, dr2a}, {dr2, dr1a})
            dsST3.Relations.Add(S2_S1)

            dr1 = dsST3.Tables("st1").Columns("S3")
            dr2a = dsST3.Tables("st1").Columns("S2")
            dr3 = dsST3.Tables("st1").Columns("S1")
            Dim dr2b As DataColumn
            dr2 = dsST3.Tables("pos").Columns("S3")
            dr1a = dsST3.Tables("pos").Columns("S2")
            dr2b = dsST3.Tables("pos").Columns("S1")
            Dim S1_S0 As New DataRelation("S1_S0", {dr1, dr2a, dr3}, {dr2, dr1a, dr2b})
            dsST3.Relations.Add(S1_S0)
            ' The grid receives the whole DataSet, and the three relations give it the nesting
            ' from top level down to positions.
            LOANZ.DataSource = dsST3
        Catch ex As Exception
            ' Builds the message items for ASK with a single OK button, telling the user the
            ' number structure is faulty and that a list will be produced instead.
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Die Struktur der Lohnnummer ist fehlerhaft! Es wird eine Liste erzeugt!")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            ' Clearing lotre sends later clicks and Enter presses to the branch that passes any OZ
            ' to L_HOLE_LO without the length check.
            lotre = False
            L_LO_EIN()
            Exit Sub
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' A double click only toggles the row; KeineEvents makes the next ClickCell return once, so
    ''' the toggle does not also load a record.
    ''' </summary>
    Private Sub LOANZ_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles LOANZ.MouseDoubleClick
        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleExpandRow, False, False)
        KeineEvents = True
    End Sub

    Private Sub LOANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles LOANZ.ClickCell
        If KeineEvents = True Then
            KeineEvents = False
            Exit Sub
        End If

        Dim a As String = ""
        Try
            ' In logru mode the TNR cell is read; if reading it or loading throws, the click
            ' toggles the row's expansion instead.
            If logru = True Then
                Try
                    a = iBSStr(LOANZ.ActiveRow.Cells("TNR").Value).Trim
                    L_HOLE_LO(a, "", "", "", "")
                Catch ex As Exception
                    If LOANZ.ActiveRow.Expanded = True Then
                        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AllRowsCollapsed, False, False)

                    Else
                        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleExpandRow, False, False)
                    End If
                Finally

                End Try
            Else
                If lotre = True Then
                    a = iBSStr(LOANZ.ActiveRow.Cells("OZ").Value).Trim
                    ' Only an OZ longer than the sum of all five segment widths is loaded; shorter
                    ' values are tree nodes that are just expanded or collapsed below.
                    If a.Length > lost1 + lost2 + lost3 + lost4 + lost5 Then
                        L_HOLE_LO(a, "", "", "", "")
                    End If
                    ' AllRowsCollapsed collapses the grid's rows, not only the active one.
                    If LOANZ.ActiveRow.Expanded = True Then
                        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AllRowsCollapsed, False, False)
                    Else
                        LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleExpandRow, False, False)
                        Exit Sub
                    End If
                Else
                    ' Outside both tree modes every clicked OZ is loaded directly, and any
                    ' exception in this handler is swallowed by the outer Catch.
                    a = iBSStr(LOANZ.ActiveRow.Cells("OZ").Value).Trim
                    L_HOLE_LO(a, "", "", "", "")
                End If
            End If
        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Each scroll, expand and collapse of the grid sets the shared NichtsMachen flag.
    ''' </summary>
    Private Sub LOANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles LOANZ.AfterRowRegionScroll
        NichtsMachen = True
    End Sub
    Private Sub LOANZ_AfterRowExpanded(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles LOANZ.AfterRowExpanded
        NichtsMachen = True
    End Sub

    Private Sub LOANZ_AfterRowCollapsed(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles LOANZ.AfterRowCollapsed
        NichtsMachen = True
    End Sub
    Private Sub LOANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles LOANZ.KeyDown
        ' KeyValue holds Windows virtual key codes: 38 and 40 are Up and Down, 39 and 37 Right and
        ' Left, 34 and 33 Page Down and Page Up, 13 Enter. Setting Handled stops the grid from
        ' also applying its own handling of the key.
        Select Case e.KeyValue

            Case 38

                LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case 40

                LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                e.Handled = True
            Case 39
                LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleExpandRow, False, False)
                e.Handled = True
            Case 37
                If LOANZ.ActiveRow IsNot Nothing AndAlso LOANZ.ActiveRow.Expanded = True Then
                    LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AllRowsCollapsed, False, False)

                Else
                    ' When no row is active or the active row is not expanded, Left runs the grid
                    ' action with numeric value 33 instead.
                    LOANZ.PerformAction(CType(33, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
                End If
                e.Handled = True
            Case 34
                LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRowPage, False, False)
                e.Handled = True
            Case 33
                LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRowPage, False, False)
                e.Handled = True

            Case 13
                ' Enter follows the same rules as a cell click, but in lotre mode it never expands
                ' or collapses, and outside logru it does nothing when no row is active.
                If logru = True Then
                    Try
                        Dim a As String = iBSStr(LOANZ.ActiveRow.Cells("TNR").Value).Trim
                        L_HOLE_LO(a, "", "", "", "")
                    Catch ex As Exception
                        If LOANZ.ActiveRow.Expanded = True Then
                            LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AllRowsCollapsed, False, False)

                        Else
                            LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleExpandRow, False, False)
                        End If
                    Finally

                    End Try
                ElseIf LOANZ.ActiveRow IsNot Nothing Then


                    If lotre = True Then
                        Dim a As String = iBSStr(LOANZ.ActiveRow.Cells("OZ").Value).Trim
                        If a.Length > lost1 + lost2 + lost3 + lost4 + lost5 Then
                            L_HOLE_LO(a, "", "", "", "")
                        End If
                    Else
                        Dim a As String = iBSStr(LOANZ.ActiveRow.Cells("OZ").Value).Trim
                        L_HOLE_LO(a, "", "", "", "")
                    End If
                End If
            ' End and Home match empty cases, so Handled stays False and the grid handles them
            ' itself.
            Case 35
            Case 36
        End Select
    End Sub

End Class
