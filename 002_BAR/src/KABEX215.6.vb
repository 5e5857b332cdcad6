' Reads the calculation entries of one item part and sums their costs, looks up a device
' description by number, formats a formula together with its result, and handles mouse and
' keyboard input on the TLEKT grid. L_LESE_EKT queries KABEKT through daKABEKT and resolves each
' cost type through KAS210.KAS210_LEKA, then takes rates and flags from BAR_Global.dtKABKOA_ALLE
' by the returned row index. L_LESE_GE fills the class field dtKASGER. The grid handlers share the
' nichts_machen flag: a row-region scroll sets it, and the next cell click or double click clears
' it instead of acting. Marking works through the boolean MAR cell, which is toggled by a MAR cell
' click, a double click, Space and a sort click on the MAR header.
Imports GL
Imports System.Data.Odbc

Partial Friend Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Returns in _tlkox the summed cost of all KABEKT rows for OZ and part _tlnr, taken in NR
    ''' order, with _tlfak and _tllei as the part factor and divisor. Each row's factor is
    ''' _tlfak*FAK*KOF/(_tllei*LEI), rounded to 6 places. Rows of type S then add STD*ML*ZFAK*factor
    ''' and all other rows add KOS*ZFAK*factor, each rounded to 2 places. Example: _tlfak 2, _tllei
    ''' 4, FAK 3, KOF 1.5, LEI 0 gives 2*3*1.5/(4*1)=2.25, and KOS 100 with ZFAK 1.1 then adds
    ''' 247.5.
    ''' </summary>
    Private Sub L_LESE_EKT(ByRef OZ As String, ByRef _tlnr As Integer, ByRef _tlfak As Decimal, ByRef _tllei As Decimal, ByRef _tlkox As Decimal)

        '*** ECOS: 467377 ***

        _tlkox = 0

        ' Lesen aller Kalkulationseinträge
        Dim Da_Sum_O As String = ""
        Dim Da_Sum_G As String = ""

        Dim Da_ML As Double
        Dim Da_Frm As Double
        Dim Da_Bis As Double

        Dim Da_Fak_T As Decimal
        Dim Da_KOF_T As Decimal
        Dim Da_LEI_T As Decimal

        ' Working copies of the part factor and divisor. A divisor of 0 is raised to 1 so the
        ' division cannot fail, and a row with MIT_FAK or MIT_LEI off forces these copies to 1.
        Dim Fak_save As Decimal = _tlfak
        Dim lei_save As Decimal = _tllei

        Dim ZUFak As Double = 0
        Dim BIFak As Double = 0

        Dim MT As String = "T"
        Dim ML As String = "T"

        Dim l_lei_trgr As String = ""

        '### ECOS2.20.3 ###
        If lei_save = 0 Then lei_save = 1

        Dim SCMDREC As OdbcCommand = New OdbcCommand
        Dim DTEKG As New DataTable

        SCMDREC.Parameters.Clear()
        SCMDREC.Connection = cnnPGMKAIBS
        SCMDREC.CommandText = "SELECT * FROM KABEKT WHERE " &
            "FIRMA = ? AND " &
            "PROJEKT = ? AND " &
            "OZ = ? AND " &
            "TL = ? " &
            "ORDER BY NR ASC"

        SCMDREC.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        SCMDREC.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
        SCMDREC.Parameters.Add("OZ", OdbcType.Char).Value = OZ
        SCMDREC.Parameters.Add("TL", OdbcType.Int).Value = _tlnr
        SCMDREC.CommandType = CommandType.Text
        daKABEKT.SelectCommand = SCMDREC
        DTEKG = New DataTable

        Try
            ' With no rows the method returns at once; the Finally still disposes the command and
            ' _tlkox stays 0.
            If daKABEKT.Fill(DTEKG) = 0 Then Return

            Dim _summe As Decimal = 0

            For i = 0 To DTEKG.Rows.Count - 1

                Da_Sum_G = GL.GLModule.iBSStr(DTEKG.Rows(i)("KA")).Trim
                Dim ka_zeile As Integer = 0

                ' Resolves cost type KA within ka_gruppe to a row index in ka_zeile; a negative
                ' BAR_Global.DollarStatus afterwards means the cost type was not found.
                KAS210.KAS210_LEKA(ka_gruppe, Da_Sum_G, ka_zeile)

                If BAR_Global.DollarStatus < 0 Then
                    ' Beträge auslesen ....
                    If tsm_KOA.Checked Then
                    Else
                        ' Unless tsm_KOA is checked, an OK-only message naming the missing cost
                        ' type is built in ASKText and shown through BAR_Subs.ASK. A checked
                        ' tsm_KOA only suppresses the message.
                        BAR_Global.ASKText = ""
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Kostenart '" & Da_Sum_G & "' ist nicht vorhanden!")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()

                    End If

                    ' Whether or not the message was shown, the row is then costed with code "2"
                    ' and row 2 of dtKABKOA_ALLE, so an unknown cost type still adds to the sum.
                    Da_Sum_G = "2"
                    ka_zeile = 2

                End If



                ' ä.: 03.07.2017: Die Auszifferung >Sum_O^> gibt es nicht mehr
                Da_Sum_O = GL.GLModule.iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(ka_zeile)("ART")).Trim
                ' ML enters only type S rows, while ZFAK multiplies both kinds of row.
                Da_ML = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ka_zeile)("ML"))
                Da_Frm = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ka_zeile)("ZFAK"))
                Da_Bis = GL.GLModule.iBSDec(BAR_Global.dtKABKOA_ALLE.Rows(ka_zeile)("BFAK"))

                Da_Fak_T = GL.GLModule.iBSDec(DTEKG.Rows(i)("FAK"))
                Da_KOF_T = GL.GLModule.iBSDec(DTEKG.Rows(i)("KOF"))
                ' A row divisor LEI of 0 is treated as 1 further down.
                Da_LEI_T = GL.GLModule.iBSDec(DTEKG.Rows(i)("LEI"))

                '### ECOS2.20.3 ###
                If Da_LEI_T = 0 Then Da_LEI_T = 1

                MT = "T"
                ' With MIT_FAK off, neither the row FAK nor the part factor _tlfak applies to this
                ' row; both become 1, which leaves only KOF.
                If GL.GLModule.iBSBool(BAR_Global.dtKABKOA_ALLE.Rows(ka_zeile)("MIT_FAK")) = False Then
                    MT = "F"
                End If
                If MT = "F" Then
                    Da_Fak_T = 1
                    Fak_save = 1
                End If

                ML = "T"
                ' With MIT_LEI off, both divisors become 1, so the row is divided by neither LEI
                ' nor _tllei.
                If GL.GLModule.iBSBool(BAR_Global.dtKABKOA_ALLE.Rows(ka_zeile)("MIT_LEI")) = False Then
                    ML = "F"
                End If
                If ML = "F" Then
                    Da_LEI_T = 1
                    lei_save = 1
                End If
                ' Example with MIT_FAK off: KOF 1.5, _tllei 4 and LEI 2 give 1*1*1.5/(4*2)=0.1875.
                Da_Fak_T = Math.Round(Fak_save * Da_Fak_T * Da_KOF_T / (lei_save * Da_LEI_T), 6, MidpointRounding.AwayFromZero)

                ' Restores the part values for the next row, so a MIT_FAK or MIT_LEI override on
                ' one row does not carry over into the next.
                Fak_save = _tlfak
                lei_save = _tllei

                If lei_save = 0 Then lei_save = 1

                If Da_Sum_O = "S" Then

                    ' Type S rows multiply STD by ML, ZFAK and the row factor, rounded to 2 places
                    ' away from zero. Example: STD 10, ML 1.2, ZFAK 1.1 and factor 2.25 give 29.7.
                    Dim Da_STD As Decimal = GL.GLModule.iBSDec(DTEKG.Rows(i)("STD"))

                    ' ä.: 03.07.2017: Die Auszifferung >Sum_O^> gibt es nicht mehr (Lohn)
                    _summe = Math.Round(CDbl(Da_STD) * Da_ML * Da_Frm * CDbl(Da_Fak_T), 2, MidpointRounding.AwayFromZero)

                    _tlkox = _tlkox + _summe

                Else

                    Dim Da_Kos As Decimal = GL.GLModule.iBSDec(DTEKG.Rows(i)("KOS"))

                    ' Other rows multiply KOS by ZFAK and the row factor, computed in Double and
                    ' rounded to 2 places before being added.
                    _summe = Math.Round(CDbl(Da_Kos) * Da_Frm * CDbl(Da_Fak_T), 2, MidpointRounding.AwayFromZero)
                    _tlkox = _tlkox + _summe

                End If

            Next i

        Catch ex As Exception
            ' Any database or conversion error is reported through GL.Fehlermeldung, and the
            ' method returns with the sum collected so far in _tlkox.
            Dim st As New StackTrace(True)
            Dim ff = New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            ' Runs on normal end, early return and error alike, so the command is always disposed.
            If Not SCMDREC Is Nothing Then
                SCMDREC.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Looks up device _genr in catalog G of KASGER for BAR_Global.GE_FIRMA and returns its trimmed
    ''' BEZ in _gebez. An empty number returns at once and leaves _gebez unchanged. An unknown
    ''' number shows an OK message and sets _gebez to "??????". On a database error _gebez also
    ''' stays unchanged.
    ''' </summary>
    Private Sub L_LESE_GE(ByVal _genr As String, ByRef _gebez As String)

        '*** ECOS: 467377 ***

        If _genr = "" Then Exit Sub

        Dim SCMDREC As OdbcCommand = New Odbc.OdbcCommand()

        Try

            SCMDREC.Connection = cnnPGMKAIBS
            SCMDREC.CommandText = "SELECT * FROM KASGER WHERE " &
                "FIRMA = ? AND " &
                "KATALOG = ? AND " &
                "NUMMER = ? " &
                "ORDER BY NUMMER ASC"

            SCMDREC.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.GE_FIRMA
            SCMDREC.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = "G"
            SCMDREC.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _genr
            SCMDREC.CommandType = CommandType.Text
            daKASGER.SelectCommand = SCMDREC
            ' dtKASGER is a class field that is replaced on every call, so afterwards it holds the
            ' rows of the last lookup.
            dtKASGER = New DataTable
            dtKASGER.Clear()
            daKASGER.Fill(dtKASGER)

            If dtKASGER.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Das Gerät '" & _genr & "' ist nicht vorhanden!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                _gebez = "??????"
            Else
                ' If several rows share the number, only the first one is used.
                _gebez = GL.GLModule.iBSStr(dtKASGER.Rows(0)("BEZ")).Trim
            End If

        Catch Exp As Exception
            Dim st As New StackTrace(True)
            Dim ff = New GL.Fehlermeldung(st, Exp, False)

        Finally
            If Not SCMDREC Is Nothing Then
                SCMDREC.Dispose()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Sets P_XA to P_XX, with "=" and P_ERG appended when P_XX contains any of + - * /, and to
    ''' P_XX alone otherwise. An empty P_XX gives an empty result.
    ''' </summary>
    Private Sub L_ANZ_XX(ByVal P_XX As String, ByVal P_ERG As Double, ByRef P_XA As String)

        '*** ECOS: 467377 ***

        Dim PLUS As Integer = 0
        If P_XX = "" Then
            P_XA = ""
        Else
            PLUS = 0
            ' IndexOf returns -1 for an absent character, so each term adds 0 for a missing
            ' operator and at least 1 for a present one; PLUS tests for presence and is not a
            ' count. Example: "2*3" gives 0+0+2+0=2, so P_ERG 6 yields "2*3=6.0000". A leading
            ' minus, as in "-5", also counts.
            PLUS = PLUS + P_XX.IndexOf("+") + 1
            PLUS = PLUS + P_XX.IndexOf("-") + 1
            PLUS = PLUS + P_XX.IndexOf("*") + 1
            PLUS = PLUS + P_XX.IndexOf("/") + 1

            If PLUS > 0 Then
                ' Four decimal places with digit grouping; the separator characters follow the
                ' current culture.
                P_XA = P_XX & "=" & P_ERG.ToString("###,###,###,##0.0000")
            Else
                P_XA = P_XX
            End If
        End If

    End Sub

    ''' <summary>
    ''' Always allows a move drop, and scrolls the grid one line while the pointer is within 20
    ''' pixels of its top or bottom edge.
    ''' </summary>
    Private Sub TLEKT_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TLEKT.DragOver

        e.Effect = System.Windows.Forms.DragDropEffects.Move

        Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid = TryCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
        ' e.X and e.Y are screen coordinates, so they are converted to grid client coordinates
        ' before the edge test.
        Dim clientPoint As System.Drawing.Point = grid.PointToClient(New System.Drawing.Point(e.X, e.Y))

        ' Scroll the active region when the point enters the
        ' area at the top or bottom of the control.
        If clientPoint.Y < 20 Then
            Me.TLEKT.ActiveRowScrollRegion.Scroll(Infragistics.Win.UltraWinGrid.RowScrollAction.LineUp)
        ElseIf clientPoint.Y > grid.Height - 20 Then
            Me.TLEKT.ActiveRowScrollRegion.Scroll(Infragistics.Win.UltraWinGrid.RowScrollAction.LineDown)
        End If

    End Sub

    Private Sub TLEKT_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles TLEKT.AfterRowRegionScroll
        ' Sets the flag that makes the next ClickCell or MouseDoubleClick skip its action, so the
        ' first click after a scroll neither marks nor expands a row.
        nichts_machen = True
    End Sub

    Private Sub TLEKT_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles TLEKT.ClickCell

        ' A pending scroll flag is cleared, and this click does nothing else.
        If nichts_machen = True Then
            nichts_machen = False
        Else

            Dim BX As String = ""

            Try
                ' MAR toggles the mark and returns, BEZ toggles expansion of the active row
                ' further down, and the other listed columns do nothing. If reading the active
                ' cell's column throws, for example when there is no active cell, the Catch
                ' toggles expansion instead.
                Select Case Me.TLEKT.ActiveCell.Column.Key.ToLower
                    Case "mar"
                        Try
                            ' Toggles the boolean MAR cell; errors while reading or writing it are
                            ' ignored.
                            If Me.TLEKT.ActiveRow.Cells("MAR").Value = True Then
                                Me.TLEKT.ActiveRow.Cells("MAR").Value = False
                            Else
                                Me.TLEKT.ActiveRow.Cells("MAR").Value = True
                            End If
                        Catch ex As Exception

                        End Try
                        Exit Sub
                        '### ECOS2.20.3 ###
                    Case "tnr"

                        '### ECOS2.20.3 ###
                    Case "snr"

                        '### ECOS2.20.3 ###
                    Case "bez"
                        BX = "x"

                        '### ECOS2.20.3 ###
                    Case "me_"

                        '### ECOS2.20.3 ###
                    Case "raf"

                        '### ECOS2.20.3 ###
                    Case "ral"

                        '### ECOS2.20.3 ###
                    Case "std"

                        '### ECOS2.20.3 ###
                    Case "tep"

                End Select

            Catch ex As Exception
                If Me.TLEKT.ActiveRow.Expanded Then
                    Me.TLEKT.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseActiveRow, False, False)
                Else
                    Me.TLEKT.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandActiveRow, False, False)
                End If
            End Try

            If BX = "x" Then
                If Me.TLEKT.ActiveRow.Expanded Then
                    Me.TLEKT.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseActiveRow, False, False)
                Else
                    Me.TLEKT.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandActiveRow, False, False)
                End If
            End If

        End If

    End Sub

    Private Sub TLEKT_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TLEKT.MouseDoubleClick
        ' A pending scroll flag swallows this double click and is cleared.
        If nichts_machen = True Then
            nichts_machen = False
            Exit Sub
        End If

        ' Double clicks in the top 22 pixels of the grid are ignored.
        If e.Y < 22 Then
            Exit Sub
        End If

        If Me.TLEKT.ActiveRow Is Nothing Then
            Exit Sub
        End If

        ' A double click toggles expansion of the active row and its MAR mark, then activates a
        ' cell.
        If Me.TLEKT.ActiveRow.Expanded Then
            Me.TLEKT.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseActiveRow, False, False)
        Else
            Me.TLEKT.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandActiveRow, False, False)
        End If

        Try
            If Me.TLEKT.ActiveRow.Cells("MAR").Value = True Then
                Me.TLEKT.ActiveRow.Cells("MAR").Value = False
            Else
                Me.TLEKT.ActiveRow.Cells("MAR").Value = True
            End If
            Me.TLEKT.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ActivateCell, False, False)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TLEKT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TLEKT.KeyDown

        Select Case e.KeyValue

            ' 46 is the Delete key code; marking it handled keeps the grid from processing the key
            ' itself.
            Case 46

                e.Handled = True

            ' These keys are not marked handled, so the grid's default behaviour applies to them.
            Case Keys.Down

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter

            Case Keys.End

            Case Keys.F5

            Case Keys.F6

            Case Keys.Space
                '### ECOS2.20.3 ###
                Try

                    ' Space toggles MAR like a click on the MAR cell and is marked handled;
                    ' errors, such as there being no active row, are ignored.
                    If Me.TLEKT.ActiveRow.Cells("MAR").Value = True Then
                        Me.TLEKT.ActiveRow.Cells("MAR").Value = False
                    Else
                        Me.TLEKT.ActiveRow.Cells("MAR").Value = True
                    End If
                    Me.TLEKT.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ActivateCell, False, False)

                    e.Handled = True
                Catch ex As Exception

                End Try

        End Select


    End Sub

    Private Sub TLEKT_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles TLEKT.BeforeSortChange

        Try
            Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid = DirectCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid)

            ' Only sorts on the top band are inspected.
            If e.Band.Index > 0 Then Exit Sub

            If e.SortedColumns.Count > 0 Then
                Dim l_section As String = ""

                ' A sort click on the MAR header inverts the mark of each row in TLEKT.Rows, so
                ' marked rows become unmarked and unmarked rows marked.
                If e.SortedColumns(0).Key.ToUpper = "MAR" Then

                    ' ALLE markieren
                    For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.TLEKT.Rows
                        If row.Cells("MAR").Value = True Then
                            row.Cells("MAR").Value = False
                        Else
                            row.Cells("MAR").Value = True
                        End If
                    Next
                End If


            End If

        Catch ex As Exception
            ' Errors are reported through GL.Fehlermeldung and the handler returns.
            Dim st As New StackTrace(True)
            Dim ff = New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

    End Sub

End Class
