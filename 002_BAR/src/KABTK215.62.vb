' Handles edits and right-clicks in the TLEKT grid of partial services for the current position
' LEPO. When a cell leaves edit mode, the handler branches on the column. A changed TNR can be
' copied to a new number after a prompt, and an SNR entry is looked up. BEZ and ME_ texts are
' stored in the tlekt_*_neu fields. RAF and RAL formulas are normalised, evaluated into the FAK or
' LEI factor, and then the row is recalculated. A right-click deletes the selected rows from the
' KABEKT and KABTL tables after a confirmation, then redisplays the position; prompts work through
' the shared ASKText buffer and the DollarStatus result.
Imports System.Data.Odbc
Imports iB2 = iBSWindowsControls2
Imports System.Text
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports iBSdll = GL.GLModule

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub TLEKT_AfterExitEditMode(ByVal sender As Object, ByVal e As EventArgs) _
        Handles TLEKT.AfterExitEditMode
        ' A missing active cell throws here and the handler simply returns. Comparing the key with
        ' Nothing also treats an empty key as no column.
        Try
            '#######################################################
            If TLEKT.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        Finally

        End Try

        ' Declared outside the Select so the SNR branch can read it after its own Try block.
        Dim SNR As String = ""
        '#######################################################

        Dim sspname As String = ""
        ' WirkBereich einer Leistung(====> neue TL )
        Select Case TLEKT.ActiveCell.Column.Key
            Case "TNR"
                ' tlekt_tnr_neu is compared against tlekt_tnr_akt, which holds the number before
                ' the edit. A blank or non-numeric entry that converts to 0 falls back to the
                ' current number, so no copy is offered.
                tlekt_tnr_neu = iBSdll.iBSInt(TLEKT.ActiveCell.Value)
                If tlekt_tnr_neu = 0 Then
                    tlekt_tnr_neu = tlekt_tnr_akt
                End If
                ' The prompt only appears for a real renumbering between two non-zero numbers. For
                ' example, changing 3 to 7 asks whether part 3 should be copied to 7.
                If tlekt_tnr_akt <> tlekt_tnr_neu And tlekt_tnr_akt <> 0 And tlekt_tnr_neu <> 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die Teilleistung mit der Nummer:")
                    PutItemID(ASKText, "T1", "'" & tlekt_tnr_akt & "'")
                    PutItemID(ASKText, "T2", "in die neue Teilleistung:")
                    PutItemID(ASKText, "T3", "'" & tlekt_tnr_neu & "'")
                    PutItemID(ASKText, "T4", "umkopiert werden?")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Nein")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    ' DollarStatus is reset before each ASK so the value read afterwards comes
                    ' only from this dialog.
                    DollarStatus = 0
                    ASK()
                    ' On result 1, L_TLEKT_UM runs and reports through the same DollarStatus. Only
                    ' a zero status leads to redisplaying the position with the new number.
                    If DollarStatus = 1 Then
                        L_TLEKT_UM()
                        If DollarStatus = 0 Then
                            L_ANZ_EKTTL(LEPO, tlekt_tnr_neu)
                        Else
                            ' If L_TLEKT_UM left a non-zero status, the grid cell is put back to
                            ' the old number so the grid matches what is stored.
                            TLEKT.ActiveRow.Cells("TNR").Value = tlekt_tnr_akt
                        End If
                    End If
                End If
            Case "SNR"
                Try
                    ' Reading a Nothing cell value, or a value that cannot convert to String, ends
                    ' the handler without a lookup.
                    SNR = TLEKT.ActiveRow.Cells("SNR").Value
                    If SNR = Nothing Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try
                ' The lookup is skipped when the number equals SnrOrg_TL and the row already has a
                ' description, so an unchanged entry keeps its edited text.
                If SNR = SnrOrg_TL And iBSdll.iBSStr(TLEKT.ActiveRow.Cells("BEZ").Value).Trim <> "" Then
                    Exit Sub
                End If
                L_HOLE_TL(SNR)
            Case "BEZ"
                tlekt_bez_neu = iBSdll.iBSStr(TLEKT.ActiveCell.Value).Trim
            Case "ME_"
                tlekt_me__neu = iBSdll.iBSStr(TLEKT.ActiveCell.Value).Trim
            Case "RAF"
                ' RAF holds a formula, optionally followed by a space and a trailing text. Its
                ' evaluated value becomes the row's FAK factor.
                sspname = iBSdll.iBSStr(TLEKT.ActiveCell.Value)
                If sspname <> "" Then
                    Dim str As StringBuilder
                    ' Decimal commas without a leading digit get a zero so the evaluator sees a
                    ' full number. For example, ",5*2" becomes "0,5*2". The Substring call is only
                    ' reached for a non-empty string.
                    If sspname.Substring(0, 1) = "," Then
                        sspname = "0" & sspname
                    End If
                    str = New StringBuilder
                    str.Append(sspname)
                    ' The same zero padding is applied after every operator and parenthesis. For
                    ' example, "2*,5+(,25)" becomes "2*0,5+(0,25)".
                    str.Replace("+,", "+0,")
                    str.Replace("-,", "-0,")
                    str.Replace("*,", "*0,")
                    str.Replace("/,", "/0,")
                    str.Replace(":,", ":0,")
                    str.Replace("(,", "(0,")
                    str.Replace("),", ")0,")
                    sspname = str.ToString
                End If
                ' The normalised text is split once here and kept aside, because ies(0) is
                ' shortened further down and later needs its original first token back.
                Dim sspnameParts() As String = sspname.Split(" ")
                Dim res As String = ""
                Dim SaveTeileGLE As Decimal = 1
                ' FOVAR is given the position, its OZ number and description, and the formula. It
                ' reports back through DollarStatus, so the checks below must follow it directly.
                Call KAS210.FOVAR(LEPO, OZ_DROZ.Value & " " & OZ_BEZ.Value, sspname, "")
                ' Status -2 shows the message about more than 10 variables, clears the formula
                ' cell and leaves the factor and recalculation untouched.
                If DollarStatus = -2 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben mehr als '10' Variable eingegeben!")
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
                    TLEKT.ActiveCell.Value = ""
                    Exit Sub
                End If

                ' Status -9 also clears the cell and exits, but without any message.
                If DollarStatus = -9 Then
                    TLEKT.ActiveCell.Value = ""
                    Exit Sub
                End If

                rechner1 = New rechnen

                ' An empty formula sets the factor to 1, so the row still recalculates with a
                ' neutral multiplier.
                If sspname = "" Then
                    TLEKT.ActiveRow.Cells("FAK").Value = 1
                Else
                    Dim ies() As String = sspname.Split(" ")
                    Dim Teile As Integer
                    Dim sspnameArry() As String

                    Try
                        ' Only the first space-separated token is evaluated. A result already
                        ' written after "=" is cut off, so "3*2=6" evaluates "3*2".
                        Teile = ies(0).IndexOf("=")

                        If Teile > 0 Then
                            sspnameArry = ies(0).Split("=")
                            ies(0) = sspnameArry(0)
                        End If
                        ' The result is rounded to 4 places with halves away from zero. For
                        ' example, 1.23455 becomes 1.2346 and -1.23455 becomes -1.2346.
                        SaveTeileGLE = System.Math.Round(rechner1.Eval(ies(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)

                        ' The untrimmed first token, including any "=..." part, is passed to
                        ' L_ANZ_YY together with the computed value. L_ANZ_YY may return a
                        ' rewritten formula in res.
                        ies(0) = sspnameParts(0)
                        L_ANZ_YY(ies(0), SaveTeileGLE, res)

                        ' With no rewrite, the normalised input is written back, so padded zeros
                        ' such as "0,5" appear in the cell.
                        If res = "" Then
                            TLEKT.ActiveRow.Cells("RAF").Value = sspname
                        Else
                            Try
                                ' A rewrite is joined with the text that followed the first space.
                                ' With a single token, ies(1) is out of range and only res is
                                ' written. Anything after a second space is not carried over.
                                TLEKT.ActiveRow.Cells("RAF").Value = res & " " & ies(1)
                            Catch ex As Exception
                                TLEKT.ActiveRow.Cells("RAF").Value = res
                            End Try

                        End If
                        TLEKT.ActiveRow.Cells("FAK").Value = SaveTeileGLE
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler bei der nummerischen Eingabe")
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
                        TLEKT.ActiveRow.Cells("FAK").Value = 1
                        Exit Sub
                    End Try
                End If
                ' The row is recalculated for its TNR only after FAK is set. The stored RAF text
                ' is then read from the active cell, which still holds the RAF cell after any
                ' rewrite.
                L_RECHNEN_TLEKT(iBSdll.iBSInt(TLEKT.ActiveRow.Cells("TNR").Value))
                tlekt_raf_neu = iBSdll.iBSStr(TLEKT.ActiveCell.Value).Trim
                PVANZ.Hide()

            Case "RAL"
                ' RAL follows the RAF steps exactly, but the evaluated value goes into the LEI
                ' column instead of FAK.
                sspname = iBSdll.iBSStr(TLEKT.ActiveCell.Value)
                If sspname <> "" Then
                    Dim str As StringBuilder
                    If sspname.Substring(0, 1) = "," Then
                        sspname = "0" & sspname
                    End If
                    str = New StringBuilder
                    str.Append(sspname)
                    str.Replace("+,", "+0,")
                    str.Replace("-,", "-0,")
                    str.Replace("*,", "*0,")
                    str.Replace("/,", "/0,")
                    str.Replace(":,", ":0,")
                    str.Replace("(,", "(0,")
                    str.Replace("),", ")0,")
                    sspname = str.ToString
                End If
                Dim sspnameParts() As String = sspname.Split(" ")
                Dim res As String = ""
                Dim SaveTeileGLE As Decimal = 1
                Call KAS210.FOVAR(LEPO, OZ_DROZ.Value & " " & OZ_BEZ.Value, sspname, "")
                If DollarStatus = -2 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben mehr als '10' Variable eingegeben!")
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
                    TLEKT.ActiveCell.Value = ""
                    Exit Sub
                End If

                ' As with RAF, status -9 clears the formula cell and exits silently.
                If DollarStatus = -9 Then
                    TLEKT.ActiveCell.Value = ""
                    Exit Sub
                End If

                rechner1 = New rechnen

                If sspname = "" Then
                    TLEKT.ActiveRow.Cells("LEI").Value = 1
                Else
                    Dim ies() As String = sspname.Split(" ")
                    Dim Teile As Integer
                    Dim sspnameArry() As String

                    Try
                        Teile = ies(0).IndexOf("=")

                        If Teile > 0 Then
                            sspnameArry = ies(0).Split("=")
                            ies(0) = sspnameArry(0)
                        End If

                        ' The same 4-place rounding away from zero applies to the LEI value.
                        SaveTeileGLE = System.Math.Round(rechner1.Eval(ies(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)

                        ies(0) = sspnameParts(0)
                        L_ANZ_YY(ies(0), SaveTeileGLE, res)

                        If res = "" Then
                            TLEKT.ActiveRow.Cells("RAL").Value = sspname
                        Else
                            Try
                                TLEKT.ActiveRow.Cells("RAL").Value = res & " " & ies(1)
                            Catch ex As Exception
                                TLEKT.ActiveRow.Cells("RAL").Value = res
                            End Try

                        End If
                        TLEKT.ActiveRow.Cells("LEI").Value = SaveTeileGLE
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler bei der nummerischen Eingabe")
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
                        ' On an evaluation error, LEI falls back to 1 and the recalculation is
                        ' skipped.
                        TLEKT.ActiveRow.Cells("LEI").Value = 1
                        Exit Sub
                    End Try
                End If
                ' The stored RAL text is read after recalculation from the active cell, which
                ' holds the RAL cell at this point.
                L_RECHNEN_TLEKT(iBSdll.iBSInt(TLEKT.ActiveRow.Cells("TNR").Value))
                tlekt_ral_neu = iBSdll.iBSStr(TLEKT.ActiveCell.Value).Trim
                PVANZ.Hide()
        End Select
    End Sub

    Private Sub TLEKT_MouseDown(sender As Object, e As MouseEventArgs) _
        Handles TLEKT.MouseDown

        ' The left button has no action. Deleting is tied only to the right button.
        Select Case e.Button
            Case MouseButtons.Left

            Case MouseButtons.Right

                ' The count of selected rows is used both to skip the dialog when nothing is
                ' selected and to show the number in the question.
                Dim sp_Mark As Integer = 0
                For Each row2_sp As UltraGridRow In TLEKT.Rows
                    If row2_sp.Selected Then
                        sp_Mark += 1
                    End If
                Next
                If sp_Mark = 0 Then
                    Exit Sub
                End If

                ' Soll die Teilleistung oder sollen die Teilleistungen gelöscht werden
                If F8.Enabled Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll(en) die '" & sp_Mark & "' Teilleistung(en) gelöscht werden?")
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
                    ' Here result 1 ends without deleting. Any other result deletes every selected
                    ' row.
                    If DollarStatus = 1 Then
                        Exit Sub
                    Else
                        For Each row2 As UltraGridRow In TLEKT.Rows
                            If row2.Selected Then
                                ' Each selected row gets its own commands. ODBC "?" placeholders
                                ' are bound by position, so the parameters must be added in the
                                ' order FIRMA, PROJEKT, OZ, TL.
                                Using KAB210_sp As New Odbc.OdbcCommand
                                    Try
                                        With KAB210_sp
                                            .Connection = cnnPGMKAIBS
                                            .Parameters.Clear()
                                            .CommandText = "DELETE FROM KABEKT " _
                                                & "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
                                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                            .Parameters.Add("OZ", OdbcType.Char).Value = LEPO
                                            .Parameters.Add("TL", OdbcType.Int).Value = iBSInt(row2.Cells("TNR").Value)
                                            .CommandType = CommandType.Text
                                            .ExecuteNonQuery()
                                        End With
                                    Catch ex As Exception
                                    End Try
                                End Using
                                Using KAB210_sp As New Odbc.OdbcCommand
                                    Try
                                        With KAB210_sp
                                            .Connection = cnnPGMKAIBS
                                            .Parameters.Clear()
                                            ' The second delete removes the matching KABTL record,
                                            ' keyed on NR with the same TNR value used for TL in
                                            ' KABEKT.
                                            .CommandText = "DELETE FROM KABTL " _
                                                & "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                            .Parameters.Add("OZ", OdbcType.Char).Value = LEPO
                                            .Parameters.Add("NR", OdbcType.Int).Value = iBSInt(row2.Cells("TNR").Value)
                                            .CommandType = CommandType.Text
                                            .ExecuteNonQuery()
                                        End With
                                    Catch ex As Exception
                                    End Try
                                End Using

                            End If
                        Next
                        ' The position is redisplayed once after all deletes, so the grid is
                        ' rebuilt from what remains in the tables.
                        L_ANZ_OZ(LEPO)
                    End If
                End If
        End Select
    End Sub

End Class
