' Builds a four-level hierarchy from the rows of dtKASLON_ALL by cutting each NUMMER into
' fixed-length segments, and binds it to LOANZ. L_LO_TREE3 puts each row into one table per level
' and links the tables with DataRelations on their shared segment columns. If splitting, filling
' or linking throws, it shows a message through ASKText and ASK, clears lotre and calls L_LO_EIN
' instead.
Imports Infragistics.Win.Misc
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL

Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm





    ''' <summary>
    ''' The arguments are segment lengths: lost3 covers the leading characters, then lost2, then
    ''' lost1, and any characters left over form the fourth segment.
    ''' </summary>
    Private Sub L_LO_TREE3(ByVal lost1, ByVal lost2, ByVal lost3)

        '24.09.2024
        '0 ges.Länge
        '  1 ges.Länge-Pos-Länge
        '    2 ges.Länge-Pos-Länge-Gruppe-Länge
        '      3 ges.Länge-Pos-Länge-Gruppe-Länge-Untergr.-Länge


        Dim st4 As String = ""    'Struktur-Stufe 4
        Dim st3 As String = ""    'Struktur-Stufe 3
        Dim st2 As String = ""    'Struktur-Stufe 2
        Dim st1 As String = ""    'Struktur-Stufe 1

        Dim ges_länge As Integer = 0

        Try

            Dim ds As New DataSet

            ' Each table repeats the key columns of every level above it, so a child row can be
            ' matched to its parent by those columns; TX holds the display text and OZ the full
            ' number.
            Dim st3Tab As New DataTable
            st3Tab.TableName = "st3"
            st3Tab.Columns.Add("S3", GetType(String))
            st3Tab.Columns.Add("TX", GetType(String))
            st3Tab.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st3Tab)

            Dim st2Tab As New DataTable
            st2Tab.TableName = "st2"
            st2Tab.Columns.Add("S3", GetType(String))
            st2Tab.Columns.Add("S2", GetType(String))
            st2Tab.Columns.Add("TX", GetType(String))
            st2Tab.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st2Tab)

            Dim st1Tab As New DataTable
            st1Tab.TableName = "st1"
            st1Tab.Columns.Add("S3", GetType(String))
            st1Tab.Columns.Add("S2", GetType(String))
            st1Tab.Columns.Add("S1", GetType(String))
            st1Tab.Columns.Add("TX", GetType(String))
            st1Tab.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st1Tab)

            Dim posTab As New DataTable
            posTab.TableName = "pos"
            posTab.Columns.Add("S3", GetType(String))
            posTab.Columns.Add("S2", GetType(String))
            posTab.Columns.Add("S1", GetType(String))
            posTab.Columns.Add("S0", GetType(String))
            posTab.Columns.Add("TX", GetType(String))
            posTab.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(posTab)

            ' Holds 2 after a level-3 row, 1 after a level-2 row, and 0 after a level-1 or
            ' position row.
            Dim merk As Integer = 0    'Merker; letzte zugefügte Tabelle






            For zl As Integer = 0 To dtKASLON_ALL.Rows.Count - 1    'durchlaufen alle Datensätze


                Dim S As String = iBSStr(dtKASLON_ALL.Rows(zl).Item("NUMMER")).Trim   ' Kostenart-Nr
                Dim T As String = iBSStr(dtKASLON_ALL.Rows(zl).Item("BEZ")).Trim      'Kostenart-Bez


                Dim zeile As String = S & " " & T    'Zeile aus Kostenart-Nr und Bezeichnung


                Dim me1 As String = iBSStr(dtKASLON_ALL.Rows(zl).Item("ME")).Trim      'Maßeinheit
                Dim std As Double = CDbl(iBSDec(dtKASLON_ALL.Rows(zl).Item("STD")).ToString("###,###,##0.0000"))


                ' Substring throws when S is shorter than the requested slice, for example lengths
                ' 2/2/2 with S = "010" fails at the level-2 cut, and control goes to the catch
                ' block.
                st3 = S.Substring(0, lost3) ' Nr. der Stufe 3

                ges_länge = S.Length

                ' Example with lengths 2/2/2: "0102034" gives st3 "01", st2 "02", st1 "03", st4
                ' "4"; "0102" gives "01" and "02" with st1 and st4 empty.
                If ges_länge > lost3 Then
                    st2 = S.Substring(lost3, lost2)    'Nr. der Stufe 2
                Else
                    st2 = ""
                End If

                If ges_länge > (lost3 + lost2) Then
                    st1 = S.Substring(lost3 + lost2, lost1)    'Nr. der Stufe 1
                Else
                    st1 = ""
                End If

                If ges_länge > (lost1 + lost2 + lost3) Then
                    st4 = S.Substring(lost3 + lost2 + lost1, ges_länge - lost1 - lost2 - lost3)    'Nr. der Stufe 4
                Else
                    st4 = ""
                End If


                ' A row is placed at the deepest level whose segment is non-empty.
                If st4 <> "" Then

                    ' Only the directly preceding row is checked. When a position row follows a
                    ' level-3 or level-2 row, the missing intermediate parents are added with TX
                    ' st3.st2 and OZ "Fehlstufe", so the relations below find a parent row.
                    If merk = 2 Then

                        st2Tab.Rows.Add(st3, st2, st3 & "." & st2, "Fehlstufe")

                    End If

                    If merk >= 1 Then
                        st1Tab.Rows.Add(st3, st2, st1, st3 & "." & st2, "Fehlstufe")
                    End If

                    posTab.Rows.Add(st3, st2, st1, st4, zeile, S)
                    merk = 0

                ElseIf st1 <> "" Then

                    st1Tab.Rows.Add(st3, st2, st1, zeile, S)
                    merk = 0

                ElseIf st2 <> "" Then

                    st2Tab.Rows.Add(st3, st2, zeile, S)
                    merk = 1

                ElseIf st3 <> "" Then

                    st3Tab.Rows.Add(st3, zeile, S)
                    merk = 2

                End If


            Next

            Dim S3 As DataColumn() = {ds.Tables("st3").Columns("S3")}
            Dim S3_St2 As DataColumn() = {ds.Tables("st2").Columns("S3")}
            ' A DataRelation built this way also creates a unique constraint on the parent columns
            ' and a foreign key on the child columns. Relations.Add therefore throws if a parent
            ' key repeats or a child row has no parent, and that also ends in the catch block.
            Dim DtRel3_st2 As New DataRelation("S3_S2", S3, S3_St2)
            ds.Relations.Add(DtRel3_st2)

            Dim S2_3 As DataColumn() = {ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            Dim S2_1 As DataColumn() = {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}
            Dim DtRel2_1 As New DataRelation("S2_S1", S2_3, S2_1)
            ds.Relations.Add(DtRel2_1)

            Dim S1_3 As DataColumn() = {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim S1_pos As DataColumn() = {ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim DtRel1_0 As New DataRelation("S1_S0", S1_3, S1_pos)
            ds.Relations.Add(DtRel1_0)

            ' Binding the DataSet with its three relations gives LOANZ the nested levels, with st3
            ' as the top.
            LOANZ.DataSource = ds


        Catch ex As Exception
            ' On any failure the user gets a one-button message saying the number structure is
            ' faulty and a list is produced; lotre is then cleared and L_LO_EIN is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Lohnnummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            lotre = False
            L_LO_EIN()

        Finally

        End Try

    End Sub


End Class
