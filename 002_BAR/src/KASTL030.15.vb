' Splits each item number in dtKASTL_ALL into fixed-width level segments and turns the flat list
' into a nested DataSet. L_TL_TREE2 builds two group levels plus positions, and L_TL_TREE3 builds
' three. The arguments set the segment widths, and the deepest non-empty segment decides which
' table a row goes into. DataRelations on the shared key columns then tie each table to the one
' above it. Because a counter remembers the level of the previous row, rows must come in an order
' where a group precedes its children. The result is bound to XXANZ, which is shown in place of
' TLANZ; any exception instead shows an error dialog through BAR_Subs.ASK, clears tltre and calls
' L_TL_EIN.
Imports System.Data.OleDb
Imports System.Data
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Private Members"

#End Region

#Region "Variablen"


#End Region

    ''' <summary>
    ''' Builds the two-level tree: tlst2 is the width of the top segment, tlst1 the width of the
    ''' second, and whatever lies beyond both is the position part. With widths 2 and 3, "01" is a
    ''' top group, "01002" a subgroup, and "01002047" a position with S0 "047".
    ''' </summary>
    Private Sub L_TL_TREE2(ByVal tlst1 As Object, ByVal tlst2 As Object)

        Dim st As String = ""
        Dim st1 As String = ""
        Dim st0 As String = ""
        Dim len As Integer = 0
        Try
            ' Each table repeats the key columns of every level above it so that rows can be
            ' matched to parents by composite key; TX holds number plus text, and OZ holds the
            ' bare number.
            Dim DS As New DataSet
            Dim DTst2 As New DataTable
            DTst2.TableName = "st2"
            DTst2.Columns.Add("S2", GetType(String))
            DTst2.Columns.Add("TX", GetType(String))
            DTst2.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DTst2)
            Dim DTst1 As New DataTable
            DTst1.TableName = "st1"
            DTst1.Columns.Add("S2", GetType(String))
            DTst1.Columns.Add("S1", GetType(String))
            DTst1.Columns.Add("TX", GetType(String))
            DTst1.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DTst1)
            Dim DTpos As New DataTable
            DTpos.TableName = "pos"
            DTpos.Columns.Add("S2", GetType(String))
            DTpos.Columns.Add("S1", GetType(String))
            DTpos.Columns.Add("S0", GetType(String))
            DTpos.Columns.Add("TX", GetType(String))
            DTpos.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DTpos)
            ' i is 1 only right after a top-level row, which tells whether a position follows its
            ' top group with no subgroup row in between.
            Dim i As Integer = 0
            Dim NUM, tx, oz, txoz As String
            Dim kos As Double
            For j As Integer = 0 To dtKASTL_ALL.Rows.Count - 1
                NUM = GL.GLModule.iBSStr(dtKASTL_ALL.Rows(j).Item("NUMMER")).Trim
                tx = GL.GLModule.iBSStr(dtKASTL_ALL.Rows(j).Item("BEZ")).Trim
                oz = GL.GLModule.iBSStr(dtKASTL_ALL.Rows(j).Item("ME")).Trim
                kos = GL.GLModule.iBSDec(dtKASTL_ALL.Rows(j).Item("KOS")).ToString("###,###,##0.00")
                txoz = NUM & " " & tx
                ' Substring throws when NUM is shorter than tlst2, and the subgroup cut throws
                ' when NUM is longer than tlst2 but shorter than tlst2 + tlst1; both cases end in
                ' the catch and the structure error dialog.
                st = NUM.Substring(0, tlst2)
                len = NUM.Length
                If len > tlst2 Then st1 = NUM.Substring(tlst2, tlst1) Else st1 = ""
                If len > (tlst1 + tlst2) Then st0 = NUM.Substring((tlst2 + tlst1), (len - tlst1 - tlst2)) Else st0 = ""
                ' A number of exactly tlst2 characters becomes a top group, one of exactly tlst2 +
                ' tlst1 characters a subgroup, and anything longer a position.
                If st0 <> "" Then
                    If i = 1 Then
                        ' Placeholder parent: with widths 2 and 3, "01" followed directly by
                        ' "01003015" adds subgroup "01"/"003" with text "01.003" and OZ
                        ' "Fehlstufe". Only a position right after a top row gets one; later gaps
                        ' are not filled.
                        DTst1.Rows.Add(st, st1, st & "." & st1, "Fehlstufe")
                    End If
                    DTpos.Rows.Add(st,
                                  st1,
                          st0,
                           txoz,
                          NUM)
                    i = 0
                ElseIf st1 <> "" Then
                    DTst1.Rows.Add(st,
                          st1,
                          txoz,
                          NUM)
                    i = 0
                ElseIf st <> "" Then

                    DTst2.Rows.Add(st,
                                   txoz,
                                   NUM)
                    i = 1
                End If
            Next

            ' A DataRelation built this way also adds a unique constraint on the parent columns
            ' and a foreign key on the child columns. A duplicate group number, or a child without
            ' a parent row, therefore throws here and reaches the catch.
            Dim parentColumn1 As DataColumn() = New DataColumn() {DS.Tables("st2").Columns("S2")}
            Dim childColumn1 As DataColumn() = New DataColumn() {DS.Tables("st1").Columns("S2")}
            Dim relation1 As DataRelation = New DataRelation("S2_S1", parentColumn1, childColumn1)
            DS.Relations.Add(relation1)

            ' Subgroup segments repeat under different top groups, so positions link by both
            ' segments together.
            Dim parentColumn0 As DataColumn() = New DataColumn() {DS.Tables("st1").Columns("S2"),
                                                                  DS.Tables("st1").Columns("S1")}
            Dim childColumn0 As DataColumn() = New DataColumn() {DS.Tables("pos").Columns("S2"),
                                                                 DS.Tables("pos").Columns("S1")}
            Dim relation0 As DataRelation = New DataRelation("S1_S0", parentColumn0, childColumn0)
            DS.Relations.Add(relation0)
            ' The DataSource is assigned only after every relation succeeded, so a failure earlier
            ' leaves XXANZ as it was.
            XXANZ.DataSource = DS
            XXANZ.Show()
            TLANZ.Hide()

        Catch ex As Exception
            ' ASKText is rebuilt from empty: T0 carries the message, B0 the only button label, and
            ' all other text and button keys are cleared.
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Struktur der TL-Nummer ist fehlerhaft!")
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
            ' After the dialog the view falls back by clearing tltre and running L_TL_EIN.
            tltre = False
            L_TL_EIN()
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Three-level variant: tlst3 is the top width, tlst2 the second, tlst1 the third, and the rest
    ''' is the position. Variable st fills column S3, st1 fills S2, st2 fills S1, and st0 fills S0.
    ''' </summary>
    Private Sub L_TL_TREE3(ByVal tlst1 As Object, ByVal tlst2 As Object, ByVal tlst3 As Object)

        Dim st As String = ""
        Dim st1 As String = ""
        Dim st2 As String = ""
        Dim st0 As String = ""
        Dim len As Integer = 0
        Try
            Dim DS As New DataSet
            Dim DTst3 As New DataTable
            DTst3.TableName = "st3"
            DTst3.Columns.Add("S3", GetType(String))
            DTst3.Columns.Add("TX", GetType(String))
            DTst3.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DTst3)
            Dim DTst2 As New DataTable
            DTst2.TableName = "st2"
            DTst2.Columns.Add("S3", GetType(String))
            DTst2.Columns.Add("S2", GetType(String))
            DTst2.Columns.Add("TX", GetType(String))
            DTst2.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DTst2)
            Dim DTst1 As New DataTable
            DTst1.TableName = "st1"
            DTst1.Columns.Add("S3", GetType(String))
            DTst1.Columns.Add("S2", GetType(String))
            DTst1.Columns.Add("S1", GetType(String))
            DTst1.Columns.Add("TX", GetType(String))
            DTst1.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DTst1)
            Dim DTpos As New DataTable
            DTpos.TableName = "pos"
            DTpos.Columns.Add("S3", GetType(String))
            DTpos.Columns.Add("S2", GetType(String))
            DTpos.Columns.Add("S1", GetType(String))
            DTpos.Columns.Add("S0", GetType(String))
            DTpos.Columns.Add("TX", GetType(String))
            DTpos.Columns.Add("OZ", GetType(String))
            DS.Tables.Add(DTpos)
            ' i is 2 after a top row, 1 after a second-level row and 0 after anything else, so it
            ' counts the levels missing before a position.
            Dim i As Integer = 0
            Dim NUM, tx, oz, txoz As String
            Dim kos As Double
            For j As Integer = 0 To dtKASTL_ALL.Rows.Count - 1
                NUM = GL.GLModule.iBSStr(dtKASTL_ALL.Rows(j).Item("NUMMER")).Trim
                tx = GL.GLModule.iBSStr(dtKASTL_ALL.Rows(j).Item("BEZ")).Trim
                txoz = NUM & " " & tx
                oz = GL.GLModule.iBSStr(dtKASTL_ALL.Rows(j).Item("ME")).Trim
                kos = GL.GLModule.iBSDec(dtKASTL_ALL.Rows(j).Item("KOS")).ToString("###,###,##0.00")
                ' The same Substring rules apply: a NUM that ends inside a segment throws and
                ' takes the catch path.
                st = NUM.Substring(0, tlst3)
                len = NUM.Length
                If len > tlst3 Then st1 = NUM.Substring(tlst3, tlst2) Else st1 = ""
                If len > (tlst3 + tlst2) Then st2 = NUM.Substring((tlst3 + tlst2), tlst1) Else st2 = ""
                If len > (tlst1 + tlst2 + tlst3) Then st0 = NUM.Substring((tlst3 + tlst2 + tlst1), (len - tlst1 - tlst2 - tlst3)) Else st0 = ""

                If st0 <> "" Then
                    ' Both missing levels are filled. With widths 2, 2, 2, "01" followed by
                    ' "01030405" adds second-level row "01"/"03" and third-level row
                    ' "01"/"03"/"04", both with text "01.03" and OZ "Fehlstufe".
                    If i = 2 Then
                        DTst2.Rows.Add(st, st1, st & "." & st1, "Fehlstufe")
                        DTst1.Rows.Add(st, st1, st2, st & "." & st1, "Fehlstufe")
                    End If
                    ' After a second-level row only the third level is missing, so one placeholder
                    ' is enough.
                    If i = 1 Then
                        DTst1.Rows.Add(st, st1, st2, st & "." & st1, "Fehlstufe")
                    End If
                    DTpos.Rows.Add(st,
                                  st1,
                                  st2,
                          st0, txoz, NUM)
                    i = 0
                ElseIf st2 <> "" Then
                    DTst1.Rows.Add(st,
                          st1,
                                   st2,
                           txoz,
                          NUM)
                    i = 0
                ElseIf st1 <> "" Then
                    DTst2.Rows.Add(st,
                                   st1,
                                   txoz,
                                   NUM)
                    i = 1
                ElseIf st <> "" Then
                    DTst3.Rows.Add(st, txoz, NUM)
                    i = 2
                End If
            Next
            ' Each relation keys on one more column than the level above (S3, then S3+S2, then
            ' S3+S2+S1), with the same unique and foreign-key checks as in the two-level tree.
            Dim parentColumn3 As DataColumn() = New DataColumn() {DS.Tables("st3").Columns("S3")}
            Dim childColumn3 As DataColumn() = New DataColumn() {DS.Tables("st2").Columns("S3")}
            Dim relation3 As DataRelation = New DataRelation("S3_S2", parentColumn3, childColumn3)
            DS.Relations.Add(relation3)
            Dim parentColumn2 As DataColumn() = New DataColumn() {DS.Tables("st2").Columns("S3"),
                                                                  DS.Tables("st2").Columns("S2")}
            Dim childColumn2 As DataColumn() = New DataColumn() {DS.Tables("st1").Columns("S3"),
                                                                 DS.Tables("st1").Columns("S2")}
            Dim relation2 As DataRelation = New DataRelation("S2_S1", parentColumn2, childColumn2)
            DS.Relations.Add(relation2)

            Dim parentColumn0 As DataColumn() = New DataColumn() {DS.Tables("st1").Columns("S3"),
                                                                  DS.Tables("st1").Columns("S2"),
                                                                  DS.Tables("st1").Columns("S1")}
            Dim childColumn0 As DataColumn() = New DataColumn() {DS.Tables("pos").Columns("S3"),
                                                                 DS.Tables("pos").Columns("S2"),
                                                                 DS.Tables("pos").Columns("S1")}
            Dim relation0 As DataRelation = New DataRelation("S1_S0", parentColumn0, childColumn0)
            DS.Relations.Add(relation0)
            ' XXANZ gets the whole DataSet, and the three relations link top groups down to
            ' positions.
            XXANZ.DataSource = DS
            XXANZ.Show()
            TLANZ.Hide()

        Catch ex As Exception
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Struktur der TL-Nummer ist fehlerhaft!")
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
            ' The failure path is the same as in the two-level tree: tltre is cleared and L_TL_EIN
            ' runs.
            tltre = False
            L_TL_EIN()
        Finally
        End Try
    End Sub

End Class
