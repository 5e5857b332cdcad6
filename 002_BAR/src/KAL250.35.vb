' Handlers in this part of KAL250 switch the form to planner-address input, build the hierarchical
' position tree bound to OZANZ, and manage focus and status text for CB_NUZ. L_OZ_TREE5 walks
' dtKABPOS once, splits each OZ with KAS113.KAS113_LSHIFT into the shared G_ fields, adds a row to
' dtPOS, and files the row into one of six level tables. After the loop, DataRelations chain those
' tables into the tree that OZANZ displays. The same pass fills the VON range fields from the
' first position, and the BIS fields from the last one. Because every LSHIFT call overwrites the
' G_ fields, code that reads them must run directly after the call for the OZ it needs.
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GL

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Does nothing while StartMerker is True. Otherwise it swaps B_TEXT for B_PLANER, clears
    ''' PLANER and calls L_HOLE_PR, and any exception is swallowed so the click never raises an
    ''' error.
    ''' </summary>
    Private Sub B_TEXT_Click(sender As Object, e As EventArgs) Handles B_TEXT.Click
        If StartMerker = True Then
            Exit Sub
        End If
        Try
            B_PLANER.Visible = True

            IBSLabel8.Text = "Planungsadresse [Über...]"


            B_TEXT.Visible = False
            PLANER.Text = ""
            L_HOLE_PR()
        Catch ex As Exception
        End Try
    End Sub


    Private Sub L_OZ_TREE5()
        ' Each level table repeats the key columns of every level above it (st1 carries S5 to S1).
        ' This lets the relations at the end join on the full key path, not on a single segment.
        Dim ds As New DataSet
        Try
            Dim st5Tab As New DataTable
            st5Tab.TableName = "st5"
            st5Tab.Columns.Add("S5", GetType(String))
            st5Tab.Columns.Add("TX", GetType(String))
            st5Tab.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st5Tab)

            Dim st4Tab As New DataTable
            st4Tab.TableName = "st4"
            st4Tab.Columns.Add("S5", GetType(String))
            st4Tab.Columns.Add("S4", GetType(String))
            st4Tab.Columns.Add("TX", GetType(String))
            st4Tab.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st4Tab)

            Dim st3Tab As New DataTable
            st3Tab.TableName = "st3"
            st3Tab.Columns.Add("S5", GetType(String))
            st3Tab.Columns.Add("S4", GetType(String))
            st3Tab.Columns.Add("S3", GetType(String))
            st3Tab.Columns.Add("TX", GetType(String))
            st3Tab.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st3Tab)

            Dim st2Tab As New DataTable
            st2Tab.TableName = "st2"
            st2Tab.Columns.Add("S5", GetType(String))
            st2Tab.Columns.Add("S4", GetType(String))
            st2Tab.Columns.Add("S3", GetType(String))
            st2Tab.Columns.Add("S2", GetType(String))
            st2Tab.Columns.Add("TX", GetType(String))
            st2Tab.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st2Tab)

            Dim st1Tab As New DataTable
            st1Tab.TableName = "st1"
            st1Tab.Columns.Add("S5", GetType(String))
            st1Tab.Columns.Add("S4", GetType(String))
            st1Tab.Columns.Add("S3", GetType(String))
            st1Tab.Columns.Add("S2", GetType(String))
            st1Tab.Columns.Add("S1", GetType(String))
            st1Tab.Columns.Add("TX", GetType(String))
            st1Tab.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(st1Tab)

            Dim posTab As New DataTable
            posTab.TableName = "pos"
            posTab.Columns.Add("S5", GetType(String))
            posTab.Columns.Add("S4", GetType(String))
            posTab.Columns.Add("S3", GetType(String))
            posTab.Columns.Add("S2", GetType(String))
            posTab.Columns.Add("S1", GetType(String))
            posTab.Columns.Add("S0", GetType(String))
            posTab.Columns.Add("TX", GetType(String))
            posTab.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(posTab)
            Dim last, counter As Integer

            Dim lastzweig As Integer = 0
            counter = dtKABPOS.Rows.Count

            Dim c_OZ, c_TX, c_ANZEIGE, EP_Be, c_MEN As String
            Dim ind As Integer = 0
            Dim indmen As Integer = 0

            ' Status updates are throttled by row count. For example, with 250 rows the step is
            ' 50, so the progress bar advances and the form repaints at i = 50, 100, 150 and 200.
            For i = 0 To dtKABPOS.Rows.Count - 1
                If dtKABPOS.Rows.Count < 100 Then
                    last = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    last = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    last = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    last = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    last = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    last = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    last = i Mod 500
                Else
                    last = i Mod 1000
                End If

                If last = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")

                    Me.Refresh()
                End If
                c_OZ = iBSStr(dtKABPOS.Rows(i).Item("OZ"))

                c_TX = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")

                ' The G_ST5 to G_IND and G_DROZ values read below for this row are the ones
                ' present after this call.
                KAS113.KAS113_LSHIFT(c_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)



                ' One dtPOS row is made per input row, headings included. If this block fails,
                ' only that row's dtPOS entry is lost; the tree row below is still built.
                Try
                    drPOS = dtPOS.NewRow
                    drPOS.Item("DOZ") = G_DROZ
                    drPOS.Item("OZ_") = dtKABPOS.Rows(i).Item("OZ")
                    drPOS.Item("TEX") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim
                    drPOS.Item("MEN") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                    ' The comparison matches a zero quantity only where the current culture
                    ' formats zero as "0,000", that is, with a comma decimal separator.
                    If drPOS.Item("MEN") = "0,000" Then
                        drPOS.Item("MEN") = ""
                    End If
                    drPOS.Item("ME_") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim
                    drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")
                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception

                End Try



                ' Headings (no position part) show just DROZ and the short text. Positions add an
                ' optional quantity and price in brackets, joined by " · ".
                If G_POS = "" Then
                    c_ANZEIGE = G_DROZ & " " & c_TX
                Else
                    If G_IND = "HT" Then
                        indmen = indmen + 1
                    Else
                        ind = ind + 1
                    End If
                    c_ANZEIGE = Nothing

                    If iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")) = 0 Then
                        c_MEN = ""
                    Else
                        c_MEN = "[" & iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim & "]"
                    End If
                    ' EP_ZIEL takes precedence over EP_KAL, and a price shows only if it is
                    ' non-zero. For example, EP_ZIEL 0 with EP_KAL 12.5 shows the EP_KAL value
                    ' formatted with two decimals and the euro sign.
                    If iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")) <> 0 Then
                        EP_Be = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")) <> 0 Then
                        EP_Be = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"

                    Else
                        EP_Be = ""
                    End If

                    If EP_Be <> "" And c_MEN <> "" Then
                        c_ANZEIGE = G_DROZ & " · " & c_MEN & " · " & EP_Be & " · " & c_TX
                    ElseIf EP_Be <> "" Then
                        c_ANZEIGE = G_DROZ & " · " & EP_Be & " · " & c_TX
                    ElseIf c_MEN <> "" Then
                        c_ANZEIGE = G_DROZ & " · " & c_MEN & " · " & c_TX
                    Else
                        c_ANZEIGE = G_DROZ & " · " & c_TX
                    End If

                End If


                ' Only the first position found sets the VON range, because POS_VON is no longer
                ' empty after that.
                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If

                If G_POS <> "" Then
                    LetzteOZ = iBSStr(dtKABPOS.Rows(i).Item("OZ"))

                    ' lastzweig records the level of the previous heading: 4 after ST5, 3 after
                    ' ST4, 2 after ST3, 1 after ST2, and 0 after ST1 or a position. Placeholder
                    ' rows, whose TX is the dotted key and whose OZ is "Fehlstufe", fill the
                    ' levels between that heading and this position. For example, a position
                    ' directly after an ST3 heading (lastzweig 2) gets ST2 and ST1 placeholders,
                    ' so every pos row has a parent chain.
                    If lastzweig = 4 Then
                        st4Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST4, "Fehlstufe"})
                        st3Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe"})
                        st2Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                        st1Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If
                    If lastzweig = 3 Then
                        st3Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe"})
                        st2Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                        st1Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If
                    If lastzweig = 2 Then
                        st2Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                        st1Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If
                    If lastzweig = 1 Then
                        st1Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
                    End If

                    ' An indexed position keeps a distinct S0 key, G_POS & "_" & G_IND, alongside
                    ' its unindexed sibling.
                    If G_IND = Nothing Then
                        posTab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, c_ANZEIGE, c_OZ})
                    Else
                        posTab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, c_ANZEIGE, c_OZ})
                    End If

                    lastzweig = 0
                ElseIf G_ST1 <> "" Then
                    ' An ST1 heading directly after an ST3 heading needs an ST2 placeholder for
                    ' its parent key, after an ST4 heading an ST3 and an ST2 placeholder.
                    If lastzweig = 3 Then
                        st3Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe"})
                    End If
                    If lastzweig = 2 Or lastzweig = 3 Then

                        st2Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe"})
                    End If
                    st1Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, c_ANZEIGE, c_OZ})

                    lastzweig = 0

                ElseIf G_ST2 <> "" Then
                    ' An ST2 heading directly after an ST4 heading needs an ST3 placeholder so
                    ' that its parent key exists.
                    If lastzweig = 3 Then
                        st3Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe"})
                    End If
                    st2Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, G_ST2, c_ANZEIGE, c_OZ})

                    lastzweig = 1

                ElseIf G_ST3 <> "" Then
                    st3Tab.Rows.Add(New Object() {G_ST5, G_ST4, G_ST3, c_ANZEIGE, c_OZ})
                    lastzweig = 2

                ElseIf G_ST4 <> "" Then
                    st4Tab.Rows.Add(New Object() {G_ST5, G_ST4, c_ANZEIGE, c_OZ})
                    lastzweig = 3
                ElseIf G_ST5 <> "" Then
                    st5Tab.Rows.Add(New Object() {G_ST5, c_ANZEIGE, c_OZ})
                    lastzweig = 4
                ElseIf G_POS = "" And G_IND <> "" Then

                    st5Tab.Rows.Add(New Object() {G_IND, G_IND & " " & c_ANZEIGE, c_OZ})

                End If


            Next
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            ' This DataRelation constructor also creates a unique constraint on the parent columns
            ' and a foreign key on the child columns. Adding a relation therefore throws if a
            ' parent key is duplicated or a child row has no parent, which is why the placeholders
            ' are needed. Such an exception lands in the catch, and OZANZ is not rebound.
            Dim ST5dsCol As DataColumn() = {ds.Tables("st5").Columns("S5")}
            Dim st5dsRow As DataColumn() = {ds.Tables("st4").Columns("S5")}
            Dim st5RelDs As New DataRelation("S5_S4", ST5dsCol, st5dsRow)
            ds.Relations.Add(st5RelDs)

            Dim ST4dsCol As DataColumn() = {ds.Tables("st4").Columns("S5"), ds.Tables("st4").Columns("S4")}
            Dim ST4dsRow As DataColumn() = {ds.Tables("st3").Columns("S5"), ds.Tables("st3").Columns("S4")}
            Dim st4RelDs As New DataRelation("S4_S3", ST4dsCol, ST4dsRow)
            ds.Relations.Add(st4RelDs)

            Dim ST3dsCol As DataColumn() = {ds.Tables("st3").Columns("S5"), ds.Tables("st3").Columns("S4"), ds.Tables("st3").Columns("S3")}
            Dim ST3dsRow As DataColumn() = {ds.Tables("st2").Columns("S5"), ds.Tables("st2").Columns("S4"), ds.Tables("st2").Columns("S3")}
            Dim st3RelDs As New DataRelation("S3_S2", ST3dsCol, ST3dsRow)
            ds.Relations.Add(st3RelDs)

            Dim ST2dsCol As DataColumn() = {ds.Tables("st2").Columns("S5"), ds.Tables("st2").Columns("S4"), ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}
            Dim ST2dsRow As DataColumn() = {ds.Tables("st1").Columns("S5"), ds.Tables("st1").Columns("S4"), ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")}
            Dim st2RelDs As New DataRelation("S2_S1", ST2dsCol, ST2dsRow)
            ds.Relations.Add(st2RelDs)

            Dim ST1dsCol As DataColumn() = {ds.Tables("st1").Columns("S5"), ds.Tables("st1").Columns("S4"), ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}
            Dim ST1dsRow As DataColumn() = {ds.Tables("pos").Columns("S5"), ds.Tables("pos").Columns("S4"), ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")}
            Dim st1RelDs As New DataRelation("S1_S0", ST1dsCol, ST1dsRow)

            ds.Relations.Add(st1RelDs)
            ' Binding happens only after all five relations have been added, so the grid receives
            ' the complete hierarchy.
            Me.OZANZ.DataSource = ds

        Catch e As Exception
        Finally
        End Try
        ' This runs even when building the tree failed, and it overwrites the G_ fields with the
        ' parts of the last position's OZ. If no position was read, LetzteOZ keeps whatever value
        ' it held before this call.
        KAS113.KAS113_LSHIFT(LetzteOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        Me.ST5_BIS.Value = G_ST5
        Me.ST4_BIS.Value = G_ST4
        Me.ST3_BIS.Value = G_ST3
        Me.ST2_BIS.Value = G_ST2
        Me.ST1_BIS.Value = G_ST1
        Me.POS_BIS.Value = G_POS
        Me.IND_BIS.Value = G_IND
    End Sub

    ''' <summary>
    ''' Entering the checkbox calls L_SCHALTEN, then highlights the box and explains in the status
    ''' bar that only the level totals will be printed.
    ''' </summary>
    Private Sub CB_NUZ_Enter(sender As Object, e As EventArgs) Handles CB_NUZ.Enter

        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Es wird nur die Zusammenstellung (=Summen der Stufen) ausgegeben!")

        CB_NUZ.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up moves focus to CB_SCHUETTELN, while Down and Enter move it to PAUSU. The other listed
    ''' keys are caught but do nothing.
    ''' </summary>
    Private Sub CB_NUZ_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_NUZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_SCHUETTELN.Focus()

            Case Keys.Down
                Me.PAUSU.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.PAUSU.Focus()

            Case Keys.F16


        End Select
    End Sub

    Private Sub CB_NUZ_Leave(sender As Object, e As EventArgs) Handles CB_NUZ.Leave

        iBS_SetStatusText("")
        ' Leaving resets the background to RGB 240, 240, 240 and clears the status text that Enter
        ' set.
        CB_NUZ.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
End Class
