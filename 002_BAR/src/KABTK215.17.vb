' Builds the position views of the form from the rows of dtKABPOS: a flat list in dtPOS, bound
' through dvPOS to FIANZ, and a tree DataSet bound to OZANZ. L_OZ_TREE2 builds a tree with two
' levels above the positions and L_OZ_TREE3 builds one with three. Each row's OZ is split by
' KAS113_LSHIFT into the shared G_ fields, and those decide which table the row lands in and what
' its display text is. DataRelations then link the level tables by their key columns. Any
' exception in either method drops to L_OZ_LIST instead.
Option Explicit On
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing.SystemIcons

Imports VB = Microsoft.VisualBasic
Imports GL.GLModule

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ' Position type numbers of POSART: 1 is the long-text item (KAS113 writes it so).
    Private Enum Z_POSART
        ''' <summary>
        ''' Compared with iBSInt of POSART, so a numeric 1 is handled like the letter "N", and
        ''' L_LESE_PA is not called for it.
        ''' </summary>
        NK = 1
    End Enum

    ''' <summary>
    ''' Two-level tree: st2 holds level-2 headers, st1 holds level-1 headers keyed by S2+S1, and pos
    ''' holds the positions keyed by S2+S1 with S0 as the position number. The flat list dtPOS is
    ''' rebuilt in the same loop.
    ''' </summary>
    Private Sub L_OZ_TREE2()
        Try

            ' Holds the price bracket for a position: the target unit price, or else the
            ' calculated one, or empty.
            Dim TST As String

            ' The level tables all carry TX (display text) and OZ (raw OZ, or "Fehlstufe" for
            ' filler rows), so every band shows the same columns.
            Dim ds As New DataSet
            Dim st2 As New DataTable()
            st2.TableName = "st2"
            st2.Columns.Add("S2", System.Type.GetType("System.String"))
            st2.Columns.Add("TX", System.Type.GetType("System.String"))
            st2.Columns.Add("OZ", System.Type.GetType("System.String"))
            ds.Tables.Add(st2)

            Dim st1 As New DataTable()
            st1.TableName = "st1"
            st1.Columns.Add("S2", System.Type.GetType("System.String"))
            st1.Columns.Add("S1", System.Type.GetType("System.String"))
            st1.Columns.Add("TX", System.Type.GetType("System.String"))
            st1.Columns.Add("OZ", System.Type.GetType("System.String"))
            ds.Tables.Add(st1)

            Dim pos As New DataTable()
            pos.TableName = "pos"
            pos.Columns.Add("S2", System.Type.GetType("System.String"))
            pos.Columns.Add("S1", System.Type.GetType("System.String"))
            pos.Columns.Add("S0", System.Type.GetType("System.String"))
            pos.Columns.Add("TX", System.Type.GetType("System.String"))
            pos.Columns.Add("OZ", System.Type.GetType("System.String"))
            ds.Tables.Add(pos)

            Dim j As Integer
            ' Records which header level was written last: 1 after an st2 header, 0 after an st1
            ' header or a position. It is used to insert a filler st1 row when a position follows
            ' an st2 header directly.
            Dim TZ As Integer = 0

            ' Replaced on every call, so the list never keeps rows from an earlier build. drPOS
            ' and dvPOS are reassigned further down in the same pass.
            dtPOS = New System.Data.DataTable

            dtPOS.Columns.Add("DOZ", System.Type.GetType("System.String"))
            dtPOS.Columns.Add("OZ_", System.Type.GetType("System.String"))
            dtPOS.Columns.Add("TEX", System.Type.GetType("System.String"))
            dtPOS.Columns.Add("MEN", System.Type.GetType("System.String"))
            dtPOS.Columns.Add("ME_", System.Type.GetType("System.String"))
            dtPOS.Columns.Add("ALL", System.Type.GetType("System.String"))

            Dim E_POS As String, E_TEX As String, E_ZPO As String, E_TPO As String, E_IND As String

            ' dtKABPOS must already be loaded. With no rows the loop is skipped, and the tables
            ' stay empty but are still bound.
            For I = 0 To dtKABPOS.Rows.Count - 1

                ' The update interval grows with the row count, so the progress bar steps about 4
                ' to 10 times at most. For example, 250 rows give I Mod 50, so steps fall at I =
                ' 50, 100, 150, 200. 1500 rows give I Mod 200, so 7 steps fall at 200 through
                ' 1400.
                If dtKABPOS.Rows.Count < 100 Then j = I Mod 10
                If dtKABPOS.Rows.Count < 500 And dtKABPOS.Rows.Count >= 100 Then j = I Mod 50
                If dtKABPOS.Rows.Count < 1000 And dtKABPOS.Rows.Count >= 500 Then j = I Mod 100
                If dtKABPOS.Rows.Count < 2000 And dtKABPOS.Rows.Count >= 1000 Then j = I Mod 200
                If dtKABPOS.Rows.Count < 3000 And dtKABPOS.Rows.Count >= 2000 Then j = I Mod 300
                If dtKABPOS.Rows.Count < 4000 And dtKABPOS.Rows.Count >= 3000 Then j = I Mod 400
                If dtKABPOS.Rows.Count < 5000 And dtKABPOS.Rows.Count >= 4000 Then j = I Mod 500
                If dtKABPOS.Rows.Count >= 5000 Then j = I Mod 1000

                ' I > 0 skips the first row, where every Mod is 0. Refresh repaints the status
                ' text while the loop still holds the UI thread.
                If j = 0 And I > 0 Then
                    Me.UPB.PerformStep()

                    ' Anzeige Anzahl gelesener Positionen in Statuszeile
                    Me.iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' Ausgabe für OZ-List-------------------------------------------------

                E_POS = iBSStr(dtKABPOS.Rows(I).Item("OZ"))
                ' Line breaks in the short text become spaces so the tree node text stays on one
                ' line.
                E_TEX = iBSStr(dtKABPOS.Rows(I).Item("TEXT")).Trim.Replace(VB.vbCr & VB.vbLf, " ")
                ' A row that throws here is simply left out of dtPOS. The tree part below still
                ' runs for it.
                Try
                    drPOS = dtPOS.NewRow
                    ' Fills the shared G_ fields from the OZ, which are read right after: G_DROZ
                    ' is the printable OZ, G_ST1..G_ST5 are the levels, and G_POS/G_IND are the
                    ' position and index.
                    KAS113_LSHIFT(E_POS, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    drPOS("DOZ") = G_DROZ
                    drPOS("OZ_") = dtKABPOS.Rows(I).Item("OZ")
                    ' Short and long text are joined with a carriage return, so the list cell can
                    ' show both parts.
                    drPOS("TEX") = iBSStr(dtKABPOS.Rows(I).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(I).Item("LANG")).Trim
                    drPOS("MEN") = iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")).ToString("###,###,##0.000")
                    ' The literal is zero formatted with a comma as the decimal separator. When it
                    ' matches, the quantity cell is left empty instead of showing zeros.
                    If drPOS("MEN") = "0,000" Then
                        drPOS("MEN") = ""
                    End If
                    drPOS("ME_") = iBSStr(dtKABPOS.Rows(I).Item("DIM")).Trim

                    ' One combined string of text, quantity and unit per row, stored alongside the
                    ' separate columns in dtPOS.
                    drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")
                    dtPOS.Rows.Add(drPOS)

                Catch ex As Exception

                End Try

                ' Ausgabe für OZ-Tree-------------------------------------------------

                If iBSStr(dtKABPOS.Rows(I).Item("DRUCK_OZ")).Trim <> "" Then
                    ' A non-empty DRUCK_OZ is put in front in brackets and shows in both header
                    ' and position texts.
                    E_TEX = "[" & iBSStr(dtKABPOS.Rows(I).Item("DRUCK_OZ")).Trim & "] " & E_TEX
                End If

                ' Called again so the G_ fields hold this row's values even when the list block
                ' above failed before or inside its own call.
                KAS113_LSHIFT(E_POS, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' An empty G_POS marks a header row. Headers get only the OZ and text, without
                ' quantity or price.
                If G_POS = "" Then
                    E_TPO = G_DROZ & " " & E_TEX
                Else
                    E_TPO = Nothing
                    ' A zero quantity gives no quantity bracket. Otherwise it becomes, for
                    ' example, "[12,000 m]" with German number formatting.
                    If iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")) = 0 Then
                        E_ZPO = ""
                    Else
                        E_ZPO = "[" & iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(I).Item("DIM")).Trim & "]"
                    End If
                    ' The target price wins over the calculated price. If both are 0, no price
                    ' bracket is shown.
                    If iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL")) <> 0 Then
                        TST = "[" & iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(I).Item("EP_KAL")) <> 0 Then
                        TST = "[" & iBSDec(dtKABPOS.Rows(I).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        TST = ""
                    End If
                    E_IND = ""
                    ' For POSART "N" or 1, E_IND stays empty. Any other POSART text goes to
                    ' L_LESE_PA together with E_IND.
                    If iBSStr(dtKABPOS.Rows(I).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(I).Item("POSART")) = Z_POSART.NK Then
                    Else
                        L_LESE_PA(iBSStr(dtKABPOS.Rows(I).Item("POSART")).Trim, E_IND)
                        If E_IND = "" Then
                        Else
                            ' A non-empty E_IND is put directly in front of the quantity bracket,
                            ' with no separator, or stands alone if there is no quantity.
                            If E_ZPO = "" Then
                                E_ZPO = E_IND
                            Else
                                E_ZPO = E_IND & E_ZPO
                            End If
                        End If
                    End If

                    ' Only non-empty parts are joined with " · ". For example, OZ "01.02.0010",
                    ' "[12,000 m]", "[5,50 €]" and text "Kabel" give "01.02.0010 · [12,000 m] ·
                    ' [5,50 €] · Kabel".
                    If TST <> "" And E_ZPO <> "" Then
                        E_TPO = G_DROZ & " · " & E_ZPO & " · " & TST & " · " & E_TEX
                    ElseIf TST <> "" Then
                        E_TPO = G_DROZ & " · " & TST & " · " & E_TEX
                    ElseIf E_ZPO <> "" Then
                        E_TPO = G_DROZ & " · " & E_ZPO & " · " & E_TEX
                    Else
                        E_TPO = G_DROZ & " · " & E_TEX
                    End If


                End If

                ' The row goes to the deepest table its OZ reaches. A row with no G_POS, G_ST1 or
                ' G_ST2 is added to no table.
                If G_POS <> "" Then
                    ' Leerzeile einfügen , wenn die Stufe nicht gleich ist
                    If TZ = 1 Then
                        ' A position right after an st2 header has no st1 parent. The filler row
                        ' gives it one, with TX "S2.S1" and OZ "Fehlstufe". Without it the
                        ' relation added below throws, and the catch switches to L_OZ_LIST.
                        ds.Tables("st1").Rows.Add(G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' In VB, a string compared with Nothing using = also matches "", so an empty
                    ' index gives a bare position number.
                    If G_IND = Nothing Then
                        ds.Tables("pos").Rows.Add(G_ST2, G_ST1, G_POS, E_TPO, E_POS)
                    Else
                        ds.Tables("pos").Rows.Add(G_ST2, G_ST1, G_POS & "_" & G_IND, E_TPO, E_POS)
                    End If
                    TZ = 0

                ElseIf G_ST1 <> "" Then
                    ' An st1 header resets TZ, because later positions now have a real parent.
                    ds.Tables("st1").Rows.Add(G_ST2, G_ST1, E_TPO, E_POS)
                    TZ = 0
                ElseIf G_ST2 <> "" Then
                    ds.Tables("st2").Rows.Add(G_ST2, E_TPO, E_POS)
                    TZ = 1
                End If


                ' LEPO is set only while it is still empty, so it gets the OZ of the first row
                ' with KZ_STUFE 0. A value LEPO already held before this call is kept.
                If LEPO = "" And iBSBool(dtKABPOS.Rows(I).Item("KZ_STUFE")) = 0 Then
                    LEPO = iBSStr(dtKABPOS.Rows(I).Item("OZ"))
                End If
            Next
            Me.iBS_SetStatusText("Positionen aufbereiten aktiv...")

            ' The relations are added after all rows are in. Their default constraints require
            ' unique parent keys and a parent for every child key, and a violation throws into the
            ' catch.
            Dim ParentCols(0) As DataColumn
            ParentCols(0) = ds.Tables("st2").Columns("S2")
            Dim ChildCols(0) As DataColumn
            ChildCols(0) = ds.Tables("st1").Columns("S2")
            Dim Relation1 As New DataRelation("S2_S1", ParentCols, ChildCols)
            ds.Relations.Add(Relation1)

            ' Positions link to st1 through both S2 and S1, because S1 alone repeats under
            ' different S2 values.
            Dim ParentCols1(1) As DataColumn
            ParentCols1(0) = ds.Tables("st1").Columns("S2")
            ParentCols1(1) = ds.Tables("st1").Columns("S1")
            Dim ChildCols1(1) As DataColumn
            ChildCols1(0) = ds.Tables("pos").Columns("S2")
            ChildCols1(1) = ds.Tables("pos").Columns("S1")
            Dim Relation2 As New DataRelation("S1_S0", ParentCols1, ChildCols1)
            ds.Relations.Add(Relation2)

            ' Binding the DataSet with its relations lets OZANZ nest pos under st1 under st2.
            Me.OZANZ.DataSource = ds

            ' The list is shown through a DataView over dtPOS, so it can be sorted or filtered
            ' without touching the table.
            dvPOS = New DataView(dtPOS)
            Me.FIANZ.DataSource = dvPOS

        Catch ex As Exception
            ' Any failure while building, including a relation that cannot be created, falls back
            ' to L_OZ_LIST instead of leaving the grids half bound.
            L_OZ_LIST()
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Three-level variant: st3, st2 and st1 headers above pos. Each table is keyed by all the
    ''' level columns above it, and the list handling is the same as in L_OZ_TREE2.
    ''' </summary>
    Private Sub L_OZ_TREE3()
        Try

            Dim TST As String

            Dim ds As New DataSet
            Dim st3 As New DataTable()
            st3.TableName = "st3"
            st3.Columns.Add("S3", System.Type.GetType("System.String"))
            st3.Columns.Add("TX", System.Type.GetType("System.String"))
            st3.Columns.Add("OZ", System.Type.GetType("System.String"))
            ds.Tables.Add(st3)

            Dim st2 As New DataTable()
            st2.TableName = "st2"
            st2.Columns.Add("S3", System.Type.GetType("System.String"))
            st2.Columns.Add("S2", System.Type.GetType("System.String"))
            st2.Columns.Add("TX", System.Type.GetType("System.String"))
            st2.Columns.Add("OZ", System.Type.GetType("System.String"))
            ds.Tables.Add(st2)

            Dim st1 As New DataTable()
            st1.TableName = "st1"
            st1.Columns.Add("S3", System.Type.GetType("System.String"))
            st1.Columns.Add("S2", System.Type.GetType("System.String"))
            st1.Columns.Add("S1", System.Type.GetType("System.String"))
            st1.Columns.Add("TX", System.Type.GetType("System.String"))
            st1.Columns.Add("OZ", System.Type.GetType("System.String"))
            ds.Tables.Add(st1)

            Dim pos As New DataTable()
            pos.TableName = "pos"
            pos.Columns.Add("S3", System.Type.GetType("System.String"))
            pos.Columns.Add("S2", System.Type.GetType("System.String"))
            pos.Columns.Add("S1", System.Type.GetType("System.String"))
            pos.Columns.Add("S0", System.Type.GetType("System.String"))
            pos.Columns.Add("TX", System.Type.GetType("System.String"))
            pos.Columns.Add("OZ", System.Type.GetType("System.String"))

            ds.Tables.Add(pos)

            Dim j As Integer
            ' Here TZ is 2 after an st3 header, 1 after an st2 header, and 0 after an st1 header
            ' or a position.
            Dim TZ As Integer = 0

            dtPOS = New System.Data.DataTable

            dtPOS.Columns.Add("DOZ", System.Type.GetType("System.String"))
            dtPOS.Columns.Add("OZ_", System.Type.GetType("System.String"))
            dtPOS.Columns.Add("TEX", System.Type.GetType("System.String"))
            dtPOS.Columns.Add("MEN", System.Type.GetType("System.String"))
            dtPOS.Columns.Add("ME_", System.Type.GetType("System.String"))
            dtPOS.Columns.Add("ALL", System.Type.GetType("System.String"))

            Dim E_POS As String, E_TEX As String, E_ZPO As String, E_TPO As String, E_IND As String

            ' Per row, the progress, list and text steps are the same as in L_OZ_TREE2. Only the
            ' table placement below differs.
            For I = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 100 Then j = I Mod 10
                If dtKABPOS.Rows.Count < 500 And dtKABPOS.Rows.Count >= 100 Then j = I Mod 50
                If dtKABPOS.Rows.Count < 1000 And dtKABPOS.Rows.Count >= 500 Then j = I Mod 100
                If dtKABPOS.Rows.Count < 2000 And dtKABPOS.Rows.Count >= 1000 Then j = I Mod 200
                If dtKABPOS.Rows.Count < 3000 And dtKABPOS.Rows.Count >= 2000 Then j = I Mod 300
                If dtKABPOS.Rows.Count < 4000 And dtKABPOS.Rows.Count >= 3000 Then j = I Mod 400
                If dtKABPOS.Rows.Count < 5000 And dtKABPOS.Rows.Count >= 4000 Then j = I Mod 500
                If dtKABPOS.Rows.Count >= 5000 Then j = I Mod 1000

                If j = 0 And I > 0 Then
                    Me.UPB.PerformStep()

                    ' Anzeige Anzahl gelesener Positionen in Statuszeile
                    Me.iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' Ausgabe für OZ-List-------------------------------------------------

                E_POS = iBSStr(dtKABPOS.Rows(I).Item("OZ"))
                E_TEX = iBSStr(dtKABPOS.Rows(I).Item("TEXT")).Trim.Replace(VB.vbCr & VB.vbLf, " ")
                Try
                    drPOS = dtPOS.NewRow
                    KAS113_LSHIFT(E_POS, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    drPOS("DOZ") = G_DROZ
                    drPOS("OZ_") = dtKABPOS.Rows(I).Item("OZ")
                    drPOS("TEX") = iBSStr(dtKABPOS.Rows(I).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(I).Item("LANG")).Trim
                    drPOS("MEN") = iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")).ToString("###,###,##0.000")
                    If drPOS("MEN") = "0,000" Then
                        drPOS("MEN") = ""
                    End If
                    drPOS("ME_") = iBSStr(dtKABPOS.Rows(I).Item("DIM")).Trim

                    drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")
                    dtPOS.Rows.Add(drPOS)

                Catch ex As Exception

                End Try

                ' Ausgabe für OZ-Tree-------------------------------------------------

                If iBSStr(dtKABPOS.Rows(I).Item("DRUCK_OZ")).Trim <> "" Then
                    E_TEX = "[" & iBSStr(dtKABPOS.Rows(I).Item("DRUCK_OZ")).Trim & "] " & E_TEX
                End If

                KAS113_LSHIFT(E_POS, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                If G_POS = "" Then
                    E_TPO = G_DROZ & " " & E_TEX
                Else
                    E_TPO = Nothing
                    If iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")) = 0 Then
                        E_ZPO = ""
                    Else
                        E_ZPO = "[" & iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(I).Item("DIM")).Trim & "]"
                    End If
                    If iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL")) <> 0 Then
                        TST = "[" & iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(I).Item("EP_KAL")) <> 0 Then
                        TST = "[" & iBSDec(dtKABPOS.Rows(I).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        TST = ""
                    End If
                    E_IND = ""
                    If iBSStr(dtKABPOS.Rows(I).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(I).Item("POSART")) = Z_POSART.NK Then
                    Else
                        L_LESE_PA(iBSStr(dtKABPOS.Rows(I).Item("POSART")).Trim, E_IND)
                        If E_IND = "" Then
                        Else
                            If E_ZPO = "" Then
                                E_ZPO = E_IND
                            Else
                                E_ZPO = E_IND & E_ZPO
                            End If
                        End If
                    End If

                    If TST <> "" And E_ZPO <> "" Then
                        E_TPO = G_DROZ & " · " & E_ZPO & " · " & TST & " · " & E_TEX
                    ElseIf TST <> "" Then
                        E_TPO = G_DROZ & " · " & TST & " · " & E_TEX
                    ElseIf E_ZPO <> "" Then
                        E_TPO = G_DROZ & " · " & E_ZPO & " · " & E_TEX
                    Else
                        E_TPO = G_DROZ & " · " & E_TEX
                    End If


                End If

                ' TZ decides how many filler levels a position needs, so every pos row finds
                ' parents in st1 and st2.
                If G_POS <> "" Then
                    ' Leerzeile einfügen , wenn die Stufe nicht gleich ist
                    If TZ = 2 Then
                        ' A position right after an st3 header is missing both lower levels, so
                        ' filler rows are added to st2 and st1.
                        ds.Tables("st2").Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                        ds.Tables("st1").Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If TZ = 1 Then
                        ' After an st2 header, only the st1 level is missing.
                        ds.Tables("st1").Rows.Add(G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If G_IND = Nothing Then
                        ds.Tables("pos").Rows.Add(G_ST3, G_ST2, G_ST1, G_POS, E_TPO, E_POS)
                    Else
                        ds.Tables("pos").Rows.Add(G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, E_TPO, E_POS)
                    End If
                    TZ = 0

                ElseIf G_ST1 <> "" Then
                    If TZ = 2 Then
                        ' An st1 header right after an st3 header needs a filler st2 parent. Its
                        ' TX is "S3.S2" and its OZ is "Fehlstufe".
                        ds.Tables("st2").Rows.Add(G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    ds.Tables("st1").Rows.Add(G_ST3, G_ST2, G_ST1, E_TPO, E_POS)
                    TZ = 0
                ElseIf G_ST2 <> "" Then
                    ds.Tables("st2").Rows.Add(G_ST3, G_ST2, E_TPO, E_POS)
                    ' An st2 header sets TZ to 1, so a position directly under it gets an st1
                    ' filler.
                    TZ = 1
                ElseIf G_ST3 <> "" Then
                    ds.Tables("st3").Rows.Add(G_ST3, E_TPO, E_POS)
                    ' An st3 header sets TZ to 2, the deepest gap case.
                    TZ = 2
                End If


                If LEPO = "" And iBSBool(dtKABPOS.Rows(I).Item("KZ_STUFE")) = 0 Then
                    LEPO = iBSStr(dtKABPOS.Rows(I).Item("OZ"))
                End If
            Next
            Me.iBS_SetStatusText("Positionen aufbereiten aktiv...")

            ' Three relations chain st3 → st2 → st1 → pos. Each child is matched on every level
            ' column of its parent.
            Dim ParentCols(0) As DataColumn
            ParentCols(0) = ds.Tables("st3").Columns("S3")
            Dim ChildCols(0) As DataColumn
            ChildCols(0) = ds.Tables("st2").Columns("S3")
            Dim Relation1 As New DataRelation("S3_S2", ParentCols, ChildCols)
            ds.Relations.Add(Relation1)

            Dim ParentCols1(1) As DataColumn
            ParentCols1(0) = ds.Tables("st2").Columns("S3")
            ParentCols1(1) = ds.Tables("st2").Columns("S2")
            Dim ChildCols1(1) As DataColumn
            ChildCols1(0) = ds.Tables("st1").Columns("S3")
            ChildCols1(1) = ds.Tables("st1").Columns("S2")
            Dim Relation2 As New DataRelation("S2_S1", ParentCols1, ChildCols1)
            ds.Relations.Add(Relation2)

            ' Positions match st1 on S3, S2 and S1, because the lower level numbers repeat under
            ' different higher levels.
            Dim ParentCols2(2) As DataColumn
            ParentCols2(0) = ds.Tables("st1").Columns("S3")
            ParentCols2(1) = ds.Tables("st1").Columns("S2")
            ParentCols2(2) = ds.Tables("st1").Columns("S1")
            Dim ChildCols2(2) As DataColumn
            ChildCols2(0) = ds.Tables("pos").Columns("S3")
            ChildCols2(1) = ds.Tables("pos").Columns("S2")
            ChildCols2(2) = ds.Tables("pos").Columns("S1")
            Dim Relation3 As New DataRelation("S1_S0", ParentCols2, ChildCols2)
            ds.Relations.Add(Relation3)

            ' Same binding as the two-level tree, with one more nested band.
            Me.OZANZ.DataSource = ds

            dvPOS = New DataView(dtPOS)
            Me.FIANZ.DataSource = dvPOS

        Catch ex As Exception
            ' On any exception the flat list view is built instead.
            L_OZ_LIST()
        Finally

        End Try

    End Sub
End Class
