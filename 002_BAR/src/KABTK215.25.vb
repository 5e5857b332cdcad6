' Builds a hierarchical view of the dtKASLON_ALL records by cutting each trimmed NUMMER into
' fixed-width level prefixes plus a remainder, for one, two or three levels. A number that ends
' exactly at a level boundary becomes a group row of that level's table, and a number with
' characters beyond all levels becomes a row of "pos" that carries every prefix as a key.
' DataRelations join each level to the next on the prefix columns, and the resulting data set is
' assigned to LOANZ. Lokz remembers which level the previous record closed, so the "Fehlstufe"
' placeholder logic relies on parents coming directly before their children. Any exception shows a
' message and falls back by clearing lotre and calling L_LO_EIN.
Option Strict Off
Option Explicit On
Imports BAR.DTModule
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports Infragistics.Shared
Imports BAR.iBS
Imports iBS
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' One-level split: the first lost1 characters of NUMMER are the group key S1 and the rest is
    ''' the position key S0. For example, with lost1 = 2, "10" becomes a group row and "1005"
    ''' becomes a position row with S1 "10" and S0 "05".
    ''' </summary>
    Private Sub L_LO_TREE1(ByVal lost1)

        Dim va1 As String = ""
        Dim va0 As String = ""
        Dim variable As String
        Dim vanr As String
        Dim vann As String
        Dim va As Double
        Dim laenge As Integer = 0

        Try

            ' The "st1" table holds group rows keyed by S1. TX is the display text and OZ keeps
            ' the full number.
            Dim dsDataSet As New DataSet
            Dim dst1 As New DataTable
            dst1.TableName = "st1"
            dst1.Columns.Add("S1", GetType(String))
            dst1.Columns.Add("TX", GetType(String))
            dst1.Columns.Add("OZ", GetType(String))
            dsDataSet.Tables.Add(dst1)

            ' Position rows repeat the parent key S1 so that the relation can attach them to their
            ' group.
            Dim dtpos As New DataTable
            dtpos.TableName = "pos"
            dtpos.Columns.Add("S1", GetType(String))
            dtpos.Columns.Add("S0", GetType(String))
            dtpos.Columns.Add("TX", GetType(String))
            dtpos.Columns.Add("OZ", GetType(String))
            dsDataSet.Tables.Add(dtpos)

            Dim Lokz As Integer = 0
            ' Each record is placed in exactly one table, or in none if both parts are empty.
            For si As Integer = 0 To dtKASLON_ALL.Rows.Count - 1
                vanr = iBSStr(dtKASLON_ALL.Rows(si)("NUMMER")).Trim
                vann = iBSStr(dtKASLON_ALL.Rows(si)("BEZ")).Trim
                ' The menu item decides whether the number is shown in front of the description in
                ' TX.
                If tsm_NR.Checked = True Then
                    variable = vanr & " " & vann
                Else
                    variable = vann
                End If
                Dim Meffh As String = iBSStr(dtKASLON_ALL.Rows(si)("ME")).Trim
                va = CDbl(iBSDec(dtKASLON_ALL.Rows(si)("STD")).ToString("###,###,##0.0000"))
                ' Substring throws when NUMMER is shorter than lost1, which sends control to the
                ' catch block and the list fallback.
                va1 = vanr.Substring(0, lost1)
                laenge = vanr.Length
                ' A number exactly lost1 long yields an empty remainder, which marks it as a group
                ' row below.
                va0 = vanr.Substring(lost1, laenge - lost1)
                If va0 <> "" Then
                    dtpos.Rows.Add(va1, va0, variable, vanr)
                    Lokz = 0
                Else
                    If va1 <> "" Then
                        dst1.Rows.Add(va1, variable, vanr)
                        Lokz = 0
                    End If
                End If
            Next

            ' The DataRelation constructor used here creates constraints. Adding it fails, and the
            ' catch block runs, if an S1 value occurs twice in "st1" or a position's S1 has no
            ' group row.
            Dim relD1_S1 As DataColumn() = {dsDataSet.Tables("st1").Columns("S1")}
            Dim relD1_pos As DataColumn() = {dsDataSet.Tables("pos").Columns("S1")}
            Dim relS1_S0 As DataRelation
            relS1_S0 = New DataRelation("S1_S0", relD1_S1, relD1_pos)
            dsDataSet.Relations.Add(relS1_S0)
            ' LOANZ is only bound once both tables and the relation have been built without error.
            LOANZ.DataSource = dsDataSet

        Catch e As Exception

            ' Fills the ASKText message items: one text line stating that the number structure is
            ' faulty and a list will be produced, and a single "OK" button. ASK then shows the
            ' message.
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' Clearing lotre before L_LO_EIN switches away from the tree display after the
            ' failure.
            lotre = False
            L_LO_EIN()

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Two-level split: lost2 characters form the top key S2, the next lost1 characters form S1,
    ''' and anything beyond is S0. The argument order is inner width first, outer width second.
    ''' </summary>
    Private Sub L_LO_TREE2(ByVal lost1, ByVal lost2)

        Dim va2 As String = ""
        Dim va1 As String = ""
        Dim va0 As String = ""
        Dim vann As String
        Dim vanr As String
        Dim laenge As Integer = 0

        Try

            ' Three tables are chained from the outside in: "st2" groups, "st1" subgroups under
            ' them, and "pos" rows under the subgroups, each repeating all higher keys.
            Dim dsDataSet As New DataSet
            Dim dst2 As New DataTable
            dst2.TableName = "st2"
            dst2.Columns.Add("S2", GetType(String))
            dst2.Columns.Add("TX", GetType(String))
            dst2.Columns.Add("OZ", GetType(String))
            dsDataSet.Tables.Add(dst2)

            Dim dst1 As New DataTable
            dst1.TableName = "st1"
            dst1.Columns.Add("S2", GetType(String))
            dst1.Columns.Add("S1", GetType(String))
            dst1.Columns.Add("TX", GetType(String))
            dst1.Columns.Add("OZ", GetType(String))
            dsDataSet.Tables.Add(dst1)

            Dim dtpos As New DataTable
            dtpos.TableName = "pos"
            dtpos.Columns.Add("S2", GetType(String))
            dtpos.Columns.Add("S1", GetType(String))
            dtpos.Columns.Add("S0", GetType(String))
            dtpos.Columns.Add("TX", GetType(String))
            dtpos.Columns.Add("OZ", GetType(String))
            dsDataSet.Tables.Add(dtpos)

            ' Lokz = 1 means the previous record was a top-level "st2" row; every other kind of
            ' row resets it to 0.
            Dim Lokz As Integer = 0
            For si As Integer = 0 To dtKASLON_ALL.Rows.Count - 1
                vanr = iBSStr(dtKASLON_ALL.Rows(si)("NUMMER")).Trim
                vann = iBSStr(dtKASLON_ALL.Rows(si)("BEZ")).Trim
                Dim Meffh As String = iBSStr(dtKASLON_ALL.Rows(si)("ME")).Trim
                Dim va As Double = CDbl(iBSDec(dtKASLON_ALL.Rows(si)("STD")).ToString("###,###,##0.0000"))
                Dim variable As String
                If tsm_NR.Checked = True Then
                    variable = vanr & " " & vann
                Else
                    variable = vann
                End If
                ' Only this cut can throw for a short number. A number of length at most lost2
                ' then leaves S1 empty.
                va2 = vanr.Substring(0, lost2)
                laenge = vanr.Length
                ' Substring(lost2, lost1) still throws if the number is longer than lost2 but
                ' shorter than lost2 + lost1, for example length 3 with lost2 = 2 and lost1 = 2.
                If laenge > lost2 Then
                    va1 = vanr.Substring(lost2, lost1)
                Else
                    va1 = ""
                End If
                ' The remainder exists only when the number runs past both widths, so a number of
                ' exactly lost2 + lost1 characters is a subgroup.
                If laenge > lost1 + lost2 Then
                    va0 = vanr.Substring(lost2 + lost1, laenge - lost1 - lost2)
                Else
                    va0 = ""
                End If
                If va0 <> "" Then
                    ' Fehlstufe wird erzeugt falls nötig 
                    If Lokz = 1 Then
                        ' When a position directly follows a top-level row, a placeholder subgroup
                        ' is inserted with TX "S2.S1" and OZ "Fehlstufe". For example, with lost2
                        ' = 2 and lost1 = 2, "10" followed by "100105" adds ("10", "01", "10.01",
                        ' "Fehlstufe"). Because Lokz is then 0, a later position under another
                        ' missing subgroup gets no placeholder, and the relation below rejects it.
                        dst1.Rows.Add(va2, va1, va2 & "." & va1, "Fehlstufe")
                    End If
                    dtpos.Rows.Add(va2, va1, va0, variable, vanr)
                    Lokz = 0
                Else
                    ' A number ending at the second boundary is a real subgroup and clears the
                    ' placeholder state.
                    If va1 <> "" Then
                        dst1.Rows.Add(va2, va1, variable, vanr)
                        Lokz = 0
                    Else
                        ' A number ending at the first boundary opens a top-level group, so the
                        ' next position may need a placeholder.
                        If va2 <> "" Then
                            dst2.Rows.Add(va2, variable, vanr)
                            Lokz = 1
                        End If
                    End If
                End If
            Next

            ' Links top groups to subgroups on S2 alone.
            Dim relD2_S2 As DataColumn() = {dsDataSet.Tables("st2").Columns("S2")}
            Dim relD1_S2 As DataColumn() = {dsDataSet.Tables("st1").Columns("S2")}
            Dim relS2_S1 As DataRelation
            relS2_S1 = New DataRelation("S2_S1", relD2_S2, relD1_S2)
            dsDataSet.Relations.Add(relS2_S1)

            ' Subgroups and positions are linked on the pair (S2, S1), since S1 by itself is
            ' unique only inside its top group.
            Dim relD1_S1 As DataColumn() = {dsDataSet.Tables("st1").Columns("S2"), dsDataSet.Tables("st1").Columns("S1")}
            Dim relDPOS_S1 As DataColumn() = {dsDataSet.Tables("pos").Columns("S2"), dsDataSet.Tables("pos").Columns("S1")}
            Dim relS1_S0 As DataRelation
            relS1_S0 = New DataRelation("S1_S0", relD1_S1, relDPOS_S1)
            dsDataSet.Relations.Add(relS1_S0)

            ' The relations are added with constraints, so a subgroup or position without a parent
            ' row throws before LOANZ is bound.
            LOANZ.DataSource = dsDataSet

        Catch e As Exception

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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            lotre = False
            L_LO_EIN()

        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Three-level split. With widths lost3, lost2 and lost1 taken in that order, for example lost3
    ''' = 1, lost2 = 2 and lost1 = 2, "1010205" gives S3 "1", S2 "01", S1 "02" and S0 "05".
    ''' </summary>
    Private Sub L_LO_TREE3(ByVal lost1, ByVal lost2, ByVal lost3)

        Dim va3 As String = ""
        Dim va2 As String = ""
        Dim va1 As String = ""
        Dim va0 As String = ""
        Dim vann As String
        Dim vanr As String
        Dim laenge As Integer = 0

        Try

            Dim dsDataSet As New DataSet
            Dim dst3 As New DataTable
            dst3.TableName = "st3"
            dst3.Columns.Add("S3", GetType(String))
            dst3.Columns.Add("TX", GetType(String))
            dst3.Columns.Add("OZ", GetType(String))
            dsDataSet.Tables.Add(dst3)

            Dim dst2 As New DataTable
            dst2.TableName = "st2"
            dst2.Columns.Add("S3", GetType(String))
            dst2.Columns.Add("S2", GetType(String))
            dst2.Columns.Add("TX", GetType(String))
            dst2.Columns.Add("OZ", GetType(String))
            dsDataSet.Tables.Add(dst2)

            Dim dst1 As New DataTable
            dst1.TableName = "st1"
            dst1.Columns.Add("S3", GetType(String))
            dst1.Columns.Add("S2", GetType(String))
            dst1.Columns.Add("S1", GetType(String))
            dst1.Columns.Add("TX", GetType(String))
            dst1.Columns.Add("OZ", GetType(String))
            dsDataSet.Tables.Add(dst1)

            Dim dtpos As New DataTable
            dtpos.TableName = "pos"
            dtpos.Columns.Add("S3", GetType(String))
            dtpos.Columns.Add("S2", GetType(String))
            dtpos.Columns.Add("S1", GetType(String))
            dtpos.Columns.Add("S0", GetType(String))
            dtpos.Columns.Add("TX", GetType(String))
            dtpos.Columns.Add("OZ", GetType(String))
            dsDataSet.Tables.Add(dtpos)

            ' Lokz = 2 after an "st3" row and 1 after an "st2" row. Placeholders are created only
            ' for the gap directly in front of the next position.
            Dim Lokz As Integer = 0
            For si As Integer = 0 To dtKASLON_ALL.Rows.Count - 1
                vanr = iBSStr(dtKASLON_ALL.Rows(si)("NUMMER")).Trim
                vann = iBSStr(dtKASLON_ALL.Rows(si)("BEZ")).Trim
                Dim variable As String
                If tsm_NR.Checked = True Then
                    variable = vanr & " " & vann
                Else
                    variable = vann
                End If
                Dim Meffh As String = iBSStr(dtKASLON_ALL.Rows(si)("ME")).Trim
                Dim va As Double = CDbl(iBSDec(dtKASLON_ALL.Rows(si)("STD")).ToString("###,###,##0.0000"))
                ' As in the other routines, a number shorter than lost3 throws here and leads to
                ' the catch block.
                va3 = vanr.Substring(0, lost3)
                laenge = vanr.Length
                If laenge > lost3 Then
                    va2 = vanr.Substring(lost3, lost2)
                Else
                    va2 = ""
                End If
                ' S1 is cut with a fixed length, so a number longer than lost3 + lost2 but shorter
                ' than lost3 + lost2 + lost1 throws.
                If laenge > lost3 + lost2 Then
                    va1 = vanr.Substring(lost3 + lost2, lost1)
                Else
                    va1 = ""
                End If
                ' Anything past all three widths becomes the position key.
                If laenge > lost1 + lost2 + lost3 Then
                    va0 = vanr.Substring(lost3 + lost2 + lost1, laenge - lost1 - lost2 - lost3)
                Else
                    va0 = ""
                End If
                If va0 <> "" Then
                    ' Fehlstufen
                    If Lokz = 2 Then
                        ' A position right after a top-level row needs both missing levels. Lokz
                        ' is lowered to 1 so that the next check also adds the "st1" placeholder.
                        ' With the example numbers "1" then "1010205", this adds ("1", "01",
                        ' "1.01", "Fehlstufe").
                        dst2.Rows.Add(va3, va2, va3 & "." & va2, "Fehlstufe")
                        Lokz = 1
                    End If
                    ' This block runs both after the step above and when a position directly
                    ' follows an "st2" row. Its TX is built from S3 and S2 only.
                    If Lokz = 1 Then
                        dst1.Rows.Add(va3, va2, va1, va3 & "." & va2, "Fehlstufe")
                    End If
                    ' The position row repeats all three group keys so that it matches the
                    ' three-column relation.
                    dtpos.Rows.Add(va3, va2, va1, va0, variable, vanr)
                    Lokz = 0
                Else
                    If va1 <> "" Then
                        dst1.Rows.Add(va3, va2, va1, variable, vanr)
                        Lokz = 0
                    Else
                        ' A number ending at the second boundary is an "st2" row. A directly
                        ' following position then needs only the "st1" placeholder.
                        If va2 <> "" Then
                            dst2.Rows.Add(va3, va2, variable, vanr)
                            Lokz = 1
                        Else
                            ' A number ending at the first boundary is a top group, so a directly
                            ' following position needs two placeholders.
                            If va3 <> "" Then
                                dst3.Rows.Add(va3, variable, vanr)
                                Lokz = 2
                            End If
                        End If
                    End If
                End If
            Next

            ' Each relation uses one more key column than the one above it, because a level's own
            ' key is unique only within its parents.
            Dim relD3_S3 As DataColumn() = {dsDataSet.Tables("st3").Columns("S3")}
            Dim relD2_S3 As DataColumn() = {dsDataSet.Tables("st2").Columns("S3")}
            Dim relS3_S2 As DataRelation
            relS3_S2 = New DataRelation("S3_S2", relD3_S3, relD2_S3)
            dsDataSet.Relations.Add(relS3_S2)

            Dim relD2_S2 As DataColumn() = {dsDataSet.Tables("st2").Columns("S3"), dsDataSet.Tables("st2").Columns("S2")}
            Dim relD1_S2 As DataColumn() = {dsDataSet.Tables("st1").Columns("S3"), dsDataSet.Tables("st1").Columns("S2")}
            Dim relS2_S1 As DataRelation
            relS2_S1 = New DataRelation("S2_S1", relD2_S2, relD1_S2)
            dsDataSet.Relations.Add(relS2_S1)

            ' The deepest relation matches positions to subgroups on all of S3, S2 and S1.
            Dim relD1_S1 As DataColumn() = {dsDataSet.Tables("st1").Columns("S3"), dsDataSet.Tables("st1").Columns("S2"), dsDataSet.Tables("st1").Columns("S1")}
            Dim relDPOS_S1 As DataColumn() = {dsDataSet.Tables("pos").Columns("S3"), dsDataSet.Tables("pos").Columns("S2"), dsDataSet.Tables("pos").Columns("S1")}
            Dim relS1_S0 As DataRelation
            relS1_S0 = New DataRelation("S1_S0", relD1_S1, relDPOS_S1)
            dsDataSet.Relations.Add(relS1_S0)
            ' Binding happens only after all three relations have passed their constraint checks.
            LOANZ.DataSource = dsDataSet

        Catch e As Exception

            ' Builds the same single-button message as the other routines, then falls back to
            ' L_LO_EIN with lotre cleared.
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            lotre = False
            L_LO_EIN()

        Finally
        End Try

    End Sub
End Class
