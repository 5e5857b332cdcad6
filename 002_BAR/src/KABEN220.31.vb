' Splits each device number in dtKASGER_ALL into leading segments of gest3, gest2 and gest1
' characters plus a remaining position part. Each number goes into one of four tables according to
' its deepest non-empty segment. The tables are linked by data relations and bound to the GEANZ
' grid as an expandable tree; if the split or the linking fails, a one-button message is shown and
' L_GE_EIN is called with getre cleared. The grid's click and key handlers take a number from the
' active row and pass it to L_HOLE_GE, choosing the column by the gegru and getre flags. A double
' click sets KeineEvents so the next ClickCell is skipped once.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports GL
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' gest1 to gest3 are segment lengths used as Substring arguments. Rows are read in table
    ''' order, and the placeholder rows below depend on that order, so dtKASGER_ALL must list each
    ''' parent number before its children.
    ''' </summary>
    Private Sub L_GE_TREE3(ByVal gest1 As Object, ByVal gest2 As Object, ByVal gest3 As Object)
        '-------------
        'Listet alle Gerätenummern von der Tabelle KASGER auf
        '-------------
        Dim GE3 As String = "" ' 1. Level
        Dim GE2 As String = "" ' 2. Level
        Dim GE1 As String = "" ' 3. Level
        Dim GE0 As String = "" ' 4. Level = Position
        ' SLG holds the full length of the current number and decides how many segments exist.
        Dim SLG As Integer = 0
        '                                
        Try

            Dim groups As New DataSet
            'Level 3 ist die OBERSTE HIERARCHIESTUFE ---- SPALTENBEZUG (ab Index 0 -> 0,1,2)
            'Level 0 ist die UNTERSTE HIERARCHIESTUFE --- SPALTENBEZUG ab Index 3 -> 3,4,5
            Dim ST3 As New DataTable
            Dim ST2 As New DataTable
            Dim ST1 As New DataTable
            Dim POS As New DataTable

            ' Each deeper table repeats its parents' segment columns so the relations can match on
            ' them. TX holds number plus description, and OZ holds the full number that the
            ' handlers pass on.
            ST3.TableName = "st3"
            ST3.Columns.Add("S3", GetType(String))    ' 0
            ST3.Columns.Add("TX", GetType(String))    ' 3
            ST3.Columns.Add("OZ", GetType(String))    ' 4
            groups.Tables.Add(ST3)

            ST2.TableName = "st2"
            ST2.Columns.Add("S3", GetType(String))    ' 0
            ST2.Columns.Add("S2", GetType(String))    ' 1
            ST2.Columns.Add("TX", GetType(String))    ' 3
            ST2.Columns.Add("OZ", GetType(String))    ' 4
            groups.Tables.Add(ST2)

            ST1.TableName = "st1"
            ST1.Columns.Add("S3", GetType(String))    ' 0
            ST1.Columns.Add("S2", GetType(String))    ' 1
            ST1.Columns.Add("S1", GetType(String))    ' 2
            ST1.Columns.Add("TX", GetType(String))    ' 3
            ST1.Columns.Add("OZ", GetType(String))    ' 4
            groups.Tables.Add(ST1)

            POS.TableName = "pos"
            POS.Columns.Add("S3", GetType(String))    ' 0
            POS.Columns.Add("S2", GetType(String))    ' 1
            POS.Columns.Add("S1", GetType(String))    ' 2
            POS.Columns.Add("S0", GetType(String))    ' 3 Position = Letzte Gruppe
            POS.Columns.Add("TX", GetType(String))    ' 4
            POS.Columns.Add("OZ", GetType(String))    ' 5
            groups.Tables.Add(POS)

            ' nextlevel records the level of the previous row: 2 after an st3 row, 1 after an st2
            ' row, and 0 after an st1 or pos row.
            Dim nextlevel As Integer = 0

            For i As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
                Dim NR As String
                Dim BZ As String
                Dim TX As String
                Dim [ME] As String

                NR = iBSStr(dtKASGER_ALL.Rows(i).Item("NUMMER")).Trim
                BZ = iBSStr(dtKASGER_ALL.Rows(i).Item("BEZ")).Trim
                TX = NR & " " & BZ
                [ME] = iBSStr(dtKASGER_ALL.Rows(i).Item("ME")).Trim

                ' With gest3, gest2 and gest1 all 2, "0102030405" gives GE3 "01", GE2 "02", GE1
                ' "03" and GE0 "0405", while "0102" gives only GE3 "01" and GE2 "02". A number
                ' shorter than gest3 or ending inside a segment, such as "013", makes Substring
                ' throw, which leads to the catch block.
                GE3 = NR.Substring(0, gest3)
                SLG = NR.Length

                If SLG > gest3 Then
                    GE2 = NR.Substring(gest3, gest2)
                Else
                    GE2 = ""
                End If
                If SLG > gest3 + gest2 Then
                    GE1 = (NR).Substring(gest3 + gest2, gest1)
                Else
                    GE1 = ""
                End If
                ' GE0 takes every character past the three segments, so position parts may have
                ' any length.
                If SLG > gest1 + gest2 + gest3 Then
                    GE0 = (NR).Substring(gest3 + gest2 + gest1, SLG - gest1 - gest2 - gest3)
                Else
                    GE0 = ""
                End If

                ' The deepest non-empty segment picks the table: a GE0 goes to pos, otherwise a
                ' GE1 goes to st1, a GE2 to st2, and a bare GE3 to st3.
                If GE0 <> "" Then  ' 0 ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    'POS-EBENE
                    If nextlevel = 2 Then
                        ' A position row that follows a level-3 row directly gets placeholder
                        ' level-2 and level-1 rows marked "Fehlstufe", so the relations can find a
                        ' parent. Only the first such position row gets them, because nextlevel is
                        ' reset below.
                        ST2.Rows.Add(GE3, GE2, GE3 & "." & GE2, "Fehlstufe")  ' 1, 3
                        nextlevel = 1
                    End If
                    ' A position row that directly follows a level-2 row, or the placeholder just
                    ' added, gets a placeholder st1 row. Like the st2 placeholder, it carries
                    ' GE3.GE2 as text and "Fehlstufe" in OZ.
                    If nextlevel = 1 Then
                        ST1.Rows.Add(GE3, GE2, GE1, GE3 & "." & GE2, "Fehlstufe") ' 2
                    End If
                    ' OZ receives the complete number NR, not just GE0.
                    POS.Rows.Add(GE3, GE2, GE1, GE0, TX, NR) ' 3
                    nextlevel = 0
                Else
                    If GE1 <> "" Then   ' 1 ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                        ' ST1 eintragen
                        ST1.Rows.Add(GE3, GE2, GE1, TX, NR)  ' 1
                        nextlevel = 0
                    Else

                        If GE2 <> "" Then   ' 2 ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                            ' ST2 eintragen
                            ST2.Rows.Add(GE3, GE2, TX, NR)
                            nextlevel = 1

                        Else

                            If GE3 <> "" Then   ' 3 ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                                ' ST3 eintragen
                                ST3.Rows.Add(GE3, TX, NR)
                                nextlevel = 2

                            End If
                        End If
                    End If
                End If
            Next

            ' Each relation is created with constraints. Adding it therefore requires unique
            ' parent keys and a matching parent for every child key. Two st3 rows with the same
            ' GE3, or an st2 row whose GE3 has no st3 row, throw here and lead to the catch block.
            Dim ParentColumns(0) As DataColumn  ' LEVEL 3
            ParentColumns(0) = groups.Tables("st3").Columns("S3")
            Dim ParentColumns1(0) As DataColumn
            ParentColumns1(0) = groups.Tables("st2").Columns("S3")
            Dim ColRelation As New DataRelation("S3_S2", ParentColumns, ParentColumns1) ' ===< DER ERSTE TEIL
            groups.Relations.Add(ColRelation)


            ' st2 to st1 is matched on the pair S3 and S2, so equal S2 values under different S3
            ' groups stay apart.
            Dim ParentColumns2(1) As DataColumn  ' LEVEL 2
            ParentColumns2(0) = groups.Tables("st2").Columns("S3")
            ParentColumns2(1) = groups.Tables("st2").Columns("S2")
            Dim ParentColumns3(1) As DataColumn
            ParentColumns3(0) = groups.Tables("st1").Columns("S3")
            ParentColumns3(1) = groups.Tables("st1").Columns("S2")
            Dim ColRelation1 As New DataRelation("S2_S1", ParentColumns2, ParentColumns3) ' ===< DER 2. Teil
            groups.Relations.Add(ColRelation1)

            ' st1 to pos uses all three segment columns as a composite key.
            Dim ParentColumns4(2) As DataColumn  ' LEVEL 1
            ParentColumns4(0) = groups.Tables("st1").Columns("S3")
            ParentColumns4(1) = groups.Tables("st1").Columns("S2")
            ParentColumns4(2) = groups.Tables("st1").Columns("S1")
            Dim ParentColumns5(2) As DataColumn
            ParentColumns5(0) = groups.Tables("pos").Columns("S3")
            ParentColumns5(1) = groups.Tables("pos").Columns("S2")
            ParentColumns5(2) = groups.Tables("pos").Columns("S1")
            Dim ColRelation2 As New DataRelation("S1_S0", ParentColumns4, ParentColumns5) ' ===< DER 3. Teil
            groups.Relations.Add(ColRelation2)

            ' The grid shows the first table, st3, as its root band, and the relations supply the
            ' nested child bands.
            GEANZ.DataSource = groups

        Catch ex As Exception
            ' ASKText is filled with keyed entries for ASK. Only T0 and B0 carry text, and BI
            ' limits the dialog to the OK button.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Gerätenummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            PutItemID(ASKText, "BI", "F") ' Nur den Button OK anzeigen !!!
            DollarStatus = 0

            Call ASK()
            ' getre is cleared before L_GE_EIN runs, so the ClickCell and KeyDown handlers take
            ' the OZ column directly instead of the tree logic.
            getre = False
            Call L_GE_EIN()
        Finally

        End Try
    End Sub
    Private Sub GEANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GEANZ.MouseDoubleClick
        'Toggelt den Gruppen erweiter-Button
        Call GEANZ.PerformAction(UltraGridAction.ToggleExpand, False, False)
        ' KeineEvents makes the next ClickCell clear the flag and return at once, so the toggled
        ' row is not also selected.
        KeineEvents = True
    End Sub
    Private Sub GEANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles GEANZ.ClickCell
        ' The flag is reset here, so only one ClickCell is ever skipped per double click.
        If KeineEvents = True Then
            KeineEvents = False
            Exit Sub
        End If
        Dim RAPARANR As String = ""
        Try

            ' When gegru is set, the grid holds group rows with a TNR column.
            If gegru = True Then ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ' TNR Spalte neben der Komplettnummer
                ' Klick auf GruppenGerätenummer - Gerätenummer nicht speicher. Nur Auswählen...
                Try
                    ' If TNR cannot be read from the active row, the exception is used to toggle
                    ' the row open or closed instead.
                    RAPARANR = iBSStr(GEANZ.ActiveRow.Cells("TNR").Value).Trim
                    Call L_HOLE_GE(RAPARANR, "", "", "", "")

                Catch ex As Exception
                    ' Klick auf LEERES Feld anders behandeln, aufklappen ?!
                    If GEANZ.ActiveRow.Expanded = True Then
                        GEANZ.PerformAction(UltraGridAction.ToggleCollapse, False, False)
                    Else
                        GEANZ.PerformAction(UltraGridAction.ToggleExpand, False, False)
                    End If
                Finally

                End Try
            Else '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If getre = True Then
                    Try
                        ' Cells of the tree show "NR BZ", so the first space-separated token is
                        ' the number. If the split fails, RAPARANR stays empty with length 0 and
                        ' nothing is selected.
                        Dim geq As String() = e.Cell.Value.split(" ")
                        RAPARANR = geq(0)
                    Catch ex As Exception
                    End Try
                    ' Only numbers longer than all five gest lengths together are selected. With
                    ' each length 2 the sum is 10, so "0102030405" only toggles and "010203040501"
                    ' is passed to L_HOLE_GE.
                    If RAPARANR.Length > gest1 + gest2 + gest3 + gest4 + gest5 Then
                        ' Baustein auswählen
                        Call L_HOLE_GE(RAPARANR, "", "", "", "")
                    End If
                    ' The row is toggled in this mode whether or not a number was selected.
                    If GEANZ.ActiveRow.Expanded = True Then
                        GEANZ.PerformAction(UltraGridAction.ToggleCollapse, False, False)
                    Else
                        GEANZ.PerformAction(UltraGridAction.ToggleExpand, False, False)
                    End If
                Else
                    ' Klick funktioniert nur auf Spalte OZ !!! letzte Spalte = Komplettnummer
                    RAPARANR = iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim
                    Call L_HOLE_GE(RAPARANR, "", "", "", "")
                End If
            End If
        Catch ex As Exception
            ' Any other failure in the handler is ignored, and the click has no effect.
            Return
        Finally

        End Try
    End Sub
    Private Sub GEANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles GEANZ.AfterRowRegionScroll
        ' Scrolling, expanding and collapsing each set NichtsMachen to True.
        NichtsMachen = True
    End Sub
    Private Sub GEANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles GEANZ.AfterRowExpanded
        NichtsMachen = True
    End Sub
    Private Sub GEANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles GEANZ.AfterRowCollapsed
        NichtsMachen = True
    End Sub
    Private Sub GEANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GEANZ.KeyDown
        ' Every handled key sets e.Handled so the grid's own key processing does not move the cell
        ' a second time.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up ' Pfeil nach oben
                Call GEANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.Down ' Pfeil nach unten
                Call GEANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.Right ' Pfeil nach rechts
                Call GEANZ.PerformAction(UltraGridAction.ToggleExpand, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.Left ' Pfeil nach links
                ' Left collapses an expanded row; on a collapsed row or with no active row, it
                ' moves to the row's first cell.
                If GEANZ.ActiveRow IsNot Nothing AndAlso GEANZ.ActiveRow.Expanded = True Then
                    GEANZ.PerformAction(UltraGridAction.ToggleCollapse, False, False)
                Else
                    GEANZ.PerformAction(UltraGridAction.FirstCellInRow, False, False)
                End If
                e.Handled = True
            Case System.Windows.Forms.Keys.PageDown ' Bild abwärts
                GEANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.PageUp ' Bild aufwärts
                GEANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case System.Windows.Forms.Keys.Enter ' Enter-Taste 
                ' Enter repeats the click logic, then moves the focus to the entry area for the
                ' next input.
                If gegru = True Then
                    ' Klick auf GruppenGerätenummer - Gerätenummer nicht speichern - Auswählen ?...
                    Try
                        Dim RAPARANR As String
                        RAPARANR = iBSStr(GEANZ.ActiveRow.Cells("TNR").Value).Trim
                        Call L_HOLE_GE(RAPARANR, "", "", "", "")
                        ' When tsm_STATL is checked, the focus goes to the RAF cell of TLEIN's
                        ' first row; otherwise the BEZ cell of EKEIN's active row is opened for
                        ' editing.
                        If tsm_STATL.Checked = True Then
                            TLEIN.Rows(0).Cells("RAF").Activated = True
                        Else
                            EKEIN.Focus()
                            EKEIN.ActiveCell = EKEIN.ActiveRow.Cells("BEZ")
                            EKEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        End If
                    Catch ex As Exception
                        ' Any failure in the block, including in the focus steps after L_HOLE_GE
                        ' has already run, toggles the row instead.
                        If GEANZ.ActiveRow.Expanded = True Then
                            GEANZ.PerformAction(UltraGridAction.ToggleCollapse, False, False)
                        Else
                            GEANZ.PerformAction(UltraGridAction.ToggleExpand, False, False)
                        End If
                    Finally

                    End Try
                Else
                    ' Enter auf Gerätenummer
                    If getre = True Then
                        Dim RAPARANR As String
                        ' Unlike ClickCell, Enter reads OZ rather than the first token of the
                        ' cell. The same length threshold over gest1 to gest5 applies.
                        RAPARANR = iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim
                        If RAPARANR.Length > gest1 + gest2 + gest3 + gest4 + gest5 Then
                            Call L_HOLE_GE(RAPARANR, "", "", "", "")
                            EKEIN.Focus()
                            EKEIN.ActiveCell = EKEIN.ActiveRow.Cells("BEZ")
                            EKEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        End If
                    Else
                        ' Spalte OZ = letzte Spalte
                        Dim RAPARANR As String
                        RAPARANR = iBSStr(GEANZ.ActiveRow.Cells("OZ").Value).Trim
                        Call L_HOLE_GE(RAPARANR, "", "", "", "")
                    End If
                End If

            ' Home and End match a case but do nothing. e.Handled stays False, so the grid's
            ' default handling applies.
            Case System.Windows.Forms.Keys.Home ' Pos1
            Case System.Windows.Forms.Keys.End ' Ende
        End Select
    End Sub

End Class
