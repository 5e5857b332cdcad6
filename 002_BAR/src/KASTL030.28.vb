' Builds a four-level tree of device numbers from the rows of dtKASGER_ALL and binds it to GEANZ.
' Each NUMMER is cut into fixed-length segments whose lengths come from the three arguments, and
' the row goes into the table of its deepest non-empty segment. A flag carried from row to row
' adds placeholder rows so that positions always find parents, which makes the result depend on
' the order of the rows in dtKASGER_ALL. If splitting the number or linking the tables throws, a
' one-button message is shown, getre is cleared and L_GE_EIN is called instead.
Imports GL

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' gest3, gest2 and gest1 are the character lengths of the first, second and third number
    ''' segments, and whatever follows them is the position part.
    ''' </summary>
    Private Sub L_GE_TREE3(ByVal gest1 As Object, ByVal gest2 As Object, ByVal gest3 As Object)
        Dim S3 As String = ""
        Dim S2 As String = ""
        Dim S1 As String = ""
        Dim S0 As String = ""
        Dim ly As Integer = 0
        Try
            'Baumstruktur aufbauen
            Dim ds As New DataSet
            ' Each table repeats the key columns of every level above it so the DataRelations
            ' below can match on them. TX holds the display text, and OZ holds the full number or
            ' Fehlstufe.
            Dim dtT1 As New DataTable
            dtT1.TableName = "st3"
            dtT1.Columns.Add("S3", GetType(String))
            dtT1.Columns.Add("TX", GetType(String))
            dtT1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtT1)

            Dim dtT2 As New DataTable
            dtT2.TableName = "st2"
            dtT2.Columns.Add("S3", GetType(String))
            dtT2.Columns.Add("S2", GetType(String))
            dtT2.Columns.Add("TX", GetType(String))
            dtT2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtT2)

            Dim dtT3 As New DataTable
            dtT3.TableName = "st1"
            dtT3.Columns.Add("S3", GetType(String))
            dtT3.Columns.Add("S2", GetType(String))
            dtT3.Columns.Add("S1", GetType(String))
            dtT3.Columns.Add("TX", GetType(String))
            dtT3.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtT3)

            'Positionsebene
            Dim dtT4 As New DataTable
            dtT4.TableName = "pos"
            dtT4.Columns.Add("S3", GetType(String))
            dtT4.Columns.Add("S2", GetType(String))
            dtT4.Columns.Add("S1", GetType(String))
            dtT4.Columns.Add("S0", GetType(String))
            dtT4.Columns.Add("TX", GetType(String))
            dtT4.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtT4)

            ' FSTF holds the level of the previous row: 2 after a top-level row, 1 after a
            ' second-level row, and 0 after a third-level row or a position.
            Dim FSTF As Integer
            FSTF = 0
            For ix As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
                Dim Nummer As String = GLModule.iBSStr(dtKASGER_ALL.Rows(ix)("NUMMER")).Trim
                Dim Bez As String = GLModule.iBSStr(dtKASGER_ALL.Rows(ix)("BEZ")).Trim
                Dim NummerBez As String = Nummer & " " & Bez
                Dim Einheit As String = GLModule.iBSStr(dtKASGER_ALL.Rows(ix)("ME")).Trim
                'S3 Spalten herausfiltern
                S3 = Nummer.Substring(0, CInt(gest3))
                ' Segments are cut from left to right. With lengths 2/2/2, 0102035 splits into 01,
                ' 02, 03 and 5, while 0102 stops after 02 and becomes a second-level row. A number
                ' of length 3 makes the second Substring run past its end and throw, which lands
                ' in the Catch.
                ly = Nummer.Length
                If ly > gest3 Then
                    S2 = Nummer.Substring(CInt(gest3), CInt(gest2))
                Else
                    S2 = ""
                End If
                If ly > gest3 + gest2 Then
                    S1 = Nummer.Substring(CInt(gest3 + gest2), CInt(gest1))
                Else
                    S1 = ""
                End If
                If ly > gest1 + gest2 + gest3 Then
                    S0 = Nummer.Substring(CInt(gest3 + gest2 + gest1), CInt(ly - gest1 - gest2 - gest3))
                Else
                    S0 = ""
                End If
                ' --------------- Fehlstufen erkennen
                If S0 <> "" Then
                    'auch die Positionen der anderen Ebenen hinzufügen
                    If FSTF = 2 Then dtT2.Rows.Add(S3, S2, S3 & "." & S2, "Fehlstufe")
                    ' A position that directly follows a second-level or top-level row gets a placeholder
                    ' third-level row, so the position relation finds a parent.
                    If FSTF >= 1 Then dtT3.Rows.Add(S3, S2, S1, S3 & "." & S2, "Fehlstufe")
                    dtT4.Rows.Add(S3, S2, S1, S0, NummerBez, Nummer)
                    FSTF = 0
                ElseIf S1 <> "" Then
                    ' Only positions trigger placeholder rows, so a third-level row needs a
                    ' matching second-level row already in st2.
                    dtT3.Rows.Add(S3, S2, S1, NummerBez, Nummer)
                    FSTF = 0
                    'ab hier wurde bereits ein neuer S1 eingefügt - kann bis dahin so bleiben!
                ElseIf S2 <> "" Then
                    dtT2.Rows.Add(S3, S2, NummerBez, Nummer)
                    FSTF = 1
                ElseIf S3 <> "" Then
                    dtT1.Rows.Add(S3, NummerBez, Nummer)
                    FSTF = 2
                End If
            Next
            'Beziehungen aufbauen
            Dim dcST1() As DataColumn = {ds.Tables("st3").Columns("S3")}
            ' By default a DataRelation adds a unique constraint on the parent columns and a
            ' foreign key on the child columns. A duplicate parent key, or a child without a
            ' parent, therefore makes Relations.Add throw.
            Dim dcST2() As DataColumn = {ds.Tables("st2").Columns("S3")}
            Dim drT1T2 As New DataRelation("S3_S2", dcST1, dcST2)
            ds.Relations.Add(drT1T2)

            Dim dcST3() As DataColumn = {ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            Dim dcST4() As DataColumn = {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}
            Dim drT2T3 As New DataRelation("S2_S1", dcST3, dcST4)
            ds.Relations.Add(drT2T3)

            Dim dcST1A() As DataColumn = {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim dcST5() As DataColumn = {ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim drT3T4 As New DataRelation("S1_S0", dcST1A, dcST5)
            ds.Relations.Add(drT3T4)

            ' GEANZ receives the whole DataSet, including the three relations.
            GEANZ.DataSource = ds

        Catch ex As Exception
            ' ASKText is rebuilt from empty as keyed items, with text lines T0 to T5 and buttons
            ' B0 to B5. Only T0 and B0 are filled, which gives a single OK message.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die Struktur der Gerätenummer ist fehlerhaft! Es wird eine Liste erzeugt!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")

            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")

            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            ' When the tree cannot be built, getre is cleared and L_GE_EIN is called in its place.
            getre = False
            L_GE_EIN()
        Finally
        End Try
    End Sub

End Class
