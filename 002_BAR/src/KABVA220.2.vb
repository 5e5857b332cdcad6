' Lets the user edit the planned quantity (VAME) of an item in the OZANZ grid, store it in KABPOS
' and recompute the related grid values. L_OZ_LESEN loads the non-level KABPOS items into
' dtKABPOS, reports their count, and closes the form if there are none. After a VAME cell edit,
' the handler reloads that one item into the same shared daKABPOS/dtKABPOS pair, replacing the
' earlier contents. It asks L_LESE_PA whether the item's position type is NEP or text-only,
' recalculates quantities, totals and row colour, and then writes the row back through daKABPOS.
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win

Partial Friend Class KABVA220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub OZANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterExitEditMode
        ' StartMerker suppresses the handler, so cell values set in code while it is on are
        ' neither recalculated nor saved.
        If StartMerker Then Exit Sub
        Dim Menge, VAMEalt As Decimal

        Menge = 0 : VAMEalt = 0

        'DIFE = VAME - LVME
        'DIFG = GPVA - GPLV

        Select Case OZANZ.ActiveCell.Column.Key

            Case "VAME" 'vorgemerkte Menge editiert

                Try
                    ' An entry that iBSDec cannot convert ends the handler without touching the
                    ' database.
                    Menge = iBSDec(OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    Menge = 0
                    Exit Sub
                Finally
                End Try

                Dim cmd As New OdbcCommand
                Dim cmdb As OdbcCommandBuilder
                Dim NEP_E, _LV_MENGE, _VA_MENGE, LV_GPREIS, VA_GPREIS As Decimal


                cmd.Parameters.Clear()
                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    ' The lookup key is the OZ__ cell of the edited row; if no KABPOS row matches,
                    ' Rows(0) below throws and the catch block ends the handler without saving.
                    cmd.Parameters.Add("OZ", OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ__").Value
                    cmd.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmd
                    ' The builder derives the update command from this single-table SELECT, which
                    ' is what lets daKABPOS.Update further down write the changed VA_MENGE back.
                    cmdb = New OdbcCommandBuilder(daKABPOS)
                    daKABPOS.InsertCommand = cmdb.GetInsertCommand(True)
                    daKABPOS.UpdateCommand = cmdb.GetUpdateCommand(True)
                    daKABPOS.DeleteCommand = cmdb.GetDeleteCommand(True)

                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)

                    ' An unchanged quantity is only reformatted in the grid and nothing is
                    ' written.
                    If Menge = dtKABPOS.Rows(0).Item("VA_MENGE") Then
                        OZANZ.ActiveRow.Cells("VAME").Value = Menge.ToString("###,###,###,##0.000")
                        Exit Sub
                    End If

                    'alte vorgemerkte Menge:
                    VAMEalt = dtKABPOS.Rows(0).Item("VA_MENGE")

                    'neue vorgemerkte Menge:
                    dtKABPOS.Rows(0).Item("VA_MENGE") = Menge

                    ' Stays empty when POSART is "N" or 1, so those items always get the full
                    ' price recalculation.
                    Dim NEP_flag As String = ""
                    '---- Falls keine Lagerware ----
                    If iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(0).Item("POSART")) = 1 Then
                    Else
                        '--- Positionsart lesen / NEP oder Text ----
                        L_LESE_PA(iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim, NEP_flag)
                    End If
                    'Preise und Mengen nur bei Lagerware und wenn kein NEP und kein Text ändern
                    If NEP_flag = "NEP" Or NEP_flag = "Text" Then Exit Try

                    'EP:
                    NEP_E = iBSDec(OZANZ.ActiveRow.Cells("EP__").Value)
                    If NEP_E = 0 Then drPOS("EP__") = ""

                    'LiefMenge :
                    _LV_MENGE = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE"))
                    'VAMEneu
                    _VA_MENGE = Menge

                    ' Totals are rounded to cents, halves away from zero; for example EP 2.345 ×
                    ' quantity 3 = 7.035 becomes 7.04.
                    LV_GPREIS = Math.Round(NEP_E * _LV_MENGE, 2, MidpointRounding.AwayFromZero)
                    VA_GPREIS = Math.Round(NEP_E * _VA_MENGE, 2, MidpointRounding.AwayFromZero)

                    OZANZ.ActiveRow.Cells("VAME").Value = _VA_MENGE.ToString("###,###,###,##0.000")
                    ' Zero results are shown as empty cells instead of 0.000 or 0.00; the same
                    ' rule applies to GPVA, DIFE and DIFG.
                    If _VA_MENGE = 0 Then OZANZ.ActiveRow.Cells("VAME").Value = ""

                    OZANZ.ActiveRow.Cells("GPVA").Value = VA_GPREIS.ToString("###,###,###,##0.00")
                    If VA_GPREIS = 0 Then OZANZ.ActiveRow.Cells("GPVA").Value = ""

                    OZANZ.ActiveRow.Cells("DIFE").Value = (_VA_MENGE - _LV_MENGE).ToString("###,###,###,##0.000")
                    If (_VA_MENGE - _LV_MENGE) = 0 Then OZANZ.ActiveRow.Cells("DIFE").Value = ""

                    OZANZ.ActiveRow.Cells("DIFG").Value = (VA_GPREIS - LV_GPREIS).ToString("###,###,###,##0.00")
                    If (VA_GPREIS - LV_GPREIS) = 0 Then OZANZ.ActiveRow.Cells("DIFG").Value = ""

                    ' Green marks a planned total above the delivered total and pink one below it;
                    ' when both are equal the existing row colour is kept.
                    If VA_GPREIS > LV_GPREIS Then
                        OZANZ.ActiveRow.Appearance.BackColor = System.Drawing.Color.LightGreen
                    ElseIf VA_GPREIS < LV_GPREIS Then
                        OZANZ.ActiveRow.Appearance.BackColor = System.Drawing.Color.LightPink
                    End If

                Catch ex As Exception
                    Dim UFehler As Fehlermeldung
                    Dim AktMeth As New System.Diagnostics.StackTrace
                    UFehler = New Fehlermeldung(AktMeth, ex, False, "")
                    ' Leaving here skips the save, so an error in reading or recalculating
                    ' discards the edited quantity.
                    Exit Sub
                Finally
                    If Not cmd Is Nothing Then
                        ' Only the SELECT command is disposed; the generated insert, update and
                        ' delete commands stay on daKABPOS for the Update call.
                        cmd.Dispose()
                    End If
                End Try

                Try
                    ' Writes the single modified row of dtKABPOS through the generated
                    ' UpdateCommand.
                    daKABPOS.Update(dtKABPOS)
                Catch ex As Exception
                    Dim UFehler As Fehlermeldung
                    Dim AktMeth As New System.Diagnostics.StackTrace
                    UFehler = New Fehlermeldung(AktMeth, ex, False, "")
                Finally
                End Try

        End Select
    End Sub

    ''' <summary>
    ''' Sets _nep to "Text" or "NEP" from the KABPOA position type that matches _part, or leaves it
    ''' empty.
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String, ByRef _nep As String)

        ' The reset guarantees that an unknown position type returns an empty flag, which the
        ' caller treats as an ordinary item.
        _nep = "" 'nep/text-Flag
        '--- Positionsarten lesen ---
        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' _part can match either the numeric NUMMER or the short code KURZ, so callers may
            ' pass either form.
            cmd.Parameters.Add("NUMMER", OdbcType.Int).Value = iBSInt(_part)
            cmd.Parameters.Add("KURZ", OdbcType.Char).Value = _part
            cmd.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmd
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

            ' Exit Sub inside the Try still runs the Finally block, so the command is disposed on
            ' this path too.
            If dtKABPOA.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim UFehler As Fehlermeldung
            Dim AktMeth As New System.Diagnostics.StackTrace
            UFehler = New Fehlermeldung(AktMeth, ex, False, "")
            ' The rethrow sends the error into the caller's catch block as well, which then also
            ' reports it and abandons the edit.
            Throw
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
        'NEP / Text Kennzeichen
        If iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) Then
            _nep = "Text"
        ElseIf iBSBool(dtKABPOA.Rows(0).Item("NEP")) Then
            _nep = "NEP"
        End If
    End Sub

    ''' <summary>
    ''' Fills dtKABPOS with the non-level KABPOS items of the project in OZ order and passes the
    ''' count on to the display.
    ''' </summary>
    Private Sub L_OZ_LESEN()

        Cursor.Current = Cursors.WaitCursor

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' OZ is compared as a character column, so only items whose OZ sorts after this fixed
            ' literal are loaded.
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
            DBZugriff.MacheCmdParameterBool(cmd, "KZ_STUFE", False)
            cmd.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmd
            dtKABPOS = New DataTable

            daKABPOS.Fill(dtKABPOS)

            If dtKABPOS.Rows.Count = 0 Then
                'noch keine Ozn vorhanden
                ASKText = ""
                ' The ASK dialog is configured through keyed entries in ASKText: the T keys hold
                ' text lines, the B keys button captions and BI the icon; empty entries are set as
                ' well.
                PutItemID(ASKText, "T0", "Keine Positionen vorhanden!")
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

                PutItemID(ASKText, "BI", "I") 'Icon "I"

                DollarStatus = 0
                ASK()
                ' Without items the form closes right after the message is confirmed.
                Me.Close()
                Exit Sub

            End If

            HITS = dtKABPOS.Rows.Count

            ANZ_OZ.Value = HITS

            ' The hit count is passed to L_PB_ANZ together with the mode "EIN".
            L_PB_ANZ("EIN", HITS)

        Catch ex As Exception
            Dim UFehler As Fehlermeldung
            Dim AktMeth As New System.Diagnostics.StackTrace
            UFehler = New Fehlermeldung(AktMeth, ex, False, "")
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try


    End Sub


End Class
