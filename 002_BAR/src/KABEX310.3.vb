' Code for a form that lists one position's measurement rows from table KABMED in the grid MEANZ,
' lets the user mark rows, and copies the grid rows to a new address range. L_ME_ANZ turns each
' KABMED row for OZRef into a display row in dtMED and binds it to MEANZ. L_ME_F8 reads the ADR
' and NAE cells of that grid, so it relies on L_ME_ANZ having filled it first. L_ME_F8 refuses to
' copy if the target range already holds rows, and otherwise calls L_ME_KOP once per grid row. The
' key, click and sort handlers only toggle the MAR cell and the row selection. The methods share
' the form fields dtKABMED, daKABMED, ZielAdresse, ADRESSE_NEU and DollarStatus.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '############################################################################
    Private Sub L_ME_F8()

        ' The typed start address is saved because the range check below moves ADRESSE_NEU forward
        ' with L_ADR_PLUS, and the copy must start again from the original value.
        Dim SaveAdresse As String = ADRESSE_NEU.Text
        Dim SaveAnz As Integer
        ZielAdresse = ADRESSE_NEU.Text

        SaveAnz = MEANZ.Rows.Count

        ' The loop runs SaveAnz - 1 times, e.g. 4 grid rows give 3 calls. This leaves
        ' ADRESSE_NEU.Text as the last address used, the upper end of the range checked below.
        For j As Integer = 1 To SaveAnz - 1
            L_ADR_PLUS()
        Next j

        Dim Cmd As New Odbc.OdbcCommand
        Try

            Cmd.Connection = cnnPGMKAIBS
            ' Any existing row whose ADRESSE lies between the start and end address of the target
            ' range makes the copy stop before anything is written.
            Cmd.CommandText = ("SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE >= ?  AND ADRESSE <= ?")
            Cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            Cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
            ' ODBC binds ? placeholders by position, not by name, so both parameters can be called
            ' ADRESSE; this one must stay the lower bound and the next one the upper bound.
            Cmd.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = ZielAdresse
            Cmd.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = ADRESSE_NEU.Text
            Cmd.CommandType = System.Data.CommandType.Text
            daKABMED.SelectCommand = Cmd
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            ' Even one existing row in the range cancels the whole copy. The message reports the
            ' count and both range ends, and the method returns before the address is restored.
            If dtKABMED.Rows.Count > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Abbruch: In dem zu kopierenden Adressbereich befinden sich bereits '" & dtKABMED.Rows.Count & "' Ansätze!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Startadresse: " & ZielAdresse)
                PutItemID(ASKText, "T3", "Letzte Adresse: " & ADRESSE_NEU.Text)
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "Hinweis: Es wurde nichts kopiert!")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                ' DollarStatus is cleared before ASK shows the one-button OK message.
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

        Catch ex As Exception
            ' A failing query is reported and the copy is abandoned.
            Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub

        Finally
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try


        'Alte Werte zurueckschreiben
        ADRESSE_NEU.Text = SaveAdresse
        ZielAdresse = ADRESSE_NEU.Text

        ' ADRESSE_NEU now holds the start address again, so ZielAdresse begins at the first target
        ' address.
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        ' The progress bar is sized to the grid row count and advanced once per row below.
        L_PB_ANZ("EIN", MEANZ.Rows.Count)

        For Each row As UltraGridRow In MEANZ.Rows
            UPB.PerformStep()

            ' Every grid row is copied in grid order, whatever its MAR mark. The second argument
            ' is always an empty string here.
            L_ME_KOP(iBSStr(row.Cells("ADR").Value).Trim, "")

            '--------------------------------- 
            'Ev. Abbruch: 
            If DollarStatus < 0 Then
                L_PB_ANZ("AUS", 0)
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                Exit Sub
            End If


            ' Rows without an NAE value advance to the next main address through L_ADR_PLUS. Rows
            ' with an NAE value stay on the same address and only raise its sixth character by
            ' one.
            If iBSStr(row.Cells("NAE").Value).Trim = "" Then
                L_ADR_PLUS()
                ZielAdresse = ADRESSE_NEU.Text
            Else
                ' For example, "010203" becomes "010204". A sixth character of 9 gives "10", so
                ' the address grows to seven characters. ZielAdresse must have at least six
                ' characters or Substring throws.
                Dim st As Integer = iBSInt(ZielAdresse.Substring(5, 1)) + 1
                ZielAdresse = ZielAdresse.Substring(0, 5) & CStr(st)

            End If

        Next

        ' Normal end: the progress bar is hidden and the cursor reset, as in the abort path.
        L_PB_ANZ("AUS", 0)
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

    End Sub
    '############################################################################

    Private Sub L_ME_ANZ()

        ' Builds the display table for MEANZ from all KABMED rows of the current company, project
        ' and OZRef, formatting numbers as text and computing subtotals along the way.
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        ' The column order here must match the argument order of dtMED.Rows.Add at the end of the
        ' loop. MAR is the mark column and receives False for each new row.
        dtMED = New DataTable
        dtMED.Columns.Add(New DataColumn("MAR", GetType(String)))
        dtMED.Columns.Add(New DataColumn("BNR", GetType(String)))
        dtMED.Columns.Add(New DataColumn("ADR", GetType(String)))
        dtMED.Columns.Add(New DataColumn("KZ_", GetType(String)))
        dtMED.Columns.Add(New DataColumn("KOM", GetType(String)))
        dtMED.Columns.Add(New DataColumn("FNR", GetType(String)))
        dtMED.Columns.Add(New DataColumn("TEK", GetType(String)))
        dtMED.Columns.Add(New DataColumn("HEG", GetType(String)))
        dtMED.Columns.Add(New DataColumn("ERG", GetType(String)))
        dtMED.Columns.Add(New DataColumn("ZSU", GetType(String)))
        dtMED.Columns.Add(New DataColumn("VOR", GetType(String)))
        dtMED.Columns.Add(New DataColumn("NAE", GetType(String)))
        dtMED.Columns.Add(New DataColumn("FAK", GetType(String)))

        Dim Cmd As New Odbc.OdbcCommand
        Try

            Cmd.Connection = cnnPGMKAIBS
            ' Sorting by sheet and then address gives the running subtotals below their row order.
            Cmd.CommandText = ("SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY BLATT ASC, ADRESSE ASC")
            Cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            Cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_REF
            Cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZRef
            Cmd.CommandType = System.Data.CommandType.Text
            daKABMED.SelectCommand = Cmd
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            ' With no rows the empty table is bound here. The loop then does nothing, and the same
            ' binding happens again at the end.
            If dtKABMED.Rows.Count = 0 Then
                MEANZ.Show()
                MEANZ.DataSource = dtMED
            End If

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try

        ' These values live outside the loop, so the kind code and the running sums carry over
        ' from one row to the next.
        Dim blatt As String = ""
        Dim rpe As String = ""
        Dim knd As String = ""
        Dim kom As String = ""
        Dim tek As String = ""
        Dim Erg As String = ""
        Dim zsu As String = ""
        Dim egk As String = ""
        Dim fo1 As String = ""
        Dim EZsu As Decimal = 0
        Dim Err As Decimal = 0
        Dim hgk As String = ""
        Dim hhr As String = ""
        Dim hgw As String = ""
        Dim egw As String = ""
        Dim ehr As String = ""
        Dim rz1 As String = ""
        Dim rz2 As String = ""
        Dim rz3 As String = ""
        Dim rz4 As String = ""
        Dim rz5 As String = ""
        Dim bez As String = ""
        Dim site As String = ""
        Dim fak As String = ""
        Dim ezi As Decimal = 0

        For dtzaehl As Integer = 0 To dtKABMED.Rows.Count - 1

            site = iBSStr(dtKABMED.Rows(dtzaehl).Item("ADRVOR")).Trim
            bez = iBSStr(dtKABMED.Rows(dtzaehl).Item("ADRNAE")).Trim

            ' A row with an ADRVOR value keeps the kind code of the last row without one. Such a
            ' row is added with an empty KZ_ cell, but the inherited code still decides how its
            ' result is handled.
            If site = "" Then
                knd = iBSStr(dtKABMED.Rows(dtzaehl).Item("KZ")).Trim
            End If
            blatt = iBSStr(dtKABMED.Rows(dtzaehl).Item("BLATT")).Trim
            fo1 = ""
            rpe = iBSStr(dtKABMED.Rows(dtzaehl).Item("ADRESSE")).Trim
            kom = iBSStr(dtKABMED.Rows(dtzaehl).Item("KOMMENTAR")).Trim
            fak = ""


            ' Kind "*" rows are text rows: KOM fills the text column, and their result is neither
            ' shown nor added to any sum.
            If knd = "*" Then
                Erg = ""
                zsu = ""
                egk = ""
                tek = iBSStr(dtKABMED.Rows(dtzaehl).Item("KOM")).Trim

            Else
                fo1 = iBSStr(dtKABMED.Rows(dtzaehl).Item("FORMEL")).Trim
                ' Single-digit formula codes get a leading zero, for example "1" becomes "01", so
                ' they can be compared with two-digit codes such as "21" or "91".
                If fo1.Length = 1 Then fo1 = "0" & fo1

                ' Formula 91 shows the stored TERM text instead of an expression built from the
                ' five operands.
                If fo1 = "91" Then

                    tek = iBSStr(dtKABMED.Rows(dtzaehl).Item("TERM")).Trim
                Else


                    ' Each of the five operands shows the referenced address from ADRn when one is
                    ' set, and otherwise the number from WERTn with three decimals.
                    If iBSStr(dtKABMED.Rows(dtzaehl).Item("ADR1")).Trim = "" Then
                        hgk = iBSDec(dtKABMED.Rows(dtzaehl).Item("WERT1")).ToString("###,###,##0.000")
                        'BREITE IMMER BEIBEHALTEN !!!
                        If fo1 = "21" Or fo1 = "22" Or fo1 = "23" Or fo1 = "25" Then
                            'maßbezogen wie Quadratmeter keine Breite aber auch nich 0,000 anzeigen / 22 Breite immer anzeigen
                            If fo1 = "22" Then
                                hgk = ""
                            End If
                        Else
                            ' The "0,000" comparisons depend on ToString using a culture with a
                            ' comma as decimal separator. For formulas 21, 23 and 25, zero
                            ' operands stay visible; for 22, the first operand is always blank.
                            If hgk = "0,000" Then hgk = ""
                        End If

                    Else
                        hgk = iBSStr(dtKABMED.Rows(dtzaehl).Item("ADR1")).Trim
                    End If

                    If iBSStr(dtKABMED.Rows(dtzaehl).Item("ADR2")).Trim = "" Then
                        hhr = iBSDec(dtKABMED.Rows(dtzaehl).Item("WERT2")).ToString("###,###,##0.000")

                        If fo1 = "21" Or fo1 = "22" Or fo1 = "23" Or fo1 = "25" Then
                        Else
                            If hhr = "0,000" Then hhr = ""
                        End If

                    Else
                        hhr = iBSStr(dtKABMED.Rows(dtzaehl).Item("ADR2")).Trim
                    End If
                    If iBSStr(dtKABMED.Rows(dtzaehl).Item("ADR3")).Trim = "" Then
                        hgw = iBSDec(dtKABMED.Rows(dtzaehl).Item("WERT3")).ToString("###,###,##0.000")
                        If fo1 = "21" Or fo1 = "22" Or fo1 = "23" Or fo1 = "25" Then
                        Else
                            If hgw = "0,000" Then hgw = ""
                        End If
                    Else
                        hgw = iBSStr(dtKABMED.Rows(dtzaehl).Item("ADR3")).Trim
                    End If

                    If iBSStr(dtKABMED.Rows(dtzaehl).Item("ADR4")).Trim = "" Then
                        egw = iBSDec(dtKABMED.Rows(dtzaehl).Item("WERT4")).ToString("###,###,##0.000")
                        If fo1 = "21" Or fo1 = "22" Or fo1 = "23" Or fo1 = "25" Then
                        Else
                            If egw = "0,000" Then egw = ""
                        End If
                    Else
                        egw = iBSStr(dtKABMED.Rows(dtzaehl).Item("ADR4")).Trim
                    End If
                    If iBSStr(dtKABMED.Rows(dtzaehl).Item("ADR5")).Trim = "" Then
                        ehr = iBSDec(dtKABMED.Rows(dtzaehl).Item("WERT5")).ToString("###,###,##0.000")
                        If fo1 = "21" Or fo1 = "22" Or fo1 = "23" Or fo1 = "25" Then
                        Else
                            If ehr = "0,000" Then ehr = ""
                        End If
                    Else
                        ehr = iBSStr(dtKABMED.Rows(dtzaehl).Item("ADR5")).Trim
                    End If


                    rz1 = iBSStr(dtKABMED.Rows(dtzaehl).Item("RZ1")).Trim
                    rz2 = iBSStr(dtKABMED.Rows(dtzaehl).Item("RZ2")).Trim
                    rz3 = iBSStr(dtKABMED.Rows(dtzaehl).Item("RZ3")).Trim
                    rz4 = iBSStr(dtKABMED.Rows(dtzaehl).Item("RZ4")).Trim
                    rz5 = iBSStr(dtKABMED.Rows(dtzaehl).Item("RZ5")).Trim

                    ' Operands and operators are joined with single and double spaces, and
                    ' trailing empty parts are trimmed. For example, "2,000", "*", "3,000" and
                    ' empty rest gives "2,000 *  3,000".
                    tek = iBSStr(hgk & " " & rz1 & "  " & hhr & " " & rz2 & "  " & hgw & " " & rz3 & "  " & egw & " " & rz4 & "  " & ehr & " " & rz5).Trim
                End If

                ' Kind "H" rows show their result only in the HEG column and are left out of all
                ' sums.
                If knd = "H" Then
                    egk = iBSDec(dtKABMED.Rows(dtzaehl).Item("ERG")).ToString("###,###,##0.000")
                    If egk = "0,000" Then egk = ""
                    Erg = ""
                    zsu = ""

                Else
                    egk = ""
                    Erg = iBSDec(dtKABMED.Rows(dtzaehl).Item("ERG")).ToString("###,###,##0.000")
                    If Erg = "0,000" Then Erg = ""

                    ' Every row that is neither "*" nor "H" adds its ERG to the sums. ezi is the
                    ' running subtotal since the last "Z" row without NAE.
                    EZsu = EZsu + iBSDec(dtKABMED.Rows(dtzaehl).Item("ERG"))
                    Err = Err + iBSDec(dtKABMED.Rows(dtzaehl).Item("ERG"))
                    ezi = ezi + iBSDec(dtKABMED.Rows(dtzaehl).Item("ERG"))
                    If knd = "Z" Then

                        ' The subtotal includes the current row. For example, ERG 2 and 3 followed
                        ' by a "Z" row with ERG 5 give ZSU 10, and ezi starts again at 0. A "Z"
                        ' row with NAE keeps its stored ZSU.
                        If bez = "" Then
                            dtKABMED.Rows(dtzaehl).Item("ZSU") = ezi
                            ezi = 0
                        End If
                    Else
                        ' ZSU is changed only in the in-memory table, so rows other than "Z" show
                        ' no subtotal.
                        dtKABMED.Rows(dtzaehl).Item("ZSU") = 0
                    End If
                    zsu = iBSDec(dtKABMED.Rows(dtzaehl).Item("ZSU")).ToString("###,###,##0.000")
                    If zsu = "0,000" Then zsu = ""

                End If

            End If

            Try
                ' A factor is shown only when it is neither 0 nor 1. If the comparison throws, the
                ' exception is swallowed and fak stays empty.
                If dtKABMED.Rows(dtzaehl).Item("FAKTOR") <> 0 And dtKABMED.Rows(dtzaehl).Item("FAKTOR") <> 1 Then
                    fak = iBSDec(dtKABMED.Rows(dtzaehl).Item("FAKTOR")).ToString("###,###,##0.000")
                End If
            Catch ex As Exception
            End Try

            ' Rows with ADRVOR get an empty KZ_ cell. All other values are added the same way in
            ' both branches.
            If site = "" Then
                dtMED.Rows.Add(False, blatt, rpe, knd, kom, fo1, tek, egk, Erg, zsu, site, bez, fak)
            Else
                dtMED.Rows.Add(False, blatt, rpe, "", kom, fo1, tek, egk, Erg, zsu, site, bez, fak)

            End If

        Next dtzaehl


        ' The grid is bound only after every row is added, so it shows the finished table.
        MEANZ.Show()
        MEANZ.DataSource = dtMED

    End Sub
    '############################################################################

    Private Sub MEANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MEANZ.KeyDown

        ' Delete is swallowed so the key has no effect in the grid. The listed navigation keys
        ' fall through to the grid's normal handling.
        Select Case e.KeyValue
            Case Keys.Delete
                e.Handled = True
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
                ' Space flips the MAR mark of the active row, moves down one cell for quick
                ' marking of consecutive rows, and is marked as handled.
                If MEANZ.ActiveRow.Cells("MAR").Value = True Then
                    MEANZ.ActiveRow.Cells("MAR").Value = False
                Else
                    MEANZ.ActiveRow.Cells("MAR").Value = True
                End If
                MEANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
        End Select

    End Sub
    '############################################################################

    Private Sub MEANZ_BeforeSortChange(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles MEANZ.BeforeSortChange
        Try
            ' Only the top band is handled; child bands keep the normal sort.
            If e.Band.Index > 0 Then
                Exit Sub
            End If
            Dim ss As UltraGrid = CType(sender, UltraGrid)
            If e.SortedColumns.Count > 0 Then
                ' Sorting on the MAR column inverts the mark of every row.
                If e.SortedColumns(0).Key.ToUpper = "MAR" Then

                    For Each row As UltraGridRow In MEANZ.Rows

                        ' Rows with VisibleIndex -1 are not shown in the grid and keep their mark.
                        If row.VisibleIndex = -1 Then Continue For

                        If row.Cells("MAR").Value = True Then
                            row.Cells("MAR").Value = False
                        Else
                            row.Cells("MAR").Value = True
                        End If

                    Next
                End If
            End If

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub
    '############################################################################

    Private Sub MEANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles MEANZ.ClickCell

        ' StartMerker blocks the toggle while it is set.
        If StartMerker = True Then
            Exit Sub
        End If

        If MEANZ.ActiveCell Is Nothing Then
            Exit Sub
        End If

        Dim SelColumn As String

        Try
            SelColumn = MEANZ.ActiveCell.Column.Key
        Catch ex As Exception
            Exit Sub
        End Try

        ' Only clicks in the MAR column change anything.
        If SelColumn <> "MAR" Then
            Exit Sub
        End If

        MEANZ.ActiveRow.Activate()
        MEANZ.ActiveRow.Selected = True
        Dim NEU As Boolean

        ' The new mark is the opposite of the current one, and row selection is set to match it,
        ' so the highlight mirrors the mark.
        If MEANZ.ActiveRow.Cells("MAR").Value = True Then
            NEU = False
        Else
            NEU = True
        End If


        If NEU = False Then
            MEANZ.ActiveRow.Cells("MAR").Value = False
            MEANZ.ActiveRow.Selected = False
        Else
            MEANZ.ActiveRow.Cells("MAR").Value = True
            MEANZ.ActiveRow.Selected = True
        End If

    End Sub
    '################################################################### 
End Class
