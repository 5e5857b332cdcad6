' Handles keyboard navigation and row deletion for the TLEKT grid. The KeyDown handler turns Tab,
' Enter, arrow, page, Escape and F2 keys into grid actions. It clicks the F8 button when the caret
' leaves the F8_ column and calls L_SPEICHERN_TLEKT before jumping to another row. Deleting a row
' is split over two events: BeforeRowsDeleted stores the row's TNR, EP_ and STD in the fields
' tlekt_loe, tlekt_ep_ and tlekt_eh_. AfterRowsDeleted then uses those fields to delete the
' matching KABEKT and KABTL records, lower the KABPOS price and hours and the shown totals, and
' finally zero the fields again. The two delete handlers depend on that order, because the second
' does nothing while tlekt_loe is zero.
Imports VB = Microsoft.VisualBasic
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.SqlClient


Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Every branch that moves the caret sets e.Handled so the grid's own key handling does not
    ''' move it a second time; keys not listed, and End and the left/right arrows, keep Handled
    ''' false and reach the grid unchanged.
    ''' </summary>
    Private Sub TLEKT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TLEKT.KeyDown
        ' Without an active cell, ActiveCell is Nothing and reading Column throws, so the catch
        ' makes the handler do nothing instead of failing.
        Try
            If Me.TLEKT.ActiveCell.Column.Key = Nothing Then
                Return
            End If
        Catch ex As Exception
            Return
        Finally
        End Try

        ' Shift+Tab walks backwards; from the TNR column it wraps to the RAL cell of the previous
        ' row rather than stepping to a neighbouring cell.
        If e.KeyCode = Keys.Tab AndAlso e.Modifiers = Keys.Shift Then

            KeineEvents = False
            If Me.TLEKT.ActiveCell.Column.Key = "TNR" Then
                Me.TLEKT.PerformAction(UltraGridAction.PrevRow, True, True)
                Me.TLEKT.ActiveRow.Cells("RAL").Activated = True
                TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Else
                Me.TLEKT.PerformAction(UltraGridAction.PrevCellByTab, True, True)
                TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
            End If

            KeineEvents = False

            e.Handled = True
        Else
            ' KeyValue holds the numeric key code, e.g. 27 is Escape, 13 Enter, 9 Tab, 33/34 Page
            ' Up/Down, 38/40 the up/down arrows, 113 F2 and 46 Delete.
            Select Case e.KeyValue
                Case 27 'EXIT
                    ' F8_ is emptied before saving, so the saved row and the form's end routine
                    ' see no pending F8 entry.
                    TLEKT.ActiveRow.Cells("F8_").Value = ""
                    Call L_SPEICHERN_TLEKT()
                    L_ENDE()
                    e.Handled = True
                Case 40 'DOWN
                    ' Leaving the F8_ column triggers the F8 button first; the next cell is then
                    ' SNR or BEZ depending on whether the tsm_AUF_MIT_SNR menu item is checked.
                    If Me.TLEKT.ActiveCell.Column.Key = "F8_" Then
                        F8.PerformClick()
                        If Me.tsm_AUF_MIT_SNR.Checked Then
                            Me.TLEKT.ActiveRow.Cells("SNR").Activated = True
                        Else
                            Me.TLEKT.ActiveRow.Cells("BEZ").Activated = True
                        End If
                        e.Handled = True
                    Else ' natürlich DOWN
                        TLEKT.PerformAction(UltraGridAction.NextCellByTab, True, True)
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                    End If
                Case 13 'Enter
                    ' Enter and Tab from F8_ also move to the next row before choosing SNR or BEZ,
                    ' unlike the down arrow, which stays on the current row.
                    If Me.TLEKT.ActiveCell.Column.Key = "F8_" Then

                        Me.F8.PerformClick()
                        TLEKT.PerformAction(UltraGridAction.NextRow, False, False)
                        If tsm_AUF_MIT_SNR.Checked Then
                            Me.TLEKT.ActiveRow.Cells("SNR").Activated = True
                        Else
                            Me.TLEKT.ActiveRow.Cells("BEZ").Activated = True
                        End If
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                    Else
                        TLEKT.PerformAction(UltraGridAction.NextCellByTab, True, True)
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                    End If
                Case 9 'TAB
                    If Me.TLEKT.ActiveCell.Column.Key = "F8_" Then
                        Me.F8.PerformClick()
                        TLEKT.PerformAction(UltraGridAction.NextRow, False, False)
                        If tsm_AUF_MIT_SNR.Checked Then
                            Me.TLEKT.ActiveRow.Cells("SNR").Activated = True
                        Else
                            Me.TLEKT.ActiveRow.Cells("BEZ").Activated = True
                        End If
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                    Else 'TAB
                        TLEKT.PerformAction(UltraGridAction.NextCellByTab, True, True)
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                    End If
                ' Page Down saves the row and moves down one row while keeping the caret in the
                ' same kind of column (RAF, RAL, or SNR otherwise).
                Case 34 'PDNUSER
                    Me.TLEKT.ActiveRow.Cells("F8_").Value = ""
                    If Me.TLEKT.ActiveRow.Cells("RAF").Activated Then 'Dann ist er vom Bediener eigeschaltet worden
                        ' Stepping off the RAF cell ends its edit before the save, and RAF is
                        ' activated again only after the save has run.
                        TLEKT.PerformAction(UltraGridAction.NextCellByTab, False, False)
                        Call L_SPEICHERN_TLEKT()
                        TLEKT.PerformAction(UltraGridAction.NextRow, False, False)
                        Me.TLEKT.ActiveRow.Cells("RAF").Activated = True 'Erst wenn gespeichert wurde, ohne den Bediener im Bild aktiv setzen
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                    ElseIf Me.TLEKT.ActiveRow.Cells("RAL").Activated Then
                        TLEKT.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                        Call L_SPEICHERN_TLEKT()
                        TLEKT.PerformAction(UltraGridAction.NextRow, False, False)
                        Me.TLEKT.ActiveRow.Cells("RAL").Activated = True 'Erst wenn gespeichert wurde, ohne den Bediener im Bild aktiv setzen 
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                    Else
                        ' In any other column no save is made here; L_TLEKT_UP runs after the
                        ' caret has reached SNR on the next row.
                        TLEKT.PerformAction(UltraGridAction.NextRow, False, False)
                        Me.TLEKT.ActiveRow.Cells("SNR").Activated = True
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                        Call L_TLEKT_UP()
                    End If
                ' Page Up mirrors Page Down with PrevRow, including the save order for RAF and
                ' RAL.
                Case 33 'PAGE UP
                    Me.TLEKT.ActiveRow.Cells("F8_").Value = ""
                    If Me.TLEKT.ActiveRow.Cells("RAF").Activated Then 'Dann ist er vom Bediener eigeschaltet worden
                        TLEKT.PerformAction(UltraGridAction.NextCellByTab, False, False)
                        Call L_SPEICHERN_TLEKT()
                        TLEKT.PerformAction(UltraGridAction.PrevRow, False, False)
                        Me.TLEKT.ActiveRow.Cells("RAF").Activated = True 'Erst wenn gespeichert wurde, ohne den Bediener im Bild aktiv setzen 
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                    ElseIf Me.TLEKT.ActiveRow.Cells("RAL").Activated Then
                        TLEKT.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                        Call L_SPEICHERN_TLEKT()
                        TLEKT.PerformAction(UltraGridAction.PrevRow, False, False)
                        Me.TLEKT.ActiveRow.Cells("RAL").Activated = True 'Erst wenn gespeichert wurde, ohne den Bediener im Bild aktiv setzen 
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                    Else
                        TLEKT.PerformAction(UltraGridAction.PrevRow, False, False)
                        Me.TLEKT.ActiveRow.Cells("SNR").Activated = True
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                        Call L_TLEKT_UP()
                    End If
                Case 35
                Case 37 'LEFTARROW
                Case 39 'RIGHTARROW
                Case 38 'up
                    ' The up arrow from TNR saves the row and lands on RAL one row up, the same
                    ' wrap as Shift+Tab; from other columns it only steps back one cell.
                    If Me.TLEKT.ActiveCell.Column.Key = "TNR" Then
                        Me.TLEKT.ActiveRow.Cells("F8_").Value = ""
                        Call L_SPEICHERN_TLEKT()
                        TLEKT.PerformAction(UltraGridAction.PrevRow, False, False)
                        Me.TLEKT.ActiveRow.Cells("RAL").Activated = True
                        e.Handled = True
                        Call L_TLEKT_UP()
                    Else
                        TLEKT.PerformAction(UltraGridAction.PrevCellByTab, True, True)
                        TLEKT.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                    End If
                ' F2 moves focus to the F2 button before clicking it, so the grid leaves edit
                ' mode; Handled stays false.
                Case 113 'f2
                    F2.Focus()
                    F2.PerformClick()
                ' Delete is explicitly passed to the grid so its own row deletion raises
                ' BeforeRowsDeleted and AfterRowsDeleted.
                Case 46 'del
                    e.Handled = False
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Reads the values of the active row, not of e.Rows, before the grid removes it, because
    ''' AfterRowsDeleted can no longer reach the row.
    ''' </summary>
    Private Sub TLEKT_BeforeRowsDeleted(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs) Handles TLEKT.BeforeRowsDeleted
        Try
            ' TNR is the part number later matched against KABEKT.TL and KABTL.NR; EP_ and STD are
            ' the price and hours to take off the position.
            tlekt_loe = iBSInt(Me.TLEKT.ActiveRow.Cells("TNR").Value)
            tlekt_ep_ = iBSDec(Me.TLEKT.ActiveRow.Cells("EP_").Value)
            tlekt_eh_ = iBSDec(Me.TLEKT.ActiveRow.Cells("STD").Value)
        Catch ex As Exception
            ' Any read failure zeroes all three fields, and a zero tlekt_loe makes
            ' AfterRowsDeleted return at once.
            tlekt_loe = 0
            tlekt_ep_ = 0
            tlekt_eh_ = 0
        End Try
    End Sub

    ''' <summary>
    ''' Removes the deleted part from the database and subtracts its share from the position and the
    ''' form totals, using the fields filled in BeforeRowsDeleted.
    ''' </summary>
    Private Sub TLEKT_AfterRowsDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles TLEKT.AfterRowsDeleted
        Dim sqlcmd As Odbc.OdbcCommand = Nothing

        ' A zero number means nothing was captured, so no records are deleted and no totals
        ' change.
        If tlekt_loe = 0 Then Return

        sqlcmd = New OdbcCommand
        Try
            sqlcmd.Connection = cnnPGMKAIBS
            sqlcmd.Parameters.Clear()
            ' Each DELETE is limited by PR_FIRMA, PROJEKT_NR and the current position LEPO; errors
            ' are ignored so the second delete and the recalculation still run.
            sqlcmd.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
            sqlcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA ' Firma
            sqlcmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR ' Projekt-Nummer
            sqlcmd.Parameters.Add("OZ", OdbcType.Char).Value = LEPO
            sqlcmd.Parameters.Add("TL", OdbcType.Int).Value = tlekt_loe
            sqlcmd.CommandType = CommandType.Text
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception ' man sieht sowieso, das die Position nicht da ist
        Finally
            If sqlcmd IsNot Nothing Then sqlcmd.Dispose()
        End Try

        sqlcmd = New OdbcCommand
        Try
            sqlcmd.Connection = cnnPGMKAIBS
            sqlcmd.Parameters.Clear()
            sqlcmd.CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
            sqlcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA ' Firma
            sqlcmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR ' Projekt-Nummer
            sqlcmd.Parameters.Add("OZ", OdbcType.Char).Value = LEPO
            sqlcmd.Parameters.Add("NR", OdbcType.Int).Value = tlekt_loe
            sqlcmd.CommandType = CommandType.Text
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception ' man sieht sowieso, das die Position nicht da ist
        Finally
            If sqlcmd IsNot Nothing Then sqlcmd.Dispose()
        End Try

        'GESAMTPREIS ÄNDERN 
        sqlcmd = New OdbcCommand
        Try
            sqlcmd.Parameters.Clear()
            sqlcmd.Connection = cnnPGMKAIBS
            ' Loads the position's KABPOS record; if none exists, Rows(0) throws and the outer
            ' catch reports the error and returns before L_ANZ_OZ and the field reset.
            sqlcmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            sqlcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA ' Firma
            sqlcmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR ' Projekt-Nummer
            sqlcmd.Parameters.Add("OZ", OdbcType.Char).Value = LEPO
            sqlcmd.CommandType = CommandType.Text
            daKABPOS.SelectCommand = sqlcmd
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            'EP
            dtKABPOS.Rows(0)!EP_KAL = iBSDec(dtKABPOS.Rows(0)!EP_KAL) - tlekt_ep_
            dtKABPOS.Rows(0)!STD_VOR = iBSDec(dtKABPOS.Rows(0)!STD_VOR) - tlekt_eh_

            Try
                ' With NEP set on the active PART row the total is forced to 0; otherwise GP_KAL
                ' is recomputed only when no target price EP_ZIEL is set, and is left as it was
                ' when EP_ZIEL is non-zero.
                If iBSBool(Me.PART.ActiveRow.Cells("NEP").Value) Then
                    dtKABPOS.Rows(0)!GP_KAL = 0 ' NEP
                Else
                    If iBSDec(dtKABPOS.Rows(0)!EP_ZIEL) = 0 Then
                        ' Example: EP_KAL 20.80 times LV_MENGE 3 gives 62.40, rounded to two
                        ' places with halves away from zero.
                        dtKABPOS.Rows(0)!GP_KAL = Math.Round(iBSDec(dtKABPOS.Rows(0)!EP_KAL) * iBSDec(dtKABPOS.Rows(0)!LV_MENGE), 2, MidpointRounding.AwayFromZero)
                    End If
                End If
            Catch ex As Exception
                ' A failure here, such as PART having no active row, shows a one-button warning
                ' through ASK and still lets the KABPOS update below run.
                ASKText = ""
                PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & iBSStr(Me.dtKABPOS_STUFE.Rows(0)!POSART).Trim & "' nicht definiert!")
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
                ASK()
            End Try


            ' Writes the changed EP_KAL, STD_VOR and GP_KAL back through the adapter's update
            ' commands.
            daKABPOS.Update(dtKABPOS)
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        Finally
            If sqlcmd IsNot Nothing Then sqlcmd.Dispose()
        End Try

        'Prüfen, ob die OZ existiert
        If OZ_GES_B = 0 Then
            ' Die Position ist nicht vorhanden
        Else
            ' Example: tlekt_ep_ 4.20 with LV_MENGE 2.5 lowers PR_GES_B by 10.50; the hours total
            ' drops by tlekt_eh_ times LV_MENGE rounded the same way.
            PR_GES_B = PR_GES_B - Math.Round(tlekt_ep_ * iBSDec(dtKABPOS.Rows(0)!LV_MENGE), 2, MidpointRounding.AwayFromZero)
            ' The format shows at least "0.00" with group separators taken from the current
            ' culture, followed by the unit sign.
            Me.GESAMT_B.Value = PR_GES_B.ToString("###,###,###,##0.00") & " €"
            PR_GES_H = PR_GES_H - Math.Round(tlekt_eh_ * iBSDec(dtKABPOS.Rows(0)!LV_MENGE), 2, MidpointRounding.AwayFromZero)
            Me.GESAMT_H.Value = PR_GES_H.ToString("###,###,###,##0.00") & " h"
        End If

        ' Refreshes the position display for LEPO, and the fields are then zeroed so a later
        ' delete without captured values does nothing.
        Call L_ANZ_OZ(LEPO)
        tlekt_loe = 0
        tlekt_ep_ = 0
        tlekt_eh_ = 0
    End Sub

    Private Sub TLEKT_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TLEKT.Leave
    End Sub

End Class
