' Builds a hierarchical DataSet from the material rows in dtKASMAT_ALL and binds it to MAANZ,
' splitting each material number (NUMMER) into fixed-length segments whose lengths come in as
' parameters. L_MA_TREE1, L_MA_TREE2 and L_MA_TREE3 handle one, two and three segment levels above
' a final "pos" level. Each creates one table per level, sorts every row into the deepest level
' its number reaches, links neighbouring tables by DataRelations on the shared key columns and
' only then sets MAANZ.DataSource. Any exception skips the binding and shows the same "structure
' is faulty" message through ASK. Rows are read in stored order, and the placeholder ("Fehlstufe")
' logic in the two- and three-level variants relies on a parent row coming directly before its
' first child.
Imports iBSWinControls2
Imports VS.ITA.iBS
Imports GL

Partial Friend Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Single-level tree: the first mast1 characters of NUMMER form the group key and any rest
    ''' forms the position. For example, with mast1 = 2, "10" becomes a group row and "10030"
    ''' becomes a position row under group "10" with S0 = "030".
    ''' </summary>
    Private Sub L_MA_TREE1(ByVal mast1 As Object)

        Dim st1 As String = ""
        Dim pos As String = ""
        Dim laenge As Integer = 0

        Try

            ' The "st1" table holds group rows and the "pos" table holds positions. Both keep the
            ' heading in TX and the full NUMMER in OZ.
            Dim MADS As New DataSet ' Dataset anlegen
            Dim MADT1 As New DataTable 'DatenTablen für Hauptebene
            MADT1.TableName = "st1" ' Tablename der hauptebene
            MADT1.Columns.Add("S1", GetType(String)) 'Spalte anlegen Dateityp 
            MADT1.Columns.Add("TX", GetType(String))
            MADT1.Columns.Add("OZ", GetType(String))
            MADS.Tables.Add(MADT1) ' Tabellewe dem DS hinzufügen

            Dim MADT2 As New DataTable
            MADT2.TableName = "pos"
            MADT2.Columns.Add("S1", GetType(String))
            MADT2.Columns.Add("S0", GetType(String))
            MADT2.Columns.Add("TX", GetType(String)) 'Spalte anlegen Dateityp 
            MADT2.Columns.Add("OZ", GetType(String))
            MADS.Tables.Add(MADT2)

            Dim zz As Integer = 0

            Dim i As Integer = 0

            For i = 0 To dtKASMAT_ALL.Rows.Count - 1
                Dim st1_all As String = GL.iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim
                Dim heading0s As String = GL.iBSStr(dtKASMAT_ALL.Rows(i)("KBEZ")).Trim
                Dim heading0 As String = heading0s
                Dim heading As String
                heading = heading0
                ' The heading reads as NUMMER, then the price and its date in brackets, then KBEZ,
                ' e.g. "10030 [1.234,50 € vom <date>] Schraube". The group and decimal separators
                ' of the format follow the current culture.
                heading = "[" & GL.iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " € vom " & GL.iBSDate(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")) & "] " & heading
                heading = st1_all & " " & heading

                Dim me0s As String = GL.iBSStr(dtKASMAT_ALL.Rows(i)("ME")).Trim
                Dim me0 As String = me0s
                Dim kpreis_0 As Double
                kpreis_0 = CDbl(GL.iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00"))
                ' When NUMMER is shorter than mast1, Substring throws and the Catch shows the
                ' error message. When it is exactly mast1 long, pos becomes empty and the row is
                ' treated as a group.
                st1 = st1_all.Substring(0, CInt(mast1))
                laenge = st1_all.Length
                pos = st1_all.Substring(CInt(mast1), CInt(laenge - mast1))

                ' A number with a remainder is a position. Otherwise a non-empty prefix is a
                ' group, and an empty NUMMER adds no row.
                If pos <> "" Then
                    MADT2.Rows.Add(st1, pos, heading, st1_all)
                    zz = 0
                Else
                    If st1 <> "" Then
                        MADT1.Rows.Add(st1, heading, st1_all)
                        zz = 0
                    End If
                End If

            Next i
            ' End of For schleife for (i )

            Dim spalte1 As DataColumn
            Dim spalte2 As DataColumn
            ' Relationen zweischen die Tabellen erstellen

            spalte1 = MADS.Tables("st1").Columns("S1") ' Spalte 1 in Tabelle 1
            spalte2 = MADS.Tables("pos").Columns("S1") ' Spalte 1 in Tabelle 2
            ' With constraints created by default, the relation requires unique S1 values in "st1"
            ' and a matching group for every position's S1. Duplicate groups or positions without
            ' a group make Add throw, which lands in the Catch.
            Dim BARELa As New DataRelation("S1_S0", spalte1, spalte2) 'neue beziehung anlegen  1->2 
            MADS.Relations.Add(BARELa) ' Relation dem DS hinzufügen

            ' Assigned only after all relations succeed, so on failure MAANZ keeps its previous
            ' data source.
            MAANZ.DataSource = MADS

        Catch argex As Exception
            ' The message goes into ASKText: T0 holds the text, B0 holds a single OK button, and
            ' the other text and button slots are emptied.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft!")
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

            ' ASK shows the message assembled in ASKText.
            ASK()

        Finally
        End Try


    End Sub

    ' Bauen eines Baum unter Berücksichtigung von 1 Struktur
    Private Sub L_MA_TREE2(ByVal mast1 As Object, ByVal mast2 As Object)

        ' Two-level tree in which the first segment is mast2 characters long and the second is
        ' mast1. For example, with mast2 = 2 and mast1 = 3, "1020030" splits into st1 = "10", st2
        ' = "200" and pos = "30". Table "st2" holds the top level, keyed by st1 in column S2;
        ' table "st1" holds the middle level, with S2 = st1 and S1 = st2.
        Dim st1 As String = ""
        Dim st2 As String = ""
        Dim pos As String = ""
        Dim laenge As Integer = 0

        Try

            Dim MADS As New DataSet ' Dataset anlegen

            Dim MADT2 As New DataTable 'DatenTablen für Hauptebene
            MADT2.TableName = "st2" 'Tablename der hauptebene
            MADT2.Columns.Add("S2", GetType(String)) 'Spalte anlegen Dateityp 
            MADT2.Columns.Add("TX", GetType(String))
            MADT2.Columns.Add("OZ", GetType(String))
            MADS.Tables.Add(MADT2) 'Tabellewe dem DS hinzufügen

            Dim MADT1 As New DataTable
            MADT1.TableName = "st1"
            MADT1.Columns.Add("S2", GetType(String))
            MADT1.Columns.Add("S1", GetType(String)) 'Spalte anlegen Dateityp 
            MADT1.Columns.Add("TX", GetType(String))
            MADT1.Columns.Add("OZ", GetType(String))
            MADS.Tables.Add(MADT1)

            Dim MADT0 As New DataTable
            MADT0.TableName = "pos"
            MADT0.Columns.Add("S2", GetType(String))
            MADT0.Columns.Add("S1", GetType(String))
            MADT0.Columns.Add("S0", GetType(String)) 'Spalte anlegen Dateityp 
            MADT0.Columns.Add("TX", GetType(String))
            MADT0.Columns.Add("OZ", GetType(String))
            MADS.Tables.Add(MADT0)

            Dim zz As Integer = 0

            Dim i As Integer = 0
            For i = 0 To dtKASMAT_ALL.Rows.Count - 1

                Dim st1_all As String = GL.iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim
                Dim heading0s As String = GL.iBSStr(dtKASMAT_ALL.Rows(i)("KBEZ")).Trim

                Dim me0s As String = GL.iBSStr(dtKASMAT_ALL.Rows(i)("ME")).Trim
                Dim me0 As String = me0s
                Dim kpreis_0 As Double
                kpreis_0 = CDbl(GL.iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00"))

                Dim heading0 As String = heading0s
                Dim heading As String
                heading = heading0
                heading = "[" & GL.iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " € vom " & GL.iBSDate(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")) & "] " & heading
                heading = st1_all & " " & heading

                ' Throws for numbers shorter than mast2, so they fall into the Catch.
                st1 = st1_all.Substring(0, CInt(mast2))
                laenge = st1_all.Length

                ' When the number stops inside the second segment (length greater than mast2 but
                ' less than mast2 + mast1), this Substring throws. With the example lengths, "102"
                ' triggers it.
                If laenge > mast2 Then
                    st2 = st1_all.Substring(CInt(mast2), CInt(mast1))
                Else
                    st2 = ""
                End If

                ' Anything past both segments is the position part. A number exactly mast2 + mast1
                ' long is a middle-level row.
                If laenge > mast1 + mast2 Then
                    pos = st1_all.Substring(CInt(mast2 + mast1), CInt(laenge - mast1 - mast2))

                Else
                    pos = ""
                End If
                If pos <> "" Then 'positionsebene
                    ' zz = 1 means the previous row was a top-level entry with no middle-level row
                    ' yet. A placeholder middle row, with TX "st1.st2" and OZ "Fehlstufe", is
                    ' added so the position has a parent for relation S1_S0. Because zz is then
                    ' reset, only the first position after a top row gets one.
                    If zz = 1 Then
                        MADT1.Rows.Add(st1, st2, st1 + "." + st2, "Fehlstufe")
                    End If
                    MADT0.Rows.Add(st1, st2, pos, heading, st1_all)

                    zz = 0

                Else
                    ' Rows without a position go to the middle level if the second segment exists,
                    ' otherwise to the top level. Only a top-level row sets zz = 1.
                    If st2 <> "" Then 'position vorhanden 
                        MADT1.Rows.Add(st1, st2, heading, st1_all)
                        zz = 0
                    Else
                        If st1 <> "" Then
                            MADT2.Rows.Add(st1, heading, st1_all)
                            zz = 1
                        End If
                    End If
                End If

            Next i
            ' End of For schleife for (i )

            Dim spalte1 As DataColumn
            Dim spalte2 As DataColumn

            ' Relationen zweischen die Tabellen erstellen

            spalte1 = MADS.Tables("st2").Columns("S2") ' Spalte 1 in Tabelle 1
            spalte2 = MADS.Tables("st1").Columns("S2") ' Spalte 1 in Tabelle 2
            ' Links each top row to its middle rows through the shared S2 value. Unique parents
            ' and existing parents for every child are enforced here too.
            Dim BARELa As New DataRelation("S2_S1", spalte1, spalte2) 'neue beziehung anlegen  0->1 anlegen 
            MADS.Relations.Add(BARELa) ' Relation dem DS hinzufügen
            ' Relationen zweischen die Tabellen erstellen

            Dim spalte1a(1), spalte2a(1) As DataColumn

            spalte1a(0) = MADS.Tables("st1").Columns("S2")


            ' Relationen zweischen die Tabellen erstellen

            spalte1a(1) = MADS.Tables("st1").Columns("S1") ' Spalte 1 in Tabelle 1

            spalte2a(0) = MADS.Tables("pos").Columns("S2") ' Spalte 1 in Tabelle 2
            spalte2a(1) = MADS.Tables("pos").Columns("S1") ' Spalte 1 in Tabelle 2

            ' Composite relation: a position belongs to the middle row whose S2 and S1 both match.
            ' A single column would not suffice, because S1 values repeat under different
            ' top-level keys.
            Dim BARELb As New DataRelation("S1_S0", spalte1a, spalte2a) 'neue beziehung anlegen  1->2 
            MADS.Relations.Add(BARELb) ' Relation dem DS hinzufügen

            MAANZ.DataSource = MADS

        Catch argex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft!")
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

    ' Bauen eines Baum unter Berücksichtigung von 2 Strukturen
    Private Sub L_MA_TREE3(ByVal mast1 As Object, ByVal mast2 As Object, ByVal mast3 As Object)

        ' Three-level variant: segment lengths are mast3, mast2 and mast1 in that order, filling
        ' tables "st3", "st2" and "st1", and any remaining characters go to "pos". As in the
        ' two-level variant, each table repeats all ancestor keys.
        Dim st1 As String = ""
        Dim st2 As String = ""
        Dim st3 As String = ""
        Dim pos As String = ""
        Dim laenge As Integer = 0

        Try

            Dim MADS As New DataSet ' Dataset anlegen

            Dim MADT3 As New DataTable 'DatenTablen für Hauptebene
            MADT3.TableName = "st3" 'Tablename der hauptebene
            MADT3.Columns.Add("S3", GetType(String)) 'Spalte anlegen Dateityp 
            MADT3.Columns.Add("TX", GetType(String))
            MADT3.Columns.Add("OZ", GetType(String))
            MADS.Tables.Add(MADT3) 'Tabellewe dem DS hinzufügen

            Dim MADT2 As New DataTable
            MADT2.TableName = "st2"
            MADT2.Columns.Add("S3", GetType(String)) 'Spalte anlegen Dateityp 
            MADT2.Columns.Add("S2", GetType(String)) 'Spalte anlegen Dateityp 
            MADT2.Columns.Add("TX", GetType(String))
            MADT2.Columns.Add("OZ", GetType(String))
            MADS.Tables.Add(MADT2) 'Tabellewe dem DS hinzufügen


            Dim MADT1 As New DataTable
            MADT1.TableName = "st1"
            MADT1.Columns.Add("S3", GetType(String))
            MADT1.Columns.Add("S2", GetType(String))
            MADT1.Columns.Add("S1", GetType(String)) 'Spalte anlegen Dateityp 
            MADT1.Columns.Add("TX", GetType(String))
            MADT1.Columns.Add("OZ", GetType(String))
            MADS.Tables.Add(MADT1)

            Dim MADT0 As New DataTable
            MADT0.TableName = "pos"
            MADT0.Columns.Add("S3", GetType(String))
            MADT0.Columns.Add("S2", GetType(String))
            MADT0.Columns.Add("S1", GetType(String))
            MADT0.Columns.Add("S0", GetType(String)) 'Spalte anlegen Dateityp 
            MADT0.Columns.Add("TX", GetType(String))
            MADT0.Columns.Add("OZ", GetType(String))
            MADS.Tables.Add(MADT0)

            Dim zz As Integer = 0

            Dim i As Integer = 0
            For i = 0 To dtKASMAT_ALL.Rows.Count - 1

                ' A row whose NUMMER is exactly "Nummer" is skipped and adds nothing to any table.
                If GL.iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim = "Nummer" Then
                    Dim xy As String = "X"
                Else
                    Dim st1_all As String = GL.iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim
                    Dim heading0s As String = GL.iBSStr(dtKASMAT_ALL.Rows(i)("KBEZ")).Trim

                    Dim heading0 As String = heading0s
                    Dim heading As String
                    heading = heading0
                    heading = "[" & GL.iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " € vom " & GL.iBSDate(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")) & "] " & heading
                    heading = st1_all & " " & heading

                    Dim me0s As String = GL.iBSStr(dtKASMAT_ALL.Rows(i)("ME")).Trim

                    Dim me0 As String = me0s
                    Dim kpreis_0 As Double
                    kpreis_0 = CDbl(GL.iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00"))

                    ' As in the two-level variant, a number shorter than mast3, or one ending
                    ' inside the second or third segment, makes a Substring throw and shows the
                    ' error message.
                    st1 = st1_all.Substring(0, CInt(mast3))
                    laenge = st1_all.Length
                    If laenge > mast3 Then
                        st2 = st1_all.Substring(CInt(mast3), CInt(mast2))
                    Else
                        st2 = ""
                    End If

                    If laenge > mast3 + mast2 Then
                        st3 = st1_all.Substring(CInt(mast3 + mast2), CInt(mast1))
                    Else
                        st3 = ""
                    End If

                    If laenge > mast1 + mast2 + mast3 Then
                        pos = st1_all.Substring(CInt(mast3 + mast2 + mast1), CInt(laenge - mast1 - mast2 - mast3))

                    Else
                        pos = ""
                    End If


                    If pos <> "" Then 'positionsebene
                        ' zz = 2 means the previous row was top-level, so both missing
                        ' intermediate levels get placeholder rows before the position. Both
                        ' placeholders carry TX "st1.st2" and OZ "Fehlstufe".
                        If zz = 2 Then
                            MADT2.Rows.Add(st1, st2, st1 + "." + st2, "Fehlstufe")
                            MADT1.Rows.Add(st1, st2, st3, st1 + "." + st2, "Fehlstufe")
                        End If
                        ' zz = 1 means the previous row was second-level, so only the third-level
                        ' placeholder is needed.
                        If zz = 1 Then
                            MADT1.Rows.Add(st1, st2, st3, st1 + "." + st2, "Fehlstufe")
                        End If
                        MADT0.Rows.Add(st1, st2, st3, pos, heading, st1_all)

                        zz = 0

                    Else
                        If st3 <> "" Then 'position vorhanden 
                            MADT1.Rows.Add(st1, st2, st3, heading, st1_all)
                            zz = 0
                        Else
                            ' A second-level row sets zz = 1 and a top-level row sets zz = 2.
                            ' Third-level and position rows reset zz to 0, so later positions get
                            ' no placeholders.
                            If st2 <> "" Then
                                MADT2.Rows.Add(st1, st2, heading, st1_all)
                                zz = 1
                            Else
                                If st1 <> "" Then
                                    MADT3.Rows.Add(st1, heading, st1_all)
                                    zz = 2
                                End If
                            End If
                        End If
                    End If
                End If
            Next i
            ' End of For schleife for (i )

            Dim spalte1 As DataColumn
            Dim spalte2 As DataColumn

            ' Relationen zweischen die Tabellen erstellen

            spalte1 = MADS.Tables("st3").Columns("S3") ' Spalte 1 in Tabelle 1
            spalte2 = MADS.Tables("st2").Columns("S3") ' Spalte 1 in Tabelle 2
            ' Top to second level, joined on the single key S3.
            Dim BARELa As New DataRelation("S3_S2", spalte1, spalte2) 'neue beziehung anlegen  0->1 anlegen 
            MADS.Relations.Add(BARELa) ' Relation dem DS hinzufügen

            Dim spalte1a(1), spalte2a(1) As DataColumn

            ' Relationen zweischen die Tabellen erstellen

            spalte1a(0) = MADS.Tables("st2").Columns("S3") ' Spalte 1 in Tabelle 1
            spalte1a(1) = MADS.Tables("st2").Columns("S2") ' Spalte 1 in Tabelle 1

            spalte2a(0) = MADS.Tables("st1").Columns("S3") ' Spalte 1 in Tabelle 2
            spalte2a(1) = MADS.Tables("st1").Columns("S2") ' Spalte 1 in Tabelle 2
            ' Second to third level, matched on both S3 and S2 so that equal second segments under
            ' different top keys stay apart.
            Dim BARELb As New DataRelation("S2_S1", spalte1a, spalte2a) 'neue beziehung anlegen  1->2 
            MADS.Relations.Add(BARELb) ' Relation dem DS hinzufügen

            ' Relationen zweischen die Tabellen erstellen

            Dim spalte1b(2), spalte2b(2) As DataColumn

            ' Relationen zweischen die Tabellen erstellen

            spalte1b(0) = MADS.Tables("st1").Columns("S3") ' Spalte 1 in Tabelle 1
            spalte1b(1) = MADS.Tables("st1").Columns("S2") ' Spalte 1 in Tabelle 1
            spalte1b(2) = MADS.Tables("st1").Columns("S1") ' Spalte 1 in Tabelle 1

            spalte2b(0) = MADS.Tables("pos").Columns("S3") ' Spalte 1 in Tabelle 2
            spalte2b(1) = MADS.Tables("pos").Columns("S2") ' Spalte 1 in Tabelle 2
            spalte2b(2) = MADS.Tables("pos").Columns("S1") ' Spalte 1 in Tabelle 2

            ' Third level to positions, matched on all three ancestor keys. Missing or duplicate
            ' parents throw here and lead to the Catch.
            Dim BARELc As New DataRelation("S1_S0", spalte1b, spalte2b) 'neue beziehung anlegen  1->2 
            MADS.Relations.Add(BARELc) ' Relation dem DS hinzufügen

            MAANZ.DataSource = MADS

        Catch argex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft!")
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

            ' Same message as in the one- and two-level variants. Nothing is bound to MAANZ when
            ' this path runs.
            ASK()
        Finally
        End Try


    End Sub

End Class
