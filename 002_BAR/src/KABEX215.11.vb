' Handles keyboard, double-click and cell-click navigation in the ROANZ grid and shows details for
' the row that becomes active. The arrow keys and a cell click run the same sequence. It works out
' the project key, either from the row's PRNR or the kept PROJEKT_REF, and cuts it at "·". It
' splits the row's OZ with KAS113_LSHIFT_REF, reads the matching KABPOS record into dtKABPOS_REF,
' fills ANZ_EP, ANZ_LV and LTANZ, and then calls L_ANZ_NO and L_ZEIGE_TL. PROJEKT_REF, QUELL_OZ,
' the REF_* parts and dtKABPOS_REF are form-level fields that keep their values after each handler
' returns.
Option Explicit On
Option Infer On

Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Up and Down move the active row and reload its details; the other keys only navigate, expand
    ''' or collapse rows, or move focus.
    ''' </summary>
    Private Sub ROANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles ROANZ.KeyDown
        Select Case e.KeyValue
            ' Up arrow (key value 38).
            Case 38

                ' The move runs first, so every cell read below comes from the row just reached,
                ' not the one that was active when the key was pressed.
                ROANZ.PerformAction(UltraGridAction.AboveCell, False, False)

                Dim PRJ As String = ""
                ' When P_TRE is False, the project comes from the row itself, and the row in PRANZ
                ' whose POV equals it is activated so both grids agree. Otherwise the previously
                ' chosen PROJEKT_REF is reused.
                If P_TRE = False Then
                    PRJ = iBSStr(ROANZ.ActiveRow.Cells("PRNR").Value).Trim
                    For Each UR As UltraGridRow In PRANZ.Rows
                        If iBSStr(UR.Cells("POV").Value) = PRJ Then
                            UR.Activated = True
                            Exit For
                        End If
                    Next UR
                Else
                    PRJ = PROJEKT_REF
                End If


                Try
                    ' Keeps only the part before the first "·", so "A·B" gives "A" and a value
                    ' without the mark stays unchanged. If the split fails, for example because
                    ' PRJ is Nothing, PRJ keeps its old value.
                    Dim sTrennzeichenPROJ As String() = PRJ.Split(New [Char]() {"·"c})
                    PRJ = sTrennzeichenPROJ(0)
                Catch ex As Exception
                End Try


                ' Stored so that later calls and the P_TRE branch reuse the cut-down key.
                PROJEKT_REF = PRJ


                ' Detaches the TLEKT grid before loading, so it never shows parts of the row that
                ' was left.
                TLEKT.DataSource = Nothing
                Try
                    QUELL_OZ = iBSStr(ROANZ.ActiveRow.Cells("OZ").Value)

                    ' Splits QUELL_OZ into its level and position parts in the REF_* fields;
                    ' REF_POS stays empty when the OZ has no position part.
                    Call KAS113_LSHIFT_REF(QUELL_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                    If REF_POS = "" Then
                        TLEKT.DataSource = Nothing
                        ' Steps back down, undoing the Up move, so the selection returns to the
                        ' row the user came from.
                        ROANZ.PerformAction(UltraGridAction.BelowCell, False, False)

                        Exit Select
                    End If
                Catch ex As Exception

                    ' When reading or splitting the OZ throws, the row's expansion is toggled
                    ' instead of loading any details.
                    If ROANZ.ActiveRow.Expanded = True Then
                        ROANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                    Else
                        ROANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    End If

                    Exit Select
                End Try

                PRANZ.Show()
                LTANZ.Show()

                Dim V_ODBC As New OdbcCommand
                V_ODBC.Parameters.Clear()

                Try
                    V_ODBC.Connection = cnnPGMKAIBS

                    ' Reads the record by firm, project and OZ, with KZ_STUFE passed as False
                    ' through MacheCmdParameterBool.
                    V_ODBC.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ_STUFE = ?"
                    V_ODBC.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    V_ODBC.Parameters.Add("PROJEKT", OdbcType.Char).Value = PRJ
                    V_ODBC.Parameters.Add("OZ", OdbcType.Char).Value = QUELL_OZ
                    MacheCmdParameterBool(V_ODBC, "KZ_STUFE", False)
                    V_ODBC.CommandType = CommandType.Text

                    daKABPOS_REF.SelectCommand = V_ODBC

                    ' The old table is emptied before the field is replaced. If Fill throws, the
                    ' field normally holds an empty table, and the row-count check further down
                    ' ends the handler.
                    dtKABPOS_REF.Clear()
                    dtKABPOS_REF = New DataTable
                    daKABPOS_REF.Fill(dtKABPOS_REF)

                    ' An OZ containing "ht" in any case, such as "01.HT.3", that finds no row ends
                    ' the handler without a message. Exiting inside Try still runs Finally, so the
                    ' command is disposed.
                    If QUELL_OZ.ToLower.IndexOf("ht") >= 0 Then
                        If dtKABPOS_REF.Rows.Count = 0 Then
                            Exit Select
                        End If
                    End If
                Catch ex As Exception
                    ' Any query failure shows a single-button "OK" message naming REF_DROZ. Only
                    ' the T0 text and the B0 button are filled, and every other slot is set to
                    ' empty.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Position/Stufe " & (REF_DROZ) & " nicht gefunden [Fehlstufe?]!")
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

                Finally
                    If V_ODBC IsNot Nothing Then
                        V_ODBC.Dispose()
                    End If

                End Try


                ' With no matching row, the key is marked handled and nothing else is displayed.
                If dtKABPOS_REF.Rows.Count = 0 Then
                    e.Handled = True
                    Exit Select
                End If

                ' Shows the price with two decimals and a euro sign, so 1234.5 becomes "1,234.50
                ' €", with separators following the current culture.
                ANZ_EP.Value = Format(iBSDec(dtKABPOS_REF.Rows(0).Item("EP_KAL")), "###,###,##0.00") & " €"
                ' Shows the quantity with three decimals followed by the trimmed unit from DIM, so
                ' 12 with "m2" gives "12.000 m2".
                ANZ_LV.Value = Format(iBSDec(dtKABPOS_REF.Rows(0).Item("LV_MENGE")), "###,###,##0.000") & " " & iBSStr(dtKABPOS_REF.Rows(0).Item("DIM")).Trim


                Dim sTextAnzeigen As String = iBSStr(dtKABPOS_REF.Rows(0).Item("TEXT")).Trim
                Dim sLangTextAnzeign As String = iBSStr(dtKABPOS_REF.Rows(0).Item("LANG")).Trim

                ' The long text is appended after one blank line only when it is present;
                ' otherwise LTANZ shows the short text alone.
                If sLangTextAnzeign = "" Then
                    LTANZ.Text = sTextAnzeigen

                Else
                    LTANZ.Text = sTextAnzeigen & vbNewLine & vbNewLine & sLangTextAnzeign
                End If

                Call L_ANZ_NO()


                ' Runs after the header fields are filled and receives the OZ of the row being
                ' shown.
                Call L_ZEIGE_TL(QUELL_OZ)

                ' Marks the key as handled so the grid does not apply its own Up navigation a
                ' second time.
                e.Handled = True

            ' Down arrow (key value 40), which repeats the Up sequence with the directions
            ' swapped.
            Case 40

                ROANZ.PerformAction(UltraGridAction.BelowCell, False, False)

                Dim PRJ As String = ""
                If P_TRE = False Then
                    PRJ = iBSStr(ROANZ.ActiveRow.Cells("PRNR").Value).Trim
                    For Each UR As UltraGridRow In PRANZ.Rows
                        If iBSStr(UR.Cells("POV").Value) = PRJ Then
                            UR.Activated = True
                            Exit For
                        End If
                    Next UR
                Else
                    PRJ = PROJEKT_REF
                End If

                Try
                    Dim sTrennzeichenPROJ As String() = PRJ.Split(New [Char]() {"·"c})
                    PRJ = sTrennzeichenPROJ(0)
                Catch ex As Exception
                End Try

                PROJEKT_REF = PRJ

                TLEKT.DataSource = Nothing
                Try
                    QUELL_OZ = iBSStr(ROANZ.ActiveRow.Cells("OZ").Value)

                    Call KAS113_LSHIFT_REF(QUELL_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                    If REF_POS = "" Then
                        TLEKT.DataSource = Nothing
                        ' Steps back up, undoing the Down move, when the reached row has no
                        ' position part.
                        ROANZ.PerformAction(UltraGridAction.AboveCell, False, False)

                        Exit Select
                    End If
                Catch ex As Exception
                    If ROANZ.ActiveRow.Expanded = True Then
                        ROANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                    Else
                        ROANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    End If

                    Exit Select
                End Try

                PRANZ.Show()
                LTANZ.Show()

                Dim V_ODBC As New OdbcCommand
                V_ODBC.Parameters.Clear()

                Try
                    V_ODBC.Connection = cnnPGMKAIBS

                    V_ODBC.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ_STUFE = ?"
                    V_ODBC.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    V_ODBC.Parameters.Add("PROJEKT", OdbcType.Char).Value = PRJ
                    V_ODBC.Parameters.Add("OZ", OdbcType.Char).Value = QUELL_OZ
                    MacheCmdParameterBool(V_ODBC, "KZ_STUFE", False)
                    V_ODBC.CommandType = CommandType.Text

                    daKABPOS_REF.SelectCommand = V_ODBC

                    dtKABPOS_REF.Clear()
                    dtKABPOS_REF = New DataTable
                    daKABPOS_REF.Fill(dtKABPOS_REF)

                    If QUELL_OZ.ToLower.IndexOf("ht") >= 0 Then
                        If dtKABPOS_REF.Rows.Count = 0 Then
                            Exit Select
                        End If
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Position/Stufe " & (REF_DROZ) & " nicht gefunden [Fehlstufe?]!")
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

                Finally
                    If V_ODBC IsNot Nothing Then
                        V_ODBC.Dispose()
                    End If

                End Try

                If dtKABPOS_REF.Rows.Count = 0 Then
                    e.Handled = True
                    Exit Select
                End If

                ANZ_EP.Value = Format(iBSDec(dtKABPOS_REF.Rows(0).Item("EP_KAL")), "###,###,##0.00") & " €"
                ANZ_LV.Value = Format(iBSDec(dtKABPOS_REF.Rows(0).Item("LV_MENGE")), "###,###,##0.000") & " " & iBSStr(dtKABPOS_REF.Rows(0).Item("DIM")).Trim


                Dim sTextAnzeigen As String = iBSStr(dtKABPOS_REF.Rows(0).Item("TEXT")).Trim
                Dim sLangTextAnzeign As String = iBSStr(dtKABPOS_REF.Rows(0).Item("LANG")).Trim

                If sLangTextAnzeign = "" Then
                    LTANZ.Text = sTextAnzeigen

                Else
                    LTANZ.Text = sTextAnzeigen & vbNewLine & vbNewLine & sLangTextAnzeign
                End If

                Call L_ANZ_NO()


                Call L_ZEIGE_TL(QUELL_OZ)

                e.Handled = True
            ' Right arrow expands the active row.
            Case 39

                ROANZ.PerformAction(UltraGridAction.ExpandRow, False, False)

            Case 37


                ' Left arrow collapses the active row and then every row in the grid, child rows
                ' included.
                ROANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                ROANZ.Rows.CollapseAll(True)

            Case 34 'PAGEDOWN
                ' Marked handled so the grid does not page a second time.
                ROANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case 33 'PAGEUP
                ROANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            ' Tab and Enter move focus to the TLEKT grid without marking the key as handled.
            Case Keys.Tab
                TLEKT.Focus()


            Case Keys.Enter
                TLEKT.Focus()

            Case 36 'pos1
                ' Home first clicks tsb_EXPAND and only then jumps to the first cell in the grid.
                tsb_EXPAND.PerformClick()
                ROANZ.PerformAction(UltraGridAction.FirstCellInGrid, False, False)
                e.Handled = True
            Case 35 'END
                ' End jumps straight to the last cell without expanding any rows.
                ROANZ.PerformAction(UltraGridAction.LastCellInGrid, False, False)
                e.Handled = True

        End Select
    End Sub
    ''' <summary>
    ''' Opens the active row with F8 when it carries a position; otherwise it expands the row.
    ''' </summary>
    Private Sub ROANZ_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ROANZ.MouseDoubleClick

        ' A set ScrollenAktiv flag swallows this one double-click and is reset, so the next
        ' double-click is handled normally.
        If ScrollenAktiv = True Then
            ScrollenAktiv = False
            Exit Sub
        End If


        ' Uses KAS113_LSHIFT and the G_* fields, not the REF_* set, so the parts stored by the key
        ' and click handlers are left unchanged.
        Call KAS113_LSHIFT(iBSStr(ROANZ.ActiveRow.Cells("OZ").Value), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        ' A row with no position part is only expanded, and F8 is not triggered.
        If G_POS = "" Then
            ROANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
            Exit Sub
        End If

        F8.PerformClick()

    End Sub
    ''' <summary>
    ''' Does the same loading as the Up and Down keys for the clicked row, without moving the
    ''' selection first.
    ''' </summary>
    Private Sub ROANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles ROANZ.ClickCell
        If ROANZ.ActiveRow Is Nothing Then Exit Sub

        ' Shows the step-by-step key sequence in the status bar; Refresh paints it before the
        ' query runs.
        iBS_SetStatusText("STRG+R=Referenzprojekte-->STRG+P=Positionen-->Position wählen-->Enter-->TL markieren-->F3.")

        Me.Refresh()

        ' Clears the detail fields first, so a failed or empty lookup leaves them blank instead of
        ' showing the previous row. This also clears TL_FAK, which the key path leaves alone.
        ANZ_EP.Value = ""
        ANZ_LV.Value = ""
        LTANZ.Text = ""
        TL_FAK.Value = ""

        Dim PRJ As String = ""
        If P_TRE = False Then
            PRJ = iBSStr(ROANZ.ActiveRow.Cells("PRNR").Value).Trim
            For Each UR As UltraGridRow In PRANZ.Rows
                If iBSStr(UR.Cells("POV").Value) = PRJ Then
                    UR.Activated = True
                    Exit For
                End If
            Next UR
        Else
            PRJ = PROJEKT_REF
        End If


        Try
            Dim sTrennzeichenPROJ As String() = PRJ.Split(New [Char]() {"·"c})
            PRJ = sTrennzeichenPROJ(0)
        Catch ex As Exception
        End Try


        PROJEKT_REF = PRJ


        TLEKT.DataSource = Nothing
        Try
            QUELL_OZ = iBSStr(ROANZ.ActiveRow.Cells("OZ").Value)

            Call KAS113_LSHIFT_REF(QUELL_OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

            If REF_POS = "" Then
                TLEKT.DataSource = Nothing
                ' Unlike the Up key, which moves back, a click on a row without a position
                ' advances the selection one row down.
                ROANZ.PerformAction(UltraGridAction.BelowCell, False, False)

                Exit Sub
            End If
        Catch ex As Exception

            If ROANZ.ActiveRow.Expanded = True Then
                ROANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
            Else
                ROANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
            End If

            Exit Sub
        End Try

        PRANZ.Show()
        LTANZ.Show()

        Dim V_ODBC As New OdbcCommand
        V_ODBC.Parameters.Clear()

        Try
            V_ODBC.Connection = cnnPGMKAIBS

            V_ODBC.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ_STUFE = ?"
            V_ODBC.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            V_ODBC.Parameters.Add("PROJEKT", OdbcType.Char).Value = PRJ
            V_ODBC.Parameters.Add("OZ", OdbcType.Char).Value = QUELL_OZ
            MacheCmdParameterBool(V_ODBC, "KZ_STUFE", False)
            V_ODBC.CommandType = CommandType.Text

            daKABPOS_REF.SelectCommand = V_ODBC

            dtKABPOS_REF.Clear()
            dtKABPOS_REF = New DataTable
            daKABPOS_REF.Fill(dtKABPOS_REF)

            ' The same silent exit as on the key path applies when an "ht" OZ finds no row.
            If QUELL_OZ.ToLower.IndexOf("ht") >= 0 Then
                If dtKABPOS_REF.Rows.Count = 0 Then
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Position/Stufe " & (REF_DROZ) & " nicht gefunden [Fehlstufe?]!")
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

        Finally
            If V_ODBC IsNot Nothing Then
                V_ODBC.Dispose()
            End If

        End Try

        ' With no matching row the handler just stops, because a click has no key to mark as
        ' handled.
        If dtKABPOS_REF.Rows.Count = 0 Then
            Exit Sub
        End If

        ANZ_EP.Value = Format(iBSDec(dtKABPOS_REF.Rows(0).Item("EP_KAL")), "###,###,##0.00") & " €"
        ANZ_LV.Value = Format(iBSDec(dtKABPOS_REF.Rows(0).Item("LV_MENGE")), "###,###,##0.000") & " " & iBSStr(dtKABPOS_REF.Rows(0).Item("DIM")).Trim


        Dim sTextAnzeigen As String = iBSStr(dtKABPOS_REF.Rows(0).Item("TEXT")).Trim
        Dim sLangTextAnzeign As String = iBSStr(dtKABPOS_REF.Rows(0).Item("LANG")).Trim

        If sLangTextAnzeign = "" Then
            LTANZ.Text = sTextAnzeigen

        Else
            LTANZ.Text = sTextAnzeigen & vbNewLine & vbNewLine & sLangTextAnzeign
        End If

        Call L_ANZ_NO()


        ' The click path ends here because it has no key event to mark as handled.
        Call L_ZEIGE_TL(QUELL_OZ)

    End Sub
End Class
