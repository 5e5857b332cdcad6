' Loads a participant or position into the editing grids when a row of the TLANZ grid is clicked
' or Enter is pressed on it, and builds the reference-position display in RLANZ as either a flat
' list or a stage tree. The click and Enter handlers take a key from the active row (TNR when
' tlgru is set, otherwise OZ), pass it to L_HOLE_TL and then put the cursor into the first edit
' cell. When the key cannot be used, they toggle the row's expansion instead. L_RL_TREE reads the
' reference project's OZ digit counts from KABPRO into the REF_OZ* fields, refills dtKABPOS_REF
' and hands off to L_RL_LIST or to a tree builder such as L_RL_TREE1, which split each OZ through
' KAS113_LSHIFT_REF into the shared REF_ST*, REF_POS, REF_IND and REF_DROZ fields.
Imports System.Data.Odbc

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.Misc

Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"

#Region "Dataadapter"

#End Region

#End Region

#Region "Defns"


#End Region

    ''' <summary>
    ''' Chooses the key column by mode: TNR when tlgru is set, OZ otherwise; in tree mode (tltre)
    ''' only an OZ long enough to be a position is loaded, and shorter ones only open or close their
    ''' row.
    ''' </summary>
    Private Sub TLANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles TLANZ.ClickCell
        Dim OZTL As String = ""

        Try
            ' Any exception while loading the participant or moving the cursor is turned into an
            ' expand/collapse of the clicked row, and Exit Sub keeps the OZ branches below from
            ' running as well.
            If tlgru Then
                Try
                    'OZ bzw. Tln-Nr holen
                    'OZ bzw. Tln-Nr dem Wert der Aktuellen Datenzeile der Spalte RANR entnehmen und mit  IsNull 
                    'auf Fehler testen und bei Fehlerfreiheit, je nachdem ob Tln-Nr oder OZ gesetzt ist zuweisen.

                    OZTL = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
                    L_HOLE_TL(OZTL)

                    'Cursor auf die erste Zelle
                    TLEIN.Focus()
                    TLEIN.ActiveRow.Cells("RAF").Activated = True
                    TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)

                Catch ex2 As Exception
                    ' Toggles on the row's current state, so repeated clicks on a row that cannot
                    ' be loaded alternately open and close it.
                    If TLANZ.ActiveRow.Expanded Then
                        TLANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                    Else
                        TLANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    End If
                End Try

                Exit Sub
            End If

            If tltre Then
                OZTL = iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim
                ' The OZ counts as a position only if it is longer than all stage digit counts
                ' together; e.g. with tlst1 = 2, tlst2 = 2 and the rest 0 the sum is 4, so a
                ' trimmed "0102" (length 4) only toggles its row while "01020003" (length 8) is
                ' loaded.
                If OZTL.Length > tlst1 + tlst2 + tlst3 + tlst4 + tlst5 Then
                    L_HOLE_TL(OZTL)
                    'Cursor auf die erste Zelle
                    TLEIN.Focus()
                    TLEIN.ActiveRow.Cells("RAF").Activated = True
                    TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                Else
                    If TLANZ.ActiveRow.Expanded Then
                        TLANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                    Else
                        TLANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    End If
                    Exit Sub
                End If
            Else
                ' Outside tree mode there are no group rows, so every OZ is loaded regardless of
                ' its length.
                OZTL = iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim
                L_HOLE_TL(OZTL)

                'Cursor auf die erste Zelle
                TLEIN.Focus()
                TLEIN.ActiveRow.Cells("RAF").Activated = True
                TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            End If

        Catch ex As Exception
            ' Errors outside the participant branch are reported with the current stack trace and
            ' the handler ends without moving the cursor.
            Dim ErrMsg As Exception = ex
            Dim s As New StackTrace
            Dim FEM As New Fehlermeldung(s, ErrMsg, False, "")

        End Try
    End Sub

    Private Sub TLANZ_Click(sender As Object, e As MouseEventArgs) Handles TLANZ.Click
    End Sub

    ''' <summary>
    ''' Scrolling sets KeineEvents, just as expanding and collapsing do in the two handlers below.
    ''' </summary>
    Private Sub TLANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles TLANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub

    Private Sub TLANZ_AfterRowExpanded(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles TLANZ.AfterRowExpanded
        KeineEvents = True
    End Sub

    Private Sub TLANZ_AfterRowCollapsed(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles TLANZ.AfterRowCollapsed
        KeineEvents = True
    End Sub

    ''' <summary>
    ''' Arrow and page keys are mapped to grid actions and marked handled so the grid does not also
    ''' apply its own navigation; Right and Left open and close rows rather than moving between
    ''' cells.
    ''' </summary>
    Private Sub TLANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TLANZ.KeyDown
        Dim OZTL As String

        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                TLANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TLANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                e.Handled = True
            Case System.Windows.Forms.Keys.Right
                TLANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.Left
                TLANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.PageDown
                TLANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case System.Windows.Forms.Keys.PageUp
                TLANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            ' Mirrors the click handler, except that with ErfassungsArt "E" the cursor goes to the
            ' BEZ cell of TLEKT instead of the RAF cell of TLEIN.
            Case System.Windows.Forms.Keys.Enter
                If tlgru = True Then
                    Try
                        'OZ bzw. Tln-Nr holen
                        'OZ bzw. Tln-Nr dem Wert der Aktuellen Datenzeile der Spalte RANR entnehmen und mit  IsNull 
                        'auf Fehler testen und bei Feherfreiheit, je nachdem ob Tln-Nr oder OZ gesetzt ist zuweisen.

                        OZTL = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
                        L_HOLE_TL(OZTL)

                        'Cursor auf die erste Zelle
                        If ErfassungsArt = "E" Then
                            TLEKT.ActiveRow.Cells("BEZ").Activated = True
                            TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        Else
                            TLEIN.Focus()
                            TLEIN.ActiveRow.Cells("RAF").Activated = True
                            TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        End If


                    Catch ex2 As Exception
                        If TLANZ.ActiveRow.Expanded Then
                            TLANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                        Else
                            TLANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                        End If
                    End Try
                    Exit Sub

                End If
                ' Unlike the click handler, a short OZ in tree mode here neither loads the
                ' position nor toggles the row; Enter simply does nothing.
                If tltre Then
                    OZTL = iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim
                    If OZTL.Length > tlst1 + tlst2 + tlst3 + tlst4 + tlst5 Then
                        L_HOLE_TL(OZTL)
                        If ErfassungsArt = "E" Then
                            TLEKT.ActiveRow.Cells("BEZ").Activated = True
                            TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        Else
                            TLEIN.Focus()
                            TLEIN.ActiveRow.Cells("RAF").Activated = True
                            TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        End If

                    End If

                Else
                    OZTL = iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim
                    L_HOLE_TL(OZTL)

                    'Cursor auf die erste Zelle
                    If ErfassungsArt = "E" Then
                        TLEKT.ActiveRow.Cells("BEZ").Activated = True
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    Else
                        TLEIN.Focus()
                        TLEIN.ActiveRow.Cells("RAF").Activated = True
                        TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    End If

                End If

            ' End and Home match cases with no action and are not marked handled.
            Case System.Windows.Forms.Keys.End

            Case System.Windows.Forms.Keys.Home


        End Select

    End Sub

    ''' <summary>
    ''' Fills RLANZ with a flat list of the reference project's non-stage rows from KABPOS, sorted
    ''' by OZ, and adds the display columns DROZ, KURZ and PRNR to each row.
    ''' </summary>
    Private Sub L_RL_LIST()

        ' Without an explicit reference project, the current project's own positions are listed.
        If PROJEKT_REF = "" Then
            PROJEKT_REF = PROJEKT_NR
        End If

        Cursor.Current = Cursors.WaitCursor
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            RLANZ.DataSource = Nothing

            cmd.Connection = cnnPGMKAIBS

            ' ODBC binds parameters by position, not by name, so the parameters must be added in
            ' the same order as the question marks: firm, project, OZ lower bound, stage flag.
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF 'Projekt_Nr
            ' Only rows whose OZ sorts after this fixed string are read.
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
            ' Added last so that it binds to the fourth placeholder, KZ_STUFE; False limits the
            ' list to rows that are not stage headings.
            DBZugriff.MacheCmdParameterBool(cmd, "KZ_STUFE", False)

            cmd.CommandType = CommandType.Text

            daKABPOS_REF.SelectCommand = cmd

            ' A new table on every call is needed because adding the DROZ, KURZ and PRNR columns a
            ' second time to an already filled table would fail with a duplicate column name.
            dtKABPOS_REF = New DataTable

            daKABPOS_REF.Fill(dtKABPOS_REF)

            dtKABPOS_REF.Columns.Add("DROZ", GetType(String))
            dtKABPOS_REF.Columns.Add("KURZ", GetType(String))
            dtKABPOS_REF.Columns.Add("PRNR", GetType(String))

            For i As Integer = 0 To dtKABPOS_REF.Rows.Count - 1
                Dim dr As DataRow = dtKABPOS_REF.Rows(i)

                ' Splits the stored OZ by the REF_OZ* digit counts currently held; when L_RL_TREE
                ' calls this method before reading KABPRO, those counts are still the ones from
                ' the previous load. REF_DROZ is read right after the call as the display form of
                ' the OZ.
                KAS113.KAS113_LSHIFT_REF(iBSStr(dtKABPOS_REF.Rows(i)("OZ")), REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, _
                                           REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                dr("DROZ") = REF_DROZ

                ' CR/LF pairs become spaces so that multi-line texts fit on one grid line.
                dr("KURZ") = iBSStr(dtKABPOS_REF.Rows(i)("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")

                dr("PRNR") = iBSStr(dtKABPOS_REF.Rows(i)("PROJEKT")).Trim

            Next i
            ' Marks the display as a list; L_RL_TREE reads this flag to decide whether a tree may
            ' be built.
            rltre = False
            RLANZ.DataSource() = dtKABPOS_REF.DefaultView

            RLANZ.Focus()

        Catch ex As Exception
            Dim ErrMsg As Exception = ex
            Dim s As New StackTrace
            Dim FEM As New Fehlermeldung(s, ErrMsg, False, "")

        Finally
            ' The command is disposed even when the fill fails, and the wait cursor is reset in
            ' the same Finally block.
            If Not cmd Is Nothing Then cmd.Dispose()

            Cursor.Current = Cursors.Arrow

        End Try

    End Sub

    ''' <summary>
    ''' When rltre is False, L_RL_LIST runs first and leaves rltre False, so the tree block below is
    ''' skipped and the list stays. Only when rltre is already True are the OZ digit counts read and
    ''' a tree builder chosen.
    ''' </summary>
    Private Sub L_RL_TREE() ' nach Kosten

        iBS_SetStatusText("Einlesen Referenzpositionen aktiv...")
        Refresh()

        If rltre = False Then L_RL_LIST()

        If rltre = True Then
            'Bestimmung Anzahl der Stellen der Ordnungszahlstruktur des Referenzprojekts
            Dim cmd As New System.Data.Odbc.OdbcCommand

            Try
                'KEINE OZST im Proj -> alles ok
                cmd.Connection = cnnPGMKAIBS

                'hier müssen wir aus der OZ ableiten und die werden abgeschnitten, wie stellig ist ES-Nr
                cmd.Parameters.Clear()

                ' The KABPRO row of the reference project holds the number of digits of each OZ
                ' stage, the position and the index.
                cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

                cmd.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("NUMMER", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_REF

                cmd.CommandType = CommandType.Text

                daKABPRO.SelectCommand = cmd
                dtKABPRO.Clear()
                dtKABPRO = New DataTable

                daKABPRO.Fill(dtKABPRO)

                ' A missing reference project is only reported; RLANZ keeps whatever it showed
                ' before and nothing else is loaded.
                If dtKABPRO.Rows.Count = 0 Then
                    'kein Referenzprojekt wieder auf weiter
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Referenzprojekt " & PROJEKT_REF & " ist nicht vorhanden!")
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

                ' iBSInt turns each stored digit count into an integer; a stage with 0 digits
                ' counts as absent when the tree depth is chosen below.
                REF_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))

                REF_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))

                REF_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))

                REF_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))

                REF_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))

                REF_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))

                REF_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

            Catch ex As Exception

                Dim ErrMsg As Exception = ex
                Dim s As New StackTrace
                Dim FEM As New Fehlermeldung(s, ErrMsg, False, "")
                Exit Sub
            Finally
                If Not cmd Is Nothing Then cmd.Dispose()

            End Try

            RLANZ.DataSource = Nothing

            Dim cmd1 As New System.Data.Odbc.OdbcCommand
            cmd1.Connection = cnnPGMKAIBS
            cmd1.Parameters.Clear()

            Try
                ' Unlike L_RL_LIST, this query does not filter on KZ_STUFE, so stage heading rows
                ' are included and can become parent rows of the tree.
                cmd1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"

                cmd1.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd1.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_REF
                cmd1.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"

                cmd1.CommandType = CommandType.Text

                daKABPOS_REF.SelectCommand = cmd1

                dtKABPOS_REF = New DataTable

                daKABPOS_REF.Fill(dtKABPOS_REF)

            Catch ex As Exception

                Dim ErrMsg As Exception = ex
                Dim s As New StackTrace
                Dim FEM As New Fehlermeldung(s, ErrMsg, False, "")
                Exit Sub
            Finally
                If Not cmd1 Is Nothing Then cmd1.Dispose()

            End Try

            ' The deepest stage with a non-zero digit count decides the shape: five stages are
            ' only announced and shown as a list, four to one stages go to the matching tree
            ' builder, and no stages at all give the list; e.g. S5 = 0, S4 = 0, S3 = 2 selects
            ' L_RL_TREE3.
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
                PutItemID(ASKText, "BI", "I")

                DollarStatus = 0

                ASK()

                L_RL_LIST()

            ElseIf REF_OZST4 > 0 Then
                L_RL_TREE4()
            ElseIf REF_OZST3 > 0 Then
                L_RL_TREE3()
            ElseIf REF_OZST2 > 0 Then
                L_RL_TREE2()
            ElseIf REF_OZST1 > 0 Then
                L_RL_TREE1()

            Else

                L_RL_LIST()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds a two-level DataSet from dtKABPOS_REF: table st1 holds the stage-1 rows and table pos
    ''' the positions, linked by S1, so that RLANZ shows each position under its stage row.
    ''' </summary>
    Private Sub L_RL_TREE1()

        Try
            Dim ds As New DataSet

            Dim dtSt1 As New DataTable
            dtSt1.TableName = "st1"
            dtSt1.Columns.Add("S1", GetType(String))
            dtSt1.Columns.Add("TX", GetType(String))
            dtSt1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtSt1)

            Dim dtPos As New DataTable
            dtPos.TableName = "pos"
            dtPos.Columns.Add("S1", GetType(String))
            dtPos.Columns.Add("S0", GetType(String))
            dtPos.Columns.Add("TX", GetType(String))
            dtPos.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtPos)

            Dim oz As String
            Dim tx As String
            Dim anzeige As String

            For i As Integer = 0 To dtKABPOS_REF.Rows.Count - 1
                oz = iBSStr(dtKABPOS_REF.Rows(i)("OZ"))
                tx = iBSStr(dtKABPOS_REF.Rows(i)("TEXT")).Trim.Replace(Chr(13) & Chr(10), " ")

                ' Non-stage rows get a price prefix: EP_KAL when it is non-zero, otherwise EP_ZIEL
                ' marked "FP". For example, EP_KAL 0 and EP_ZIEL 1234.5 give "[FP" followed by
                ' 1234.5 with group separators and two decimals in the current culture, then " €]
                ' " and the text.
                If Not iBSBool(dtKABPOS_REF.Rows(i)("KZ_STUFE")) Then
                    If iBSDec(dtKABPOS_REF.Rows(i)("EP_KAL")) = 0 Then
                        tx = "[FP" & iBSDec(dtKABPOS_REF.Rows(i)("EP_ZIEL")).ToString("###,###,##0.00") & " €] " & tx
                    Else
                        tx = "[" & iBSDec(dtKABPOS_REF.Rows(i)("EP_KAL")).ToString("###,###,##0.00") & " €] " & tx
                    End If
                End If

                ' Fills REF_ST1, REF_POS, REF_IND and REF_DROZ for this OZ from the digit counts
                ' L_RL_TREE has just read.
                KAS113.KAS113_LSHIFT_REF(oz, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, _
                                           REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                anzeige = REF_DROZ & " " & tx

                ' A row with a position part goes into pos; a row with only a stage-1 part goes
                ' into st1; a row with neither is left out.
                If REF_POS <> "" Then
                    ' In VB, a string compared with Nothing is also equal when it is empty, so
                    ' both a missing and an empty index give the bare position; e.g. position
                    ' "0010" with index "A" becomes "0010_A".
                    If REF_IND = Nothing Then
                        dtPos.Rows.Add(REF_ST1, REF_POS, anzeige, oz)
                    Else
                        dtPos.Rows.Add(REF_ST1, REF_POS & "_" & REF_IND, anzeige, oz)
                    End If
                ElseIf REF_ST1 <> "" Then
                    dtSt1.Rows.Add(REF_ST1, anzeige, oz)
                End If
            Next i

            ' Adding the relation also creates a unique constraint on st1.S1 and a foreign key on
            ' pos.S1, so a duplicate stage number or a position without a matching stage row
            ' throws here and ends up in the list fallback below.
            Dim parentCols() As DataColumn = New DataColumn() {ds.Tables("st1").Columns("S1")}
            Dim childCols() As DataColumn = New DataColumn() {ds.Tables("pos").Columns("S1")}
            Dim rel As New DataRelation("S1_S0", parentCols, childCols)
            ds.Relations.Add(rel)

            ' Binding the DataSet with its relation lets the grid show the pos rows as a child
            ' band under their st1 row.
            RLANZ.DataSource = ds

        Catch ex As Exception
            ' Any failure while building the tree, including a broken OZ structure, is reported
            ' and the flat list is shown instead.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die OZ Struktur des Referenzprojektes ist fehlerhaft! Es wird eine Liste erzeugt!")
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

            L_RL_LIST()

        End Try

    End Sub

End Class
