' Fills the ROANZ grid with positions from table KABPOS, either as a flat list filtered by search
' text or as a tree, and then re-selects the last shown position. L_RO_TREE reads the reference
' project's OZ digit counts from KABPRO into the REF_OZ* fields. When P_TRE is False it calls
' L_RO_LIST; otherwise it loads every position into dtKABPOS and hands off to the level routine
' chosen from those counts. L_RO_LIST feeds the same counts to KAS113_LSHIFT_REF for each row and
' resets P_TRE to False. L_ZEIGE_PO walks the grid rows recursively to activate the row whose OZ
' matches LP_AKT or LP_REF. All three share the form fields dtKABPOS, daKABPOS, PROJEKT_REF and
' the grid.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win
Imports System.Data.Odbc

Partial Friend Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds a flat list in one of three ways, chosen by the search text and CB_UEBALL. With no
    ''' search text it lists the level positions of PROJEKT_REF. With CB_UEBALL checked it searches
    ''' the text of every project of the firm. Otherwise it searches PROJEKT_NR and its reference
    ''' projects. It then adds display columns, fills them row by row and binds the table to ROANZ.
    ''' </summary>
    Private Sub L_RO_LIST()

        ' Sub sucht alle Positionen auf der Stufe 1 in REF
        ' und stellt diese in Liste dar

        Dim SUSTR As String
        ' Row index within the grid's step interval; a step is taken only when this is 0.
        Dim ZEILE As Integer
        Dim ZAEHL As Integer
        Dim UDR As DataRow
        Dim CALC As Integer

        Dim ersuct As String

        ' Abbruchbedingung
        If Not PROJEKT_REF = "" Then
        Else
            ' An empty PROJEKT_REF falls back to the edited project, so the no-search query below
            ' always has a project number to bind.
            PROJEKT_REF = PROJEKT_NR
        End If

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' A cleared field converts to Nothing, and in VB Nothing = "" is True, so it also takes
        ' the no-search branch.
        SUSTR = CType(SUEIN.Value, String)

        iBS_SetStatusText("Datenbankabfrage aktiv...")
        Me.Refresh()

        ' Feststellen, wieviele Berechnungen vorhanden wurden using

        If SUSTR = "" Then
            Using ersucd = New OdbcCommand
                ersucd.Parameters.Clear()
                Try
                    ersucd.Connection = cnnPGMKAIBS
                    ' Only rows with KZ_STUFE false whose OZ sorts as text after the fixed pattern
                    ' bound below are read, ordered by OZ.
                    ersucd.CommandText = "SELECT * FROM KABPOS" _
                    & " WHERE FIRMA = ?" _
                    & " AND PROJEKT = ?" _
                    & " AND OZ > ?" _
                    & " AND KZ_STUFE = ?" _
                    & " ORDER BY OZ"
                    ' ODBC binds the ? markers by position, not by name, so these calls must stay
                    ' in the same order as the markers in the SQL text.
                    ersucd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
                    ersucd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"

                    DBZugriff.MacheCmdParameterBool(ersucd, "KZ_STUFE", False)

                    ersucd.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = ersucd

                    ' A fresh table is needed on every path, because the display columns are added
                    ' again after the fill and adding an existing column name would throw.
                    dtKABPOS = New DataTable

                    daKABPOS.Fill(dtKABPOS)

                Catch ex As Exception
                    ' On any database error the message is shown and the Sub ends, so neither the
                    ' grid nor P_TRE is changed.
                    Dim objDBVGeTypEinh = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                    Exit Sub
                End Try
            End Using
        Else
            ' With CB_UEBALL checked there is no PROJEKT condition, so matches come from every
            ' project of the firm PR_FIRMA.
            If CB_UEBALL.Checked = True Then
                Using ersucd = New OdbcCommand
                    ersucd.Parameters.Clear()
                    Try
                        ersucd.Connection = cnnPGMKAIBS
                        ersucd.CommandText = "SELECT * FROM KABPOS" _
                        & " WHERE FIRMA = ?" _
                        & " AND KZ_STUFE = ?" _
                        & " AND LOWER(TEXT) LIKE ?" _
                        & " ORDER BY OZ"
                        ersucd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA

                        DBZugriff.MacheCmdParameterBool(ersucd, "KZ_STUFE", False)

                        ' Lower-casing the value and wrapping it in % makes LOWER(TEXT) LIKE a
                        ' case-insensitive substring match; for example "Beton" becomes "%beton%".
                        ersucd.Parameters.Add("TEXT", OdbcType.Char).Value = "%" & SUSTR.ToLower() & "%"

                        ersucd.CommandType = CommandType.Text
                        daKABPOS.SelectCommand = ersucd

                        dtKABPOS = New DataTable

                        daKABPOS.Fill(dtKABPOS)

                    Catch ex As Exception
                        Dim objDBVGeTypEinh = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                End Using
                ' With no hits the Sub ends before any column is added or the grid is rebound, so
                ' ROANZ keeps its previous content and focus returns to the search field.
                If dtKABPOS.Rows.Count = 0 Then
                    ' In keinem Projekt Daten mit dem gewünschten Suchkriterium "####" gefunden!"

                    ASKText = ""

                    ' ASKText was just emptied; only T0 (message with the search text on its own
                    ' line) and B0 ("OK") get content before ASK is called.
                    PutItemID(ASKText, "T0", "In keinem Projekt [von allen vorhandenen Projekten] Daten mit dem gewünschten Suchkriterium" & Chr(13) & Chr(10) & SUEIN.Value & Chr(13) & Chr(10) & "gefunden!")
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

                    Call ASK()
                    SUEIN.Focus()

                    Exit Sub
                End If

            Else
                ' Otherwise the search covers the edited project and the ten reference entries
                ' PROREF(0) to PROREF(9). If PROREF has fewer than ten elements, the index error
                ' is caught by the Catch below.
                Using ersucd = New OdbcCommand
                    ersucd.Parameters.Clear()
                    Try
                        ersucd.Connection = cnnPGMKAIBS
                        ersucd.CommandText = "SELECT * FROM KABPOS" _
                        & " WHERE FIRMA = ?" _
                        & " AND (PROJEKT = ?" _
                        & " OR PROJEKT = ?" _
                        & " OR PROJEKT = ?" _
                        & " OR PROJEKT = ?" _
                        & " OR PROJEKT = ?" _
                        & " OR PROJEKT = ?" _
                        & " OR PROJEKT = ?" _
                        & " OR PROJEKT = ?" _
                        & " OR PROJEKT = ?" _
                        & " OR PROJEKT = ?" _
                        & " OR PROJEKT = ?)" _
                        & " AND KZ_STUFE = ?" _
                        & " AND LOWER(TEXT) LIKE ?" _
                        & " ORDER BY OZ"
                        ersucd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        ' Eleven PROJEKT markers in the SQL, eleven Adds here, in the same order.
                        ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(0)
                        ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(1)
                        ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(2)
                        ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(3)
                        ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(4)
                        ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(5)
                        ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(6)
                        ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(7)
                        ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(8)
                        ersucd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROREF(9)

                        DBZugriff.MacheCmdParameterBool(ersucd, "KZ_STUFE", False)

                        ersucd.Parameters.Add("TEXT", OdbcType.Char).Value = "%" & SUSTR.ToLower() & "%"

                        ersucd.CommandType = CommandType.Text
                        daKABPOS.SelectCommand = ersucd

                        dtKABPOS = New DataTable

                        daKABPOS.Fill(dtKABPOS)

                        ' The empty check sits inside the Try here, and its message names the
                        ' reference projects rather than all projects.
                        If dtKABPOS.Rows.Count = 0 Then
                            ' In keinem Referenzprojekt Daten mit dem gewünschten Suchkriterium "####" gefunden!"

                            ASKText = ""

                            PutItemID(ASKText, "T0", "In keinem Referenzprojekt Daten mit dem gewünschten Suchkriterium" & Chr(13) & Chr(10) & SUEIN.Value & Chr(13) & Chr(10) & "gefunden!")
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

                            Call ASK()
                            SUEIN.Focus()

                            Exit Sub

                        End If

                    Catch ex As Exception
                        Dim objDBVGeTypEinh = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                End Using
            End If
        End If

        ' Extra columns for the grid display, filled per row below; they exist only in memory and
        ' are never written back by this code.
        dtKABPOS.Columns.Add("DROZ", GetType(System.String))
        dtKABPOS.Columns.Add("KURZ", GetType(System.String))
        dtKABPOS.Columns.Add("ME__", GetType(System.String))
        dtKABPOS.Columns.Add("PRNR", GetType(System.String))
        dtKABPOS.Columns.Add("EP__", GetType(System.String))

        ' The progress display is set up with the total row count before the loop and is closed
        ' with "AUS", 0 after the grid is bound.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        ZAEHL = 0
        For ZEILE = 0 To dtKABPOS.Rows.Count - 1
            ' The step interval grows with the result size. For 30 rows, ZAEHL stays 0, so every
            ' row after the first takes a step (29 steps). For 750 rows, it is ZEILE Mod 100,
            ' giving steps at rows 100 to 700 (7 steps).
            If dtKABPOS.Rows.Count < 50 Then '     0
                ZAEHL = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then '    50
                ZAEHL = ZEILE Mod 10
            ElseIf dtKABPOS.Rows.Count < 100 Then '   100
                ZAEHL = ZEILE Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then '   500
                ZAEHL = ZEILE Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then '  1000
                ZAEHL = ZEILE Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then '  2000
                ZAEHL = ZEILE Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then '  3000
                ZAEHL = ZEILE Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then '  4000
                ZAEHL = ZEILE Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then '  5000
                ZAEHL = ZEILE Mod 500
            Else
                ZAEHL = ZEILE Mod 1000
            End If

            ' Row 0 is excluded, so the first step comes only after some rows have been processed;
            ' each step also updates the status text with the current and total counts.
            If ZAEHL = 0 And ZEILE > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & CType(ZEILE, String) & "' von'" & CType(dtKABPOS.Rows.Count, String) & "'] aktiv...")
                Me.Refresh()
            End If
            UDR = dtKABPOS.Rows(ZEILE)
            CALC = dtKABPOS.Rows.Count

            ' The REF_OZ* digit counts passed in are the ones L_RO_TREE loaded for PROJEKT_REF, so
            ' this Sub relies on that load having run before it. The resulting REF_DROZ is copied
            ' into DROZ.
            KAS113_LSHIFT_REF(iBSStr(dtKABPOS.Rows(ZEILE)("OZ")), REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

            UDR("DROZ") = REF_DROZ
            UDR("KURZ") = iBSStr(dtKABPOS.Rows(ZEILE)("TEXT")).Trim
            UDR("ME__") = iBSStr(dtKABPOS.Rows(ZEILE)("DIM")).Trim
            UDR("PRNR") = iBSStr(dtKABPOS.Rows(ZEILE)("PROJEKT")).Trim
            ' The calculated unit price is shown when it is non-zero, otherwise the target price.
            ' The format groups thousands with the current culture's separators and always shows
            ' two decimals, e.g. 1234.5 gives "1,234.50" under an English culture.
            If iBSDec(dtKABPOS.Rows(ZEILE)("EP_KAL")) = 0 Then
                UDR("EP__") = iBSDec(dtKABPOS.Rows(ZEILE)("EP_ZIEL")).ToString("###,###,###0.00")
            Else
                UDR("EP__") = iBSDec(dtKABPOS.Rows(ZEILE)("EP_KAL")).ToString("###,###,###0.00")
            End If
            ' Only in the all-projects search, where rows can come from any project, L_LESE_PR is
            ' called per row with the trimmed project number and the PRNR value.
            If CB_UEBALL.Checked = True Then
                ersuct = iBSStr(dtKABPOS.Rows(ZEILE)("PROJEKT")).Trim

                L_LESE_PR(ersuct, UDR("PRNR"))
            End If

        Next

        ' After a list is shown the form is in list mode, so a later L_RO_TREE call goes straight
        ' back to L_RO_LIST.
        P_TRE = False

        ROANZ.DataSource = Nothing
        ROANZ.DataSource = dtKABPOS
        ROANZ.Focus()

        Cursor.Current = System.Windows.Forms.Cursors.Arrow
        L_PB_ANZ("AUS", 0)

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Loads the reference project header, then shows its positions either as a list or as a tree,
    ''' and finally tries to re-activate the last position. The REF_OZ* digit counts set here are
    ''' needed by both the list and the tree path.
    ''' </summary>
    Private Sub L_RO_TREE()

        ' Sub sucht das Anzeige- und Bearbeitungsprojekt
        ' und stellt das RO Projekt in Treeform dar

        iBS_SetStatusText("Einlesen Referenzpositionen aktiv...")
        Me.Refresh()

        ' Abbruchbedingungen

        If PROJEKT_REF = "PROZUF_REF" Then
            Exit Sub
        End If
        If PROJEKT_REF = "PROZUF_NR" Then
            Exit Sub
        End If

        ' Clearing the search field makes a following L_RO_LIST call take its no-search branch,
        ' listing the level positions of PROJEKT_REF.
        SUEIN.Value = ""

        ' Bearbeitungs- und Anzeigeprojekt einlesen

        Using Ersuchd0 = New OdbcCommand
            Try
                ' Lesen des Referenzprojektes

                Ersuchd0.Connection = cnnPGMKAIBS

                Ersuchd0.Parameters.Clear()
                Ersuchd0.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                Ersuchd0.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                Ersuchd0.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_REF
                Ersuchd0.CommandType = CommandType.Text

                daKABPRO.SelectCommand = Ersuchd0
                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)

                ' An unknown reference project ends the Sub after the message, before any REF_OZ*
                ' field is overwritten.
                If dtKABPRO.Rows.Count = 0 Then

                    ' Das Referenzprojekt '####' ist nicht vorhanden!

                    ASKText = ""

                    PutItemID(ASKText, "T0", "Das Referenzprojekt '" & PROJEKT_REF & "' ist nicht vorhanden!")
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

                    Call ASK()

                    Exit Sub

                End If

                ' Digit counts of the five OZ levels, the position and the index for this project.
                ' A zero level count means the level is not used, which drives the choice of tree
                ' routine below.
                REF_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
                REF_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
                REF_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
                REF_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
                REF_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
                REF_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
                REF_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

            Catch ex As Exception
                ' Like the other handlers, this Catch leaves the Sub, so no tree is built with the
                ' REF_OZ digit counts from a previous call.
                Dim objDBVGeTypEinh = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End Using

        ' P_TRE False means list mode; the list query also filters on KZ_STUFE and the search
        ' text.
        If P_TRE = False Then
            L_RO_LIST()
        Else
            ROANZ.DataSource = Nothing
            ' Kalkulationspositionen einlesen

            Using Ersuchd = New OdbcCommand
                Ersuchd.Connection = cnnPGMKAIBS

                Ersuchd.Parameters.Clear()
                Try
                    ' The tree query has the same OZ lower bound as the list query but no KZ_STUFE
                    ' filter, so positions of all levels are loaded. With tsm_HT checked, rows
                    ' whose OZ contains "HT" anywhere are left out.
                    If tsm_HT.Checked = True Then
                        Ersuchd.CommandText = "SELECT * FROM KABPOS" _
                                    & " WHERE FIRMA = ?" _
                                    & " AND PROJEKT = ?" _
                                    & " AND OZ > ?" _
                                    & " AND OZ NOT LIKE '%HT%'" _
                                    & " ORDER BY OZ"
                    Else
                        Ersuchd.CommandText = "SELECT * FROM KABPOS" _
                                    & " WHERE FIRMA = ?" _
                                    & " AND PROJEKT = ?" _
                                    & " AND OZ > ?" _
                                    & " ORDER BY OZ"
                    End If
                    Ersuchd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    Ersuchd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
                    Ersuchd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    Ersuchd.CommandType = CommandType.Text

                    daKABPOS.SelectCommand = Ersuchd
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)

                Catch ex As Exception
                    Dim objDBVGeTypEinh = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                    Exit Sub
                End Try
            End Using

            ' The progress display is started here for the tree routines with the number of loaded
            ' rows.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            ' The highest level with a non-zero digit count picks the routine. For example, S5 =
            ' 0, S4 = 0, S3 = 2 selects L_RO_TREE3. With no level at all, L_RO_LIST runs and
            ' re-queries, replacing the dtKABPOS just loaded.
            If REF_OZST5 > 0 Then
                L_RO_TREE5()
            ElseIf REF_OZST4 > 0 Then
                L_RO_TREE4()
            ElseIf REF_OZST3 > 0 Then
                L_RO_TREE3()
            ElseIf REF_OZST2 > 0 Then
                L_RO_TREE2()
            ElseIf REF_OZST1 > 0 Then
                L_RO_TREE1()
            Else
                L_RO_LIST()
            End If

            ' positionieren auf letzte OZ

            If LP_AKT = "" And LP_REF = "" Then
            Else
                ' Top-level rows are tried in grid order, and the search stops at the first one
                ' for which L_ZEIGE_PO reports a match.
                Dim row As UltraWinGrid.UltraGridRow

                For Each row In ROANZ.Rows

                    If L_ZEIGE_PO(row) = True Then
                        Exit For
                    End If

                Next
            End If

            L_PB_ANZ("AUS", 0)

        End If

    End Sub

    ''' <summary>
    ''' Looks for the grid row whose OZ equals LP_AKT when the reference project is the edited
    ''' project, otherwise LP_REF. It searches depth-first through all child bands of udr. For a row
    ''' with children, only the children's OZ is compared, never the parent's own OZ; a found row is
    ''' activated and True goes back up the recursion.
    ''' </summary>
    Private Function L_ZEIGE_PO(ByRef udr As UltraWinGrid.UltraGridRow) As Boolean

        Dim uchildrows As UltraWinGrid.UltraGridChildBand
        Dim uchildrow As UltraWinGrid.UltraGridRow
        Dim OZVGL As String
        Dim OZINI As String

        OZVGL = ""

        If PROJEKT_REF = PROJEKT_NR Then
            OZVGL = LP_AKT
        Else
            OZVGL = LP_REF
        End If

        If OZVGL = "" Then

            ' An empty target OZ leaves the function with its default result False, so the caller
            ' goes on to the next row without activating anything.
            Exit Function

        End If
        OZINI = ""

        If udr.HasChild = True Then

            For Each uchildrows In udr.ChildBands
                For Each uchildrow In uchildrows.Rows
                    Try
                        ' If the band has no OZ column, or the value is DBNull, the conversion to
                        ' String throws and the row is treated as having an empty OZ.
                        OZINI = uchildrow.Cells("OZ").Value
                    Catch ex As Exception
                        OZINI = ""
                    End Try

                    If OZINI = OZVGL Then
                        uchildrow.Activated = True
                        L_ZEIGE_PO = True
                        Exit Function
                    Else
                        ' A non-matching child is searched recursively, so matches at any depth
                        ' are found and the first one in grid order wins.
                        If L_ZEIGE_PO(uchildrow) = True Then
                            L_ZEIGE_PO = True
                            Exit Function
                        End If
                    End If
                Next
            Next
        Else
            Try
                OZINI = udr.Cells("OZ").Value
            Catch ex As Exception
                OZINI = ""
            End Try

            If OZINI = OZVGL Then
                udr.Activated = True
            End If

        End If

        L_ZEIGE_PO = False

    End Function

End Class
