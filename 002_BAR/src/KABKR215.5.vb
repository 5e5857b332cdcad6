' Builds a three-level (L_OZ_TREE3) or four-level (L_OZ_TREE4) tree of the position rows in
' dtKABPOS and binds it to the OZANZ grid. Each OZ string is split by KAS113_LSHIFT_REF into stage
' parts and a position part, held in the shared REF_ variables, and the row goes into the table
' for its deepest non-empty part. DataRelations over the shared stage columns chain the tables
' from the top stage down to "pos". If any step throws, a message is shown and L_OZ_LIST is called
' instead. The grid handlers then move through the tree, expand or collapse stage rows, and copy a
' position row's parsed parts into the NEU_ fields.
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports Infragistics.Documents.Report
Imports Microsoft.VisualBasic.ControlChars

Partial Public Class KABKR215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds the tree for three stages. Tables st3, st2, st1 and pos each repeat their parents'
    ''' stage columns, so every row carries the full key path that the relations below join on.
    ''' </summary>
    Private Sub L_OZ_TREE3()
        Try
            'Neues DataSet
            Dim ds As New Data.DataSet
            Dim st3 As New Data.DataTable

            st3.TableName = "st3"
            st3.Columns.Add("S3", GetType(String))
            st3.Columns.Add("TX", GetType(String))
            st3.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st3)

            Dim st2 As New Data.DataTable
            st2.TableName = "st2"
            st2.Columns.Add("S3", GetType(String))
            st2.Columns.Add("S2", GetType(String))
            st2.Columns.Add("TX", GetType(String))
            st2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st2)

            Dim st1 As New Data.DataTable
            st1.TableName = "st1"
            st1.Columns.Add("S3", GetType(String))
            st1.Columns.Add("S2", GetType(String))
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st1)

            Dim kpos As New Data.DataTable
            kpos.TableName = "pos"
            kpos.Columns.Add("S3", GetType(String))
            kpos.Columns.Add("S2", GetType(String))
            kpos.Columns.Add("S1", GetType(String))
            kpos.Columns.Add("S0", GetType(String))
            kpos.Columns.Add("TX", GetType(String))
            kpos.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(kpos)

            'Positionen einlesen
            Dim PB_Count As Integer
            ' Starts the progress bar with the total row count, and L_PB_ANZ("AUS", 0) hides it
            ' again after the Try block on both the success and the fallback path.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            ' iTEST records the stage of the stage row added just before: 2 after a stage 3 row, 1
            ' after stage 2, and 0 after stage 1 or a position. The next row uses it to tell which
            ' intermediate stages were skipped.
            Dim iTEST As Integer = 0

            For i As Integer = 0 To dtKABPOS.Rows.Count - 1

                ' Picks how often the progress bar steps from the total count. For 250 rows
                ' PB_Count is i Mod 50, so it steps at i = 50, 100, 150 and 200. Below 50 rows
                ' PB_Count is always 0, so it steps on every row after the first.
                If dtKABPOS.Rows.Count < 50 Then
                    PB_Count = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    PB_Count = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    PB_Count = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    PB_Count = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    PB_Count = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    PB_Count = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    PB_Count = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    PB_Count = i Mod 500
                Else
                    PB_Count = i Mod 1000
                End If

                If PB_Count = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim pOZ As String = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                Dim pTX As String = iBSStr(dtKABPOS.Rows(i).Item("TEXT"))

                ' Passes the REF_ variables along with pOZ, and the lines after read them as the
                ' split parts of pOZ. The same variables are read again by OZANZ_AfterRowActivate.
                KAS113_LSHIFT_REF(pOZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
                Dim sPP As String = REF_DROZ & " " & pTX     'Positionstext

                ' The branches test the deepest part first, so a row counts as the lowest level
                ' whose part is non-empty.
                If REF_POS <> "" Then 'Position

                    ' A position that follows a stage 3 row directly has no stage 2 or stage 1
                    ' parent yet. Placeholder rows fill the gap, with the dotted key path as text
                    ' and "Fehlstufe" in the OZ column. Example: stage 3 "01", then a position
                    ' with parts 01/02/03 adds st2 ("01","02","01.02","Fehlstufe") and st1
                    ' ("01","02","03","01.02.03","Fehlstufe").
                    If iTEST = 2 Then
                        st2.Rows.Add(REF_ST3, REF_ST2, REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        st1.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If 'Fehlstufe

                    If iTEST = 1 Then
                        st1.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If 'Fehlstufe

                    ' In VB, a string compared with = to Nothing is also true when the string is
                    ' empty. A position without an index keeps REF_POS as its S0 key, while one
                    ' with an index becomes POS_IND, e.g. "0010" and "A" give "0010_A".
                    If REF_IND = Nothing Then
                        kpos.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_POS, sPP, pOZ)
                    Else
                        kpos.Rows.Add(REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, sPP, pOZ)
                    End If

                    iTEST = 0

                ElseIf REF_ST1 <> "" Then 'Stufe 1

                    ' A stage 1 row that follows a stage 3 row directly needs only the missing
                    ' stage 2 placeholder.
                    If iTEST = 2 Then
                        st2.Rows.Add(REF_ST3, REF_ST2, REF_ST3 & "." & REF_ST2, "Fehlstufe")
                    End If 'Fehlstufe

                    st1.Rows.Add(REF_ST3, REF_ST2, REF_ST1, sPP, pOZ)
                    iTEST = 0

                ElseIf REF_ST2 <> "" Then 'Stufe 2

                    st2.Rows.Add(REF_ST3, REF_ST2, sPP, pOZ)
                    iTEST = 1

                ElseIf REF_ST3 <> "" Then 'Stufe 3

                    st3.Rows.Add(REF_ST3, sPP, pOZ)
                    iTEST = 2

                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            'RELATION AUFBAU ST3-ST2
            Dim par_kst3() As Data.DataColumn = {ds.Tables("st3").Columns("S3")}
            Dim chi_kst2() As Data.DataColumn = {ds.Tables("st2").Columns("S3")}
            Dim RELkst3_2 As New Data.DataRelation("S3_S2", par_kst3, chi_kst2)
            ds.Relations.Add(RELkst3_2)

            'RELATION AUFBAU ST2-ST1
            Dim par_kst2() As Data.DataColumn = {ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            Dim chi_kst1() As Data.DataColumn = {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}
            Dim RELkst2_1 As New Data.DataRelation("S2_S1", par_kst2, chi_kst1)
            ds.Relations.Add(RELkst2_1)

            'RELATION AUFBAU ST1-POS
            Dim par_kst1() As Data.DataColumn = {ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim chi_kpos() As Data.DataColumn = {ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim RELkst1_pos As New Data.DataRelation("S1_S0", par_kst1, chi_kpos)
            ds.Relations.Add(RELkst1_pos)

            ' The grid only gets the DataSet after all rows and relations are in place, so a
            ' failure earlier leaves the grid's data source unchanged.
            OZANZ.DataSource = ds

        Catch ex As Exception

            ' Fills ASKText item by item, with text lines T0 to T5, buttons B0 to B5 and BI. Only
            ' T0 and B0 have content. DollarStatus is reset to 0 before ASK shows the message.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft! Es wird eine Liste erzeugt!")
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

            ' Falls back to the flat list view, as the message tells the user.
            L_OZ_LIST()

        Finally

        End Try
        L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' Same algorithm as L_OZ_TREE3 with stage 4 as the top level. Each table has one more key
    ''' column, and iTEST can also be 3, after a stage 4 row.
    ''' </summary>
    Private Sub L_OZ_TREE4()
        Try
            'Neues DataSet
            Dim ds As New Data.DataSet
            Dim st4 As New Data.DataTable

            st4.TableName = "st4"
            st4.Columns.Add("S4", GetType(String))
            st4.Columns.Add("TX", GetType(String))
            st4.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st4)

            Dim st3 As New Data.DataTable
            st3.TableName = "st3"
            st3.Columns.Add("S4", GetType(String))
            st3.Columns.Add("S3", GetType(String))
            st3.Columns.Add("TX", GetType(String))
            st3.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st3)

            Dim st2 As New Data.DataTable
            st2.TableName = "st2"
            st2.Columns.Add("S4", GetType(String))
            st2.Columns.Add("S3", GetType(String))
            st2.Columns.Add("S2", GetType(String))
            st2.Columns.Add("TX", GetType(String))
            st2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st2)

            Dim st1 As New Data.DataTable
            st1.TableName = "st1"
            st1.Columns.Add("S4", GetType(String))
            st1.Columns.Add("S3", GetType(String))
            st1.Columns.Add("S2", GetType(String))
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st1)

            Dim kpos As New Data.DataTable
            kpos.TableName = "pos"
            kpos.Columns.Add("S4", GetType(String))
            kpos.Columns.Add("S3", GetType(String))
            kpos.Columns.Add("S2", GetType(String))
            kpos.Columns.Add("S1", GetType(String))
            kpos.Columns.Add("S0", GetType(String))
            kpos.Columns.Add("TX", GetType(String))
            kpos.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(kpos)

            'Positionen einlesen
            Dim PB_Count As Integer
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            Dim iTEST As Integer = 0

            For i As Integer = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 50 Then
                    PB_Count = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    PB_Count = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    PB_Count = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    PB_Count = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    PB_Count = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    PB_Count = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    PB_Count = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    PB_Count = i Mod 500
                Else
                    PB_Count = i Mod 1000
                End If

                ' The progress bar only advances after a full block of rows, never at i = 0, and
                ' Refresh repaints the form so the status text shows during the long loop.
                If PB_Count = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim pOZ As String = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                Dim pTX As String = iBSStr(dtKABPOS.Rows(i).Item("TEXT"))

                KAS113_LSHIFT_REF(pOZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)
                Dim sPP As String = REF_DROZ & " " & pTX     'Positionstext

                If REF_POS <> "" Then 'Position

                    ' iTEST = 3 means the position follows a stage 4 row directly, so placeholders
                    ' are needed for stages 3, 2 and 1. With iTEST = 2 only stages 2 and 1 are
                    ' missing, and with iTEST = 1 only stage 1.
                    If iTEST = 3 Then

                        st3.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        st2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        st1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")

                    End If 'Fehlstufe

                    If iTEST = 2 Then

                        st2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")
                        st1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")

                    End If 'Fehlstufe

                    If iTEST = 1 Then

                        st1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_ST4 & "." & REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")

                    End If 'Fehlstufe

                    If REF_IND = Nothing Then

                        kpos.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, sPP, pOZ)

                    Else

                        kpos.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, sPP, pOZ)

                    End If

                    iTEST = 0

                ElseIf REF_ST1 <> "" Then 'Stufe 1

                    ' For a stage 1 row, the placeholders cover only the levels between the
                    ' previous stage row and this one. It never adds an st1 row, because this row
                    ' becomes the stage 1 parent itself.
                    If iTEST = 3 Then

                        st3.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")
                        st2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")

                    End If 'Fehlstufe

                    If iTEST = 2 Then

                        st2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST4 & "." & REF_ST3 & "." & REF_ST2, "Fehlstufe")

                    End If 'Fehlstufe

                    st1.Rows.Add(REF_ST4, REF_ST3, REF_ST2, REF_ST1, sPP, pOZ)
                    iTEST = 0

                ElseIf REF_ST2 <> "" Then 'Stufe 2

                    ' After a stage 4 row, a stage 2 row needs a stage 3 placeholder so that the
                    ' S4_S3 and S3_S2 relations can attach it.
                    If iTEST = 3 Then

                        st3.Rows.Add(REF_ST4, REF_ST3, REF_ST4 & "." & REF_ST3, "Fehlstufe")

                    End If 'Fehlstufe

                    st2.Rows.Add(REF_ST4, REF_ST3, REF_ST2, sPP, pOZ)
                    iTEST = 1

                ElseIf REF_ST3 <> "" Then 'Stufe 3

                    st3.Rows.Add(REF_ST4, REF_ST3, sPP, pOZ)
                    iTEST = 2

                ElseIf REF_ST4 <> "" Then 'Stufe 4

                    ' Stage 4 rows are top-level and need no placeholders; iTEST = 3 tells the
                    ' next row that everything below stage 4 is still open.
                    st4.Rows.Add(REF_ST4, sPP, pOZ)
                    iTEST = 3

                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            'RELATION AUFBAU ST4-ST3
            Dim par_kst4() As Data.DataColumn = {ds.Tables("st4").Columns("S4")}
            Dim chi_kst3() As Data.DataColumn = {ds.Tables("st3").Columns("S4")}
            Dim RELkst4_3 As New Data.DataRelation("S4_S3", par_kst4, chi_kst3)
            ds.Relations.Add(RELkst4_3)

            'RELATION AUFBAU ST3-ST2
            Dim par_kst3() As Data.DataColumn = {ds.Tables("st3").Columns("S4"), ds.Tables("st3").Columns("S3")}
            Dim chi_kst2() As Data.DataColumn = {ds.Tables("st2").Columns("S4"), ds.Tables("st2").Columns("S3")}
            Dim RELkst3_2 As New Data.DataRelation("S3_S2", par_kst3, chi_kst2)
            ds.Relations.Add(RELkst3_2)

            'RELATION AUFBAU ST2-ST1
            Dim par_kst2() As Data.DataColumn = {ds.Tables("st2").Columns("S4"), ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            Dim chi_kst1() As Data.DataColumn = {ds.Tables("st1").Columns("S4"), ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}
            Dim RELkst2_1 As New Data.DataRelation("S2_S1", par_kst2, chi_kst1)
            ds.Relations.Add(RELkst2_1)

            'RELATION AUFBAU ST1-POS
            Dim par_kst1() As Data.DataColumn = {ds.Tables("st1").Columns("S4"), ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim chi_kpos() As Data.DataColumn = {ds.Tables("pos").Columns("S4"), ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim RELkst1_pos As New Data.DataRelation("S1_S0", par_kst1, chi_kpos)
            ds.Relations.Add(RELkst1_pos)

            OZANZ.DataSource = ds

        Catch ex As Exception

            ASKText = ""
            PutItemID(ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft! Es wird eine Liste erzeugt!")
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

            L_OZ_LIST()

        Finally

        End Try
        L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' Maps arrow keys to tree navigation: Right expands, Left collapses, Up and Down move the
    ''' active row, and PageDown pages. Setting e.Handled stops the grid's default handling of those
    ''' keys.
    ''' </summary>
    Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                OZANZ.PerformAction(UltraGridAction.AboveRow)
                e.Handled = True

            Case Keys.Down
                OZANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                e.Handled = True

            Case Keys.Right
                OZANZ.PerformAction(UltraGridAction.ExpandRow)
                e.Handled = True

            Case Keys.Left
                OZANZ.PerformAction(UltraGridAction.CollapseRow)
                e.Handled = True

            Case Keys.PageDown
                OZANZ.PerformAction(UltraGridAction.PageDownRow)
                e.Handled = True

            ' Enter and the empty End and Home cases leave e.Handled false, so the grid still
            ' handles these keys itself.
            Case Keys.Enter
                OZANZ.Focus()

            Case Keys.End

            Case Keys.Home

        End Select

    End Sub

    ''' <summary>
    ''' A double-click only expands the row. Collapsing happens through the Left key or by
    ''' activating a stage row again.
    ''' </summary>
    Private Sub OZANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseDoubleClick

        OZANZ.PerformAction(UltraGridAction.ExpandRow)

    End Sub

    ''' <summary>
    ''' Runs each time the active row changes. Stage rows toggle expanded or collapsed, and position
    ''' rows fill the NEU_ fields with their parsed OZ parts.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate

        If OZANZ.ActiveRow Is Nothing Then Exit Sub

        iBS_SetStatusText("Referenzprojekt: " & ref_anz)

        Dim PRNR As String = ""
        Dim aROW As UltraGridRow

        ' When P_TRE is False, the project number comes from the row's PRNR cell, and the matching
        ' REANZ row (by POV) is activated so both grids stay in step. The tables built by the tree
        ' methods have no PRNR column, and in the True branch PRNR is taken from PROJEKT_REF
        ' instead.
        If Me.P_TRE = False Then

            PRNR = iBSStr(OZANZ.ActiveRow.Cells("PRNR").Value).Trim

            For Each aROW In REANZ.Rows
                If iBSStr(aROW.Cells("POV").Value) = PRNR Then
                    aROW.Activated = True
                    Exit For
                End If
            Next

        Else

            PRNR = PROJEKT_REF

        End If

        Dim sOZ As String

        sOZ = ""

        Try

            sOZ = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)

            ' Parses the active row's OZ into the shared REF_ variables. This overwrites the
            ' values left there by the last tree build.
            KAS113_LSHIFT_REF(sOZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

            ' No position part means a stage or placeholder row. It only toggles expansion and
            ' leaves the NEU_ fields unchanged.
            If REF_POS = "" Then

                If OZANZ.ActiveRow.Expanded Then
                    OZANZ.PerformAction(UltraGridAction.CollapseRow)
                Else
                    OZANZ.PerformAction(UltraGridAction.ExpandRow)
                End If

                Exit Sub

            End If

        Catch ex As Exception

            ' If reading or parsing the OZ throws, the row is treated like a stage row: it toggles
            ' expansion, and the NEU_ fields are not touched.
            If OZANZ.ActiveRow.Expanded Then
                OZANZ.PerformAction(UltraGridAction.CollapseRow)
            Else
                OZANZ.PerformAction(UltraGridAction.ExpandRow)
            End If

            Exit Sub

        End Try

        ' Reached only for position rows, so REF_POS is non-empty. All seven parts are written
        ' together, and empty higher stages clear the matching NEU_ fields.
        NEU_ST5.Value = REF_ST5
        NEU_ST4.Value = REF_ST4
        NEU_ST3.Value = REF_ST3
        NEU_ST2.Value = REF_ST2
        NEU_ST1.Value = REF_ST1
        NEU_POS.Value = REF_POS
        NEU_IND.Value = REF_IND

    End Sub

End Class
