' Fills two controls on the form from ODBC tables and reacts to clicks in the sheet grid.
' L_HOLE_KT reads KABKTR for the current PR_FIRMA and PROJEKT_NR into dtKABKTR and binds a
' key/text table, with a blank first entry, to the DD_KTR dropdown. L_HOLE_BL reads KABMEK rows
' with FA_MENGE set and keeps only those that match the DD_KTR selection when one is chosen. For
' each active sheet it sets MKZ to 3 in KABMED, then binds the rows to BLANZ and fills H_BLVON and
' H_BLBIS. Because L_HOLE_BL reads DD_KTR.Value, the dropdown must be loaded and set before it
' runs.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Rebuilds the DD_KTR dropdown from KABKTR. When the query returns no rows or fails, the
    ''' dropdown is left disabled and unbound.
    ''' </summary>
    Private Sub L_HOLE_KT()

        Try
            ' Unbinding first means an early exit below never leaves the previous project's
            ' entries in place. Any error while unbinding is ignored.
            DD_KTR.DataSource = Nothing


        Catch ex As Exception

        End Try


        Dim cmdSel As New Odbc.OdbcCommand
        Dim dtDDKA As DataTable


        Try

            cmdSel.Connection = cnnPGMKAIBS
            cmdSel.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
            ' ODBC parameters are positional, so they must be added in the same order as the ?
            ' markers: FIRMA, then PROJEKT.
            cmdSel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdSel.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdSel.CommandType = CommandType.Text

            daKABKTR.SelectCommand = cmdSel

            ' dtKABKTR is a form-level field, so each call replaces the table that an earlier call
            ' loaded.
            dtKABKTR = New DataTable
            daKABKTR.Fill(dtKABKTR)

            If dtKABKTR.Rows.Count = 0 Then
                DD_KTR.Enabled = False
                Exit Sub
            End If

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()
            ' The error and the current stack trace go to GL.Fehlermeldung. The method then
            ' returns without building a list.
            Dim FM As New GL.Fehlermeldung(st, CType(ex, System.Exception), False, "")
            DD_KTR.Enabled = False
            Exit Sub
        Finally
            ' The Finally block disposes the command on every path, including both early Exit Sub
            ' returns.
            cmdSel.Dispose()
        End Try

        dtDDKA = New DataTable
        dtDDKA.Clear()
        dtDDKA.Columns.Clear()
        dtDDKA.Columns.Add("KEY", GetType(System.String))
        dtDDKA.Columns.Add("TEX", GetType(System.String))

        ' The leading row with an empty KEY and TEX gives the list a blank first entry ahead of
        ' the KABKTR rows.
        dtDDKA.Rows.Add("", "")

        For I As Integer = 0 To dtKABKTR.Rows.Count - 1

            ' The percentage is appended only when PROZENT is nonzero. For example, NUMMER " 10",
            ' BEZ "X" and PROZENT 12.5 give key "10" and text "10 · X · 12.50 %", while PROZENT 0
            ' gives "10 · X".
            If iBSDec(dtKABKTR.Rows(I).Item("PROZENT")) = 0 Then
                dtDDKA.Rows.Add(iBSStr(dtKABKTR.Rows(I).Item("NUMMER")).Trim, iBSStr(dtKABKTR.Rows(I).Item("NUMMER")).Trim & " · " & _
                                iBSStr(dtKABKTR.Rows(I).Item("BEZ")).Trim)
            Else
                dtDDKA.Rows.Add(iBSStr(dtKABKTR.Rows(I).Item("NUMMER")).Trim, iBSStr(dtKABKTR.Rows(I).Item("NUMMER")).Trim & " · " & _
                                iBSStr(dtKABKTR.Rows(I).Item("BEZ")).Trim & " · " & _
                                iBSDec(dtKABKTR.Rows(I).Item("PROZENT")).ToString("#0.00") & " %")
            End If

        Next

        DD_KTR.Enabled = True
        ' The dropdown shows TEX as its visible text, and its selected value is the trimmed NUMMER
        ' held in KEY.
        DD_KTR.DataSource = dtDDKA
        DD_KTR.DisplayMember = "TEX"
        DD_KTR.ValueMember = "KEY"



    End Sub


    ''' <summary>
    ''' Rebuilds the BLANZ sheet grid from KABMEK and derives the range fields H_BLVON and H_BLBIS
    ''' from the rows that are shown.
    ''' </summary>
    Private Sub L_HOLE_BL()

        BLANZ.DataSource = Nothing

        Dim dtBLANZ As New DataTable
        dtBLANZ.Columns.Add("BNR", GetType(System.String))
        dtBLANZ.Columns.Add("TEX", GetType(System.String))
        ' AKT holds the sheet's AKTIV_KZ flag, and NEU starts False for every row. BLANZ_ClickCell
        ' reads and changes both.
        dtBLANZ.Columns.Add("AKT", GetType(System.Boolean))
        dtBLANZ.Columns.Add("T02", GetType(System.String))
        dtBLANZ.Columns.Add("T03", GetType(System.String))
        dtBLANZ.Columns.Add("NEU", GetType(System.Boolean))

        Dim cmdSel As New Odbc.OdbcCommand
        Dim vonBl As String
        Dim BISbl As String
        Dim TX1 As String
        Dim TX2 As String
        Dim TX3 As String
        Dim TX4 As String
        Dim TX5 As String
        Dim TX6 As String
        Dim TX7 As String
        Dim TX8 As String
        Dim GL_ANZEIGEN As Boolean
        Dim NEU As Boolean
        Dim BISblMer As String
        Dim vonBLmer As String
        Dim SICHT As Boolean


        Try

            cmdSel.Connection = cnnPGMKAIBS

            ' The menu item's check state picks the BLATT sort direction, which also decides which
            ' end of the list goes into H_BLBIS and which into H_BLVON.
            If tsm_BLATT_SORT.Checked = True Then
                cmdSel.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND FA_MENGE = ? ORDER BY BLATT ASC"
            Else
                cmdSel.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND FA_MENGE = ? ORDER BY BLATT DESC"
            End If

            cmdSel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdSel.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' The third positional parameter, FA_MENGE, is added through
            ' GL.DBZugriff.MacheCmdParameterBool with True. It comes after FIRMA and PROJEKT to
            ' match the marker order.
            GL.DBZugriff.MacheCmdParameterBool(cmdSel, "FA_MENGE", True)

            cmdSel.CommandType = CommandType.Text

            daKABMEK.SelectCommand = cmdSel

            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

            ' With no sheets, the range fields are emptied and disabled, the grid shows the empty
            ' six-column table, and DD_MKZ is set to "8" before returning.
            If dtKABMEK.Rows.Count = 0 Then

                H_BLBIS.Value = ""
                H_BLBIS.Enabled = False

                H_BLVON.Value = ""
                H_BLVON.Enabled = False

                BLANZ.Show()
                BLANZ.DataSource = dtBLANZ

                DD_MKZ.Value = "8"

                Exit Sub

            End If

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()
            ' Unlike L_HOLE_KT, this handler does not return, so the loop below still runs over
            ' whatever dtKABMEK holds at that point.
            Dim FM As New GL.Fehlermeldung(st, CType(ex, System.Exception), False, "")
        Finally
            cmdSel.Dispose()

        End Try


        vonBl = ""
        BISbl = ""
        TX1 = ""
        TX2 = ""
        TX3 = ""
        TX4 = ""
        TX5 = ""
        TX6 = ""
        TX7 = ""
        TX8 = ""
        GL_ANZEIGEN = True
        NEU = False
        BISblMer = ""
        vonBLmer = ""
        SICHT = True

        For I As Integer = 0 To dtKABMEK.Rows.Count - 1

            SICHT = True
            ' A nonzero DD_KTR value acts as a filter: rows whose KTR differs are skipped
            ' entirely, so they are neither updated nor shown. A value of 0 shows every row.
            If iBSInt(DD_KTR.Value) <> 0 And Not iBSInt(DD_KTR.Value) = iBSInt(dtKABMEK.Rows(I).Item("KTR")) Then
                SICHT = False
            End If

            If SICHT = True Then

                ' BISblMer takes the BLATT of query row 0 only, so it stays empty when that row is
                ' filtered out. Each later visible row overwrites vonBLmer, so it ends as the last
                ' visible sheet. Example with descending order 003, 002, 001 and no filter: BIS is
                ' "003" and VON is "001".
                If I = 0 Then
                    BISblMer = iBSStr(dtKABMEK.Rows(I).Item("BLATT")).Trim
                Else
                    vonBLmer = iBSStr(dtKABMEK.Rows(I).Item("BLATT")).Trim
                End If

                ' This matters only when row 0 is the sole visible row, in which case VON ends
                ' equal to BIS.
                If vonBLmer = "" Then
                    vonBLmer = iBSStr(dtKABMEK.Rows(I).Item("BLATT")).Trim
                End If


                vonBl = iBSStr(dtKABMEK.Rows(I).Item("BLATT")).Trim
                TX1 = iBSStr(dtKABMEK.Rows(I).Item("TEXT_01")).Trim
                TX2 = iBSStr(dtKABMEK.Rows(I).Item("TEXT_02")).Trim
                TX3 = iBSStr(dtKABMEK.Rows(I).Item("TEXT_03")).Trim
                TX4 = iBSStr(dtKABMEK.Rows(I).Item("TEXT_04")).Trim
                TX5 = iBSStr(dtKABMEK.Rows(I).Item("TEXT_05")).Trim
                TX6 = iBSStr(dtKABMEK.Rows(I).Item("TEXT_06")).Trim
                TX7 = iBSStr(dtKABMEK.Rows(I).Item("TEXT_07")).Trim
                TX8 = iBSStr(dtKABMEK.Rows(I).Item("TEXT_08")).Trim

                If iBSBool(dtKABMEK.Rows(I).Item("AKTIV_KZ")) Then
                    GL_ANZEIGEN = True
                Else
                    GL_ANZEIGEN = False
                End If

                ' Each active sheet gets MKZ = 3 in KABMED, matched on FIRMA, PROJEKT and BLATT.
                ' The update runs once per row on the shared connection, and a failure is ignored
                ' so the grid still loads.
                If GL_ANZEIGEN Then

                    Dim cmdINS As New Odbc.OdbcCommand

                    Try

                        cmdINS.Connection = cnnPGMKAIBS
                        cmdINS.Parameters.Clear()

                        cmdINS.CommandText = "UPDATE KABMED SET MKZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"

                        cmdINS.Parameters.Add("MKZ", Odbc.OdbcType.Int).Value = 3
                        cmdINS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdINS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        cmdINS.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = vonBl

                        cmdINS.CommandType = CommandType.Text

                        cmdINS.ExecuteNonQuery()


                    Catch ex As Exception

                    Finally
                        cmdINS.Dispose()

                    End Try


                End If

                ' Values fill BNR, TEX, AKT, T02 and T03 in column order from BLATT, TEXT_01, the
                ' active flag, TEXT_02 and TEXT_03. NEU is always False here.
                dtBLANZ.Rows.Add(vonBl, TX1, GL_ANZEIGEN, TX2, TX3, NEU)

            End If
        Next


        H_BLVON.Value = vonBLmer

        H_BLBIS.Value = BISblMer

        BLANZ.Show()
        BLANZ.DataSource = dtBLANZ

        Try
            ' With a KTR filter, the range is taken from the grid's first and last rows instead.
            ' If the grid is empty, Rows(0) throws and BIS is set to VON, which is then the empty
            ' vonBLmer.
            If iBSInt(DD_KTR.Value) <> 0 Then
                H_BLBIS.Value = iBSStr(dtBLANZ.Rows(0).Item("BNR")).Trim
                H_BLVON.Value = iBSStr(dtBLANZ.Rows(dtBLANZ.Rows.Count - 1).Item("BNR")).Trim
            End If
        Catch ex As Exception
            H_BLBIS.Value = H_BLVON.Value
        End Try

    End Sub


    ''' <summary>
    ''' Handles a cell click in BLANZ. The column identified by its tooltip is refused for inactive
    ''' sheets, any other boolean cell toggles the row's AKT flag, and any other cell offers to copy
    ''' the sheet number into the range fields.
    ''' </summary>
    Private Sub BLANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles BLANZ.ClickCell

        ASKText = ""
        ' While StartMerker is True the handler does nothing. A click without an active cell is
        ' also ignored.
        If StartMerker = True Then
            Exit Sub
        End If

        If BLANZ.ActiveCell Is Nothing Then
            Exit Sub
        End If

        Try
            ' The column is recognised by a lowercase match on its header tooltip, not by its key,
            ' so changing that tooltip text changes this branch. Clicks in this column always end
            ' here: an inactive row gets a message and the cell is forced back to False.
            If e.Cell.Column.Header.ToolTipText.ToLower.IndexOf("aktiviert: für dieses aufmaßblatt") >= 0 Then
                If BLANZ.ActiveRow.Cells("AKT").Value = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Menge 'Neu' kann nicht ermittelt werden, da das Aufmaßblatt deaktiviert ist!")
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

                    ' DollarStatus is cleared before each BAR_Subs.ASK call but is read afterwards
                    ' only in the last dialog below. ASKText carries the texts T0 to T5, the
                    ' buttons B0 to B5 and BI.
                    DollarStatus = 0

                    BAR_Subs.ASK()

                    BLANZ.ActiveCell.Value = False
                End If

                Exit Sub

            End If
        Catch ex As Exception

        End Try


        Dim ACTIVE_VAL As String
        Dim BLATT_NR As String
        ' CType of a Boolean cell yields "True" or "False", so this test separates checkbox cells
        ' from text cells such as BNR.
        ACTIVE_VAL = CType(BLANZ.ActiveCell.Value, String)
        BLATT_NR = iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim

        If ACTIVE_VAL = "True" Or ACTIVE_VAL = "False" Then
            ' The toggle always acts on AKT, whichever boolean cell was clicked. It passes the
            ' sheet number and "F" or "T" to L_UP_BLA.
            If BLANZ.ActiveRow.Cells("AKT").Value = True Then
                BLANZ.ActiveRow.Cells("AKT").Value = False
                L_UP_BLA(BLATT_NR, "F")
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Aufmaßblatt wurde deaktiviert und wird bei der Rechnung nicht mehr berücksichtigt!")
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

                BAR_Subs.ASK()


                ' Deactivating also clears NEU for the row, while activating leaves NEU unchanged.
                BLANZ.ActiveRow.Cells("NEU").Value = False
            Else
                BLANZ.ActiveRow.Cells("AKT").Value = True
                L_UP_BLA(BLATT_NR, "T")
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Aufmaßblatt wurde aktiviert und wird bei der Rechnung berücksichtigt!")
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

                BAR_Subs.ASK()
            End If
        Else
            Dim DATA_STR As String
            DATA_STR = ""

            Try
                ' If reading BNR fails, DATA_STR stays empty and the dialog still appears.
                DATA_STR = iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim
            Catch ex As Exception

            End Try

            ASKText = ""
            PutItemID(ASKText, "T0", "Übernahme des Aufmaßblattes: '" & DATA_STR & "'")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "In Blatt Von und Bis")
            PutItemID(ASKText, "B1", "In Blatt Von")
            PutItemID(ASKText, "B2", "In Blatt Bis")
            PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")


            DollarStatus = 0

            BAR_Subs.ASK()


            ' The branches treat DollarStatus 1, 2 and 3 as the first three buttons in order: 1
            ' fills both fields, 2 fills only H_BLVON and 3 fills only H_BLBIS. A value of 0 or
            ' anything above 3 leaves both fields unchanged.
            If DollarStatus > 3 Then Exit Sub
            If DollarStatus = 1 Then
                H_BLVON.Value = DATA_STR
                H_BLBIS.Value = DATA_STR
            ElseIf DollarStatus = 2 Then
                H_BLVON.Value = DATA_STR
            ElseIf DollarStatus = 3 Then
                H_BLBIS.Value = DATA_STR
            End If


        End If


    End Sub

End Class
