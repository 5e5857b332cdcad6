' Handles row selection in the MAANZ grid and loads wage master data into the LOANZ grid. A click
' or Enter on a MAANZ row passes the row's TNR or OZ key to L_HOLE_MA, then moves the cursor into
' an entry cell of TLEIN or EKTTL. The flags magru and matre choose between group, tree and flat
' layouts. Scrolling, double-clicking, expanding and collapsing set the shared KeineEvents flag,
' so the next ClickCell is ignored. L_LO_TREE is the entry point for LOANZ: it runs L_LO_GRU when
' logru is set, and otherwise runs L_LO_EIN and, depending on lost1 to lost5 and lotre, binds the
' flat table or hands over to the tree builders. Both loaders query over ODBC on cnnPGMKAIBS, show
' progress through L_PB_ANZ and UPB, report failures through Fehlermeldung, and leave lozae at the
' number of rows read or at 0.
Imports System.Data.Odbc ' für ODBC-Anbindung
Imports System.Diagnostics.StackTrace
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports combit.ListLabel27.Preview
Imports Infragistics.Win.Printing

Imports GL
Imports BAR.DBKalkulation
Imports BAR.Tablenames
Imports BAR.BarFeldnamen
Imports BAR.DatabaseTextManager

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen Daten"
#End Region

#Region "Deklarationen Variable"
#End Region

#Region "Deklarationen Daten Lohn"
#End Region

#Region "Deklarationen Variable Lohn"
#End Region

#Region "Maschine"

#Region "Ereignisse MAANZ"
    ''' <summary>
    ''' Scrolling sets KeineEvents, so the next MAANZ_ClickCell returns at once and clears the flag
    ''' again. The double-click, expand and collapse handlers below use the same one-shot pattern.
    ''' </summary>
    Private Sub MAANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles MAANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub
    ''' <summary>
    ''' The active row is expanded first and the flag set afterwards, so the ClickCell that follows
    ''' neither loads the row nor toggles it back.
    ''' </summary>
    Private Sub MAANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MAANZ.MouseDoubleClick
        MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
        ' quasi um ggf den Inhalt der UNterich nach dem expandieren wegzubekommen.
        KeineEvents = True
    End Sub
    Private Sub MAANZ_AfterRowExpanded(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles MAANZ.AfterRowExpanded
        KeineEvents = True
    End Sub
    Private Sub MAANZ_AfterRowCollapsed(sender As Object, e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles MAANZ.AfterRowCollapsed
        KeineEvents = True
    End Sub
    ''' <summary>
    ''' The click is handled in one of three ways. Group layout (magru) loads by the TNR cell. Tree
    ''' layout (matre) loads only leaf keys and always toggles expansion. A flat list loads by the
    ''' OZ cell.
    ''' </summary>
    Private Sub MAANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles MAANZ.ClickCell

        Dim ozi As String = ""

        ' ---------------------------
        '   prüfen auf KeineEvents
        ' ---------------------------
        If KeineEvents Then

            ' The flag is cleared here, so it suppresses exactly one click and then lets the next
            ' click through.
            KeineEvents = False
            Exit Sub
        End If

        ' Any exception in this handler, including one from a missing ActiveRow, is swallowed by
        ' the outer Try and nothing is reported.
        Try
            If magru Then

                ' If loading or activating the RAF cell throws, the click is turned into an expand
                ' or collapse of the active row.
                Try

                    ozi = iBSStr(MAANZ.ActiveRow.Cells("TNR").Value).Trim

                    L_HOLE_MA(ozi)

                    TLEIN.Focus()

                    TLEIN.ActiveRow.Cells("RAF").Activated = True
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

                Catch ex As Exception

                    If MAANZ.ActiveRow.Expanded Then
                        MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                    Else
                        MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                    End If

                End Try

                ' Exiting here keeps the group layout out of the OZ branches below.
                Exit Sub
            End If

            If matre Then

                ozi = iBSStr(MAANZ.ActiveRow.Cells("OZ").Value).Trim
                ' A key counts as a leaf only if it is longer than the summed widths of all
                ' levels. Example: mast1..mast5 = 2,2,2,0,0 gives 6, so OZ "010203" (length 6)
                ' only toggles, while "0102030001" (length 10) is loaded.
                If ozi.Length > mast1 + mast2 + mast3 + mast4 + mast5 Then '--- Achtung Aufruf wenn Fortschreibung gewünscht
                    L_HOLE_MA(ozi)

                    TLEIN.Focus()

                    TLEIN.ActiveRow.Cells("RAF").Activated = True
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                End If

                ' In tree mode the row is toggled on every click, whether or not it was loaded
                ' above.
                If MAANZ.ActiveRow.Expanded Then
                    MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                Else
                    MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                End If
            Else

                ' Flat layout: every row is a leaf, so the OZ key is loaded without a length check
                ' or a toggle.
                ozi = iBSStr(MAANZ.ActiveRow.Cells("OZ").Value).Trim

                L_HOLE_MA(ozi)

                TLEIN.Focus()

                TLEIN.ActiveRow.Cells("RAF").Activated = True
                TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

            End If

        Catch ex As Exception

        Finally

        End Try
    End Sub
    Private Sub MAANZ_Click(sender As Object, e As MouseEventArgs) Handles MAANZ.Click
    End Sub

    ''' <summary>
    ''' Navigation keys are mapped to grid actions and marked Handled. Enter repeats the ClickCell
    ''' logic, but the target cell depends on ErfassungsArt.
    ''' </summary>
    Private Sub MAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles MAANZ.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)

                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                ' Down is the only key that passes True for both the shift and control flags of
                ' PerformAction.
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, True, True)

                e.Handled = True

            Case System.Windows.Forms.Keys.Right
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)

                e.Handled = True

            Case System.Windows.Forms.Keys.Left

                ' Left collapses an expanded row; on a collapsed row it moves to the row above
                ' instead.
                If MAANZ.ActiveRow.Expanded Then
                    MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                Else
                    MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveRow, False, False)
                End If

                e.Handled = True

            Case System.Windows.Forms.Keys.PageDown
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow, False, False)

                e.Handled = True

            Case System.Windows.Forms.Keys.PageUp
                MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpRow, False, False)

                e.Handled = True

            ' Enter never sets e.Handled, so the grid's own Enter handling is not blocked.
            Case System.Windows.Forms.Keys.Enter

                '--------------------------------------------
                '    Gruppe selektiert
                ' -------------------------------------------
                If magru Then
                    Dim ozi As String

                    Try
                        ' alle einlesen
                        ozi = iBSStr(MAANZ.ActiveRow.Cells("TNR").Value).Trim

                        L_HOLE_MA(ozi)

                        ' When ErfassungsArt is "E", the BEZ cell of EKTTL is activated without
                        ' first focusing EKTTL; otherwise TLEIN gets focus and its RAF cell is
                        ' edited.
                        If ErfassungsArt = "E" Then
                            EKTTL.ActiveRow.Cells("BEZ").Activated = True
                            EKTTL.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                        Else
                            TLEIN.Focus()

                            TLEIN.ActiveRow.Cells("RAF").Activated = True
                            TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                        End If

                    Catch ex As Exception

                        If MAANZ.ActiveRow.Expanded Then
                            MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                        Else
                            MAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                        End If

                    End Try

                    Exit Sub
                End If

                ' -----------------------------------------------------------
                '    Tree bei Maschinen
                ' -----------------------------------------------------------
                If matre Then
                    Dim ozi As String

                    ozi = iBSStr(MAANZ.ActiveRow.Cells("OZ").Value).Trim
                    ' The same leaf-length rule as in ClickCell applies here, but Enter on a
                    ' non-leaf key neither loads nor toggles the row.
                    If ozi.Length > mast1 + mast2 + mast3 + mast4 + mast5 Then '--- Achtung Aufruf wenn Fortschreibung gewünscht
                        L_HOLE_MA(ozi)

                        If ErfassungsArt = "E" Then
                            EKTTL.ActiveRow.Cells("BEZ").Activated = True
                            EKTTL.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                        Else

                            TLEIN.Focus()

                            TLEIN.ActiveRow.Cells("RAF").Activated = True
                            TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                        End If
                    End If

                Else
                    Dim ozi As String

                    ' nur Blatt
                    ozi = iBSStr(MAANZ.ActiveRow.Cells("OZ").Value).Trim
                    L_HOLE_MA(ozi)

                    If ErfassungsArt = "E" Then
                        EKTTL.ActiveRow.Cells("BEZ").Activated = True
                        EKTTL.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    Else
                        TLEIN.Focus()

                        TLEIN.ActiveRow.Cells("RAF").Activated = True
                        TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    End If

                End If

            ' Home and End hit empty cases, so they do nothing and remain unhandled.
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.End
        End Select
    End Sub
#End Region


    ''' <summary>
    ''' The order of the checks matters. The group mode wins first. Then the deepest level present
    ''' decides: lost5 and lost4 fall back to a flat list, and lost3, lost2 and lost1 choose the
    ''' matching tree builder.
    ''' </summary>
    Public Sub L_LO_TREE()

        If logru Then
            L_LO_GRU()
            Exit Sub
        End If

        ' With no first level there is no tree, so lotre is forced False and L_LO_EIN binds the
        ' flat table itself.
        If lost1 = 0 Then
            lotre = False
        End If

        ' In tree mode L_LO_EIN fills dtKASLON_ALL but returns before binding LOANZ, leaving the
        ' binding to the branches below.
        L_LO_EIN()

        If lotre = False Then
            Exit Sub
        End If

        '-----------------------------------------
        '   bis zu fünf Stufen zulässig
        ' ----------------------------------------

        '--- Anzahl der Stufen bestimmen
        If lost5 > 0 Then
            '--- TREE5 nicht erlaubt! Stattdessen Listcontrol
            LOANZ.DataSource = dtKASLON_ALL
            ' ASKText starts empty and is filled key by key with PutItemID. Only T0 and button B0
            ' carry text; the other keys are set empty, and DollarStatus is reset to 0 before ASK.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die LO Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
            Exit Sub
        End If

        ' This check runs after lost5, so it is reached only when the fourth level is the deepest
        ' one.
        If lost4 > 0 Then
            '--- TREE4 nicht erlaubt! Stattdessen Listcontrol
            LOANZ.DataSource = dtKASLON_ALL
            ASKText = ""
            PutItemID(ASKText, "T0", "Die LO Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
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
            Exit Sub
        End If

        If lost3 > 0 Then

            ' The parentheses make each argument an expression, so the builders get copies and
            ' cannot change lost1..lost3 even through a ByRef parameter. Example: lost1=2,
            ' lost2=3, lost3=0 skips this branch and calls L_LO_TREE2.
            L_LO_TREE3((lost1), (lost2), (lost3))
            Exit Sub
        End If

        If lost2 > 0 Then

            L_LO_TREE2((lost1), (lost2))
            Exit Sub
        End If

        If lost1 > 0 Then
            L_LO_TREE1((lost1))
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Builds a two-table DataSet: groups from KASGEW (TYP "L") as parents, and KASLON rows as
    ''' children linked on GNR. If the relation cannot be built, it falls back to the flat list.
    ''' </summary>
    Private Sub L_LO_GRU()
        '-------------------------------
        'Einlesen Datenstamm der Lohngruppen
        '-----------------------------------------
        Dim GRUNR As String
        Dim TLNR As String
        Dim TLBEZ As String
        Dim [ME] As String

        Me.iBS_SetStatusText("Einlesen Lohngruppen aktiv...")
        Me.Refresh()


        ' logru stays True on every exit except the relation-failure path below, which resets it.
        logru = True

        '--- Dataset erzeugen
        Dim ds As New DataSet

        '--- Table Lohngruppen erzeugen
        Dim DataTableGRU As New DataTable
        ' The names GRU and TL are looked up again below as "gru" and "tl"; DataSet table lookup
        ' is case-insensitive when no names differ only by case.
        DataTableGRU.TableName = "GRU"

        ' Spalte für Satznummer erzeugen
        DataTableGRU.Columns.Add("GNR", GetType(System.String))
        '--- Spalten für Felder erzeugen
        DataTableGRU.Columns.Add("BEZ", GetType(System.String))

        ds.Tables.Add(DataTableGRU)

        '--- Table Tätigkeiten erzeugen
        Dim DataTableTL As New DataTable
        DataTableTL.TableName = "TL"

        ' Spalten für Felder erzeugen

        DataTableTL.Columns.Add("GNR", GetType(System.String))
        DataTableTL.Columns.Add("TNR", GetType(System.String))
        DataTableTL.Columns.Add("BEZ", GetType(System.String))
        DataTableTL.Columns.Add("DIM", GetType(System.String))

        ds.Tables.Add(DataTableTL)

        ' Selectcommand erzeugen
        Dim CmdSEL As New OdbcCommand
        CmdSEL.Parameters.Clear()

        Try
            CmdSEL.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, so the three Parameters.Add calls must stay
            ' in this order; their names are not used for matching.
            CmdSEL.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"

            CmdSEL.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            CmdSEL.Parameters.Add("TYP", OdbcType.Char).Value = "L"
            ' NUMMER is compared as character data, so rows whose number sorts at or below the
            ' text "0" are excluded. A stored group "0" therefore cannot clash with the synthetic
            ' row added below.
            CmdSEL.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

            CmdSEL.CommandType = CommandType.Text
            daKASGEW.SelectCommand = CmdSEL
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)

            ' With no groups the user is informed, LOANZ is hidden and lozae is set to 0, while
            ' logru remains True.
            If dtKASGEW.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Lohngruppen vorhanden!")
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
                lozae = 0
                LOANZ.Hide()
                Exit Sub
            End If

        Catch ext As Exception
            ' A query failure is reported through Fehlermeldung and leaves LOANZ unchanged.
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ext, False, "")
            Exit Sub
        Finally

            ' The Finally block disposes the command on every path, including the Exit Sub
            ' statements above.
            If Not CmdSEL Is Nothing Then
                CmdSEL.Dispose()
            End If
        End Try

        ' This row is the parent for activities that have no group, so it must exist before the
        ' relation is built.
        DataTableGRU.Rows.Add("0", "Ohne Gruppe")

        For i = 0 To dtKASGEW.Rows.Count - 1

            GRUNR = iBSStr(dtKASGEW.Rows(i)("NUMMER")).Trim
            TLBEZ = iBSStr(dtKASGEW.Rows(i)("BEZ1")).Trim
            ' With tsm_NR checked, the number is prefixed to the text. Example: group "12" with
            ' BEZ1 "Maurer" becomes "12 Maurer".
            If tsm_NR.Checked Then
                TLBEZ = GRUNR & " " & TLBEZ
            End If

            DataTableGRU.Rows.Add(GRUNR, TLBEZ)

        Next

        ' Selectcommand erzeugen
        Dim CmdSELTL As New OdbcCommand
        CmdSELTL.Parameters.Clear()

        Try
            CmdSELTL.Connection = cnnPGMKAIBS
            ' The same dtKASLON_ALL used by L_LO_EIN is refilled here, this time sorted by group
            ' and then by number.
            CmdSELTL.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY GRUPPE ASC, NUMMER ASC"

            CmdSELTL.Parameters.Add("FIRMA", OdbcType.Int).Value = LO_FIRMA
            CmdSELTL.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_lo
            CmdSELTL.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

            CmdSELTL.CommandType = CommandType.Text
            daKASLON_ALL.SelectCommand = CmdSELTL
            dtKASLON_ALL = New DataTable
            dtKASLON_ALL.Clear()
            daKASLON_ALL.Fill(dtKASLON_ALL)

            If dtKASLON_ALL.Rows.Count = 0 Then
                lozae = 0
                LOANZ.Hide()
                Exit Sub
            End If

            ' lozae gets the activity count, which also sets the range of the progress bar that
            ' UPB.PerformStep advances once per row.
            lozae = dtKASLON_ALL.Rows.Count
            L_PB_ANZ("EIN", lozae)

            ' Daten verkopieren
            For i = 0 To dtKASLON_ALL.Rows.Count - 1
                UPB.PerformStep()

                GRUNR = iBSStr(dtKASLON_ALL.Rows(i)("GRUPPE")).Trim
                TLNR = iBSStr(dtKASLON_ALL.Rows(i)("NUMMER")).Trim
                TLBEZ = iBSStr(dtKASLON_ALL.Rows(i)("BEZ")).Trim
                [ME] = iBSStr(dtKASLON_ALL.Rows(i)("ME")).Trim
                If tsm_NR.Checked Then
                    TLBEZ = TLNR & " " & TLBEZ
                End If

                ' An empty GRUPPE is mapped to "0", so the activity appears under "Ohne Gruppe".
                If GRUNR = "" Then
                    ' Rows.Add fills columns by position, so ME lands in the DIM column.
                    DataTableTL.Rows.Add("0", TLNR, TLBEZ, [ME])
                Else
                    DataTableTL.Rows.Add(GRUNR, TLNR, TLBEZ, [ME])
                End If

            Next

            L_PB_ANZ("AUS", 0)

        Catch ext As Exception
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ext, False, "")
            Exit Sub
        Finally
            If Not CmdSELTL Is Nothing Then
                CmdSELTL.Dispose()
            End If
        End Try

        Try
            ' ----------------------------------------------------------------------
            'Relation GRU und TL erzeugen und dem Dataset hinzufügen
            ' ----------------------------------------------------------------------

            Dim ParentDataColumn = New DataColumn() {ds.Tables("gru").Columns("GNR")}
            Dim ChildDataColumn = New DataColumn() {ds.Tables("tl").Columns("GNR")}

            ' Adding this relation creates a unique constraint on GRU.GNR and a foreign key on
            ' TL.GNR. Example: an activity with GRUPPE "9" and no group "9" in KASGEW, or a
            ' duplicate group number, makes Relations.Add throw.
            Dim DataRelation1 As New DataRelation("GNR_TNR", ParentDataColumn, ChildDataColumn)

            ds.Relations.Add(DataRelation1)

        Catch ext As Exception
            ' On a failed relation both modes are switched off, so L_LO_EIN reloads KASLON and
            ' binds the plain list instead.
            lotre = False
            logru = False
            L_LO_EIN()
            LOANZ.Show()
            Exit Sub

        End Try

        ' Binding the DataSet lets LOANZ show GRU rows with their TL rows through the GNR_TNR
        ' relation.
        LOANZ.DataSource = ds
        LOANZ.Show()


    End Sub

    ''' <summary>
    ''' Reads every KASLON row of the catalogue into dtKASLON_ALL and adds the display columns. It
    ''' binds the table to LOANZ only when not in tree mode.
    ''' </summary>
    Private Sub L_LO_EIN()
        '-------------------------------
        'Einlesen Datenstamm Lohn
        '-----------------------------------------

        Me.iBS_SetStatusText("Einlesen Lohn aktiv...")
        Me.Refresh()

        ' Command für des Select auf create
        Dim Cmd As New OdbcCommand

        Cmd.Parameters.Clear()

        Try
            Cmd.Connection = cnnPGMKAIBS
            ' Same positional ODBC parameters and text comparison on NUMMER as in L_LO_GRU, but
            ' sorted by number only.
            Cmd.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"

            Cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = LO_FIRMA
            Cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_lo
            Cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

            Cmd.CommandType = CommandType.Text
            daKASLON_ALL.SelectCommand = Cmd
            dtKASLON_ALL = New DataTable
            dtKASLON_ALL.Clear()
            daKASLON_ALL.Fill(dtKASLON_ALL)

            ' With no rows LOANZ is hidden and lozae is 0; L_LO_TREE still goes on to its level
            ' checks afterwards.
            If dtKASLON_ALL.Rows.Count = 0 Then
                lozae = 0
                LOANZ.Hide()
                Exit Sub
            End If

            lozae = dtKASLON_ALL.Rows.Count
            L_PB_ANZ("EIN", lozae)

            ' OZ, BZ and EK are new display columns, filled row by row from NUMMER, BEZ and STD.
            dtKASLON_ALL.Columns.Add("OZ", GetType(System.String))
            dtKASLON_ALL.Columns.Add("BZ", GetType(System.String))
            dtKASLON_ALL.Columns.Add("EK", GetType(System.String))

            Dim lfd As Integer = 0

            For i = 0 To dtKASLON_ALL.Rows.Count - 1
                UPB.PerformStep()

                Dim ted As DataRow = dtKASLON_ALL.Rows(i)
                Dim wert As Integer = dtKASLON_ALL.Rows.Count
                ted.Item("OZ") = iBSStr(dtKASLON_ALL.Rows(i)("NUMMER")).Trim
                ted.Item("BZ") = iBSStr(dtKASLON_ALL.Rows(i)("BEZ")).Trim
                ' ME and KA are overwritten in place with trimmed values. If either column is
                ' missing, the resulting exception is caught below.
                ted.Item("ME") = iBSStr(dtKASLON_ALL.Rows(i)("ME")).Trim
                ted.Item("KA") = iBSStr(dtKASLON_ALL.Rows(i)("KA")).Trim
                ' STD is formatted with the current culture and four decimals. Example: 1234.5
                ' gives "1,234.5000" with comma grouping or "1.234,5000" in German, and a value of
                ' 0 is blanked on the next lines.
                ted.Item("EK") = iBSDec(dtKASLON_ALL.Rows(i)("STD")).ToString("###,###,##0.0000")
                If iBSDec(dtKASLON_ALL.Rows(i)("STD")) = 0 Then
                    ted.Item("EK") = ""
                End If
            Next

            L_PB_ANZ("AUS", 0)

            ' In tree mode the table is only prepared here; binding LOANZ is left to the caller's
            ' tree builders.
            If lotre Then
                Exit Sub
            End If

            LOANZ.DataSource = dtKASLON_ALL

        Catch ext As Exception
            ' As with the group query in L_LO_GRU, a failure here is reported through
            ' Fehlermeldung. LOANZ then stays as it was.
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ext, False, "")
            Exit Sub

        Finally
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try

    End Sub

#End Region

End Class
