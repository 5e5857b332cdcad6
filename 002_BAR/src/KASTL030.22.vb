' Lets a user pick a material by clicking rows of the MAANZ grid, and copies it into the first
' free row of the EKANZ grid with a computed unit and total price. It also loads the stored LO
' structure settings and chooses how to show the LO data, as a group view, a tree or no tree.
' Scroll, expand and collapse events on MAANZ set the shared KeineEvents flag. MouseClick reads
' that flag to ignore the click that belongs to those actions, and sets KlickGeladen so that
' MouseDoubleClick knows whether the first click already added the material. L_HOLE_MA fills
' dtKASMAT and then relies on L_LESE_KASKOA and dtKASKOA for the cost-type factor.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' True after MouseClick has run its normal path rather than being swallowed by KeineEvents.
    ''' MouseDoubleClick clears it and stops, so one double-click never adds the same material
    ''' twice.
    ''' </summary>
    Private KlickGeladen As Boolean

    ''' <summary>
    ''' Scrolling, expanding and collapsing all raise KeineEvents, and the next MouseClick consumes
    ''' it. The mouse click that caused the grid action therefore never selects a material.
    ''' </summary>
    Private Sub MAANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles MAANZ.AfterRowRegionScroll
        KeineEvents = True

    End Sub

    ''' <summary>
    ''' Also fires for rows expanded by PerformAction in the click handlers, which is why those
    ''' handlers clear KeineEvents again afterwards.
    ''' </summary>
    Private Sub MAANZ_AfterRowExpanded(sender As Object, e As RowEventArgs) Handles MAANZ.AfterRowExpanded
        KeineEvents = True

    End Sub

    Private Sub MAANZ_AfterRowCollapsed(sender As Object, e As RowEventArgs) Handles MAANZ.AfterRowCollapsed
        KeineEvents = True

    End Sub

    Private Sub MAANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MAANZ.MouseDoubleClick
        Dim snr As String

        ' The first click of a double-click is already handled by MouseClick unless it was
        ' consumed there.
        If KlickGeladen Then KlickGeladen = False : Exit Sub
        ' Reached only when the preceding single click was swallowed, so the double-click repeats
        ' the single-click logic in its place.
        snr = ""
        Try
            ' In group mode, a row whose TNR cell can be read is a material and is loaded. If
            ' reading the cell throws, the row is treated as a group node and only its expansion
            ' is toggled.
            If magru Then
                Try
                    snr = iBSStr(MAANZ.ActiveRow.Cells.Item("TNR").Value).Trim
                    L_HOLE_MA(snr)
                Catch
                    If MAANZ.ActiveRow.Expanded Then
                        MAANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                    Else
                        MAANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    End If
                End Try
                Exit Sub
            End If
            ' In tree mode, OZ holds the number including its level prefixes. It is a material
            ' only when longer than all level lengths together, for example with mast1..mast5 =
            ' 2,2,0,0,0 the sum is 4, so "0102" is just a node but "0102123" is loaded.
            If matre Then
                snr = iBSStr(MAANZ.ActiveRow.Cells.Item("OZ").Value).Trim
                If snr.Length > (mast1 + mast2 + mast3 + mast4 + mast5) Then
                    L_HOLE_MA(snr)
                End If
                If MAANZ.ActiveRow.Expanded Then
                    MAANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                Else
                    MAANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    Exit Sub
                End If
            Else
                ' In the plain list, clicks in the top 22 pixels of the grid are ignored and do
                ' not load a row.
                If e.Y < 22 Then Exit Sub
                snr = iBSStr(MAANZ.ActiveRow.Cells.Item("OZ").Value).Trim
                L_HOLE_MA(snr)
            End If
        Catch ex As Exception
        Finally
            ' Cleared in every case, including after an exception, so a stale flag cannot swallow
            ' a later click.
            KeineEvents = False
        End Try

    End Sub

    Private Sub MAANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles MAANZ.MouseClick
        Dim snr As String

        ' A scroll, expand or collapse sets this flag, so the next single click is
        ' consumed once and does nothing. This stops the click belonging to those actions from
        ' also adding a material.
        KlickGeladen = Not KeineEvents
        If KeineEvents Then
            KeineEvents = False
            Exit Sub
        End If
        snr = ""
        Try
            If magru Then
                Try
                    snr = iBSStr(MAANZ.ActiveRow.Cells.Item("TNR").Value).Trim
                    L_HOLE_MA(snr)
                Catch
                    If MAANZ.ActiveRow.Expanded Then
                        MAANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                    Else
                        MAANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    End If
                End Try
                Exit Sub
            End If
            If matre Then
                snr = iBSStr(MAANZ.ActiveRow.Cells.Item("OZ").Value).Trim
                If snr.Length > (mast1 + mast2 + mast3 + mast4 + mast5) Then
                    L_HOLE_MA(snr)
                End If
                If MAANZ.ActiveRow.Expanded Then
                    MAANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                    ' Clears the flag that the expand/collapse handlers set for this programmatic
                    ' toggle, so the user's next click is not consumed.
                    KeineEvents = False
                Else
                    MAANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    KeineEvents = False
                    Exit Sub
                End If
            Else
                If e.Y < 22 Then Exit Sub
                snr = iBSStr(MAANZ.ActiveRow.Cells.Item("OZ").Value).Trim
                L_HOLE_MA(snr)
            End If
        Catch ex As Exception
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Looks up _snr in the KASMAT catalog uk_ma for company MA_FIRMA and puts the first matching
    ''' row into the first EKANZ row whose KA_ is empty. If the number is unknown or its cost type
    ''' is missing, it shows a one-button ASK message and changes nothing.
    ''' </summary>
    Private Sub L_HOLE_MA(ByRef _snr As String)
        Dim EP_MA, EIN_MA, EP_OBJ, EIN_OBJ As Decimal
        Dim odcDTsel As System.Data.Odbc.OdbcCommand

        ' While F7 shows this caption, no material is added.
        If F7.Text = "F7: Ende" Then Exit Sub

        odcDTsel = New System.Data.Odbc.OdbcCommand
        Try
            odcDTsel.Connection = cnnPGMKAIBS
            odcDTsel.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            odcDTsel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            odcDTsel.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
            odcDTsel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _snr
            odcDTsel.CommandType = CommandType.Text
            daKASMAT.SelectCommand = odcDTsel
            ' A fresh table per lookup, so only rows of the current number are in dtKASMAT and
            ' Rows(0) below is its match.
            dtKASMAT = New DataTable
            dtKASMAT.Clear()
            daKASMAT.Fill(dtKASMAT)
            If dtKASMAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Material '" & _snr & "' ist nicht vorhanden!")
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
        Catch ex As Exception
            Dim MSGTEXT As String = ""
            ' Constructing Fehlermeldung reports the exception. The method then stops before any
            ' grid row is touched.
            Dim neu1 As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, MSGTEXT)
            Exit Sub
        Finally
            If Not odcDTsel Is Nothing Then odcDTsel.Dispose()
        End Try

        L_LESE_KASKOA(iBSStr(dtKASMAT.Rows(0).Item("KA")).Trim)

        ' A negative DollarStatus after L_LESE_KASKOA is treated as "cost type not found". It is
        ' reset to 0 before ASK, as in the other messages.
        If DollarStatus < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & iBSStr(dtKASMAT.Rows(0).Item("KA")).Trim & "' im Material '" & _snr & "' ist nicht vorhanden!")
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
        ' BFAK from the cost-type row is the factor that turns the material price into the line
        ' price EP_.
        EIN_OBJ = iBSDec(dtKASKOA.Rows(0).Item("BFAK"))
        ' MEI says how many units KPREIS is quoted for: 1 means per 10, 2 per 100, 3 per 1000, and
        ' anything else per unit. For example, KPREIS 125.00 with MEI 2 gives 1.25 per unit.
        If iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 1 Then
            EIN_MA = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero)
        ElseIf iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 2 Then
            EIN_MA = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero)
        ElseIf iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 3 Then
            EIN_MA = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero)
        Else
            EIN_MA = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero)
        End If

        ' The percentage discount is applied before the fixed discount, and each step is rounded
        ' to cents away from zero. For example, 1.25 with RAB_PRO 10 gives 1.125, which rounds to
        ' 1.13, and RAB_DM 0.13 then gives 1.00.
        If iBSDec(dtKASMAT.Rows(0).Item("RAB_PRO")) <> 0 Then
            EIN_MA = Math.Round(EIN_MA - (EIN_MA * iBSDec(dtKASMAT.Rows(0).Item("RAB_PRO")) / 100), 2, MidpointRounding.AwayFromZero)
        End If
        If iBSDec(dtKASMAT.Rows(0).Item("RAB_DM")) <> 0 Then
            EIN_MA = Math.Round(EIN_MA - iBSDec(dtKASMAT.Rows(0).Item("RAB_DM")), 2, MidpointRounding.AwayFromZero)
        End If
        ' With EIN_MA 1.00 and BFAK 1.5, EP_MA is 1.50.
        EP_MA = Math.Round(EIN_MA * EIN_OBJ, 2, MidpointRounding.AwayFromZero)

        Try
            ' Only the first row with an empty cost type is filled, and Exit For stops the search.
            ' If every row already has one, the material is silently not added.
            For Each R1 As Infragistics.Win.UltraWinGrid.UltraGridRow In EKANZ.Rows
                If R1.Cells.Item("KA_").Value = "" Then
                    ' An ART the user already entered is kept; only an empty one gets the default
                    ' art_m.
                    If R1.Cells.Item("ART").Value = "" Then R1.Cells.Item("ART").Value = art_m
                    R1.Cells.Item("SNR").Value = _snr
                    R1.Cells.Item("KAT").Value = ""

                    R1.Cells.Item("BEZ").Value = iBSStr(dtKASMAT.Rows(0).Item("KBEZ")).Trim
                    R1.Cells.Item("ME_").Value = iBSStr(dtKASMAT.Rows(0).Item("ME")).Trim
                    R1.Cells.Item("KA_").Value = iBSStr(dtKASMAT.Rows(0).Item("KA")).Trim
                    ' Prices are stored as formatted text, with two decimals for amounts and six
                    ' for the factor.
                    R1.Cells.Item("EIN").Value = EIN_MA.ToString("###,###,##0.00")
                    R1.Cells.Item("BFA").Value = EIN_OBJ.ToString("#0.000000")
                    R1.Cells.Item("KOF").Value = ""
                    R1.Cells.Item("RAL").Value = ""
                    R1.Cells.Item("FAK").Value = 1
                    R1.Cells.Item("RAL").Value = ""
                    R1.Cells.Item("LEI").Value = 1
                    R1.Cells.Item("STD").Value = 0
                    R1.Cells.Item("EP_").Value = EP_MA.ToString("###,###,##0.00")
                    ' Moves the active cell down, so the next pick goes into the following empty
                    ' row.
                    EKANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim MSGTEXT As String = ""
            Dim neu1 As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, MSGTEXT)
            Exit Sub
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Reads the LO settings shared by all users of STAUF, creating them with default values on
    ''' first use, and then decides how the LO data is shown.
    ''' </summary>
    Sub L_LO_TREE()
        Dim odcDTsel As System.Data.Odbc.OdbcCommand
        Dim cmbCOM As System.Data.Odbc.OdbcCommandBuilder
        Dim DR_KAVOR As DataRow
        Dim DRVOR As String

        odcDTsel = New System.Data.Odbc.OdbcCommand
        odcDTsel.Parameters.Clear()
        Try
            odcDTsel.Connection = cnnPGMKAIBS
            odcDTsel.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            odcDTsel.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "STAUF"
            odcDTsel.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            odcDTsel.CommandType = CommandType.Text
            daKAVOR.SelectCommand = odcDTsel
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete commands from the select, so
            ' daKAVOR.Update can save the new default row. Passing True names the parameters after
            ' the columns.
            cmbCOM = New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmbCOM.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmbCOM.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmbCOM.GetDeleteCommand(True)
            DRVOR = ""
            ' No stored settings: build a key/value string with every group flag "F" and every
            ' level and position "0", then save it at once. Later calls therefore take the Else
            ' branch.
            If dtKAVOR.Rows.Count = 0 Then
                DR_KAVOR = dtKAVOR.NewRow
                PutItemID(DRVOR, "TL_GRU", "F")
                PutItemID(DRVOR, "MA_GRU", "F")
                PutItemID(DRVOR, "GE_GRU", "F")
                PutItemID(DRVOR, "LO_GRU", "F")
                PutItemID(DRVOR, "TL_ST5", "0")
                PutItemID(DRVOR, "TL_ST4", "0")
                PutItemID(DRVOR, "TL_ST3", "0")
                PutItemID(DRVOR, "TL_ST2", "0")
                PutItemID(DRVOR, "TL_ST1", "0")
                PutItemID(DRVOR, "MA_ST5", "0")
                PutItemID(DRVOR, "MA_ST4", "0")
                PutItemID(DRVOR, "MA_ST3", "0")
                PutItemID(DRVOR, "MA_ST2", "0")
                PutItemID(DRVOR, "MA_ST1", "0")
                PutItemID(DRVOR, "GE_ST5", "0")
                PutItemID(DRVOR, "GE_ST4", "0")
                PutItemID(DRVOR, "GE_ST3", "0")
                PutItemID(DRVOR, "GE_ST2", "0")
                PutItemID(DRVOR, "GE_ST1", "0")
                PutItemID(DRVOR, "LO_ST5", "0")
                PutItemID(DRVOR, "LO_ST4", "0")
                PutItemID(DRVOR, "LO_ST3", "0")
                PutItemID(DRVOR, "LO_ST2", "0")
                PutItemID(DRVOR, "LO_ST1", "0")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                DR_KAVOR.Item("DRVOR") = DRVOR
                DR_KAVOR.Item("PROGRAMM") = "STAUF"
                DR_KAVOR.Item("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(DR_KAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = CType(dtKAVOR.Rows(0).Item("DRVOR"), String)
            End If

            ' LO_ST1 to LO_ST5 hold the size of each structure level; 0 means the level is unused.
            lost5 = iBSInt(GetItemID(DRVOR, "LO_ST5"))
            lost4 = iBSInt(GetItemID(DRVOR, "LO_ST4"))
            lost3 = iBSInt(GetItemID(DRVOR, "LO_ST3"))
            lost2 = iBSInt(GetItemID(DRVOR, "LO_ST2"))
            lost1 = iBSInt(GetItemID(DRVOR, "LO_ST1"))

            ' Group display takes precedence: L_LO_GRU handles it and no tree is built.
            If iBSStr(GetItemID(DRVOR, "LO_GRU")) = "T" Then
                logru_org = True
                L_LO_GRU()
                Exit Sub
            End If

            ' Without a first level there is no structure, so the tree mode is switched off before
            ' L_LO_EIN runs.
            If lost1 = 0 Then
                lotre = False
            End If

            L_LO_EIN()
            If lotre Then
                ' Five or four levels are checked before the smaller cases. With them only the
                ' message is shown and no tree routine is called.
                If lost5 > 0 Then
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
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
                If lost4 > 0 Then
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
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If

                ' The deepest used level picks the builder. For example, LO_ST1 = 2, LO_ST2 = 3
                ' and LO_ST3 = 0 call L_LO_TREE2(2, 3).
                If lost3 > 0 Then
                    L_LO_TREE3(lost1, lost2, lost3)
                ElseIf lost2 > 0 Then
                    L_LO_TREE2(lost1, lost2)
                ElseIf lost1 > 0 Then
                    L_LO_TREE1(lost1)
                End If
            End If
        Catch ex As Exception
            Dim MSGTEXT As String = ""
            Dim neu1 As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, MSGTEXT)
            Exit Sub
        Finally
            ' The command is disposed on every path, including the early Exit Sub returns inside
            ' the Try.
            If Not odcDTsel Is Nothing Then odcDTsel.Dispose()
        End Try
    End Sub

End Class
