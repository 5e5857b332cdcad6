' Turns the material rows in dtKASMAT_ALL into a tree for the MAANZ grid by cutting each trimmed
' NUMMER into fixed-length segments whose lengths come from the mast parameters. The three
' L_MA_TREE variants build a DataSet with two, three or four tables, one per level. Each material
' goes into the deepest level its number reaches, and DataRelations link the tables so the grid
' shows parent rows with their children. If cutting or linking throws, the Catch path shows a
' message through ASK, clears matre and calls L_MA_EIN. The grid handlers at the end only set the
' form flags NichtsMachen and KeineEvents, and double-click acts only while matre is True.
Imports CYLARIA.ENTW.iBS.UI
Imports GL.GLModule
Imports GL.UFModule
Imports GL.TRACE.TRACE

Imports System.IO.Ports

Imports System.Drawing.Printing

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds a two-level tree from one segment length: the first mast1 characters of NUMMER form
    ''' the group key S1, and whatever follows becomes S0. For example, with mast1 = 3, "100"
    ''' becomes a group row in st1 and "100200" becomes a position in pos with S1 "100" and S0
    ''' "200".
    ''' </summary>
    Private Sub L_MA_TREE1(ByVal mast1 As Object)
        Dim anfang As String = ""
        Dim zwi As String = ""
        Dim le As Integer = 0
        Dim aend As String = ""
        Dim bz As String = ""
        Try
            ' st1 holds the group rows and pos the materials under them; in both tables TX is the
            ' displayed text and OZ keeps the full material number.
            Dim ds As New DataSet
            Dim st1 As New DataTable
            st1.TableName = "st1"
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st1)
            Dim pos As New DataTable
            pos.TableName = "pos"
            pos.Columns.Add("S1", GetType(String))
            pos.Columns.Add("S0", GetType(String))
            pos.Columns.Add("TX", GetType(String))
            pos.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(pos)
            Dim letzt As Integer = 0
            Dim Z As Integer = 0
            For i As Integer = 0 To dtKASMAT_ALL.Rows.Count - 1
                ' On every 100th row (100, 200, ...) the status text is updated and the form
                ' repainted, so the progress shows while the loop is still running; row 0 is
                ' skipped by the i > 0 test.
                Z = i Mod 100
                If Z = 0 And i > 0 Then
                    iBS_SetStatusText("Einlesen Material ['" & i & "' von'" & mazae & "'] aktiv...")
                    Refresh()
                End If
                aend = iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim
                bz = iBSStr(dtKASMAT_ALL.Rows(i)("KBEZ")).Trim
                Dim z_KBEZ As String = bz
                ' With tsm_PR checked, a non-zero KPREIS is put in front of the text in square
                ' brackets, reduced by a discount when one is set; a zero price leaves the text
                ' unchanged.
                If tsm_PR.Checked And iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) <> 0 Then
                    Dim preis As Double = iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS"))
                    ' An absolute discount RAB_DM is subtracted from KPREIS. Assigning the
                    ' formatted text back to the Double relies on VB's implicit conversion from
                    ' string.
                    If iBSDec(dtKASMAT_ALL.Rows(i)("RAB_DM")) <> 0 Then
                        preis = iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) - iBSDec(dtKASMAT_ALL.Rows(i)("RAB_DM"))
                        preis = preis.ToString("###,###,##0.00")
                    End If
                    If iBSDec(dtKASMAT_ALL.Rows(i)("RAB_PRO")) <> 0 Then
                        ' The percentage discount is computed again from KPREIS, not from the
                        ' RAB_DM result, so when both are set only the percentage counts. Example:
                        ' KPREIS 100 and RAB_PRO 10 give 100 - 100 * 10 / 100 = 90, rounded to two
                        ' places with halves away from zero.
                        preis = Math.Round((iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) - (iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) * iBSDec(dtKASMAT_ALL.Rows(i)("RAB_PRO"))) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    End If

                    ' An empty KPREIS_VOM gives "[price €] text"; otherwise the date returned by
                    ' iBSDate is inserted after "vom".
                    If iBSStr(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")).Trim = "" Then
                        z_KBEZ = "[" & preis.ToString("###,###,##0.00") & " €] " & z_KBEZ
                    Else
                        z_KBEZ = "[" & preis.ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")) & "] " & z_KBEZ
                    End If

                End If


                ' The material number always leads the displayed text, giving "100200 [price €]
                ' text" or just "100200 text" when no price is shown.
                z_KBEZ = aend & " " & z_KBEZ

                Dim me_ As String = iBSStr(dtKASMAT_ALL.Rows(i)("ME")).Trim

                Dim preis_ As Double = iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00")

                If iBSDec(dtKASMAT_ALL.Rows(i)("RAB_DM")) <> 0 Then
                    preis_ = iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) - iBSDec(dtKASMAT_ALL.Rows(i)("RAB_DM"))
                    preis_ = preis_.ToString("###,###,##0.00")
                End If
                If iBSDec(dtKASMAT_ALL.Rows(i)("RAB_PRO")) <> 0 Then
                    preis_ = Math.Round((iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) - (iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) * iBSDec(dtKASMAT_ALL.Rows(i)("RAB_PRO"))) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                End If
                ' Substring throws when NUMMER is shorter than mast1, and that exception lands in
                ' the Catch path. le - mast1 takes everything after the first segment, so S0 has
                ' no fixed length.
                anfang = aend.Substring(0, mast1)
                le = aend.Length
                zwi = aend.Substring(mast1, le - mast1)
                ' A number longer than mast1 becomes a position and a number exactly mast1 long
                ' becomes a group. An empty NUMMER gives an empty anfang and adds no row.
                If zwi <> "" Then
                    pos.Rows.Add(anfang, zwi, z_KBEZ, aend)
                    letzt = 0
                Else
                    If anfang <> "" Then
                        st1.Rows.Add(anfang, z_KBEZ, aend)
                        letzt = 0
                    End If
                End If
            Next

            ' Link zwischen der Stufe1 und den Positionen dazu
            Dim mast1Columns As DataColumn() = New DataColumn() {ds.Tables("st1").Columns("S1")}
            ' Adding the relation also makes st1.S1 unique and requires every pos.S1 to exist in
            ' st1. A duplicate group number, or a position whose group row is absent, therefore
            ' throws at ds.Relations.Add and ends in the Catch path.
            Dim posColumns As DataColumn() = New DataColumn() {ds.Tables("pos").Columns("S1")}

            ' Define the relation  
            Dim S1_S0 As DataRelation = New DataRelation("S1_S0", mast1Columns, posColumns)
            ds.Relations.Add(S1_S0)
            ' The DataSet is bound as a whole, so the grid can show the pos rows beneath their st1
            ' row through the S1_S0 relation.
            MAANZ.DataSource = ds

        Catch ex As Exception
            ' ASKText is rebuilt from empty. T0 carries the message and B0 the single "OK"
            ' caption; the other T and B keys are set to empty strings.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            ASK()
            ' Clearing matre makes MAANZ_MouseDoubleClick return at once. L_MA_EIN is then called,
            ' and the message above tells the user that a list is produced instead of the tree.
            matre = False
            L_MA_EIN()
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Three-level version. mast2 is the length of the top segment S2, mast1 the length of the
    ''' middle segment S1, and the rest is S0. With mast2 = 2 and mast1 = 3, "10" goes to st2,
    ''' "10200" to st1 and "10200300" to pos under "10" and "200". Only the undiscounted KPREIS is
    ''' shown here.
    ''' </summary>
    Private Sub L_MA_TREE2(ByVal mast1 As Object, ByVal mast2 As Object)
        Dim anfang As String = ""
        Dim zwi1 As String = ""
        Dim zwi2 As String = ""
        Dim le As Integer = 0
        Try

            Dim ds As New DataSet
            Dim st2 As New DataTable
            st2.TableName = "st2"
            st2.Columns.Add("S2", GetType(String))
            st2.Columns.Add("TX", GetType(String))
            st2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st2)
            Dim st1 As New DataTable
            st1.TableName = "st1"
            st1.Columns.Add("S2", GetType(String))
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st1)
            Dim pos As New DataTable
            pos.TableName = "pos"
            pos.Columns.Add("S2", GetType(String))
            pos.Columns.Add("S1", GetType(String))
            pos.Columns.Add("S0", GetType(String))
            pos.Columns.Add("TX", GetType(String))
            pos.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(pos)

            Dim letzt As Integer = 0
            Dim mat As String
            Dim kbez As String
            Dim me_ As String
            Dim z_KBEZ As String
            Dim preis_ As Double

            Dim Z As Integer = 0
            ' The loop updates the status text every 100 rows, as in L_MA_TREE1.
            For i As Integer = 0 To dtKASMAT_ALL.Rows.Count - 1
                Z = i Mod 100
                If Z = 0 And i > 0 Then
                    iBS_SetStatusText("Einlesen Material ['" & i & "' von'" & mazae & "'] aktiv...")
                    Refresh()
                End If

                mat = iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim
                kbez = iBSStr(dtKASMAT_ALL.Rows(i)("KBEZ")).Trim
                me_ = iBSStr(dtKASMAT_ALL.Rows(i)("ME")).Trim
                preis_ = iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00")
                z_KBEZ = kbez

                If tsm_PR.Checked And iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) <> 0 Then
                    If iBSStr(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")).Trim = "" Then
                        z_KBEZ = "[" & iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " €] " & z_KBEZ
                    Else
                        z_KBEZ = "[" & iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")) & "] " & z_KBEZ
                    End If
                End If

                z_KBEZ = mat & " " & z_KBEZ
                ' anfang throws for numbers shorter than mast2. The middle Substring throws when
                ' the number ends inside the second segment, e.g. "1020" with the lengths above.
                ' Both cases land in the Catch path.
                anfang = mat.Substring(0, mast2)
                le = mat.Length
                If le > mast2 Then
                    zwi1 = mat.Substring(mast2, mast1)
                Else
                    zwi1 = ""
                End If
                If le > (mast1 + mast2) Then
                    ' (le - mast1) - mast2 is the length of everything after the second segment,
                    ' so the position part has no fixed length.
                    zwi2 = mat.Substring((mast2 + mast1), (le - (mast1)) - mast2)
                Else
                    zwi2 = ""
                End If
                ' letzt is 1 only when the row just added was a top-level st2 row. A position
                ' directly after it would have no st1 parent, so a placeholder st1 row is added
                ' first, with text "anfang.zwi1" and OZ "Fehlstufe". For example, "10" followed by
                ' "10200300" yields a placeholder with text "10.200".
                If zwi2 <> "" Then
                    If letzt = 1 Then
                        st1.Rows.Add(anfang, zwi1, anfang & "." & zwi1, "Fehlstufe")
                    End If

                    pos.Rows.Add(anfang, zwi1, zwi2, z_KBEZ, mat)
                    letzt = 0
                Else
                    If zwi1 <> "" Then
                        st1.Rows.Add(anfang, zwi1, z_KBEZ, mat)
                        letzt = 0
                    Else
                        If anfang <> "" Then
                            ' letzt = 1 marks that the next position may need a placeholder middle
                            ' row.
                            st2.Rows.Add(anfang, z_KBEZ, mat)
                            letzt = 1
                        End If
                    End If
                End If
            Next

            ' Link zwischen der Stufe2 und den Stufen
            Dim mast2Columns As DataColumn() = New DataColumn() {ds.Tables("st2").Columns("S2")}
            ' S2_S1 attaches st1 rows to their top group by S2 alone, which makes st2.S2 unique.
            Dim st1Columns As DataColumn() = New DataColumn() {ds.Tables("st1").Columns("S2")}

            ' Define the relation  
            Dim S2_S1 As DataRelation = New DataRelation("S2_S1", mast2Columns, st1Columns)
            ds.Relations.Add(S2_S1)

            ' Link zwischen der Stufe1 und den Positionen dazu
            Dim st1Columns2 As DataColumn() = New DataColumn() {ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            ' S1_S0 matches on S2 and S1 together, because a middle segment value can repeat under
            ' different top groups. As in L_MA_TREE1, a missing or duplicate parent key throws
            ' when the relation is added.
            Dim posColumns As DataColumn() = New DataColumn() {ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}

            ' Define the relation  
            Dim S1_S0 As DataRelation = New DataRelation("S1_S0", st1Columns2, posColumns)
            ds.Relations.Add(S1_S0)

            MAANZ.DataSource = ds

        Catch ex As Exception
            ' Same message, flag reset and L_MA_EIN call as in L_MA_TREE1.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            ASK()
            matre = False
            L_MA_EIN()
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Four-level version. mast3 is the top segment length, followed by mast2 and then mast1, and
    ''' the rest is S0. With all three set to 2, "10" goes to st3, "1020" to st2, "102030" to st1
    ''' and "10203040" to pos.
    ''' </summary>
    Private Sub L_MA_TREE3(ByVal mast1 As Object, ByVal mast2 As Object, ByVal mast3 As Object)

        Dim anfang As String = ""
        Dim zwi1 As String = ""
        Dim zwi2 As String = ""
        Dim zwi3 As String = ""
        Dim le As Integer = 0
        Try
            Dim ds As New DataSet
            Dim st3 As New DataTable
            st3.TableName = "st3"
            st3.Columns.Add("S3", GetType(String))
            st3.Columns.Add("TX", GetType(String))
            st3.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st3)
            Dim st2 As New DataTable
            st2.TableName = "st2"
            st2.Columns.Add("S3", GetType(String))
            st2.Columns.Add("S2", GetType(String))
            st2.Columns.Add("TX", GetType(String))
            st2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st2)
            Dim st1 As New DataTable
            st1.TableName = "st1"
            st1.Columns.Add("S3", GetType(String))
            st1.Columns.Add("S2", GetType(String))
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st1)
            Dim pos As New DataTable
            pos.TableName = "pos"
            pos.Columns.Add("S3", GetType(String))
            pos.Columns.Add("S2", GetType(String))
            pos.Columns.Add("S1", GetType(String))
            pos.Columns.Add("S0", GetType(String))
            pos.Columns.Add("TX", GetType(String))
            pos.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(pos)
            Dim letzt As Integer = 0
            Dim mat As String
            Dim kbez As String
            Dim me_ As String
            Dim z_KBEZ As String
            Dim preis_ As Double

            Dim Z As Integer = 0
            ' The loop updates the status text every 100 rows, as in the other variants.
            For i As Integer = 0 To dtKASMAT_ALL.Rows.Count - 1
                Z = i Mod 100
                If Z = 0 And i > 0 Then
                    iBS_SetStatusText("Einlesen Material ['" & i & "' von'" & mazae & "'] aktiv...")
                    Refresh()
                End If
                mat = iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim
                kbez = iBSStr(dtKASMAT_ALL.Rows(i)("KBEZ")).Trim
                z_KBEZ = kbez

                If tsm_PR.Checked And iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) <> 0 Then
                    If iBSStr(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")).Trim = "" Then
                        z_KBEZ = "[" & iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " €] " & z_KBEZ
                    Else
                        z_KBEZ = "[" & iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")) & "] " & z_KBEZ
                    End If
                End If

                z_KBEZ = mat & " " & z_KBEZ
                me_ = iBSStr(dtKASMAT_ALL.Rows(i)("ME")).Trim
                preis_ = iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00")
                ' Every segment Substring has a fixed length, so a number that ends inside a
                ' segment throws and lands in the Catch path. Each segment is read only when the
                ' number is longer than all segments before it.
                anfang = mat.Substring(0, mast3)

                le = mat.Length
                If le > mast3 Then
                    zwi1 = mat.Substring(mast3, mast2)
                Else
                    zwi1 = ""
                End If

                If le > (mast3 + mast2) Then
                    zwi2 = mat.Substring((mast3 + mast2), mast1)
                Else
                    zwi2 = ""
                End If

                If le > (mast1 + mast2 + mast3) Then
                    ' Whatever follows the three fixed segments becomes the position part S0,
                    ' whatever its length.
                    zwi3 = mat.Substring((mast3 + mast2 + mast1), le - mast1 - mast2 - mast3)
                Else
                    zwi3 = ""
                End If

                ' letzt is 2 after a st3 row and 1 after a st2 row. A position right after a st3
                ' row gets a placeholder st2 and a placeholder st1 row: setting letzt to 1 lets
                ' the second test fire as well. Right after a st2 row, only the st1 placeholder is
                ' added. Both placeholders use "anfang.zwi1" as text and "Fehlstufe" as OZ.
                If zwi3 <> "" Then
                    If letzt = 2 Then
                        st2.Rows.Add(anfang, zwi1, anfang & "." & zwi1, "Fehlstufe")
                        letzt = 1
                    End If
                    If letzt = 1 Then
                        st1.Rows.Add(anfang, zwi1, zwi2, anfang & "." & zwi1, "Fehlstufe")
                    End If
                    pos.Rows.Add(anfang, zwi1, zwi2, zwi3, z_KBEZ, mat)
                    letzt = 0
                Else
                    If zwi2 <> "" Then
                        st1.Rows.Add(anfang, zwi1, zwi2, z_KBEZ, mat)
                        letzt = 0
                    Else
                        If zwi1 <> "" Then
                            st2.Rows.Add(anfang, zwi1, z_KBEZ, mat)
                            letzt = 1
                        Else
                            If anfang <> "" Then
                                st3.Rows.Add(anfang, z_KBEZ, mat)
                                ' letzt = 2 marks a top-level row, so both intermediate levels may
                                ' need placeholders.
                                letzt = 2
                            End If
                        End If
                    End If
                End If
            Next

            ' Link zwischen der Stufe3 und der Stufe2
            Dim mast3Columns As DataColumn() = New DataColumn() {ds.Tables("st3").Columns("S3")}
            ' The three relations chain the levels with growing composite keys: S3, then S3 plus
            ' S2, then S3 plus S2 plus S1. Each parent key must be unique, and each child key must
            ' exist in its parent table, or ds.Relations.Add throws.
            Dim st2Columns As DataColumn() = New DataColumn() {ds.Tables("st2").Columns("S3")}

            ' Define the relation  
            Dim S3_S2 As DataRelation = New DataRelation("S3_S2", mast3Columns, st2Columns)
            ds.Relations.Add(S3_S2)

            ' Link zwischen der Stufe2 und der Stufe1
            Dim st2Columns2 As DataColumn() = New DataColumn() {ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            Dim st1Columns2 As DataColumn() = New DataColumn() {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}

            ' Define the relation  
            Dim S2_S1 As DataRelation = New DataRelation("S2_S1", st2Columns2, st1Columns2)
            ds.Relations.Add(S2_S1)

            ' Link zwischen der Stufe1 und den Positionen dazu
            Dim st1Columns3 As DataColumn() = New DataColumn() {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim posColumns As DataColumn() = New DataColumn() {ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}

            ' Define the relation  
            Dim S1_S0 As DataRelation = New DataRelation("S1_S0", st1Columns3, posColumns)
            ds.Relations.Add(S1_S0)

            MAANZ.DataSource = ds
        Catch ex As Exception
            ' Same message, flag reset and L_MA_EIN call as in L_MA_TREE1.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            ASK()
            matre = False
            L_MA_EIN()
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Scrolling, expanding and collapsing rows only set NichtsMachen; the tree data is left
    ''' untouched.
    ''' </summary>
    Private Sub MAANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles MAANZ.AfterRowRegionScroll
        NichtsMachen = True
    End Sub
    Private Sub MAANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles MAANZ.AfterRowExpanded
        NichtsMachen = True
    End Sub
    Private Sub MAANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles MAANZ.AfterRowCollapsed
        NichtsMachen = True
    End Sub
    ''' <summary>
    ''' Double-click does nothing while matre is False, which each Catch path above sets before
    ''' calling L_MA_EIN. Otherwise it passes a numeric action code cast to UltraGridAction to the
    ''' grid and then sets KeineEvents.
    ''' </summary>
    Private Sub MAANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MAANZ.MouseDoubleClick
        If Not matre Then Exit Sub
        MAANZ.PerformAction(CType(30, Infragistics.Win.UltraWinGrid.UltraGridAction), False, False)
        KeineEvents = True
    End Sub

End Class
