' Loads the bids of all bidders for one project trade from table KABGOZ into the two-level grid
' BIANZ, and handles clicks in that grid. L_HOLE_BI queries KABGOZ twice. The first pass, ordered
' by SUMME, builds one BI row per distinct SUB with its rank, name and discount. The second pass,
' ordered by SUB and OZ, builds the BP position rows and adds each position total to its bidder's
' SUM. The two tables are linked on INR so that each bidder's positions appear under it.
' BIANZ_ClickCell reads the clicked row back into bieter_bz, bieter_nr, epakt and bieter_nl, or
' passes control to L_BIANZ_UEB or L_PREIN.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_I_Höhne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Breukel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Bumb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Beck As System.Windows.Forms.ToolStripMenuItem

    '*****************************************************************************
    '    Auffinden des Bieters innerhalb der Grid und Anzeigen Inhalt
    '******************************************************************************
    Private Sub BIANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles BIANZ.ClickCell
        If StartMerker = True Then
            Exit Sub
        End If
        ' Reading ActiveCell throws when no cell is active, and that case ends the handler just
        ' like a cell without a column key.
        Try
            If BIANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        ' Only BI rows carry a NAM column. On a BP position row the NAM lookup throws before
        ' either field is assigned, so bieter_bz and bieter_nr keep the previous bidder's values.
        Try
            Me.bieter_bz = BIANZ.ActiveRow.Cells("NAM").Value
            Me.bieter_nr = BIANZ.ActiveRow.Cells("INR").Value
        Catch ex As Exception

        End Try
        Try

            ' A click on MAR marks the bidder and hands over to L_BIANZ_UEB before the PREIN check
            ' below, so marking works whether or not tsm_PREIN is checked.
            Select Case BIANZ.ActiveCell.Column.Key

                Case "MAR"
                    Try
                        BIANZ.ActiveRow.Cells("MAR").Value = True
                        L_BIANZ_UEB()
                        Exit Sub
                    Catch ex As Exception

                    End Try
            End Select
        Catch ex As Exception

        End Try
        ' While tsm_PREIN is checked, every click other than MAR goes to L_PREIN and none of the
        ' edit cases below run.
        If tsm_PREIN.Checked = True Then
            L_PREIN()
            Exit Sub
        End If
        ' bieter_nl is cleared on every click that reaches this point, so it holds a value only
        ' right after a PRO click.
        bieter_nl = 0
        Try


            Select Case BIANZ.ActiveCell.Column.Key
                Case "EP_"
                    iBS_SetStatusText("EP")
                    ' The enter/activate/exit sequence leaves the clicked cell active and out of
                    ' edit mode before its value is read. PRO and KOM use the same sequence.
                    BIANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    BIANZ.ActiveRow.Cells("EP_").Activated = True
                    BIANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    epakt = GL.iBSDec(BIANZ.ActiveCell.Value)
                Case "PRO"
                    iBS_SetStatusText("Prozentualer Nachlaß des Bieters")
                    BIANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    BIANZ.ActiveRow.Cells("PRO").Activated = True
                    BIANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    bieter_nl = GL.iBSDec(BIANZ.ActiveCell.Value)
                Case "KOM"
                    iBS_SetStatusText("Kommentar")
                    BIANZ.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    BIANZ.ActiveRow.Cells("KOM").Activated = True
                    BIANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)

                Case "MAR"
                    Try
                        BIANZ.ActiveRow.Cells("MAR").Value = True
                        L_BIANZ_UEB()
                    Catch ex As Exception

                    End Try
                Case Else

            End Select
        Catch ex As Exception

        End Try

    End Sub

    Private Sub L_HOLE_BI()
        Dim DS1 As DataSet
        Dim inr As Integer
        Dim DT1 As DataTable
        Dim oz As String
        Dim oz1 As String
        Dim oz2 As String
        Dim i As Integer, i1 As Integer
        Dim CNRZ As Integer

        iBS_SetStatusText("Einlesen der Bieterpositionen aktiv...")
        ' inra records each SUB that already has a BI row, and 0 marks a free slot. This works
        ' because both queries ask for SUB > 0. Only 101 distinct bidders fit, and any later
        ' bidder gets no BI row.
        Dim inra(100) As Integer
        i = 0
        Do
            inra(i) = 0
            i += 1
        Loop Until i > 100
        ' Unbinding first means the grid stays empty if the method leaves early because there are
        ' no rows.
        BIANZ.DataSource = Nothing

        DS1 = New DataSet
        inr = 0
        CNRZ = 0

        DT1 = New DataTable
        DT1.TableName = "BI"
        DT1.Columns.Add("INR", GetType(System.Int32))
        DT1.Columns.Add("MAR", GetType(System.Boolean))
        DT1.Columns.Add("NAM", GetType(System.String))
        DT1.Columns.Add("SUM", GetType(System.String))
        DT1.Columns.Add("RNG", GetType(System.String))
        DT1.Columns.Add("PRO", GetType(System.String))
        DT1.Columns.Add("DEL", GetType(System.Boolean))
        DS1.Tables.Add(DT1)


        Dim cmdKABGOZ As New Odbc.OdbcCommand
        Try
            With cmdKABGOZ
                .Connection = Me.cnnPGMKAIBS
                ' Because rows are ordered by SUMME, each bidder is first met at its lowest SUMME
                ' row, so the running counter CNRZ becomes its rank (RNG).
                .CommandText = "SELECT * FROM KABGOZ WHERE " _
                                & "FIRMA = ? " _
                                & "AND PROJEKT = ? " _
                                & "AND GEWERK = ? " _
                                & "AND SUB > ? ORDER BY SUMME"

                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("GEWERK", OdbcType.Char).Value = GEWERK_NR
                .Parameters.Add("SUB", OdbcType.Int).Value = 0
                .CommandType = CommandType.Text
            End With
            Me.daKABGOZ.SelectCommand = cmdKABGOZ
            Me.dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

            If Me.dtKABGOZ.Rows.Count = 0 Then
                Me.iBS_SetStatusText("")
                cmdKABGOZ.Dispose()
                Exit Sub
            End If

            oz = ""
            oz1 = ""
            oz2 = ""
            ' Example: rows SUB 7 (SUMME 100), SUB 3 (SUMME 150) and SUB 7 (SUMME 200) give bidder
            ' 7 rank 1 and bidder 3 rank 2, and the third row finds 7 in inra and is skipped.
            For i = 0 To Me.dtKABGOZ.Rows.Count - 1
                inr = iBSInt(dtKABGOZ.Rows(i).Item("SUB"))
                For i1 = 0 To 100
                    If inra(i1) = 0 Then
                        inra(i1) = inr
                        CNRZ += 1
                        oz = ""
                        ' NL_P and the name come from that first row. SUM starts as the empty
                        ' string oz and is filled in by the position loop further down.
                        oz2 = iBSDec(dtKABGOZ.Rows(i).Item("NL_P")).ToString("##0.00")
                        L_LESE_AD(inr, oz1, "", "")
                        DT1.Rows.Add(inr, False, oz1, oz, CNRZ, oz2, False)
                        Exit For
                    Else
                        If inra(i1) = inr Then
                            Exit For
                        End If
                    End If
                Next i1
            Next i
        Catch ex As Exception
            Dim FM1 As New GL.Fehlermeldung(New StackTrace, ex)
        Finally

        End Try
        ' The command is reused, and ODBC binds the ? placeholders by position, so the old
        ' parameters must go. Without clearing, the list would hold eight values.
        cmdKABGOZ.Parameters.Clear()

        Try
            With cmdKABGOZ
                .Connection = Me.cnnPGMKAIBS
                ' Sorting by SUB keeps each bidder's positions together, which the SUB change test
                ' in the loop below depends on.
                .CommandText = "SELECT * FROM KABGOZ WHERE " _
                                & "FIRMA = ? " _
                                & "AND PROJEKT = ? " _
                                & "AND GEWERK = ? " _
                                & "AND SUB > ? ORDER BY SUB,OZ"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("GEWERK", OdbcType.Char).Value = GEWERK_NR
                .Parameters.Add("SUB", OdbcType.Int).Value = 0
                .CommandType = CommandType.Text
            End With
            Me.daKABGOZ.SelectCommand = cmdKABGOZ
            Me.dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

            If Me.dtKABGOZ.Rows.Count = 0 Then
                ' Leaving here skips the binding, so BIANZ stays without a data source.
                Exit Sub
            End If


        Catch ex As Exception
            Dim FM1 As New GL.Fehlermeldung(New StackTrace, ex)
        Finally
            If cmdKABGOZ IsNot Nothing Then
                cmdKABGOZ.Dispose()
                cmdKABGOZ = Nothing
            End If
        End Try


        ' The progress bar gets CNRZ steps. The loop steps once per change of SUB, and because inr
        ' starts at 0 while every SUB is above 0, the first row always steps.
        L_PB_ANZ("EIN", CNRZ)

        Dim DTI As DataTable
        DTI = New DataTable
        DTI.TableName = "BP"
        DTI.Columns.Add("INR", GetType(System.Int32))
        DTI.Columns.Add("OZ_", GetType(System.String))
        DTI.Columns.Add("DOZ", GetType(System.String))
        DTI.Columns.Add("LVM", GetType(System.String))
        DTI.Columns.Add("DIM", GetType(System.String))
        DTI.Columns.Add("TEX", GetType(System.String))
        DTI.Columns.Add("EP_", GetType(System.String))
        DTI.Columns.Add("GP_", GetType(System.String))
        DTI.Columns.Add("SSU", GetType(System.String))
        DTI.Columns.Add("POA", GetType(System.String))
        DTI.Columns.Add("KOM", GetType(System.String))
        DTI.Columns.Add("STU", GetType(System.String))
        DTI.Columns.Add("EPO", GetType(System.String))
        DS1.Tables.Add(DTI)


        Try
            Dim text As String
            Dim oz_ As String
            Dim doz As String
            Dim lvm As String
            Dim dim_ As String
            Dim tex As String
            Dim sum As Decimal
            Dim SPALT2 As String
            Dim SPALT22 As String
            Dim KOM As String
            Dim EP As String, EPR As String
            Dim STU As String


            text = ""
            inr = 0
            oz_ = ""
            doz = ""
            lvm = ""
            dim_ = ""
            tex = ""

            sum = 0
            SPALT2 = ""
            SPALT22 = ""

            For i = 0 To Me.dtKABGOZ.Rows.Count - 1

                If inr = iBSInt(dtKABGOZ.Rows(i).Item("SUB")) Then
                Else
                    Me.UPB.PerformStep()
                    sum = 0
                End If
                inr = iBSInt(dtKABGOZ.Rows(i).Item("SUB"))

                text = iBSStr(dtKABGOZ.Rows(i).Item("OZ"))
                KOM = iBSStr(dtKABGOZ.Rows(i).Item("KOM"))

                L_LESE_OZ(text, oz_, doz, lvm, dim_, STU, tex)
                ' Text and Fiktiv lines are left out of the grid and out of all sums.
                If tex = "Text" Or tex = "Fiktiv" Then Continue For

                EP = iBSDec(dtKABGOZ.Rows(i).Item("EP")).ToString("###,###,##0.00")
                ' The discounted unit price is EP minus NL_P percent, rounded away from zero. For
                ' example, EP 12.345 with NL_P 3 gives 12.345 - 0.37035 = 11.97465, which becomes
                ' 11.97.
                EPR = Math.Round(iBSDec(dtKABGOZ.Rows(i).Item("EP")) - (iBSDec(dtKABGOZ.Rows(i).Item("EP")) * iBSDec(dtKABGOZ.Rows(i).Item("NL_P"))) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                ' A unit price of zero leaves the discounted price blank.
                If CDbl(iBSDec(dtKABGOZ.Rows(i).Item("EP")).ToString("###,###,##0.00")) = 0 Then
                    EPR = ""
                End If

                ' Only rows with an empty tex get a total, EPR times the quantity in doz; for
                ' example, 11.97 × 10 gives 119.70. Any other kind shows an empty GP_ and leaves
                ' sum unchanged.
                If tex = "" Then
                    SPALT2 = Math.Round(iBSDec(EPR) * iBSDec(doz), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                    ' sum keeps adding totals while STU matches the previous priced row and
                    ' restarts when STU changes, which produces the SSU subtotal shown on each
                    ' row.
                    If STU = SPALT22 Then
                        sum = sum + iBSDec(SPALT2)
                    Else
                        sum = iBSDec(SPALT2)
                        SPALT22 = STU
                    End If
                Else
                    SPALT2 = ""
                End If

                ' EP_ holds the discounted price, EPO the original price, and POA the kind taken
                ' from tex.
                DTI.Rows.Add(inr, text, oz_, doz, lvm, dim_, EPR, SPALT2, sum.ToString("###,###,##0.00"), tex, KOM, STU, EP)

                ' Each total is also added to the bidder's SUM in BI. SUM is stored as formatted
                ' text and read back with iBSDec on every addition.
                For i1 = 0 To DT1.Rows.Count - 1
                    If iBSInt(DT1.Rows(i1).Item("INR")) = inr Then
                        DT1.Rows(i1).Item("SUM") = (iBSDec(DT1.Rows(i1).Item("SUM")) + iBSDec(SPALT2)).ToString("###,###,##0.00")
                        Exit For
                    End If
                Next
            Next i
        Catch ex As Exception
            Dim FM1 As New GL.Fehlermeldung(New StackTrace, ex)
        Finally

        End Try
        Try
            Dim PK0(0) As DataColumn
            Dim FK0(0) As DataColumn
            Dim DR0 As DataRelation
            PK0(0) = DS1.Tables("BI").Columns("INR")
            FK0(0) = DS1.Tables("BP").Columns("INR")
            ' The relation nests BP under BI in the grid. DataRelation adds constraints by
            ' default, so a BP row whose INR has no BI row makes Add throw, and that error is
            ' reported.
            DR0 = New DataRelation("S1_S0", PK0, FK0)
            DS1.Relations.Add(DR0)
        Catch ex As Exception
            Dim FM1 As New GL.Fehlermeldung(New StackTrace, ex)
        Finally

        End Try

        BIANZ.DataSource = DS1
        BIANZ.Show()

        ' bipo_anzeige decides whether all positions start expanded, and the tsb_EXPAND button is
        ' set to match.
        If bipo_anzeige = True Then
            BIANZ.Rows.ExpandAll(True)
            tsb_EXPAND.CheckState = CheckState.Checked
        Else
            tsb_EXPAND.CheckState = CheckState.Unchecked
        End If


        L_PB_ANZ("AUS", 0)

    End Sub

End Class
