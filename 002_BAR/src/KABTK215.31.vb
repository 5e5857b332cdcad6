' Builds a grouped price-list tree from the rows of dtKASTL_ALL and binds it to the TLANZ grid. It
' splits each NUMMER into fixed-width prefix segments: L_TL_TREE1, L_TL_TREE2 and L_TL_TREE3 cut
' one, two or three group levels off the front, and any remainder makes the row a position. Each
' routine fills one DataTable per level, adds "Fehlstufe" placeholder rows where a position skips
' a level, and links the tables with DataRelations. Only then is the DataSet assigned. If any
' split or relation throws, the user is told the number structure is faulty, tltre is cleared and
' L_TL_EIN is called.
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders

Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.WinControls

Imports GL.GLModule
Imports GL.UFModule

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Preisliste"

    ''' <summary>
    ''' One-level tree. tlst1 is the character width of the group prefix; everything after it in
    ''' NUMMER is the position part.
    ''' </summary>
    Private Sub L_TL_TREE1(ByVal tlst1 As Object)
        '----------------------------------------------------
        'Liest die TL-Stammdaten als DataTable ein und zeigt
        '   sie im alternativen TreeView- Grid mit einer
        '   Ebene an.
        '----------------------------------------------------

        Dim nr1 As String = ""
        Dim nr2 As String = ""
        Dim nrlen As Integer = 0

        ' Any exception inside this block sends control to the Catch branch. That includes a
        ' NUMMER shorter than tlst1, or a relation that cannot be built, and the Catch branch
        ' abandons the tree.
        Try
            Dim ds As New DataSet
            'S1 Baugruppen / Oberbegriffe "Fachgerüst" etc.
            Dim dtS1 As New DataTable
            dtS1.TableName = "st1"
            dtS1.Columns.Add("S1", GetType(String))
            dtS1.Columns.Add("TX", GetType(String))
            dtS1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtS1)
            'S0- Positionen Aufstellung, Abbau, Nutzung Fachgerüst  
            Dim dtPOS As New DataTable
            dtPOS.TableName = "pos"
            dtPOS.Columns.Add("S1", GetType(String))
            dtPOS.Columns.Add("S0", GetType(String))
            dtPOS.Columns.Add("TX", GetType(String))
            dtPOS.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtPOS)

            Dim anz As Integer = 0

            Dim nr As String
            Dim bez As String
            Dim bez_nr As String
            Dim me1 As String
            Dim kos As Double

            Dim parColumns() As DataColumn
            Dim childColumns() As DataColumn
            Dim dataRelation As DataRelation

            ' Rows are read in table order. Each row becomes exactly one group row or one position
            ' row, or nothing if NUMMER is empty and tlst1 is 0.
            For i = 0 To dtKASTL_ALL.Rows.Count - 1
                nr = iBSStr(dtKASTL_ALL.Rows(i).Item("NUMMER")).Trim
                bez = iBSStr(dtKASTL_ALL.Rows(i).Item("BEZ")).Trim
                ' When the number menu item is checked, the displayed text is prefixed with the
                ' full number, e.g. "0105 Fachgerüst".
                If tsm_NR.Checked Then
                    bez_nr = nr & " " & bez
                Else
                    bez_nr = bez
                End If

                me1 = iBSStr(dtKASTL_ALL.Rows(i).Item("ME")).Trim
                kos = iBSDec(dtKASTL_ALL.Rows(i).Item("KOS")).ToString("###,###,##0.00")

                ' Example with tlst1 = 2: "0105" gives nr1 = "01" and nr2 = "05", so it is a
                ' position. "01" gives nr1 = "01" and nr2 = "", so it is a group. Substring throws
                ' here if NUMMER has fewer than tlst1 characters.
                nr1 = nr.Substring(0, tlst1)
                nrlen = nr.Length
                nr2 = nr.Substring(tlst1, nrlen - tlst1)
                ' A non-empty remainder always wins, so a row is a group only when NUMMER is
                ' exactly tlst1 characters long.
                If nr2 <> "" Then
                    'Position; in dtPOS
                    dtPOS.Rows.Add(nr1, nr2, bez_nr, nr)
                    anz = 0
                ElseIf nr1 <> "" Then
                    'S1; in dtS1
                    dtS1.Rows.Add(nr1, bez_nr, nr)
                    anz = 0
                End If

            Next

            'Erzeugen der Beziehung zwischen den Ebenen
SprungA:    'st1 auf Level 0
            ' DataRelation creates constraints by default. Adding it throws if two st1 rows share
            ' an S1 value, or if a pos row's S1 has no matching st1 row, and both cases end in the
            ' Catch branch.
            parColumns = New DataColumn() {ds.Tables("st1").Columns("S1")}
            'pos auf Level 1
            childColumns = New DataColumn() {ds.Tables("pos").Columns("S1")}
            'Level 0 - Level1
            dataRelation = New DataRelation("S1_S0", parColumns, childColumns)
            ds.Relations.Add(dataRelation)

            ' The grid is rebound only after all tables and relations were built without error.
            TLANZ.DataSource = ds

        Catch ex As Exception
SprungB:
            ' Fills the message slots used by ASK. Only the first text line and the first button
            ' get content, and the rest are explicitly blanked.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der TL-Nummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

            ' Clearing tltre and calling L_TL_EIN follows the message's promise that a plain list
            ' is produced instead of the tree.
            tltre = False

            L_TL_EIN()

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Two-level tree. tlst2 is the width of the outer segment at the start of NUMMER, and tlst1 is
    ''' the width of the inner segment that follows it; the rest is the position part.
    ''' </summary>
    Private Sub L_TL_TREE2(ByVal tlst1 As Object, ByVal tlst2 As Object)
        '----------------------------------------------------
        'Liest die TL-Stammdaten als DataTable ein und zeigt
        '   sie im alternativen TreeView- Grid mit zwei
        '   Ebene an.
        '----------------------------------------------------

        Dim nr1 As String = ""
        Dim nr2 As String = ""
        Dim nr3 As String = ""
        Dim nrlen As Integer = 0

        Try
            Dim ds As New DataSet
            'S2 Bauabschnitt
            Dim dtS2 As New DataTable
            dtS2.TableName = "st2"
            dtS2.Columns.Add("S2", GetType(String))
            dtS2.Columns.Add("TX", GetType(String))
            dtS2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtS2)
            'S1 Baugruppen / Oberbegriffe "Fachgerüst" etc.
            Dim dtS1 As New DataTable
            dtS1.TableName = "st1"
            dtS1.Columns.Add("S2", GetType(String))
            dtS1.Columns.Add("S1", GetType(String))
            dtS1.Columns.Add("TX", GetType(String))
            dtS1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtS1)
            'S0- Positionen Aufstellung, Abbau, Nutzung Fachgerüst  
            Dim dtPOS As New DataTable
            dtPOS.TableName = "pos"
            dtPOS.Columns.Add("S2", GetType(String))
            dtPOS.Columns.Add("S1", GetType(String))
            dtPOS.Columns.Add("S0", GetType(String))
            dtPOS.Columns.Add("TX", GetType(String))
            dtPOS.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtPOS)

            Dim anz As Integer = 0

            Dim nr As String
            Dim bez As String
            Dim bez_nr As String
            Dim me1 As String
            Dim kos As Double

            Dim parColumns() As DataColumn
            Dim childColumns() As DataColumn
            Dim dataRelation As DataRelation

            ' The placeholder logic below depends on row order. anz only remembers what kind of
            ' row came immediately before, so the source rows are expected in number order.
            For i = 0 To dtKASTL_ALL.Rows.Count - 1
                nr = iBSStr(dtKASTL_ALL.Rows(i).Item("NUMMER")).Trim
                bez = iBSStr(dtKASTL_ALL.Rows(i).Item("BEZ")).Trim
                me1 = iBSStr(dtKASTL_ALL.Rows(i).Item("ME")).Trim
                kos = iBSDec(dtKASTL_ALL.Rows(i).Item("KOS")).ToString("###,###,##0.00")
                If tsm_NR.Checked Then
                    bez_nr = nr & " " & bez
                Else
                    bez_nr = bez
                End If

                ' Example with tlst2 = 2 and tlst1 = 2: "01" is st2 and "0102" is st1 with nr2 =
                ' "02". "0102003" is a position with nr3 = "003".
                nr1 = nr.Substring(0, tlst2)

                nrlen = nr.Length

                ' Substring(tlst2, tlst1) needs at least tlst2 + tlst1 characters. A number like
                ' "010" (length 3) therefore throws and switches to the list fallback.
                If nrlen > tlst2 Then
                    nr2 = nr.Substring(tlst2, tlst1)
                Else
                    nr2 = ""
                End If

                If nrlen > tlst1 + tlst2 Then
                    nr3 = nr.Substring(tlst2 + tlst1, nrlen - tlst1 - tlst2)
                Else
                    nr3 = ""
                End If

                ' anz = 1 means the previous row was an outer group. A position right after it has
                ' no st1 parent, so a placeholder st1 row is inserted with TX "nr1.nr2" and OZ
                ' "Fehlstufe"; without it the S1_S0 relation would fail.
                If nr3 <> "" Then 'S0; in dtPOS
                    If anz = 1 Then
                        dtS1.Rows.Add(nr1, nr2, nr1 & "." & nr2, "Fehlstufe")
                    End If
                    dtPOS.Rows.Add(nr1, nr2, nr3, bez_nr, nr)
                    anz = 0
                ElseIf nr2 <> "" Then 'S1 in dtS1
                    dtS1.Rows.Add(nr1, nr2, bez_nr, nr)
                    anz = 0
                ElseIf nr1 <> "" Then 'S2; in dtS2
                    dtS2.Rows.Add(nr1, bez_nr, nr)
                    ' Marks that the next row may be a position lacking its middle level.
                    anz = 1
                End If

            Next

            'Erzeugen der Beziehungen zwischen den Ebenen
SprungA:    'st2 auf Level 0
            ' The outer relation links st2 to st1 on S2 alone.
            parColumns = New DataColumn() {ds.Tables("st2").Columns("S2")}
            ' st1 auf Level 1
            childColumns = New DataColumn() {ds.Tables("st1").Columns("S2")}
            'Level 0 - Level1
            dataRelation = New DataRelation("S2_S1", parColumns, childColumns)
            ds.Relations.Add(dataRelation)

            'pos auf Level2
            Dim parColumns2() As DataColumn =
                    New DataColumn() {ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}

            Dim childColumns2() As DataColumn =
                    New DataColumn() {ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}

            'Level 1 - Level2
            Dim dataRelation2 As New DataRelation("S1_S0", parColumns2, childColumns2)
            ' The inner relation needs both S2 and S1, because the same S1 segment can recur under
            ' different outer groups.
            ds.Relations.Add(dataRelation2)

            ' Reached only when both relations were added successfully.
            TLANZ.DataSource = ds

        Catch ex As Exception
SprungB:
            ' Same fallback message and sequence as in the one-level tree.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der TL-Nummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

            ' After the message, the tree flag is cleared and the list view is built via L_TL_EIN.
            tltre = False

            L_TL_EIN()

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Three-level tree. The segments at the start of NUMMER are taken in the order tlst3, tlst2,
    ''' tlst1, outermost first, and the remainder is the position part.
    ''' </summary>
    Private Sub L_TL_TREE3(ByVal tlst1 As Object, ByVal tlst2 As Object, ByVal tlst3 As Object)
        '----------------------------------------------------
        'Liest die TL-Stammdaten als DataTable ein und zeigt
        '   sie im alternativen TreeView- Grid mit drei
        '   Ebenen an.
        '----------------------------------------------------

        Dim nr1 As String = ""
        Dim nr2 As String = ""
        Dim nr3 As String = ""
        Dim nr4 As String = ""
        Dim nrlen As Integer = 0
        Try
            Dim ds As New DataSet
            'S3 Bauabschnitt
            Dim dtS3 As New DataTable
            dtS3.TableName = "st3"
            dtS3.Columns.Add("S3", GetType(String))
            dtS3.Columns.Add("TX", GetType(String))
            dtS3.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtS3)
            'S2 Bauwerk
            Dim dtS2 As New DataTable
            dtS2.TableName = "st2"
            dtS2.Columns.Add("S3", GetType(String))
            dtS2.Columns.Add("S2", GetType(String))
            dtS2.Columns.Add("TX", GetType(String))
            dtS2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtS2)
            'S1 Bauteil
            Dim dtS1 As New DataTable
            dtS1.TableName = "st1"
            dtS1.Columns.Add("S3", GetType(String))
            dtS1.Columns.Add("S2", GetType(String))
            dtS1.Columns.Add("S1", GetType(String))
            dtS1.Columns.Add("TX", GetType(String))
            dtS1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtS1)
            'S0- Positionen
            Dim dtPOS As New DataTable
            dtPOS.TableName = "pos"
            dtPOS.Columns.Add("S3", GetType(String))
            dtPOS.Columns.Add("S2", GetType(String))
            dtPOS.Columns.Add("S1", GetType(String))
            dtPOS.Columns.Add("S0", GetType(String))
            dtPOS.Columns.Add("TX", GetType(String))
            dtPOS.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtPOS)

            Dim anz As Integer = 0

            Dim nr As String
            Dim bez As String
            Dim bez_nr As String
            Dim me1 As String
            Dim kos As Double

            Dim parColumns() As DataColumn
            Dim childColumns() As DataColumn
            Dim dataRelation As DataRelation

            For i = 0 To dtKASTL_ALL.Rows.Count - 1
                nr = iBSStr(dtKASTL_ALL.Rows(i).Item("NUMMER")).Trim
                bez = iBSStr(dtKASTL_ALL.Rows(i).Item("BEZ")).Trim
                If tsm_NR.Checked Then
                    bez_nr = nr & " " & bez
                Else
                    bez_nr = bez
                End If
                me1 = iBSStr(dtKASTL_ALL.Rows(i).Item("ME")).Trim
                kos = iBSDec(dtKASTL_ALL.Rows(i).Item("KOS")).ToString("###,###,##0.00")

                ' Example with tlst3 = 1, tlst2 = 2 and tlst1 = 2: "1" is st3, "102" is st2 and
                ' "10203" is st1. "1020300" is a position with nr4 = "00".
                nr1 = nr.Substring(0, tlst3)

                nrlen = nr.Length

                If nrlen > tlst3 Then
                    nr2 = nr.Substring(tlst3, tlst2)
                Else
                    nr2 = ""
                End If

                If nrlen > tlst3 + tlst2 Then
                    nr3 = nr.Substring(tlst3 + tlst2, tlst1)
                Else
                    nr3 = ""
                End If

                ' As in the two-level tree, each middle Substring throws if fewer characters
                ' remain than its segment width, which leads to the list fallback.
                If nrlen > tlst1 + tlst2 + tlst3 Then
                    nr4 = nr.Substring(tlst3 + tlst2 + tlst1, nrlen - tlst1 - tlst2 - tlst3)
                Else
                    nr4 = ""
                End If

                ' anz tells which levels the previous row left open. After an st3 row (anz = 2),
                ' both an st2 and an st1 placeholder are added; after an st2 row (anz = 1), only
                ' an st1 placeholder is added. Both placeholders carry TX "nr1.nr2" and OZ
                ' "Fehlstufe".
                If nr4 <> "" Then
                    'S0; in dtPOS
                    If anz = 2 Then
                        dtS2.Rows.Add(nr1, nr2, nr1 & "." & nr2, "Fehlstufe")
                    End If
                    If anz >= 1 Then
                        dtS1.Rows.Add(nr1, nr2, nr3, nr1 & "." & nr2, "Fehlstufe")
                    End If
                    dtPOS.Rows.Add(nr1, nr2, nr3, nr4, bez_nr, nr)
                    anz = 0
                ElseIf nr3 <> "" Then
                    'S1 in dtS1
                    dtS1.Rows.Add(nr1, nr2, nr3, bez_nr, nr)
                    anz = 0
                ElseIf nr2 <> "" Then
                    'S2; in dtS2
                    dtS2.Rows.Add(nr1, nr2, bez_nr, nr)
                    anz = 1
                ElseIf nr1 <> "" Then
                    'S3; in dtS3
                    dtS3.Rows.Add(nr1, bez_nr, nr)
                    ' An outer group means the next position may be missing both lower levels.
                    anz = 2
                End If
            Next

            'Erzeugen der Beziehungen zwischen den Ebenen
SprungZ:    'Baustelle auf Level 0
            ' The top relation joins st3 and st2 on S3 only. Deeper relations use growing
            ' composite keys so that equal segments under different parents stay apart.
            parColumns = New DataColumn() {ds.Tables("st3").Columns("S3")}
            'Baustufe auf Level 1
            childColumns = New DataColumn() {ds.Tables("st2").Columns("S3")}
            'Level 0 - Level1
            dataRelation = New DataRelation("S3_S2", parColumns, childColumns)
            ds.Relations.Add(dataRelation)

            'Bauteil Level1 zu Level2
            Dim parColumns2() As DataColumn =
                    New DataColumn() {ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            Dim childColumns2() As DataColumn
            childColumns2 =
                    New DataColumn() {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}
            'Level 1 - Level2
            Dim dataRelation2 As New DataRelation("S2_S1", parColumns2, childColumns2)
            ds.Relations.Add(dataRelation2)

            'Position pos auf Level3
            Dim parColumns3() As DataColumn =
                    New DataColumn() {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"),
                                      ds.Tables("st1").Columns("S1")}

            Dim childColumns3() As DataColumn =
                    New DataColumn() {ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"),
                                      ds.Tables("pos").Columns("S1")}

            'Level 2 - Level3
            Dim dataRelation3 As New DataRelation("S1_S0", parColumns3, childColumns3)
            ' The positions relation matches on all three prefix segments. A position whose full
            ' prefix has no st1 row, real or placeholder, makes this Add throw.
            ds.Relations.Add(dataRelation3)

            ' The grid gets the new DataSet only if all three relations were created.
            TLANZ.DataSource = ds

        Catch ex As Exception
SprungZZ:
            ' Same fallback message as the other tree builders.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der TL-Nummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

            ' The tree flag is cleared so that L_TL_EIN builds the list view instead.
            tltre = False

            L_TL_EIN()

        Finally

        End Try


    End Sub

#End Region

End Class
