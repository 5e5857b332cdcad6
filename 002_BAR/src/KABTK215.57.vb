' Deletes entries of the current position (LEPO) on this form and drives keyboard navigation in
' the TLEIN grid. The toolbar delete takes its item from TLEKT or TLEIN, depending on
' ErfassungsArt. It fills ASKText with PutItemID, shows it with ASK, and reads the chosen button
' from DollarStatus. In mode "E" it deletes database rows, first from KABEKT and then from KABTL,
' over the shared connection cnnPGMKAIBS, and then calls L_NR and L_ANZ_OZ. In the other mode it
' blanks TLEIN cells and ends with L_SPEICHERN_TL, L_ANZ_TL and L_AUF_MIT, the same sequence the
' right-click bulk delete uses.
Option Strict Off
Option Explicit On
Imports CYLARIA.ENTW.iBS.iMVC
Imports CYLARIA.ENTW.iBS
Imports GL

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports System.Security.Cryptography
Imports System.Data.Odbc

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Toolbar delete for one item or for all items of LEPO. ASKText and DollarStatus are form
    ''' state shared with ASK, so each dialog rebuilds ASKText from empty and resets DollarStatus
    ''' before showing it.
    ''' </summary>
    Private Sub tsb_LOE_TL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_LOE_TL.Click
        Dim KABEZ As String = ""
        Dim KANR As Integer = 0
        Dim cmdDBWrite As OdbcCommand

        '*** Typ
        If ErfassungsArt = "E" Then
            ' In entry type "E" the item comes from TLEKT keyed by TNR, otherwise from TLEIN keyed
            ' by NR_. Without an active row in the chosen grid the handler returns at once.
            ' KABEZ is only the prompt text; KANR is the number the single delete uses.
            If TLEKT.ActiveRow Is Nothing Then Exit Sub
            ' Example: TNR 12 and BEZ "Mauer" give the prompt text "12 | Mauer".
            KABEZ = TLEKT.ActiveRow.Cells("TNR").Value & " | " & TLEKT.ActiveRow.Cells("BEZ").Value
            ' iBSInt converts the cell value to the integer that is bound to the TL or NR column
            ' in the single delete.
            KANR = iBSInt(TLEKT.ActiveRow.Cells("TNR").Value)
        Else
            If TLEIN.ActiveRow Is Nothing Then Exit Sub
            KABEZ = TLEIN.ActiveRow.Cells("NR_").Value & " | " & TLEIN.ActiveRow.Cells("BEZ").Value
            KANR = iBSInt(TLEIN.ActiveRow.Cells("NR_").Value)
        End If
        '*** Typ

        If F8.Enabled = False Then
            ' A disabled F8 is treated as missing write permission. The user only gets an OK
            ' message, and control jumps to UEBERGANGALT, past every delete and every grid change.
            ASKText = ""
            PutItemID(ASKText, "T0", "Kein Löschen möglich, da der Benutzer nur 'Leserechte' hat!")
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
            PutItemID(ASKText, "BI", "?")
            ' Resetting to 0 makes sure the value checked after ASK comes from this dialog and not
            ' from an earlier one.
            DollarStatus = 0
            ASK()

            GoTo UEBERGANGALT
        End If

        ' Three buttons, Abbruch, OK and "Alle Teilleistungen Löschen". The code below treats
        ' status 1 as return without change, 2 as delete of the shown item and 3 as delete of
        ' every item under LEPO.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll die aktuelle Teilleistung:")
        PutItemID(ASKText, "T1", "'" & KABEZ & "'")
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbruch")
        PutItemID(ASKText, "B1", "OK")
        PutItemID(ASKText, "B2", "Alle Teilleistungen Löschen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' Status 1 leaves the handler before any database or grid change.
        If DollarStatus = 1 Then Exit Sub

        If DollarStatus = 2 Then
            '*** TL aus Tabelle KABTK mit LÖSCHEN
            If ErfassungsArt = "E" Then
                '*** erst Einsatzliste ...
                cmdDBWrite = New Odbc.OdbcCommand()
                ' Using disposes the command at the end of the block, whether the delete succeeds
                ' or the exception is caught.
                Using cmdDBWrite
                    Try
                        With cmdDBWrite
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            ' ODBC binds "?" markers by position, not by parameter name. The four
                            ' values are taken in the order added, so KANR fills TL even though
                            ' its parameter is named FIRMA.
                            .CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", OdbcType.Char).Value = LEPO
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = KANR
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        ' Returning here on failure skips the KABTL delete and the recount, so
                        ' KABTL is only touched after the KABEKT delete went through.
                        Exit Sub

                    End Try
                End Using


                '*** ... dann Bestellliste 
                cmdDBWrite = New Odbc.OdbcCommand()
                Using cmdDBWrite
                    Try
                        With cmdDBWrite
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            ' The same positional binding applies: the fourth value, KANR, fills
                            ' NR.
                            .CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", OdbcType.Char).Value = LEPO
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = KANR
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        ' This catch does not return, so L_NR and L_ANZ_OZ still run after a
                        ' failed KABTL delete.
                        MsgBox(ex.Message, MsgBoxStyle.Critical)

                    End Try
                End Using
                '** Anzahl
                L_NR(LEPO)
                ' L_NR and L_ANZ_OZ are called with LEPO, the same OZ key the deletes used, after
                ' both statements.
                L_ANZ_OZ(LEPO)
            Else
                '*** Typ
                TLEIN.ActiveRow.Cells("SNR").Value = ""
                ' Outside mode "E" nothing is deleted in the database here. The 14 columns SNR
                ' through RAL of the active row are set to empty strings, and the row itself stays
                ' in the grid.
                TLEIN.ActiveRow.Cells("BEZ").Value = ""
                TLEIN.ActiveRow.Cells("ME_").Value = ""
                TLEIN.ActiveRow.Cells("KA1").Value = ""
                TLEIN.ActiveRow.Cells("KA2").Value = ""
                TLEIN.ActiveRow.Cells("KA3").Value = ""
                TLEIN.ActiveRow.Cells("KA4").Value = ""
                TLEIN.ActiveRow.Cells("KA5").Value = ""
                TLEIN.ActiveRow.Cells("KA6").Value = ""
                TLEIN.ActiveRow.Cells("KA7").Value = ""
                TLEIN.ActiveRow.Cells("KA8").Value = ""
                TLEIN.ActiveRow.Cells("KA9").Value = ""
                TLEIN.ActiveRow.Cells("RAF").Value = ""
                TLEIN.ActiveRow.Cells("RAL").Value = ""
                '*** Typ

                '*** Typ
                L_SPEICHERN_TL()
                ' L_SPEICHERN_TL, L_ANZ_TL and L_AUF_MIT run in this order, matching the end of
                ' the right-click delete.
                L_ANZ_TL(LEPO)
                L_AUF_MIT()
                '*** Typ
            End If

        ElseIf DollarStatus = 3 Then
            '*** TL aus Tabelle KABTK mit LÖSCHEN
            If ErfassungsArt = "E" Then
                '*** erst Einsatzliste ...
                cmdDBWrite = New Odbc.OdbcCommand()
                Using cmdDBWrite
                    Try
                        With cmdDBWrite
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            ' Without the TL condition, every KABEKT row of this firm, project and
                            ' LEPO is removed. Only three parameters are bound, matching the three
                            ' markers.
                            .CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", OdbcType.Char).Value = LEPO
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        ' As in the single delete, a failure here returns before KABTL is touched.
                        Exit Sub

                    End Try
                End Using

                '*** ... dann Bestellliste 
                cmdDBWrite = New Odbc.OdbcCommand()
                Using cmdDBWrite
                    Try
                        With cmdDBWrite
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            ' Removes every KABTL row for the same firm, project and LEPO.
                            .CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", OdbcType.Char).Value = LEPO
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)

                    End Try
                End Using
                '** Anzahl
                L_NR(LEPO)
                L_ANZ_OZ(LEPO)
            Else
                '*** Typ
                L_TLINI()

                '*** Typ
                L_SPEICHERN_TL()
                ' In the non-"E" delete-all, L_TLINI runs instead of blanking cells one by one,
                ' followed by the same three closing calls as the single delete.
                L_ANZ_TL(LEPO)
                L_AUF_MIT()
                '*** Typ
            End If
        End If

' Jump target for the read-only path, so that path ends without any further step.
UEBERGANGALT:
    End Sub

    ''' <summary>
    ''' A right click on TLEIN blanks every selected row after a confirmation. It acts on TLEIN
    ''' regardless of ErfassungsArt.
    ''' </summary>
    Private Sub TLEIN_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TLEIN.MouseDown
        Select Case e.Button
            Case System.Windows.Forms.MouseButtons.Right
                Dim Anzahl As Integer = 0

                ' Counts the selected rows, both for the early exit and for the prompt text.
                For Each myrow As UltraGridRow In TLEIN.Rows
                    If myrow.Selected Then
                        Anzahl = Anzahl + 1
                    End If
                Next

                ' With no selected rows, a right click does nothing and shows no dialog.
                If Anzahl = 0 Then
                    Exit Select
                End If

                ' Unlike the toolbar delete, a disabled F8 here gives no message; the click is
                ' simply ignored.
                If F8.Enabled = True Then
                    ASKText = ""
                    ' Example: three selected rows give "Soll(en) die '3' Teilleistung(en)
                    ' gelöscht werden?".
                    PutItemID(ASKText, "T0", "Soll(en) die '" & Anzahl & "' Teilleistung(en) gelöscht werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Abbruch")
                    PutItemID(ASKText, "B1", "OK")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()

                    ' Status 1 (Abbruch) leaves the Select before any row is changed.
                    If DollarStatus = 1 Then Exit Select

                    ' Selected rows are emptied column by column in SNR through RAL. Rows are not
                    ' removed, and unselected rows keep their values.
                    For Each myrow As UltraGridRow In TLEIN.Rows
                        If myrow.Selected Then
                            myrow.Cells("SNR").Value = ""
                            myrow.Cells("BEZ").Value = ""
                            myrow.Cells("ME_").Value = ""
                            myrow.Cells("KA1").Value = ""
                            myrow.Cells("KA2").Value = ""
                            myrow.Cells("KA3").Value = ""
                            myrow.Cells("KA4").Value = ""
                            myrow.Cells("KA5").Value = ""
                            myrow.Cells("KA6").Value = ""
                            myrow.Cells("KA7").Value = ""
                            myrow.Cells("KA8").Value = ""
                            myrow.Cells("KA9").Value = ""
                            myrow.Cells("RAF").Value = ""
                            myrow.Cells("RAL").Value = ""
                        End If
                    Next

                    ' The save, count and L_AUF_MIT calls run once after all rows are blanked, not
                    ' once per row.
                    L_SPEICHERN_TL()
                    L_ANZ_TL(LEPO)
                    L_AUF_MIT()
                End If

        End Select
    End Sub


    ''' <summary>
    ''' Moves between TLEIN cells and keeps each target cell in edit mode. Keys whose branch leaves
    ''' e.Handled false are left to the grid's own handling.
    ''' </summary>
    Private Sub TLEIN_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TLEIN.KeyDown
        '***** ESC
        '***** BildAuf
        '***** BildAb
        '***** F2

        '***** Pfeil-Links
        '***** Pfeil-Hoch
        '***** Pfeil-Rechts
        '***** Pfeil-Runter

        '***** TAB

        Try
            ' Without an active cell, reading Column throws, and the catch returns. This check
            ' therefore also protects the ActiveCell accesses further down.
            If TLEIN.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        Finally

        End Try

        ' Shift+Tab moves to the previous cell. It is checked before the Select because the Tab
        ' case below ignores modifiers.
        If e.KeyCode = Keys.Tab AndAlso e.Modifiers = Keys.Shift Then
            ' KeineEvents is cleared both before and after the moves, so it is false when this
            ' branch ends.
            KeineEvents = False
            TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
            TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            KeineEvents = False
            e.Handled = True
            Exit Sub
        End If

        Select Case e.KeyValue

            ' Delete is explicitly passed on to the grid.
            Case Keys.Delete
                e.Handled = False

            Case Keys.Up
                ' In column ME_, Up only moves the cell when tsm_PFTA is checked. Without it the
                ' key is left to the grid, and every other column always moves back one cell.
                If tsm_PFTA.Checked = True And TLEIN.ActiveCell.Column.Key = "ME_" Then
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                ElseIf TLEIN.ActiveCell.Column.Key = "ME_" Then
                Else
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If

            Case Keys.Down
                ' Down follows the same ME_ and tsm_PFTA rule as Up.
                If tsm_PFTA.Checked = True And TLEIN.ActiveCell.Column.Key = "ME_" Then
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                ElseIf TLEIN.ActiveCell.Column.Key = "ME_" Then
                Else
                    Select Case TLEIN.ActiveCell.Column.Key

                        ' A filled SNR cell makes Down leave the grid. KeineEvents is set to true,
                        ' and focus goes to the first checked choice in the order CB_MA, CB_GE,
                        ' CB_LO, CB_TL. If none is checked, focus stays where it is.
                        Case "SNR"
                            If (TLEIN.ActiveRow.Cells("SNR").Text <> "") Then
                                KeineEvents = True

                                If CB_MA.Checked Then
                                    MAANZ.Focus()
                                ElseIf CB_GE.Checked Then
                                    GEANZ.Focus()
                                ElseIf CB_LO.Checked Then
                                    LOANZ.Focus()
                                ElseIf CB_TL.Checked Then
                                    TLANZ.Focus()
                                Else
                                End If

                                ' The key is consumed here without moving the grid to the next
                                ' cell.
                                e.Handled = True
                                Exit Sub
                            End If

                    End Select

                    ' An empty SNR or any other column moves to the next cell in edit mode.
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                    TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                End If

            ' Right and Left have empty branches, so e.Handled keeps its incoming value.
            Case Keys.Right

            Case Keys.Left

            ' Page Down activates the first row in the page, moves to its SNR cell and enters edit
            ' mode.
            Case Keys.Next
                TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInPage, False, False)
                TLEIN.ActiveRow.Cells("SNR").Activated = True
                TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
                ' L_AUF_MIT is called for Page Down only; Page Up does not call it.
                L_AUF_MIT()

            Case Keys.Prior
                ' Page Up activates the last row in the page at SNR.
                TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInPage, False, False)
                TLEIN.ActiveRow.Cells("SNR").Activated = True
                TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                e.Handled = True

            ' Tab and Return both move to the next cell with KeineEvents cleared before and after
            ' the move.
            Case Keys.Tab
                KeineEvents = False
                TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                KeineEvents = False
                e.Handled = True

            Case Keys.Return
                KeineEvents = False
                TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, True, True)
                TLEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                KeineEvents = False
                e.Handled = True

            ' Escape hands over to L_ENDE and consumes the key.
            Case Keys.Escape
                L_ENDE()
                e.Handled = True

            ' End has an empty branch.
            Case Keys.End

            ' F2 moves focus to the F2 button and clicks it without setting e.Handled.
            Case Keys.F2
                F2.Focus()
                F2.PerformClick()

        End Select

    End Sub
End Class
