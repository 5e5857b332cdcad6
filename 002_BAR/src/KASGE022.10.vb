' Builds a nested grid view of the entries in dtKASGER_ALL by cutting each NUMMER into
' fixed-length segments and filing each row into one table per depth level. L_GE_TREE1, L_GE_TREE2
' and L_GE_TREE3 handle one, two or three group levels above the leaf rows. Each builds its own
' DataSet, links the level tables with DataRelations on their shared leading segment columns,
' binds it to XXANZ and shows XXANZ in place of GEANZ. Any exception during the build is reported
' through the same ASK dialog, and the binding step is then skipped.
Imports iBFC
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW
Imports iBS
Imports GL
Partial Friend Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' gest1 is the length of the group segment. Rows whose NUMMER is exactly gest1 long become
    ''' group rows in st1. Longer ones become leaf rows in pos, with S1 holding the first gest1
    ''' characters and S0 the rest. Example with gest1 = 2: "12" gives an st1 row with S1 "12", and
    ''' "1234" gives a pos row with S1 "12" and S0 "34".
    ''' </summary>
    Private Sub L_GE_TREE1(ByVal gest1 As Object)
        'Define variables
        Dim bsg = ""
        Dim bsgp = ""
        Dim ecg = 0

        Try
            'Creating DataSet.
            Dim ds As New DataSet()

            'Creating DataTable. 
            Dim st1 As DataTable = New DataTable
            st1.TableName = "st1"

            'Add Columns.
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))

            'Adding the Table to DataSet.
            ds.Tables.Add(st1)

            'Creating DataTable. 
            Dim pos As New DataTable
            pos.TableName = "pos"

            'Add Columns.
            pos.Columns.Add("S1", GetType(String))
            pos.Columns.Add("S0", GetType(String))
            pos.Columns.Add("TX", GetType(String))
            pos.Columns.Add("OZ", GetType(String))

            'Adding the Table to DataSet.
            ds.Tables.Add(pos)

            Dim bo = 0

            ' With an empty dtKASGER_ALL, ns is -1, the loop is skipped and the empty tables are
            ' still bound.
            Dim ns = dtKASGER_ALL.Rows.Count - 1

            For i As Integer = 0 To ns

                Dim ktr As String = iBSStr(dtKASGER_ALL.Rows(i)("NUMMER")).Trim

                Dim ktxt As String = iBSStr(dtKASGER_ALL.Rows(i)("BEZ")).Trim

                Dim text As String = ktr + " " + ktxt

                Dim me_r = iBSStr(dtKASGER_ALL.Rows(i)("ME")).Trim

                ' Substring throws when NUMMER is shorter than gest1, which also covers an empty
                ' number when gest1 is above zero, and control goes to the Catch block.
                bsg = ktr.Substring(0, gest1)
                ecg = ktr.Length
                bsgp = ktr.Substring(gest1, ecg - gest1)

                If bsgp <> "" Then
                    pos.Rows.Add(bsg, bsgp, text, ktr)
                    bo = 0
                Else
                    If bsg <> "" Then
                        st1.Rows.Add(bsg, text, ktr)
                        bo = 0
                    End If
                End If

            Next

            'In order to use Relations, we need to imported as given below
            Dim ParentColumnS1() As DataColumn = New DataColumn() {ds.Tables("st1").Columns("S1")}
            Dim ChildColumnS1() As DataColumn = New DataColumn() {ds.Tables("pos").Columns("S1")}
            ' A DataRelation built this way adds constraints when it joins the DataSet: S1 must be
            ' unique in st1 and every pos.S1 must exist there. A duplicate group, or a leaf
            ' without its group row, therefore makes Relations.Add throw and the error dialog is
            ' shown.
            Dim relation1 As DataRelation = New DataRelation("S1_S0", ParentColumnS1, ChildColumnS1)

            'Adding the relation to DataSet.
            ds.Relations.Add(relation1)

            'Binding the Parent Grid with the DataSet.
            XXANZ.DataSource = ds
            ' The tree grid replaces the GEANZ display only after the whole DataSet and its
            ' relations were built without error.
            XXANZ.Show()
            GEANZ.Hide()

        Catch ex As Exception
            ASKText = ""
            ' Every failure in the Try block, whatever its cause, is reported with the same
            ' structure message. Only T0 and the B0 "OK" button are filled, the other text and
            ' button keys are set to empty strings, and DollarStatus is zeroed before ASK() is
            ' called.
            PutItemID(ASKText, "T0", "Die Struktur der Gerätenummer ist fehlerhaft!")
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
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' gest2 is the length of the top segment and gest1 the length of the middle segment, giving
    ''' the levels st2 (top), st1 (middle) and pos (leaf). bo records whether the row just handled
    ''' was a top-level row, so that a leaf directly after it can get a placeholder middle row.
    ''' Example with gest2 = 2 and gest1 = 2: "10" goes to st2, "1012" to st1 with S2 "10" and S1
    ''' "12", and "101234" to pos with S0 "34".
    ''' </summary>
    Private Sub L_GE_TREE2(ByVal gest1 As Object, ByVal gest2 As Object)
        'Define variables
        Dim bs = ""
        Dim bsg = ""
        Dim bsgp = ""
        Dim ecg = 0

        Try

            'Creating DataSet.
            Dim ds As New DataSet()

            'Creating DataTable. 
            Dim st2 As DataTable = New DataTable
            st2.TableName = "st2"

            'Add Columns.
            st2.Columns.Add("S2", GetType(String))
            st2.Columns.Add("TX", GetType(String))
            st2.Columns.Add("OZ", GetType(String))

            'Adding the Table to DataSet.
            ds.Tables.Add(st2)

            'Creating DataTable. 
            Dim st1 As DataTable = New DataTable
            st1.TableName = "st1"

            'Add Columns.
            st1.Columns.Add("S2", GetType(String))
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))

            'Adding the Table to DataSet.
            ds.Tables.Add(st1)

            'Creating DataTable. 
            Dim pos As New DataTable
            pos.TableName = "pos"

            'Add Columns.
            pos.Columns.Add("S2", GetType(String))
            pos.Columns.Add("S1", GetType(String))
            pos.Columns.Add("S0", GetType(String))
            pos.Columns.Add("TX", GetType(String))
            pos.Columns.Add("OZ", GetType(String))

            'Adding the Table to DataSet.
            ds.Tables.Add(pos)

            Dim bo = 0

            Dim ns = dtKASGER_ALL.Rows.Count - 1

            For i As Integer = 0 To ns

                Dim ktr As String = iBSStr(dtKASGER_ALL.Rows(i)("NUMMER")).Trim

                Dim ktxt As String = iBSStr(dtKASGER_ALL.Rows(i)("BEZ")).Trim

                Dim me_r = iBSStr(dtKASGER_ALL.Rows(i)("ME")).Trim

                Dim text As String = ktr + " " + ktxt

                bs = ktr.Substring(0, gest2)
                ecg = ktr.Length

                If ecg > gest2 Then
                    ' Substring(gest2, gest1) throws when the number is longer than gest2 but
                    ' shorter than gest2 + gest1, for example "101" with both lengths 2.
                    bsg = ktr.Substring(gest2, gest1)
                Else
                    bsg = ""
                End If

                If ecg > (gest1 + gest2) Then
                    bsgp = ktr.Substring(gest2 + gest1, ecg - gest1 - gest2)
                Else
                    bsgp = ""
                End If

                If bsgp <> "" Then

                    ' A leaf straight after a top-level row has no middle parent yet, so an st1
                    ' row marked "Fehlstufe" with TX "bs.bsg" is added and the S1_S0 relation
                    ' finds a parent. After any other row no placeholder is made, so the leaf then
                    ' needs a real st1 row elsewhere in the data. A real middle row with the same
                    ' key alongside a placeholder would be a duplicate.
                    If bo = 1 Then
                        st1.Rows.Add(bs, bsg, bs + "." + bsg, "Fehlstufe")
                    End If

                    pos.Rows.Add(bs, bsg, bsgp, text, ktr)
                    bo = 0

                Else
                    If bsg <> "" Then
                        st1.Rows.Add(bs, bsg, text, ktr)
                        bo = 0
                    Else
                        If bs <> "" Then
                            st2.Rows.Add(bs, text, ktr)
                            bo = 1
                        End If

                    End If
                End If

            Next

            'In order to use Relations, we need to imported as given below
            Dim ParentColumnS2() As DataColumn = New DataColumn() {ds.Tables("st2").Columns("S2")}
            Dim ChildColumnS2() As DataColumn = New DataColumn() {ds.Tables("st1").Columns("S2")}
            ' S2 must be unique in st2, and every st1.S2, placeholders included, must exist there.
            Dim relation1 As DataRelation = New DataRelation("S2_S1", ParentColumnS2, ChildColumnS2)

            'Adding the relation to DataSet.
            ds.Relations.Add(relation1)

            ' The middle-level key is the pair (S2, S1), so the same middle segment may recur
            ' under different top segments. The pair must be unique in st1 and must be present for
            ' every pos row.
            Dim ParentColumnS21() As DataColumn = New DataColumn() {ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim ChildColumnS21() As DataColumn = New DataColumn() {ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim relation2 As DataRelation = New DataRelation("S1_S0", ParentColumnS21, ChildColumnS21)

            'Adding the relation to DataSet.
            ds.Relations.Add(relation2)

            'Binding the Parent Grid with the DataSet.
            XXANZ.DataSource = ds
            XXANZ.Show()
            GEANZ.Hide()

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Gerätenummer ist fehlerhaft!")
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
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' gest3, gest2 and gest1 are the segment lengths from the top down, giving the levels st3,
    ''' st2, st1 and pos, and each child table repeats the key columns of all its ancestors. bo is 2
    ''' after a top-level row, 1 after a second-level row and 0 otherwise. Example with all lengths
    ''' 1: "1" goes to st3, "12" to st2, "123" to st1 and "1234" to pos with S0 "4".
    ''' </summary>
    Private Sub L_GE_TREE3(ByVal gest1 As Object, ByVal gest2 As Object, ByVal gest3 As Object)
        'Define variables
        Dim bs = ""
        Dim bsg = ""
        Dim bsgp = ""
        Dim bsgx = ""
        Dim ecg = 0

        Try

            'Creating DataSet.
            Dim ds As New DataSet()

            'Creating DataTable. 
            Dim st3 As DataTable = New DataTable
            st3.TableName = "st3"

            'Add Columns.
            st3.Columns.Add("S3", GetType(String))
            st3.Columns.Add("TX", GetType(String))
            st3.Columns.Add("OZ", GetType(String))

            'Adding the Table to DataSet.
            ds.Tables.Add(st3)

            'Creating DataTable. 
            Dim st2 As DataTable = New DataTable
            st2.TableName = "st2"

            'Add Columns.
            st2.Columns.Add("S3", GetType(String))
            st2.Columns.Add("S2", GetType(String))
            st2.Columns.Add("TX", GetType(String))
            st2.Columns.Add("OZ", GetType(String))

            'Adding the Table to DataSet.
            ds.Tables.Add(st2)

            'Creating DataTable. 
            Dim st1 As DataTable = New DataTable
            st1.TableName = "st1"

            'Add Columns.
            st1.Columns.Add("S3", GetType(String))
            st1.Columns.Add("S2", GetType(String))
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))

            'Adding the Table to DataSet.
            ds.Tables.Add(st1)

            'Creating DataTable. 
            Dim pos As New DataTable
            pos.TableName = "pos"

            'Add Columns.
            pos.Columns.Add("S3", GetType(String))
            pos.Columns.Add("S2", GetType(String))
            pos.Columns.Add("S1", GetType(String))
            pos.Columns.Add("S0", GetType(String))
            pos.Columns.Add("TX", GetType(String))
            pos.Columns.Add("OZ", GetType(String))

            'Adding the Table to DataSet.
            ds.Tables.Add(pos)

            Dim bo = 0

            Dim ns = dtKASGER_ALL.Rows.Count - 1

            For i As Integer = 0 To ns

                Dim ktr As String = iBSStr(dtKASGER_ALL.Rows(i)("NUMMER")).Trim

                Dim ktxt As String = iBSStr(dtKASGER_ALL.Rows(i)("BEZ")).Trim

                Dim text As String = ktr + " " + ktxt

                Dim me_r = iBSStr(dtKASGER_ALL.Rows(i)("ME")).Trim

                ' A number shorter than gest3 makes this Substring throw.
                bs = ktr.Substring(0, gest3)
                ecg = ktr.Length

                If ecg > gest3 Then
                    bsg = ktr.Substring(gest3, gest2)
                Else
                    bsg = ""
                End If

                If ecg > (gest3 + gest2) Then
                    ' Substring with the fixed length gest1 throws when the number ends inside the
                    ' third segment.
                    bsgp = ktr.Substring(gest3 + gest2, gest1)
                Else
                    bsgp = ""
                End If


                If ecg > (gest1 + gest2 + gest3) Then
                    bsgx = ktr.Substring(gest3 + gest2 + gest1, ecg - gest1 - gest2 - gest3)
                Else
                    bsgx = ""
                End If

                If bsgx <> "" Then

                    ' A leaf directly after a top-level row lacks both intermediate parents, so an
                    ' st2 placeholder is added first.
                    If bo = 2 Then
                        st2.Rows.Add(bs, bsg, bs + "." + bsg, "Fehlstufe")
                    End If

                    ' This covers a leaf that directly follows a top-level or second-level row. The
                    ' placeholder's TX shows the two known segments joined by a dot.
                    If bo = 1 Or bo = 2 Then
                        st1.Rows.Add(bs, bsg, bsgp, bs + "." + bsg, "Fehlstufe")
                    End If

                    pos.Rows.Add(bs, bsg, bsgp, bsgx, text, ktr)
                    bo = 0

                Else

                    If bsgp <> "" Then
                        ' Rows at the st1 level reset bo to 0 and never create placeholders. An
                        ' st1 row whose st2 parent is absent from the data therefore makes the
                        ' S2_S1 relation fail.
                        st1.Rows.Add(bs, bsg, bsgp, text, ktr)
                        bo = 0
                    Else
                        If bsg <> "" Then
                            st2.Rows.Add(bs, bsg, text, ktr)
                            bo = 1
                        Else
                            If bs <> "" Then
                                st3.Rows.Add(bs, text, ktr)
                                bo = 2
                            End If

                        End If
                    End If
                End If

            Next

            'In order to use Relations, we need to imported as given below
            Dim ParentColumnS3() As DataColumn = New DataColumn() {ds.Tables("st3").Columns("S3")}
            Dim ChildColumnS3() As DataColumn = New DataColumn() {ds.Tables("st2").Columns("S3")}
            Dim relation1 As DataRelation = New DataRelation("S3_S2", ParentColumnS3, ChildColumnS3)

            'Adding the relation to DataSet.
            ds.Relations.Add(relation1)

            Dim ParentColumnS32() As DataColumn = New DataColumn() {ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            Dim ChildColumnS32() As DataColumn = New DataColumn() {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}
            Dim relation2 As DataRelation = New DataRelation("S2_S1", ParentColumnS32, ChildColumnS32)

            'Adding the relation to DataSet.
            ds.Relations.Add(relation2)

            ' The three relations chain st3 to st2 to st1 to pos on growing key prefixes, and each
            ' is checked when added, so any gap in the hierarchy ends in the Catch block.
            Dim ParentColumnS321() As DataColumn = New DataColumn() {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim ChildColumnS321() As DataColumn = New DataColumn() {ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim relation3 As DataRelation = New DataRelation("S1_S0", ParentColumnS321, ChildColumnS321)

            'Adding the relation to DataSet.
            ds.Relations.Add(relation3)

            'Binding the Parent Grid with the DataSet.
            XXANZ.DataSource = ds
            XXANZ.Show()
            GEANZ.Hide()

        Catch ex As Exception
            ASKText = ""
            ' The same message as in the one- and two-level builds, shown for any failure in this
            ' method.
            PutItemID(ASKText, "T0", "Die Struktur der Gerätenummer ist fehlerhaft!")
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
        Finally

        End Try

    End Sub

End Class
