' Loads the positions of the reference project named by ref_anz from KABPOS and binds them to the
' OZANZ grid, either as a flat list or as a hierarchy of DataTables linked by DataRelations.
' L_OZ_TREE is the entry point. It reads the project header from KABPRO to fill the stage widths
' REF_OZST1 to REF_OZST5, REF_OZPOS and REF_OZIND, which every later KAS113_LSHIFT_REF call
' receives. It then picks L_OZ_LIST or a tree builder from P_TRE and the deepest stage in use. All
' builders share dtKABPOS, daKABPOS and the UPB progress bar, which L_PB_ANZ shows and scales
' before each reading loop and hides afterwards, and a tree builder that fails reports it and
' falls back to L_OZ_LIST.
Option Explicit On

Imports GL
Imports Infragistics.Win

Partial Public Class KABKR215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Referenzprojekt Anzeigen

    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        ' Only "AUS" hides UPB; any other ART resets and shows it. V_MAX is the row count, and
        ' Maximum becomes the number of PerformStep calls the reading loops will make for it,
        ' because each divisor here matches the Mod interval used there. Example: 75 rows gives
        ' Round(7.5 - 1) = 7, and i Mod 10 steps at i = 10, 20 … 70, seven steps; 300 rows gives 5
        ' with steps at 50 … 250. Below 50 the count is kept and every row after the first steps,
        ' so n rows give n - 1 steps.
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0

            UPB.Show()

            If V_MAX < 50 Then
            ElseIf V_MAX < 100 Then
                V_MAX = CInt(Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 500 Then
                V_MAX = CInt(Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 1000 Then
                V_MAX = CInt(Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 2000 Then
                V_MAX = CInt(Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 3000 Then
                V_MAX = CInt(Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 4000 Then
                V_MAX = CInt(Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 5000 Then
                V_MAX = CInt(Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero))
            Else
                V_MAX = CInt(Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero))
            End If

            UPB.Maximum = V_MAX

            ' With UPB_WiN the themed fill is used; otherwise theming is made transparent so the
            ' fill is drawn with UPB_FARBE_V and UPB_FARBE_H.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            ' Each PerformStep advances one unit of the scaled Maximum set above.
            UPB.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' Builds the flat list from KABPOS rows whose KZ_STUFE is false, adds the display columns
    ''' DROZ, KURZ and PRNR per row and binds the table's DefaultView to OZANZ. The stage widths
    ''' must already be set by L_OZ_TREE, because KAS113_LSHIFT_REF is given them for every row.
    ''' </summary>
    Private Sub L_OZ_LIST()
        Cursor.Current = Cursors.WaitCursor
        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            ' The grid is detached before dtKABPOS is replaced and refilled below.
            Me.OZANZ.DataSource = Nothing

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = ref_anz
            ' Only rows whose OZ compares greater than this fixed value are read; L_OZ_TREE uses
            ' the same bound for its tree query.
            cmdDB.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"

            ' ODBC "?" markers are positional, so this fourth parameter must be added after FIRMA,
            ' PROJEKT and OZ to match the order in CommandText.
            DBZugriff.MacheCmdParameterBool(cmdDB, "KZ_STUFE", False)

            cmdDB.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdDB

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' These columns are not part of the query; they are added after Fill and filled in the
            ' loop below.
            dtKABPOS.Columns.Add("DROZ", GetType(String))
            dtKABPOS.Columns.Add("KURZ", GetType(String))
            dtKABPOS.Columns.Add("PRNR", GetType(String))

            Dim c As Integer = 0

            ' The bar is scaled from the row count before the loop so the step interval below and
            ' Maximum agree.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For i As Integer = 0 To dtKABPOS.Rows.Count - 1 Step 1
                ' The interval chosen here must stay in step with the divisors in L_PB_ANZ, or the
                ' bar will overrun or stop short.
                If dtKABPOS.Rows.Count < 50 Then
                    c = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    c = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    c = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    c = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    c = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    c = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    c = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    c = i Mod 500
                Else
                    c = i Mod 1000
                End If

                ' i > 0 skips row 0, where every Mod is 0; Refresh repaints the bar and status
                ' text, since the loop runs on the UI thread.
                If c = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim drKABPOS As DataRow = dtKABPOS.Rows(i)

                Dim REF_OZ As String = iBSStr(dtKABPOS.Rows(i)("OZ"))

                ' Called with the raw OZ and the stage widths; afterwards REF_DROZ is read as the
                ' value shown in DROZ, and the tree builders also read REF_ST1, REF_ST2, REF_POS
                ' and REF_IND from the same call.
                KAS113_LSHIFT_REF(REF_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, _
                                REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                drKABPOS("DROZ") = REF_DROZ
                drKABPOS("KURZ") = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim
                drKABPOS("PRNR") = iBSStr(dtKABPOS.Rows(i)("PROJEKT")).Trim
            Next

            Me.OZANZ.DataSource = dtKABPOS.DefaultView

            Me.OZANZ.Focus()
        Catch ex As Exception
            ' Exit Sub still runs Finally, so the command is disposed and the cursor restored, but
            ' the L_PB_ANZ("AUS") call after the Try is not reached.
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
            Cursor.Current = Cursors.Arrow
        End Try

        L_PB_ANZ("AUS", 0)
    End Sub

    ''' <summary>
    ''' Entry point for showing the reference project: reads its KABPRO header, sets the stage
    ''' widths and OZ_MASKE, then dispatches to the list or to the tree builder for the deepest
    ''' stage in use.
    ''' </summary>
    Private Sub L_OZ_TREE()
        iBS_SetStatusText("Einlesen Positionen aktiv...")
        Me.Refresh()

        Dim cmdDB As New Odbc.OdbcCommand

        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.Parameters.Clear()
            cmdDB.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            ' The project is looked up by NUMMER in KABPRO but by PROJEKT in KABPOS, both with
            ' ref_anz.
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = ref_anz

            cmdDB.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdDB

            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' A missing project shows a dialog and returns before the grid or dtKABPOS is touched.
            If dtKABPRO.Rows.Count = 0 Then
                ' PutItemID fills ASKText by id, every text id T0 to T5 and button id B0 to B5
                ' set, unused ones to empty, plus BI; DollarStatus is reset to 0 before ASK is
                ' called.
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Referenzprojekt " & ref_anz & " ist nicht vorhanden!")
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
                Exit Sub
            End If

            ' Only the first header row is used; these widths stay in fields and are read by every
            ' KAS113_LSHIFT_REF call in the builders.
            REF_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            REF_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            REF_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            REF_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            REF_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            REF_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            REF_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

            OZ_MASKE = iBSInt(dtKABPRO.Rows(0)("OZ_MASKE"))

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        'if Preistrefferliste = false then ein listing erzeugen
        If P_TRE = False Then
            ' Without P_TRE the list is built straight away, and the tree query and dispatch below
            ' are skipped.
            L_OZ_LIST()
            Exit Sub
        End If

        L_SCHALTEN()

        Me.OZANZ.DataSource = Nothing

        Dim cmdDB2 As New Odbc.OdbcCommand
        cmdDB2.Connection = cnnPGMKAIBS

        cmdDB2.Parameters.Clear()

        Try
            ' Unlike the list query there is no KZ_STUFE filter, so stage heading rows are read
            ' too; ORDER BY OZ sets the row order that the VS2 flag in L_OZ_TREE2 relies on.
            cmdDB2.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"

            cmdDB2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB2.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = ref_anz
            cmdDB2.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"

            cmdDB2.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdDB2

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdDB2 Is Nothing Then cmdDB2.Dispose()
        End Try

        ' The deepest stage with a nonzero width picks the builder; five stages are not built as a
        ' tree but announced and listed, and a project with no stage widths is listed as well.
        If REF_OZST5 > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die OZ Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
            PutItemID(ASKText, "BI", "W")

            DollarStatus = 0
            ASK()

            L_OZ_LIST()
        ElseIf REF_OZST4 > 0 Then
            L_OZ_TREE4()
        ElseIf REF_OZST3 > 0 Then
            L_OZ_TREE3()
        ElseIf REF_OZST2 > 0 Then
            L_OZ_TREE2()
        ElseIf REF_OZST1 > 0 Then
            L_OZ_TREE1()
        Else
            L_OZ_LIST()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Builds a two-level tree: stage-1 heading rows go to table st1, position rows to pos, and the
    ''' relation S1_S0 hangs each position under the heading with the same S1. Requires dtKABPOS
    ''' filled by L_OZ_TREE.
    ''' </summary>
    Private Sub L_OZ_TREE1()
        Try
            Dim dsPOS As New DataSet

            Dim dtS1 As New DataTable
            dtS1.TableName = "st1"
            dtS1.Columns.Add("S1", GetType(String))
            dtS1.Columns.Add("TX", GetType(String))
            dtS1.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(dtS1)

            Dim dtPOS As New DataTable
            dtPOS.TableName = "pos"
            dtPOS.Columns.Add("S1", GetType(String))
            dtPOS.Columns.Add("S0", GetType(String))
            dtPOS.Columns.Add("TX", GetType(String))
            dtPOS.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(dtPOS)

            Dim c As Integer = 0

            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For i As Integer = 0 To dtKABPOS.Rows.Count - 1 Step 1
                If dtKABPOS.Rows.Count < 50 Then
                    c = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    c = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    c = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    c = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    c = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    c = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    c = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    c = i Mod 500
                Else
                    c = i Mod 1000
                End If

                If c = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' The running counter c is set only by the interval logic above; the assignments
                ' of c in the branches below are overwritten on the next row.
                Dim REF_OZ As String = iBSStr(dtKABPOS.Rows(i)("OZ"))
                Dim REF_TEXT As String = iBSStr(dtKABPOS.Rows(i)("TEXT"))

                KAS113_LSHIFT_REF(REF_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, _
                                REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                Dim REF_DRTX1 As String = REF_DROZ & " " & REF_TEXT

                ' A row with a position part is a position, otherwise a row with a stage-1 part is
                ' a heading; rows with neither are skipped.
                If REF_POS <> "" Then
                    ' In Visual Basic a String equals Nothing when it is empty, so S0 is REF_POS
                    ' alone or, with an index, e.g. POS "10" and IND "a", the key "10_a".
                    If REF_IND = Nothing Then
                        dtPOS.Rows.Add(REF_ST1, REF_POS, REF_DRTX1, REF_OZ)
                    Else
                        dtPOS.Rows.Add(REF_ST1, REF_POS & "_" & REF_IND, REF_DRTX1, REF_OZ)
                    End If

                    c = 0
                ElseIf REF_ST1 <> "" Then
                    'neue Stufe
                    dtS1.Rows.Add(REF_ST1, REF_DRTX1, REF_OZ)
                    c = 0
                End If
            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            ' Relations.Add with constraints makes st1.S1 unique and requires every pos.S1 to
            ' exist in st1, so duplicate headings or a position without its heading throw here and
            ' land in the Catch.
            Dim parentColumn1 As DataColumn() = New DataColumn() {dsPOS.Tables("st1").Columns("S1")}

            Dim childColumns1 As DataColumn() = New DataColumn() {dsPOS.Tables("pos").Columns("S1")}

            Dim relation1 As DataRelation
            relation1 = New DataRelation("S1_S0", parentColumn1, childColumns1)

            dsPOS.Relations.Add(relation1)

            ' The whole DataSet is bound, so the grid gets both tables and their relation rather
            ' than a single view.
            Me.OZANZ.DataSource = dsPOS

        Catch ex As Exception
            ' Any failure while building is reported as a faulty OZ structure and the flat list is
            ' built instead; Exit Sub skips the hide below, and L_OZ_LIST hides the bar itself at
            ' its end.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft! Es wird eine Liste erzeugt!")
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

            L_OZ_LIST()

            Exit Sub
        Finally

        End Try

        ' Reached only on success, after the DataSet is bound.
        L_PB_ANZ("AUS", 0)
    End Sub

    ''' <summary>
    ''' Builds a three-level tree: stage-2 headings in st2, stage-1 headings in st1 keyed by S2 and
    ''' S1, and positions in pos keyed by S2, S1 and S0, linked by the relations S2_S1 and S1_S0.
    ''' Depends on dtKABPOS arriving in OZ order.
    ''' </summary>
    Private Sub L_OZ_TREE2()
        Try
            Dim dsPOS As New DataSet

            Dim dtS2 As New DataTable
            dtS2.TableName = "st2"
            dtS2.Columns.Add("S2", GetType(String))
            dtS2.Columns.Add("TX", GetType(String))
            dtS2.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(dtS2)

            Dim dtS1 As New DataTable
            dtS1.TableName = "st1"
            dtS1.Columns.Add("S2", GetType(String))
            dtS1.Columns.Add("S1", GetType(String))
            dtS1.Columns.Add("TX", GetType(String))
            dtS1.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(dtS1)

            Dim dtPOS As New DataTable
            dtPOS.TableName = "pos"
            dtPOS.Columns.Add("S2", GetType(String))
            dtPOS.Columns.Add("S1", GetType(String))
            dtPOS.Columns.Add("S0", GetType(String))
            dtPOS.Columns.Add("TX", GetType(String))
            dtPOS.Columns.Add("OZ", GetType(String))
            dsPOS.Tables.Add(dtPOS)


            ' VS2 is 1 while the last classified row was a stage-2 heading with no stage-1 heading
            ' after it yet.
            Dim VS2 As Integer = 0
            Dim c As Integer = 0

            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For i As Integer = 0 To dtKABPOS.Rows.Count - 1 Step 1
                If dtKABPOS.Rows.Count < 50 Then
                    c = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    c = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    c = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    c = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    c = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    c = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    c = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    c = i Mod 500
                Else
                    c = i Mod 1000
                End If

                If c = 0 And i > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim REF_OZ As String = iBSStr(dtKABPOS.Rows(i)("OZ"))
                Dim REF_TEXT As String = iBSStr(dtKABPOS.Rows(i)("TEXT"))

                KAS113_LSHIFT_REF(REF_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, _
                                REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                Dim REF_DRTX1 As String = REF_DROZ & " " & REF_TEXT

                If REF_POS <> "" Then
                    ' A position directly after a stage-2 heading would have no st1 parent, so a
                    ' placeholder row is added with TX "ST2.ST1", e.g. "01.02", and OZ
                    ' "Fehlstufe"; it is added once, since VS2 is cleared afterwards.
                    If VS2 = 1 Then
                        dtS1.Rows.Add(REF_ST2, REF_ST1, REF_ST2 & "." & REF_ST1, "Fehlstufe")
                    End If

                    If REF_IND = Nothing Then
                        dtPOS.Rows.Add(REF_ST2, REF_ST1, REF_POS, REF_DRTX1, REF_OZ)
                    Else
                        dtPOS.Rows.Add(REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, REF_DRTX1, REF_OZ)
                    End If

                    c = 0
                    VS2 = 0
                ElseIf REF_ST1 <> "" Then
                    'neue Stufe
                    dtS1.Rows.Add(REF_ST2, REF_ST1, REF_DRTX1, REF_OZ)
                    c = 0
                    VS2 = 0
                ElseIf REF_ST2 <> "" Then
                    'neue Stufe
                    dtS2.Rows.Add(REF_ST2, REF_DRTX1, REF_OZ)
                    VS2 = 1
                End If
            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")

            ' S2_S1 makes st2.S2 unique and requires every st1.S2 to exist in st2; a violation
            ' throws and leads to the list fallback.
            Dim parentColumn2 As DataColumn() = New DataColumn() {dsPOS.Tables("st2").Columns("S2")}
            Dim childColumns2 As DataColumn() = New DataColumn() {dsPOS.Tables("st1").Columns("S2")}

            Dim relation2 As DataRelation
            relation2 = New DataRelation("S2_S1", parentColumn2, childColumns2)
            dsPOS.Relations.Add(relation2)

            ' The key is composite because the same S1 can occur under different S2 values; it
            ' makes each (S2, S1) pair in st1 unique and requires every pos pair to exist there.
            Dim parentColumns3 As DataColumn() = New DataColumn() {dsPOS.Tables("st1").Columns("S2"), dsPOS.Tables("st1").Columns("S1")}
            Dim childColumns3 As DataColumn() = New DataColumn() {dsPOS.Tables("pos").Columns("S2"), dsPOS.Tables("pos").Columns("S1")}

            Dim relation3 As DataRelation
            relation3 = New DataRelation("S1_S0", parentColumns3, childColumns3)

            dsPOS.Relations.Add(relation3)

            Me.OZANZ.DataSource = dsPOS
        Catch ex As Exception
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die OZ Struktur des Projektes ist fehlerhaft! Es wird eine Liste erzeugt!")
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

            L_OZ_LIST()

            Exit Sub
        Finally

        End Try

        ' Reached only on success; the Catch path leaves hiding the bar to L_OZ_LIST.
        L_PB_ANZ("AUS", 0)
    End Sub
End Class
