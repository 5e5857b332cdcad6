' Builds the position work list of this form as a five-level tree and reacts to row activation in
' it. L_OZ_TREE5 splits each row of dtKABPOS with KAS113_LSHIFT into stage keys, routes it into
' one of six tables chained by DataRelations, and binds the DataSet to the OZANZ grid, falling
' back to L_OZ_LIST on any error. Activating a grid row stores its OZ in OZAktuell, refreshes the
' shared G_ stage variables, expands the row, calls L_ANZ_OZ and notifies the owning form. The
' loop depends on rows arriving in hierarchical order, because itreffer remembers only the level
' of the last stage row.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Class KABAL220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Positionen

#Region "Positionsarbeitsliste '(TREE_LIST)"

    ''' <summary>
    ''' Turns the flat position list into the tables st5, st4, st3, st2, st1 and pos, so the grid
    ''' shows each stage level as its own band with positions as the deepest band.
    ''' </summary>
    Private Sub L_OZ_TREE5()
        '220605.1140

        Try
            '--- Positionsbaum aufbereiten

            Dim dsVER As System.Data.DataSet = New System.Data.DataSet

            '--- Tabelle für Stufe5
            Dim dtSt5 As System.Data.DataTable = New System.Data.DataTable
            ' Each deeper table repeats all key columns of its ancestors, since the relations
            ' below match on the whole key path; equal stage numbers under different parents
            ' therefore stay in separate branches.
            dtSt5.TableName = "st5"
            dtSt5.Columns.Add("S5", GetType(String))
            dtSt5.Columns.Add("TX", GetType(String))
            dtSt5.Columns.Add("OZ", GetType(String))
            dsVER.Tables.Add(dtSt5)

            '--- Tabelle für Stufe4
            Dim dtSt4 As System.Data.DataTable = New System.Data.DataTable
            dtSt4.TableName = "st4"
            dtSt4.Columns.Add("S5", GetType(String))
            dtSt4.Columns.Add("S4", GetType(String))
            dtSt4.Columns.Add("TX", GetType(String))
            dtSt4.Columns.Add("OZ", GetType(String))
            dsVER.Tables.Add(dtSt4)

            '--- Tabelle für Stufe3
            Dim dtSt3 As System.Data.DataTable = New System.Data.DataTable
            dtSt3.TableName = "st3"
            dtSt3.Columns.Add("S5", GetType(String))
            dtSt3.Columns.Add("S4", GetType(String))
            dtSt3.Columns.Add("S3", GetType(String))
            dtSt3.Columns.Add("TX", GetType(String))
            dtSt3.Columns.Add("OZ", GetType(String))
            dsVER.Tables.Add(dtSt3)

            '--- Tabelle für Stufe2
            Dim dtSt2 As System.Data.DataTable = New System.Data.DataTable
            dtSt2.TableName = "st2"
            dtSt2.Columns.Add("S5", GetType(String))
            dtSt2.Columns.Add("S4", GetType(String))
            dtSt2.Columns.Add("S3", GetType(String))
            dtSt2.Columns.Add("S2", GetType(String))
            dtSt2.Columns.Add("TX", GetType(String))
            dtSt2.Columns.Add("OZ", GetType(String))
            dsVER.Tables.Add(dtSt2)

            '--- Tabelle für Stufe1
            Dim dtSt1 As System.Data.DataTable = New System.Data.DataTable
            dtSt1.TableName = "st1"
            dtSt1.Columns.Add("S5", GetType(String))
            dtSt1.Columns.Add("S4", GetType(String))
            dtSt1.Columns.Add("S3", GetType(String))
            dtSt1.Columns.Add("S2", GetType(String))
            dtSt1.Columns.Add("S1", GetType(String))
            dtSt1.Columns.Add("TX", GetType(String))
            dtSt1.Columns.Add("OZ", GetType(String))
            dsVER.Tables.Add(dtSt1)

            '--- Tabelle für Positionen
            Dim dtpos As System.Data.DataTable = New System.Data.DataTable
            dtpos.TableName = "pos"
            dtpos.Columns.Add("S5", GetType(String))
            dtpos.Columns.Add("S4", GetType(String))
            dtpos.Columns.Add("S3", GetType(String))
            dtpos.Columns.Add("S2", GetType(String))
            dtpos.Columns.Add("S1", GetType(String))
            ' S0 holds the position number, or number and index joined as POS_IND when an index
            ' exists.
            dtpos.Columns.Add("S0", GetType(String))
            dtpos.Columns.Add("TX", GetType(String))
            dtpos.Columns.Add("OZ", GetType(String))
            dsVER.Tables.Add(dtpos)

            Dim mdrow As Int32
            Dim iteile As Int32
            ' itreffer holds how many levels are still open below the last stage row: 4 after an
            ' st5 row, 3 after st4, 2 after st3, 1 after st2, 0 after st1 or a position.
            Dim itreffer As Int32 = 0
            '--- Statusbar aktualisieren
            Me.iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
            Me.Refresh()

            ' The bar gets one step per reporting interval chosen below.
            Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count) 'Progressbar aufbauen
            For mdrow = 0 To dtKABPOS.Rows.Count - 1
                ' Under 50 rows iteile is always 0, so every row after the first steps the bar;
                ' for 750 rows the interval is 100, giving steps at rows 100 through 700.
                If (dtKABPOS.Rows.Count < 50) Then
                    iteile = 0
                ElseIf (dtKABPOS.Rows.Count < 100) Then
                    iteile = mdrow Mod 10
                ElseIf (dtKABPOS.Rows.Count < 500) Then
                    iteile = mdrow Mod 50
                ElseIf (dtKABPOS.Rows.Count < 1000) Then
                    iteile = mdrow Mod 100
                ElseIf (dtKABPOS.Rows.Count < 2000) Then
                    iteile = mdrow Mod 200
                ElseIf (dtKABPOS.Rows.Count < 3000) Then
                    iteile = mdrow Mod 300
                ElseIf (dtKABPOS.Rows.Count < 4000) Then
                    iteile = mdrow Mod 400
                ElseIf (dtKABPOS.Rows.Count < 5000) Then
                    iteile = mdrow Mod 500
                Else
                    iteile = mdrow Mod 1000
                End If
                If iteile = 0 And mdrow > 0 Then
                    UPB.PerformStep()
                    '--- Statusbar aktualisieren
                    Me.iBS_SetStatusText("Aufbereiten der Positionen ['" & mdrow & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim dstr_OZ As String
                Dim dstr_TX As String
                Dim dstr_text As String

                dstr_OZ = iBSStr(dtKABPOS.Rows(mdrow).Item("OZ"))
                ' Line breaks are replaced so the text stays on one grid line; a print OZ, when
                ' present, is put in front in brackets.
                dstr_TX = iBSStr(dtKABPOS.Rows(mdrow).Item("TEXT")).Trim.Replace(vbNewLine, " ")
                If iBSStr(dtKABPOS.Rows(mdrow).Item("DRUCK_OZ")).Trim.ToString <> "" Then
                    dstr_TX = "[" & iBSStr(dtKABPOS.Rows(mdrow).Item("DRUCK_OZ")).Trim & "] " & dstr_TX
                End If
                ' Fills the shared G_ variables with the stage parts, position, index and display
                ' OZ of this row; everything below reads only those variables.
                Call KAS113_LSHIFT(dstr_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                                        G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' An empty G_POS marks a stage row, which shows just the display OZ and text
                ' without quantity or price.
                If G_POS = "" Then
                    dstr_text = G_DROZ & " " & dstr_TX
                Else
                    dstr_text = Nothing


                    Dim menge As String
                    If iBSDec(dtKABPOS.Rows(mdrow).Item("LV_MENGE")) = 0 Then
                        menge = ""
                    Else
                        ' Quantity gets three decimals and its unit, so 1234.5 in m shows as
                        ' [1,234.500 m] under an invariant-style culture; a zero quantity is left
                        ' out.
                        menge = "[" & iBSDec(dtKABPOS.Rows(mdrow).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(mdrow).Item("DIM")).Trim & "]"
                    End If

                    Dim preis As String

                    ' The target unit price takes precedence; the calculated one is used only when
                    ' the target is zero, and both zero leaves the price out.
                    If iBSDec(dtKABPOS.Rows(mdrow).Item("EP_ZIEL")) <> 0 Then
                        preis = "[" & iBSDec(dtKABPOS.Rows(mdrow).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(mdrow).Item("EP_KAL")) <> 0 Then
                        preis = "[" & iBSDec(dtKABPOS.Rows(mdrow).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        preis = ""
                    End If

                    ' Only the parts that are present are joined with middle dots, so a position
                    ' with price but zero quantity shows as OZ · [price €] · text.
                    If preis <> "" And menge <> "" Then
                        dstr_text = G_DROZ & " · " & menge & " · " & preis & " · " & dstr_TX
                    ElseIf preis <> "" Then
                        dstr_text = G_DROZ & " · " & preis & " · " & dstr_TX
                    ElseIf menge <> "" Then
                        dstr_text = G_DROZ & " · " & menge & " · " & dstr_TX
                    Else
                        dstr_text = G_DROZ & " · " & dstr_TX
                    End If
                End If
                '
                If G_POS <> "" Then
                    'Position
                    If itreffer = 4 Then
                        ' When a position follows a stage row directly, placeholder rows marked
                        ' Fehlstufe are added for every skipped level, so the position still finds
                        ' a parent chain down to st1; their text is the dotted key path.
                        dtSt4.Rows.Add(G_ST5, G_ST4, G_ST4, "Fehlstufe")
                        dtSt3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dtSt2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtSt1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If itreffer = 3 Then
                        dtSt3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dtSt2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtSt1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If itreffer = 2 Then
                        dtSt2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtSt1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If itreffer = 1 Then
                        dtSt1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' Without an index the position number alone is the S0 key; otherwise number
                    ' and index are joined with an underscore.
                    If G_IND = Nothing Then
                        dtpos.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, dstr_text, dstr_OZ)
                    Else
                        dtpos.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, dstr_text, dstr_OZ)
                    End If
                    ' A position closes the open levels, so following positions under the same st1
                    ' get no further placeholders.
                    itreffer = 0

                ElseIf G_ST1 <> "" Then
                    'Stufe4
                    If itreffer = 2 Then
                        ' Only a directly preceding st3 row (itreffer 2) gets a placeholder st2
                        ' row here.
                        dtSt2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    End If
                    dtSt1.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, dstr_text, dstr_OZ)
                    itreffer = 0

                ElseIf G_ST2 <> "" Then
                    'Stufe3
                    If itreffer = 3 Then
                        ' An st2 row right after an st4 row gets the missing st3 level filled in.
                        dtSt3.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    End If
                    dtSt2.Rows.Add(G_ST5, G_ST4, G_ST3, G_ST2, dstr_text, dstr_OZ)
                    itreffer = 1

                ElseIf G_ST3 <> "" Then
                    'Stufe2
                    dtSt3.Rows.Add(G_ST5, G_ST4, G_ST3, dstr_text, dstr_OZ)
                    ' The level counters set by the stage rows are read by the next row to decide
                    ' which placeholders it needs.
                    itreffer = 2

                ElseIf G_ST4 <> "" Then
                    'Stufe1
                    dtSt4.Rows.Add(G_ST5, G_ST4, dstr_text, dstr_OZ)
                    itreffer = 3

                ElseIf G_ST5 <> "" Then
                    'Stufe0
                    dtSt5.Rows.Add(G_ST5, dstr_text, dstr_OZ)
                    itreffer = 4

                Else
                    'Indexfehler
                    If G_POS = "" And G_IND <> "" Then
                        ' A row with neither stage nor position but an index is shown at top
                        ' level, keyed by that index.
                        dtSt5.Rows.Add(G_IND, G_IND & " " & dstr_text, dstr_OZ)
                    End If
                End If
                ' OZAktuell is set once, to the first row that is not flagged as a stage, unless
                ' it was already filled.
                If OZAktuell = "" And iBSBool(dtKABPOS.Rows(mdrow).Item("KZ_STUFE")) = False Then OZAktuell = iBSStr(dtKABPOS.Rows(mdrow).Item("OZ"))
            Next

            '--- Statusbar aktualisieren


            Me.iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Me.Refresh()

            '--- Verkettungen
            '---- Stufe5
            Dim ParentColumns5() As DataColumn =
            {
                dsVER.Tables("st5").Columns("S5")
            }
            Dim ChildColumns5() As DataColumn =
            {
                dsVER.Tables("st4").Columns("S5")
            }
            ' Adding a relation to the DataSet creates a unique constraint on the parent columns
            ' and a foreign key on the child columns, so a duplicate parent key or a child without
            ' parent throws and sends control to the catch.
            Dim relation5 As DataRelation = New DataRelation("S5_S4", ParentColumns5, ChildColumns5)
            dsVER.Relations.Add(relation5)

            '---- Stufe4
            Dim ParentColumns4() As DataColumn =
            {
                dsVER.Tables("st4").Columns("S5"),
                dsVER.Tables("st4").Columns("S4")
            }
            Dim ChildColumns4() As DataColumn =
            {
                dsVER.Tables("st3").Columns("S5"),
                dsVER.Tables("st3").Columns("S4")
            }
            Dim relation4 As DataRelation = New DataRelation("S4_S3", ParentColumns4, ChildColumns4)
            dsVER.Relations.Add(relation4)

            '---- Stufe3
            Dim ParentColumns3() As DataColumn =
            {
                dsVER.Tables("st3").Columns("S5"),
                dsVER.Tables("st3").Columns("S4"),
                dsVER.Tables("st3").Columns("S3")
            }
            Dim ChildColumns3() As DataColumn =
            {
                dsVER.Tables("st2").Columns("S5"),
                dsVER.Tables("st2").Columns("S4"),
                dsVER.Tables("st2").Columns("S3")
            }
            Dim relation3 As DataRelation = New DataRelation("S3_S2", ParentColumns3, ChildColumns3)
            dsVER.Relations.Add(relation3)

            '---- Stufe2
            Dim ParentColumns2() As DataColumn =
        {
            dsVER.Tables("st2").Columns("S5"),
            dsVER.Tables("st2").Columns("S4"),
            dsVER.Tables("st2").Columns("S3"),
            dsVER.Tables("st2").Columns("S2")
        }
            Dim ChildColumns2() As DataColumn =
            {
                dsVER.Tables("st1").Columns("S5"),
                dsVER.Tables("st1").Columns("S4"),
                dsVER.Tables("st1").Columns("S3"),
                dsVER.Tables("st1").Columns("S2")
            }
            Dim relation2 As DataRelation = New DataRelation("S2_S1", ParentColumns2, ChildColumns2)
            dsVER.Relations.Add(relation2)
            '---- Stufe1
            Dim ParentColumns1() As DataColumn =
            {
                dsVER.Tables("st1").Columns("S5"),
                dsVER.Tables("st1").Columns("S4"),
                dsVER.Tables("st1").Columns("S3"),
                dsVER.Tables("st1").Columns("S2"),
                dsVER.Tables("st1").Columns("S1")
            }
            Dim ChildColumns1() As DataColumn =
            {
                dsVER.Tables("pos").Columns("S5"),
                dsVER.Tables("pos").Columns("S4"),
                dsVER.Tables("pos").Columns("S3"),
                dsVER.Tables("pos").Columns("S2"),
                dsVER.Tables("pos").Columns("S1")
            }
            Dim relation1 As DataRelation = New DataRelation("S1_S0", ParentColumns1, ChildColumns1)
            dsVER.Relations.Add(relation1)
            '--- Auf Grid binden
            Me.OZANZ.Show()
            ' Binding the whole DataSet lets the grid build its bands from the relations, starting
            ' at st5.
            Me.OZANZ.DataSource = dsVER
        Catch ex As Exception
            ' On any failure the plain list view is built instead of the tree.
            Call L_OZ_LIST()
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Double-click only ever expands: an expanded row stays expanded, a collapsed one is toggled
    ''' open.
    ''' </summary>
    Private Sub OZANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles OZANZ.MouseDoubleClick
        If OZANZ.ActiveRow Is Nothing Then Exit Sub
        If OZANZ.ActiveRow.Expanded = True Then
            OZANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
        Else
            OZANZ.PerformAction(UltraGridAction.ToggleExpansion, False, False)
        End If

    End Sub

    Private Sub OZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterRowActivate

        ' StartMerker suppresses the handler while the form is still starting up.
        If StartMerker = True Then Exit Sub
        If OZANZ.ActiveRow Is Nothing Then Exit Sub

        Try

            OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
            ' Refreshes the shared G_ variables for the activated OZ so that L_ANZ_OZ and the
            ' owning form read the current selection.
            Call KAS113_LSHIFT_REF(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                                   G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' Activation expands the row but never collapses it.
            If OZANZ.ActiveRow.Expanded = True Then

            Else
                OZANZ.PerformAction(UltraGridAction.ToggleExpansion, False, False)
            End If
        Catch ex As Exception

            ' The row is expanded even when reading or splitting the OZ failed.
            If OZANZ.ActiveRow.Expanded = True Then
            Else
                OZANZ.PerformAction(UltraGridAction.ToggleExpansion, False, False)
            End If

        End Try

        ' Runs after the expansion, whether or not the try block succeeded.
        L_ANZ_OZ()

        '--- Aufrufendes Fenster "antriggern" (KABEN220, KABTK215 oder KABME310)
        If Me.Owner.Text.IndexOf("220") >= 0 Then
            Try
                ' The owner is recognised by a number in its window title and checked in the order
                ' 220, 215, 310; a failed cast or refresh call is ignored so focus still moves to
                ' that form.
                CType(Me.Owner, KABEN220).L_KABAL220_AKT()
            Catch ex As Exception
            End Try
            My.Forms.KABEN220.Focus()
        ElseIf Me.Owner.Text.IndexOf("215") >= 0 Then
            Try
                CType(Me.Owner, KABTK215).L_KABAL220_AKT()
            Catch ex As Exception
            End Try
            My.Forms.KABTK215.Focus()
        ElseIf Me.Owner.Text.IndexOf("310") >= 0 Then
            Try
                CType(Me.Owner, KABME310).L_KABAL220_AKT()
            Catch ex As Exception
            End Try
            My.Forms.KABME310.Focus()
        End If

    End Sub

#End Region

End Class
