' Builds a hierarchical material view for MAANZ from the rows of dtKASMAT_ALL by cutting each
' NUMMER into level segments whose lengths are passed in (one, two or three levels, one procedure
' each). Each procedure creates one DataTable per level plus a "pos" table and sends every row to
' the deepest level whose segment is non-empty. It then joins parent and child tables with
' DataRelations over the shared key columns and binds the DataSet. The TX display text comes from
' KBEZ, with optional price and number prefixes switched by tsm_PR and tsm_NR. If any step throws,
' the procedure shows a message through ASKText and ASK, clears matre and calls L_MA_EIN instead.
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Members Eigenschaften Funktionen "



#End Region 'Members Eigenschaften Funktionen 

#Region "Formular "


#End Region 'Formular 

#Region "Prozeduren KABTK210"

    ''' <summary>
    ''' Builds a two-table tree: level-1 rows and positions, with mast1 as the length of the leading
    ''' segment. mast1 is an Object, so Substring and the arithmetic on it are late-bound.
    ''' </summary>
    Private Sub L_MA_TREE1(ByVal mast1 As Object)
        'Tree
        Dim S1$ = "", S0$ = "", Len% = 0
        ' Everything inside this Try, including the relation setup at the end, falls back to the
        ' list view on failure.
        Try

            Dim HS1 As Integer

            Dim K_MA As DataSet
            Dim T_S1, T_pos As DataTable
            Dim Has_S1 As DataRow
            Dim cols0(0), cols1(0) As DataColumn
            Dim rel0, rel1 As DataRelation
            Dim i As Integer

            Dim iS1, iS0 As String
            Dim artbe, artbe2 As String
            Dim me0 As String
            Dim preis As Double
            K_MA = New DataSet

            ' Kategorie 1 (S1)
            T_S1 = New DataTable
            ' Each level table has its key columns, then TX for the display text, then OZ for the
            ' full unsplit material number.
            T_S1.TableName = "st1"
            T_S1.Columns.Add("S1", GetType(String))
            T_S1.Columns.Add("TX", GetType(String))
            T_S1.Columns.Add("OZ", GetType(String))
            K_MA.Tables.Add(T_S1)
            ' Positionen (S0)
            T_pos = New DataTable
            T_pos.TableName = "pos"
            T_pos.Columns.Add("S1", GetType(String))
            T_pos.Columns.Add("S0", GetType(String))
            T_pos.Columns.Add("TX", GetType(String))
            T_pos.Columns.Add("OZ", GetType(String))
            K_MA.Tables.Add(T_pos)
            HS1 = 0


            ' HS1 is assigned here but no branch in this procedure reads it. Rows are handled
            ' strictly in table order.
            For i = 0 To dtKASMAT_ALL.Rows.Count - 1
                iS1 = iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim
                artbe = iBSStr(dtKASMAT_ALL.Rows(i)("KBEZ")).Trim
                artbe2 = artbe
                ' The price label is only added when the menu option is checked and KPREIS is
                ' non-zero. Example: 12.5 with an empty KPREIS_VOM gives "[12.50 €] " (separators
                ' follow the current culture).
                If tsm_PR.Checked And iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) <> 0 Then
                    If iBSStr(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")).Trim = "" Then
                        ' Without a date only the amount goes in the brackets. The else branch
                        ' below appends " vom " and the date from iBSDate.
                        artbe2 = "[" & iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " €] " & artbe2
                    Else
                        artbe2 = "[" & iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")) & "] " & artbe2
                    End If
                End If
                ' The number prefix is applied after the price prefix, so the number ends up
                ' leftmost, e.g. "100045 [12.50 €] Screw".
                If tsm_NR.Checked Then
                    artbe2 = iS1 & " " & artbe2
                End If
                me0 = iBSStr(dtKASMAT_ALL.Rows(i)("ME")).Trim
                ' Formatting to two decimals and parsing back rounds the price through the current
                ' culture.
                preis = CDbl(iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00"))
                ' A NUMMER shorter than mast1 makes Substring throw, which sends the whole
                ' procedure into the Catch block.
                S1 = iS1.Substring(0, mast1)
                Len = iS1.Length()
                ' S0 is whatever follows the level-1 segment. Example: with mast1 = 3, "100" gives
                ' S1 "100" and S0 "", while "100045" gives S1 "100" and S0 "045".
                S0 = iS1.Substring(mast1, Len - mast1)
                ' füge Kategorie 1 ein
                If S0 <> "" Then
                    ' A number longer than the segment is a position under its S1 key.
                    T_pos.Rows.Add(S1, S0, artbe2, iS1)
                    HS1 = 0
                ElseIf S1 <> "" Then
                    ' A number of exactly the segment length becomes a level-1 node. An empty
                    ' NUMMER produces no row at all.
                    T_S1.Rows.Add(S1, artbe2, iS1)
                    HS1 = 0
                End If

            Next

            'cols0, cols1
            cols0(0) = K_MA.Tables("st1").Columns("S1")
            ' The relation is created with constraints, so st1.S1 must be unique and every pos.S1
            ' needs a matching st1 row. Otherwise Relations.Add throws and the Catch block
            ' switches to the list.
            cols1(0) = K_MA.Tables("pos").Columns("S1")
            ' Relation zwischen den beiden Spalten erstellen
            rel1 = New DataRelation("S1_S0", cols0, cols1)
            ' Relation dem Dataset hinzufügen
            K_MA.Relations.Add(rel1)
            ' The whole DataSet is bound, so the control receives all tables and the S1_S0
            ' relation together.
            MAANZ.DataSource = K_MA
        Catch ex As Exception
            ' The dialog is filled item by item: T0 to T5 hold text lines, B0 to B5 hold button
            ' captions (only B0 "OK" is set), and BI is passed through unchanged.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft!")
            PutItemID(ASKText, "T1", "Es wird eine Liste erzeugt!")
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
            ' Clearing matre before L_MA_EIN makes the following load use the flat list instead of
            ' this tree.
            matre = False
            L_MA_EIN()
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Two-level variant: mast2 is the length of the leading segment (st2) and mast1 the length of
    ''' the next one (st1). Whatever remains is the position part.
    ''' </summary>
    Private Sub L_MA_TREE2(ByVal mast1 As Object, mast2 As Object)
        ' Tree
        Dim S1$ = "", S0$ = "", S2 As String = "", Len% = 0
        Try
            Dim K_MA As DataSet
            Dim T_S2, T_S1, T_pos As DataTable
            Dim Has_S2, Has_S1 As DataRow
            Dim cols0(0), cols1(0), cols3(1), cols4(1) As DataColumn
            Dim rel0, rel1, rel3, rel4 As DataRelation
            Dim i As Integer

            Dim iS2, iS1, iS0 As String
            Dim artbe, artbe2 As String
            Dim preis As Double
            Dim me0 As String
            Dim HS1 As Integer

            ' st1 and pos carry all higher key columns, so that composite relations can match a
            ' child to exactly one parent path.
            K_MA = New DataSet
            ' Kategorie 2 (S2)
            T_S2 = New DataTable
            T_S2.TableName = "st2"
            T_S2.Columns.Add("S2", GetType(String))
            T_S2.Columns.Add("TX", GetType(String))
            T_S2.Columns.Add("OZ", GetType(String))
            K_MA.Tables.Add(T_S2)
            ' Kategorie 1 (S1)
            T_S1 = New DataTable
            T_S1.TableName = "st1"
            T_S1.Columns.Add("S2", GetType(String))
            T_S1.Columns.Add("S1", GetType(String))
            T_S1.Columns.Add("TX", GetType(String))
            T_S1.Columns.Add("OZ", GetType(String))
            K_MA.Tables.Add(T_S1)
            ' Positionen (S0)
            T_pos = New DataTable
            T_pos.TableName = "pos"
            T_pos.Columns.Add("S2", GetType(String))
            T_pos.Columns.Add("S1", GetType(String))
            T_pos.Columns.Add("S0", GetType(String))
            T_pos.Columns.Add("TX", GetType(String))
            T_pos.Columns.Add("OZ", GetType(String))
            K_MA.Tables.Add(T_pos)

            ' HS1 = 1 means the row just handled was a level-2 node. Only that single previous row
            ' is remembered.
            HS1 = 0
            For i = 0 To dtKASMAT_ALL.Rows.Count - 1
                iS2 = iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim
                artbe = iBSStr(dtKASMAT_ALL.Rows(i)("KBEZ")).Trim
                me0 = iBSStr(dtKASMAT_ALL.Rows(i)("ME")).Trim
                preis = CDbl(iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00"))
                Dim tmpbez As String = artbe
                artbe2 = artbe
                If tsm_PR.Checked And iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) <> 0 Then
                    If iBSStr(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")).Trim = "" Then
                        artbe2 = "[" & iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " €] " & artbe2
                    Else
                        artbe2 = "[" & iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")) & "] " & artbe2
                    End If
                End If
                If tsm_NR.Checked Then
                    artbe2 = iS2 & " " & artbe2
                End If
                ' NUMMER values shorter than mast2 throw here and end in the Catch block.
                S2 = iS2.Substring(0, mast2)
                Len = iS2.Length()
                ' A number of exactly mast2 characters is a pure level-2 node with S1 and S0
                ' empty.
                If Len > mast2 Then
                    ' When the length lies between mast2 and mast2 + mast1, Substring throws and
                    ' the Catch block is used.
                    S1 = iS2.Substring(mast2, mast1)
                Else
                    S1 = ""
                End If

                ' Example: with mast2 = 2 and mast1 = 2, "101234" gives S2 "10", S1 "12" and S0
                ' "34".
                If Len > mast1 + mast2 Then
                    S0 = iS2.Substring(mast2 + mast1, Len - mast1 - mast2)
                Else
                    S0 = ""
                End If

                ' füge Kategorie 2 ein
                If S0 <> "" Then
                    ' If a position directly follows its level-2 node, a placeholder st1 row
                    ' ("10", "12", "10.12", OZ "Fehlstufe") is inserted so the relation finds a
                    ' parent. A position arriving later, after another row, gets none.
                    If HS1 = 1 Then
                        T_S1.Rows.Add(S2, S1, S2 & "." & S1, "Fehlstufe")
                    End If
                    T_pos.Rows.Add(S2, S1, S0, artbe2, iS2)
                    HS1 = 0
                ElseIf S1 <> "" Then
                    T_S1.Rows.Add(S2, S1, artbe2, iS2)
                    HS1 = 0
                ElseIf S2 <> "" Then
                    ' Setting HS1 to 1 arms the placeholder insert for the next row.
                    T_S2.Rows.Add(S2, artbe2, iS2)
                    HS1 = 1
                End If
            Next

            'cols0, cols1, cols3, cols4
            cols0(0) = K_MA.Tables("st2").Columns("S2")
            ' S2_S1 makes st2.S2 unique and requires every st1.S2, placeholders included, to exist
            ' in st2.
            cols1(0) = K_MA.Tables("st1").Columns("S2")
            ' Relation zwischen den beiden Spalten erstellen
            rel0 = New DataRelation("S2_S1", cols0, cols1)
            ' Relation dem Dataset hinzufügen
            K_MA.Relations.Add(rel0)

            ' The position relation uses the pair (S2, S1), so equal S1 segments under different
            ' level-2 nodes stay separate.
            cols3(0) = K_MA.Tables("st1").Columns("S2")
            cols3(1) = K_MA.Tables("st1").Columns("S1")
            cols4(0) = K_MA.Tables("pos").Columns("S2")
            cols4(1) = K_MA.Tables("pos").Columns("S1")
            ' Relation zwischen den beiden Spalten erstellen
            rel1 = New DataRelation("S1_S0", cols3, cols4)
            ' Relation dem Dataset hinzufügen
            K_MA.Relations.Add(rel1)

            ' Reached only if both relations could be added with their constraints.
            MAANZ.DataSource = K_MA
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft!")
            PutItemID(ASKText, "T1", "Es wird eine Liste erzeugt!")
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
            ' Same dialog as in the one-level variant except for the BI value.
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            matre = False
            L_MA_EIN()
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Three-level variant: mast3, mast2 and mast1 are the segment lengths from the left, and the
    ''' rest of the number is the position.
    ''' </summary>
    Private Sub L_MA_TREE3(ByVal mast1 As Object, mast2 As Object, mast3 As Object)
        'TREE
        Dim S1$ = "", S0$ = "", S2$ = "", S3 As String = "", Len% = 0

        Try

            Dim K_MA As DataSet
            Dim T_S3, T_S2, T_S1, T_pos As DataTable
            Dim Has_S2, Has_S1 As DataRow
            Dim cols0(0), cols1(0), cols3(1), cols4(1), cols5(2), cols6(2) As DataColumn
            Dim rel0, rel1, rel3, rel4 As DataRelation
            Dim i As Integer

            Dim iS3, iS2, iS1, iS0 As String
            Dim artbe, artbe2 As String
            Dim me0 As String
            Dim preis As Double
            Dim HS1 As Integer

            K_MA = New DataSet
            ' Kategorie 3 (S3)
            T_S3 = New DataTable
            T_S3.TableName = "st3"
            T_S3.Columns.Add("S3", GetType(String))
            T_S3.Columns.Add("TX", GetType(String))
            T_S3.Columns.Add("OZ", GetType(String))
            K_MA.Tables.Add(T_S3)
            ' Kategorie 2 (S2)
            T_S2 = New DataTable
            T_S2.TableName = "st2"
            T_S2.Columns.Add("S3", GetType(String))
            T_S2.Columns.Add("S2", GetType(String))
            T_S2.Columns.Add("TX", GetType(String))
            T_S2.Columns.Add("OZ", GetType(String))
            K_MA.Tables.Add(T_S2)
            ' Kategorie 1 (S1)
            T_S1 = New DataTable
            T_S1.TableName = "st1"
            T_S1.Columns.Add("S3", GetType(String))
            T_S1.Columns.Add("S2", GetType(String))
            T_S1.Columns.Add("S1", GetType(String))
            T_S1.Columns.Add("TX", GetType(String))
            T_S1.Columns.Add("OZ", GetType(String))
            K_MA.Tables.Add(T_S1)
            ' Positionen (S0)
            T_pos = New DataTable
            T_pos.TableName = "pos"
            T_pos.Columns.Add("S3", GetType(String))
            T_pos.Columns.Add("S2", GetType(String))
            T_pos.Columns.Add("S1", GetType(String))
            T_pos.Columns.Add("S0", GetType(String))
            T_pos.Columns.Add("TX", GetType(String))
            T_pos.Columns.Add("OZ", GetType(String))
            K_MA.Tables.Add(T_pos)
            ' HS1 is 2 after a level-3 node, 1 after a level-2 node and 0 otherwise. It drives the
            ' placeholders below.
            HS1 = 0
            For i = 0 To dtKASMAT_ALL.Rows.Count - 1
                iS3 = iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim
                artbe = iBSStr(dtKASMAT_ALL.Rows(i)("KBEZ")).Trim
                artbe2 = artbe
                If tsm_PR.Checked And iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) <> 0 Then
                    If iBSStr(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")).Trim = "" Then
                        artbe2 = "[" & iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " €] " & artbe2
                    Else
                        artbe2 = "[" & iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")) & "] " & artbe2
                    End If
                End If
                If tsm_NR.Checked Then
                    artbe2 = iS3 & " " & artbe2
                End If
                me0 = iBSStr(dtKASMAT_ALL.Rows(i)("ME")).Trim
                preis = CDbl(iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00"))
                ' NUMMER values shorter than mast3 throw here, which leads to the list fallback.
                S3 = iS3.Substring(0, mast3)
                Len = iS3.Length()

                ' Each deeper segment is cut only if the number extends past the previous levels.
                ' A partial segment makes Substring throw.
                If Len > mast3 Then
                    S2 = iS3.Substring(mast3, mast2)
                Else
                    S2 = ""
                End If

                If Len > mast3 + mast2 Then
                    S1 = iS3.Substring(mast3 + mast2, mast1)
                Else
                    S1 = ""
                End If

                ' Example: mast3 = 1, mast2 = 2, mast1 = 2 and "1204567" give S3 "1", S2 "20", S1
                ' "45" and S0 "67".
                If Len > mast1 + mast2 + mast3 Then
                    S0 = iS3.Substring(mast3 + mast2 + mast1, Len - mast1 - mast2 - mast3)
                Else
                    S0 = ""
                End If
                ' füge Kategorie 3 ein
                If S0 <> "" Then
                    ' merken für die Fehlstufe
                    If HS1 = 2 Then
                        ' A position directly after a level-3 node first gets a level-2
                        ' placeholder keyed (S3, S2).
                        T_S2.Rows.Add(S3, S2, S3 & "." & S2, "Fehlstufe")
                        ' Dropping to 1 makes the next check add the level-1 placeholder as well,
                        ' so both missing levels are filled.
                        HS1 = 1
                    End If
                    ' The level-1 placeholder carries the full (S3, S2, S1) key. Its text is built
                    ' from S3 and S2 only.
                    If HS1 = 1 Then
                        T_S1.Rows.Add(S3, S2, S1, S3 & "." & S2, "Fehlstufe")
                    End If
                    ' Placeholders are only inserted before position rows. A level-1 row directly
                    ' after a level-3 node gets no level-2 parent, so the S2_S1 relation would
                    ' throw.
                    T_pos.Rows.Add(S3, S2, S1, S0, artbe2, iS3)
                    HS1 = 0
                ElseIf S1 <> "" Then
                    T_S1.Rows.Add(S3, S2, S1, artbe2, iS3)
                    HS1 = 0
                ElseIf S2 <> "" Then
                    T_S2.Rows.Add(S3, S2, artbe2, iS3)
                    HS1 = 1
                ElseIf S3 <> "" Then
                    ' Setting HS1 to 2 means a following position needs two placeholder levels.
                    T_S3.Rows.Add(S3, artbe2, iS3)
                    HS1 = 2
                End If
            Next

            'cols0, cols1, cols3, cols4, cols5, cols6
            cols0(0) = K_MA.Tables("st3").Columns("S3")
            ' The three relations are added top-down, and each one enforces a unique parent key
            ' and existing parents for all child rows.
            cols1(0) = K_MA.Tables("st2").Columns("S3")
            ' Relation zwischen den beiden Spalten erstellen
            rel0 = New DataRelation("S3_S2", cols0, cols1)
            ' Relation dem Dataset hinzufügen
            K_MA.Relations.Add(rel0)

            cols3(0) = K_MA.Tables("st2").Columns("S3")
            cols3(1) = K_MA.Tables("st2").Columns("S2")
            cols4(0) = K_MA.Tables("st1").Columns("S3")
            cols4(1) = K_MA.Tables("st1").Columns("S2")
            ' Relation zwischen den beiden Spalten erstellen
            rel1 = New DataRelation("S2_S1", cols3, cols4)
            ' Relation dem Dataset hinzufügen
            K_MA.Relations.Add(rel1)

            ' The last relation matches positions on the full three-column key.
            cols5(0) = K_MA.Tables("st1").Columns("S3")
            cols5(1) = K_MA.Tables("st1").Columns("S2")
            cols5(2) = K_MA.Tables("st1").Columns("S1")
            cols6(0) = K_MA.Tables("pos").Columns("S3")
            cols6(1) = K_MA.Tables("pos").Columns("S2")
            cols6(2) = K_MA.Tables("pos").Columns("S1")
            ' Relation zwischen den beiden Spalten erstellen
            rel3 = New DataRelation("S1_S0", cols5, cols6)
            ' Relation dem Dataset hinzufügen
            K_MA.Relations.Add(rel3)

            ' The binding happens only after all three relations were added successfully.
            MAANZ.DataSource = K_MA
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft!")
            PutItemID(ASKText, "T1", "Es wird eine Liste erzeugt!")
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
            ' The fallback is identical to the two-level variant, including BI "I".
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            matre = False
            L_MA_EIN()
        Finally

        End Try


    End Sub
#End Region 'Prozeduren VW_Verwaltung

End Class
