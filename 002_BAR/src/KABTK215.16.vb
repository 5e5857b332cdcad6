' Fills the position grid, either as a flat list or, when the OZ has one stage level, as a
' two-level tree, and fills a second grid with each position's texts and quantity. L_OZ_TREE is
' the entry point. It uses the flat list unless P_TREE is set; otherwise it picks a tree builder
' by the deepest stage that L_OZ_LESEN leaves in G_OZST1..G_OZST5, then expands the tree and walks
' the grid rows. Both builders go through dtKABPOS row by row. For each row they split the OZ with
' KAS113_LSHIFT into the shared G_ fields, rebuild dtPOS for FIANZ, record the first non-stage OZ
' in LEPO and advance the UPB progress bar. Position-type tags come from L_LESE_PA, which runs one
' KABPOA query for each row it is called on.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.GLModule
Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds the flat view by adding display-only string columns to dtKABPOS itself and binding
    ''' its DefaultView to OZANZ, so the grid shows the original columns plus these formatted ones.
    ''' </summary>
    Private Sub L_OZ_LIST()
        L_OZ_LESEN()
        ' A negative DollarStatus from L_OZ_LESEN aborts before any column, table or binding is
        ' touched.
        If DollarStatus < 0 Then Return
        Cursor.Current = Cursors.WaitCursor
        dtKABPOS.Columns.Add("DROZ", GetType(String))
        dtKABPOS.Columns.Add("LVM_", GetType(String))
        dtKABPOS.Columns.Add("DIM_", GetType(String))
        dtKABPOS.Columns.Add("KURZ", GetType(String))
        dtKABPOS.Columns.Add("PART", GetType(String))
        dtKABPOS.Columns.Add("EP__", GetType(String))
        dtKABPOS.Columns.Add("GP__", GetType(String))
        ' dtPOS is replaced, not cleared, so FIANZ only shows rows from this pass once it is
        ' rebound below.
        dtPOS = New DataTable
        dtPOS.Columns.Add("DOZ", GetType(String))
        dtPOS.Columns.Add("OZ_", GetType(String))
        dtPOS.Columns.Add("TEX", GetType(String))
        dtPOS.Columns.Add("MEN", GetType(String))
        dtPOS.Columns.Add("ME_", GetType(String))
        dtPOS.Columns.Add("ALL", GetType(String))
        ' UPB_STEP is the row index modulo a step width that grows with the row count. For
        ' example, 250 rows use Mod 50, so the bar steps at rows 50, 100, 150 and 200; row 0 never
        ' steps.
        Dim UPB_STEP As Integer = 0
        Dim V_NEP As String = ""
        For W_ZEI = 0 To dtKABPOS.Rows.Count - 1
            If dtKABPOS.Rows.Count < 100 Then UPB_STEP = W_ZEI Mod 10
            If dtKABPOS.Rows.Count >= 100 And dtKABPOS.Rows.Count < 500 Then UPB_STEP = W_ZEI Mod 50
            If dtKABPOS.Rows.Count >= 500 And dtKABPOS.Rows.Count < 1000 Then UPB_STEP = W_ZEI Mod 100
            If dtKABPOS.Rows.Count >= 1000 And dtKABPOS.Rows.Count < 2000 Then UPB_STEP = W_ZEI Mod 200
            If dtKABPOS.Rows.Count >= 2000 And dtKABPOS.Rows.Count < 3000 Then UPB_STEP = W_ZEI Mod 300
            If dtKABPOS.Rows.Count >= 3000 And dtKABPOS.Rows.Count < 4000 Then UPB_STEP = W_ZEI Mod 400
            If dtKABPOS.Rows.Count >= 4000 And dtKABPOS.Rows.Count < 5000 Then UPB_STEP = W_ZEI Mod 500
            If dtKABPOS.Rows.Count >= 5000 Then UPB_STEP = W_ZEI Mod 1000
            If UPB_STEP = 0 And W_ZEI > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & W_ZEI & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If
            '************** org. OZ auflösen
            KAS113_LSHIFT(dtKABPOS.Rows(W_ZEI).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' Any error while building the detail row drops only that row from dtPOS, without a
            ' message; the grid columns below are still filled.
            Try
                drPOS = dtPOS.NewRow
                drPOS("DOZ") = G_DROZ
                drPOS("OZ_") = dtKABPOS.Rows(W_ZEI).Item("OZ")
                ' Short and long text are joined with a carriage return, and ALL concatenates
                ' text, quantity and unit.
                drPOS("TEX") = iBSStr(dtKABPOS.Rows(W_ZEI).Item("TEXT")).Trim() & Chr(13) & iBSStr(dtKABPOS.Rows(W_ZEI).Item("LANG")).Trim()
                drPOS("MEN") = iBSDec(dtKABPOS.Rows(W_ZEI).Item("LV_MENGE")).ToString("###,###,##0.000")
                ' Formatting uses the current culture, so this literal matches a zero quantity
                ' where the decimal separator is a comma; a matched zero is shown blank.
                If drPOS("MEN") = "0,000" Then drPOS("MEN") = ""
                drPOS("ME_") = iBSStr(dtKABPOS.Rows(W_ZEI).Item("DIM")).Trim()
                drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")
                dtPOS.Rows.Add(drPOS)
            Catch ex As Exception

            End Try
            With dtKABPOS.Rows(W_ZEI)
                .Item("DROZ") = G_DROZ
                .Item("KURZ") = iBSStr(dtKABPOS.Rows(W_ZEI).Item("TEXT")).Trim()
                ' A non-blank DRUCK_OZ is put in front of the short text, e.g. DRUCK_OZ "01.02"
                ' with TEXT "Wall" gives "[01.02] Wall".
                If iBSStr(dtKABPOS.Rows(W_ZEI).Item("DRUCK_OZ")).Trim() <> "" Then .Item("KURZ") = "[" & iBSStr(dtKABPOS.Rows(W_ZEI).Item("DRUCK_OZ")).Trim() & "] " & .Item("KURZ")
                ' Stage rows (KZ_STUFE) get blank quantity, unit and unit price; PART and GP__ are
                ' not assigned for them.
                If iBSBool(dtKABPOS.Rows(W_ZEI).Item("KZ_STUFE")) Then
                    .Item("LVM_") = ""
                    .Item("DIM_") = ""
                    .Item("EP__") = ""
                Else
                    V_NEP = ""
                    ' POSART "N" or a POSART that converts to 1 skips the KABPOA lookup and leaves
                    ' PART empty; any other value is passed to L_LESE_PA.
                    If iBSStr(dtKABPOS.Rows(W_ZEI).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(W_ZEI).Item("POSART")) = 1 Then
                    Else
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(W_ZEI).Item("POSART")).Trim, V_NEP)
                    End If
                    .Item("PART") = V_NEP
                    .Item("LVM_") = iBSDec(dtKABPOS.Rows(W_ZEI).Item("LV_MENGE")).ToString("###,###,##0.000")
                    .Item("DIM_") = iBSStr(dtKABPOS.Rows(W_ZEI).Item("DIM")).Trim()
                    ' The unit price shown is EP_ZIEL when it is non-zero, otherwise EP_KAL; a
                    ' zero result is blanked as with the quantity.
                    If iBSDec(dtKABPOS.Rows(W_ZEI).Item("EP_ZIEL")) = 0 Then
                        .Item("EP__") = iBSDec(dtKABPOS.Rows(W_ZEI).Item("EP_KAL")).ToString("###,###,##0.00")
                        If .Item("EP__") = "0,00" Then .Item("EP__") = ""
                    Else
                        .Item("EP__") = iBSDec(dtKABPOS.Rows(W_ZEI).Item("EP_ZIEL")).ToString("###,###,##0.00")
                        If .Item("EP__") = "0,00" Then .Item("EP__") = ""
                    End If
                    .Item("GP__") = iBSDec(dtKABPOS.Rows(W_ZEI).Item("GP_KAL")).ToString("###,###,##0.00")
                    If .Item("GP__") = "0,00" Then .Item("GP__") = ""
                End If
                ' LEPO keeps the OZ of the first non-stage row and is only set while it is still
                ' empty, so an earlier value survives.
                If LEPO = "" And Not iBSBool(dtKABPOS.Rows(W_ZEI).Item("KZ_STUFE")) Then
                    'min 1. Position
                    LEPO = iBSStr(dtKABPOS.Rows(W_ZEI).Item("OZ")) 'Pos erste Pos suchen
                End If

            End With
        Next W_ZEI
        ' Clearing P_TREE here also covers the case where L_OZ_TREE falls back to this list
        ' because no stage level was found.
        P_TREE = False
        ' P_SORT picks a descending sort on GP_KAL, EP_KAL or LV_MENGE; any other value binds the
        ' view without setting a sort here.
        If P_SORT = "GP_KAL" Then
            dtKABPOS.DefaultView.Sort = "GP_KAL DESC"
            OZANZ.DataSource = dtKABPOS.DefaultView
        Else
            If P_SORT = "EP_KAL" Then
                dtKABPOS.DefaultView.Sort = "EP_KAL DESC"
                OZANZ.DataSource = dtKABPOS.DefaultView
            Else
                If P_SORT = "LV_MEN" Then
                    dtKABPOS.DefaultView.Sort = "LV_MENGE DESC"
                    OZANZ.DataSource = dtKABPOS.DefaultView
                Else
                    OZANZ.DataSource = dtKABPOS.DefaultView
                End If
            End If
        End If

        dvPOS = New DataView(dtPOS)
        FIANZ.DataSource = dvPOS

        iBS_SetStatusText("Fertig")

        Me.Refresh()
        ' P_SORT is reset after binding, so a requested sort applies to one build only.
        P_SORT = ""
        OZANZ.Focus()
        Cursor.Current = Cursors.Arrow
        ' Hides the progress bar once the list is bound.
        L_PB_ANZ("AUS", 0)
    End Sub
    ''' <summary>
    ''' Returns a bracketed tag for a position type in _nep: "[???]" when no KABPOA row matches,
    ''' "[Text]" or "[NEP]" from the row's flags, and "" when neither flag is set or the query
    ''' fails.
    ''' </summary>
    Private Sub L_LESE_PA(_part As String, ByRef _nep As String)
        _nep = ""
        Dim cmmREAD As New Odbc.OdbcCommand

        Try
            With cmmREAD
                .Connection = cnnPGMKAIBS
                ' The type is matched either as a number against NUMMER or as a string against
                ' KURZ, within the current firm and project.
                .CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND " _
                & "(NUMMER = ? OR KURZ = ?)"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
                .Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part
                .CommandType = CommandType.Text
            End With

            daKABPOA1.SelectCommand = cmmREAD
            dtKABPOA1 = New DataTable
            daKABPOA1.Fill(dtKABPOA1)
            ' The tag is set and the sub is left only when the query returns no row, so Rows(0)
            ' below always exists.
            If dtKABPOA1.Rows.Count = 0 Then
                _nep = "[???]"
                Exit Sub
            End If

        Catch ex As Exception
            ' On a query error the error is reported through Fehlermeldung and _nep stays "", the
            ' same as a type with no flags; the Finally block still disposes the command.
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim X As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not cmmREAD Is Nothing Then cmmREAD.Dispose()
        End Try
        If iBSBool(dtKABPOA1.Rows(0).Item("NURTEXT")) Then _nep = "[Text]"
        ' NEP is checked after NURTEXT, so a row with both flags yields "[NEP]".
        If iBSBool(dtKABPOA1.Rows(0).Item("NEP")) Then _nep = "[NEP]"

    End Sub
    Private Sub L_OZ_TREE()
        ' With P_TREE off the flat list is built and none of the expand or row-walking steps below
        ' run.
        If Not P_TREE Then
            L_OZ_LIST()
        Else
            L_OZ_LESEN()
            ' The deepest non-zero stage count decides the builder, checking level 5 first. With
            ' no stage levels the flat list is used.
            If G_OZST5 > 0 Then
                L_OZ_TREE5()
            ElseIf G_OZST4 > 0 Then
                L_OZ_TREE4()
            ElseIf G_OZST3 > 0 Then
                L_OZ_TREE3()
            ElseIf G_OZST2 > 0 Then
                L_OZ_TREE2()
            ElseIf G_OZST1 > 0 Then
                L_OZ_TREE1()
            Else
                L_OZ_LIST()
            End If
            L_PB_ANZ("AUS", 0)
            ' The expand toolbar button's checked state controls whether all levels are opened
            ' after each build.
            If tsb_EXPAND.CheckState = CheckState.Checked Then
                Me.OZANZ.Rows.ExpandAll(True)
                tsb_EXPAND.Image = My.Resources.up_16
                Refresh()
            End If
            ' Comparing to Nothing is also true for an empty string. LEPO is then taken from the
            ' first non-stage row among the first eleven rows. If a row index fails, for example
            ' with fewer rows, the whole sub ends and the row walk below is skipped.
            If LEPO = Nothing Then
                For i As Integer = 0 To 10
                    Try
                        If Not iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) Then
                            LEPO = iBSStr(dtKABPOS.Rows(i).Item("OZ")) 'Pos erste Pos suchen
                            Exit For
                        End If
                    Catch ex As Exception
                        Exit Sub
                    End Try
                Next
            End If
            ' Only top-level grid rows are passed to L_HOLE_OZ, and the walk stops at the first
            ' one for which it returns True.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                If L_HOLE_OZ(row) = True Then
                    Exit Sub
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds a two-level tree: table "st1" holds one row per stage-1 heading and "pos" holds the
    ''' positions, linked by S1 through a DataRelation so the grid shows positions under their
    ''' heading.
    ''' </summary>
    Private Sub L_OZ_TREE1()
        Dim P_ANZ As Integer
        Dim dsTREE As New DataSet
        Dim dtS1 As New DataTable
        dtS1.TableName = "st1"
        dtS1.Columns.Add("S1", GetType(String))
        dtS1.Columns.Add("TX", GetType(String))
        dtS1.Columns.Add("OZ", GetType(String))
        dsTREE.Tables.Add(dtS1)
        Dim dtS0 As New DataTable
        dtS0.TableName = "pos"
        dtS0.Columns.Add("S1", GetType(String))
        dtS0.Columns.Add("S0", GetType(String))
        dtS0.Columns.Add("TX", GetType(String))
        dtS0.Columns.Add("OZ", GetType(String))
        dsTREE.Tables.Add(dtS0)
        Dim UPB_STEP As Integer = 0
        dtPOS = New DataTable
        dtPOS.Columns.Add("DOZ", GetType(String))
        dtPOS.Columns.Add("OZ_", GetType(String))
        dtPOS.Columns.Add("TEX", GetType(String))
        dtPOS.Columns.Add("MEN", GetType(String))
        dtPOS.Columns.Add("ME_", GetType(String))
        dtPOS.Columns.Add("ALL", GetType(String))
        Try
            For L_ZEI = 0 To dtKABPOS.Rows.Count - 1
                If dtKABPOS.Rows.Count < 100 Then UPB_STEP = L_ZEI Mod 10
                If dtKABPOS.Rows.Count >= 100 And dtKABPOS.Rows.Count < 500 Then UPB_STEP = L_ZEI Mod 50
                If dtKABPOS.Rows.Count >= 500 And dtKABPOS.Rows.Count < 1000 Then UPB_STEP = L_ZEI Mod 100
                If dtKABPOS.Rows.Count >= 1000 And dtKABPOS.Rows.Count < 2000 Then UPB_STEP = L_ZEI Mod 200
                If dtKABPOS.Rows.Count >= 2000 And dtKABPOS.Rows.Count < 3000 Then UPB_STEP = L_ZEI Mod 300
                If dtKABPOS.Rows.Count >= 3000 And dtKABPOS.Rows.Count < 4000 Then UPB_STEP = L_ZEI Mod 400
                If dtKABPOS.Rows.Count >= 4000 And dtKABPOS.Rows.Count < 5000 Then UPB_STEP = L_ZEI Mod 500
                If dtKABPOS.Rows.Count >= 5000 Then UPB_STEP = L_ZEI Mod 1000
                If UPB_STEP = 0 And L_ZEI > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & L_ZEI & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' L_DROZ keeps the raw OZ and is stored in column OZ of both tree tables. Line
                ' breaks in the short text become spaces so each tree node stays on one line.
                Dim L_DROZ As String = iBSStr(dtKABPOS.Rows(L_ZEI).Item("OZ"))
                Dim L_KURZ As String = iBSStr(dtKABPOS.Rows(L_ZEI).Item("TEXT")).Trim().Replace(vbNewLine, " ")
                '************** POSITIONEN
                Try
                    drPOS = dtPOS.NewRow
                    KAS113_LSHIFT(L_DROZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    drPOS("DOZ") = G_DROZ
                    drPOS("OZ_") = dtKABPOS.Rows(L_ZEI).Item("OZ")
                    drPOS("TEX") = iBSStr(dtKABPOS.Rows(L_ZEI).Item("TEXT")).Trim() & Chr(13) & iBSStr(dtKABPOS.Rows(L_ZEI).Item("LANG")).Trim()
                    drPOS("MEN") = iBSDec(dtKABPOS.Rows(L_ZEI).Item("LV_MENGE")).ToString("###,###,##0.000")
                    If drPOS("MEN") = "0,000" Then drPOS("MEN") = ""
                    drPOS("ME_") = iBSStr(dtKABPOS.Rows(L_ZEI).Item("DIM")).Trim()
                    drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")
                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception

                End Try

                If iBSStr(dtKABPOS.Rows(L_ZEI).Item("DRUCK_OZ")).Trim() <> "" Then L_KURZ = "[" & iBSStr(dtKABPOS.Rows(L_ZEI).Item("DRUCK_OZ")).Trim() & "] " & L_KURZ
                '************** org. OZ auflösen
                KAS113_LSHIFT(L_DROZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)


                ' The G_ values read from here on come from the KAS113_LSHIFT call just above. An
                ' empty G_POS marks a stage heading, which shows only its OZ and text.
                Dim L_TEXT As String
                If G_POS = "" Then
                    L_TEXT = G_DROZ & " " & L_KURZ
                    '************** nur OZ Stufen
                Else
                    Dim L_LV As String
                    Dim L_EP As String
                    Dim L_NEP As String
                    L_TEXT = Nothing
                    '************** POSITIONSDATEN
                    If iBSDec(dtKABPOS.Rows(L_ZEI).Item("LV_MENGE")) = 0 Then L_LV = "" Else L_LV = "[" & iBSDec(dtKABPOS.Rows(L_ZEI).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(L_ZEI).Item("DIM")).Trim() & "]"
                    '************** EP
                    If iBSDec(dtKABPOS.Rows(L_ZEI).Item("EP_ZIEL")) <> 0 Then
                        ' EP_ZIEL takes precedence over EP_KAL; only when both are zero is the
                        ' price part left out.
                        L_EP = "[" & iBSDec(dtKABPOS.Rows(L_ZEI).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(L_ZEI).Item("EP_KAL")) <> 0 Then
                        L_EP = "[" & iBSDec(dtKABPOS.Rows(L_ZEI).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        L_EP = ""
                    End If
                    ' The type tag is put directly in front of the quantity. For example, "[NEP]"
                    ' and "[12,500 m]" give "[NEP][12,500 m]"; with no quantity the tag alone is
                    ' used.
                    L_NEP = ""
                    If iBSStr(dtKABPOS.Rows(L_ZEI).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(L_ZEI).Item("POSART")) = 1 Then

                    Else
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(L_ZEI).Item("POSART")).Trim, L_NEP)
                        If L_NEP = "" Then
                        Else
                            If L_LV = "" Then
                                L_LV = L_NEP
                            Else
                                L_LV = L_NEP & L_LV
                            End If
                        End If

                    End If

                    '************** TEXT
                    If L_EP <> "" And L_LV <> "" Then
                        ' Non-empty parts are joined with " · " in the order OZ, quantity, price,
                        ' text. For example, quantity 12.5 m, EP_KAL 40 and text "Wall" give
                        ' G_DROZ & " · [12,500 m] · [40,00 €] · Wall" under a comma-decimal
                        ' culture.
                        L_TEXT = G_DROZ & " · " & L_LV & " · " & L_EP & " · " & L_KURZ
                    ElseIf L_EP <> "" Then
                        L_TEXT = G_DROZ & " · " & L_EP & " · " & L_KURZ
                    ElseIf L_LV <> "" Then
                        L_TEXT = G_DROZ & " · " & L_LV & " · " & L_KURZ
                    Else
                        L_TEXT = G_DROZ & " · " & L_KURZ
                    End If
                End If
                ' A position goes under stage G_ST1. Its S0 key is G_POS, with "_" and the index
                ' appended when G_IND is not empty.
                If G_POS <> "" Then
                    If G_IND = Nothing Then
                        dtS0.Rows.Add(G_ST1, G_POS, L_TEXT, L_DROZ)
                    Else
                        dtS0.Rows.Add(G_ST1, G_POS & "_" & G_IND, L_TEXT, L_DROZ)
                    End If
                    P_ANZ = 0
                Else
                    ' A heading is stored only when it has a stage-1 part, so headings without one
                    ' produce no row.
                    If G_ST1 <> "" Then
                        dtS1.Rows.Add(G_ST1, L_TEXT, L_DROZ)
                        P_ANZ = 0
                    End If

                End If


                If LEPO = "" And Not iBSBool(dtKABPOS.Rows(L_ZEI).Item("KZ_STUFE")) Then
                    'min 1. Position
                    LEPO = iBSStr(dtKABPOS.Rows(L_ZEI).Item("OZ")) 'Pos erste Pos suchen
                End If
            Next L_ZEI
            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            Dim parentCol1(0) As DataColumn
            Dim childCol1(0) As DataColumn
            parentCol1(0) = dsTREE.Tables("st1").Columns("S1")
            childCol1(0) = dsTREE.Tables("pos").Columns("S1")
            ' Adding the relation also adds constraints: S1 must be unique in st1, and each
            ' position's S1 must exist there. Duplicate headings or positions without a heading
            ' make Add throw.
            Dim Rel1 As New DataRelation("S1_S0", parentCol1, childCol1)
            dsTREE.Relations.Add(Rel1)

            ' Binding the DataSet lets the grid follow the S1_S0 relation to build the child band.
            OZANZ.DataSource = dsTREE
            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS
        Catch ex As Exception
            ' Any failure while building or relating the tree falls back to the flat list, which
            ' reads the data again through L_OZ_LESEN.
            L_OZ_LIST()
        Finally
        End Try


    End Sub

End Class
