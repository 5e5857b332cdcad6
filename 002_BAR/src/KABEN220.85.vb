' Recalculates after a cell of the TLEIN grid leaves edit mode, acting only on the RAF and RAL
' columns of row 0. The typed text is normalised to comma decimals. Unless tsm_VNP is checked, it
' is passed to KAS210.FOVAR, whose outcome is read back from the shared DollarStatus. The first
' space-separated piece is then evaluated with a new rechnen into tl_fak (RAF) or tl_lei (RAL),
' and L_RECHNEN runs afterwards. Every message box is built by filling ASKText through PutItemID,
' resetting DollarStatus to 0 and then calling ASK.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Shared
Imports System.Math
Imports System.Data.SqlClient

Imports System.Text
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABEN220
    Inherits iBSForm


    Private Sub TLEIN_AfterExitEditMode(sender As Object, e As EventArgs) Handles TLEIN.AfterExitEditMode
        ' When KeineEvents is set, the handler does nothing at all.
        If KeineEvents Then Exit Sub
        Dim InpString As String

        Dim TempString As String
        ' Reading ActiveCell.Column throws when no cell is active, so the catch turns that case
        ' into an early exit.
        Try
            If TLEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try

        Select Case TLEIN.ActiveCell.Column.Key

            ' SNR, BEZ and ME_ have empty branches, so leaving those cells triggers no
            ' recalculation.
            Case "SNR"

            Case "BEZ"

            Case "ME_"
            Case "RAF"
                Dim RNG As Decimal = 0
                iBS_SetStatusText("")
                ' Dots become commas, so "1.5" and "1,5" are both read as one and a half.
                InpString = iBSStr(TLEIN.Rows(0).Cells("RAF").Text).Trim.Replace(".", ",")
                If Not InpString = "" Then
                    ' A bare leading decimal gets a zero, e.g. ",5" becomes "0,5".
                    If InpString.Substring(0, 1) = "," Then InpString = "0" & InpString
                    Dim sText As System.Text.StringBuilder = New System.Text.StringBuilder()
                    sText.Append(InpString)
                    ' Each operator or parenthesis directly followed by a comma gets a zero
                    ' inserted, e.g. "2*,5" becomes "2*0,5".
                    sText.Replace("+,", "+0,")
                    sText.Replace("-,", "-0,")
                    sText.Replace("*,", "*0,")
                    sText.Replace("/,", "/0,")
                    sText.Replace(":,", ":0,")
                    sText.Replace("(,", "(0,")
                    sText.Replace("),", ")0,")
                    InpString = sText.ToString
                End If
                Dim t_strings() As String
                ' Only element 0 is the expression; any text after the first space is kept and
                ' re-attached to the cell later.
                t_strings = InpString.Split(CChar(" "))
                Dim Erg As String = ""
                ' FOVAR runs only when tsm_VNP is unchecked. A DollarStatus of -2 shows the
                ' too-many-variables message, and -9 exits silently. Both clear the cell and skip
                ' L_RECHNEN.
                If Not tsm_VNP.Checked Then
                    KAS210.FOVAR(OZAktuell, iBSStr(dtKABPO1.Rows(0)("TEXT")).Trim, InpString, "")
                    If DollarStatus = -2 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie haben mehr als '10' Variable eingegeben!") : PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "")
                        PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "F")
                        DollarStatus = 0
                        ASK()
                        TLEIN.Rows(0).Cells("RAF").Value = ""
                        Exit Sub
                    ElseIf DollarStatus = -9 Then
                        TLEIN.Rows(0).Cells("RAF").Value = ""
                        Exit Sub
                    End If
                End If

                ' Each evaluation uses a fresh rechnen instance.
                rechner1 = New rechnen
                If InpString = "" Then
                    ' Empty input yields a neutral factor of 1, and L_RECHNEN still runs.
                    tl_fak = 1
                Else
                    Dim StrSplit() As String
                    StrSplit = InpString.Split(CChar(" "))
                    Try

                        Dim MyVarSplit() As String
                        Dim MyGLS As Integer
                        ' Only an "=" after the first character cuts the expression, keeping the
                        ' part before it, e.g. "2*3=6" is evaluated as "2*3". A leading "=" leaves
                        ' the text whole.
                        MyGLS = CInt(StrSplit(0).IndexOf("="))
                        If MyGLS > 0 Then
                            MyVarSplit = StrSplit(0).Split(CChar("="))
                            StrSplit(0) = CStr(MyVarSplit(0))
                            t_strings(0) = CStr(MyVarSplit(0))
                        End If
                        ' The result is rounded to four decimals with midpoint away from zero,
                        ' e.g. 0,12345 becomes 0,1235 and -0,12345 becomes -0,1235.
                        tl_fak = Math.Round(rechner1.Eval(StrSplit(0), GRADEINGABEN), 4, System.MidpointRounding.AwayFromZero)
                        StrSplit(0) = t_strings(0)

                        ' L_ANZ_YY receives the expression text and its value and may fill Erg.
                        ' When Erg stays empty, the cell shows the normalised input unchanged.
                        L_ANZ_YY(StrSplit(0), tl_fak, Erg)
                        If Erg = "" Then
                            TLEIN.Rows(0).Cells("RAF").Value = InpString
                        Else
                            Try
                                ' With no space in the input StrSplit(1) does not exist, and the
                                ' resulting exception falls back to showing Erg alone.
                                TLEIN.Rows(0).Cells("RAF").Value = Erg & " " & StrSplit(1)
                            Catch ex As Exception
                                TLEIN.Rows(0).Cells("RAF").Value = Erg
                            End Try
                        End If
                    Catch ex As Exception
                        ' Any failure in stripping, evaluating or formatting lands here. The
                        ' expression goes into line T3 of the message, and the handler returns
                        ' before L_RECHNEN, so tl_fak keeps its previous value.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler bei der Auswertung des Rechenansatzes!") : PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", StrSplit(0))
                        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "")
                        PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    End Try
                End If
                ' L_RECHNEN runs only after a successful evaluation or empty input.
                L_RECHNEN()
                Exit Sub

            ' RAL follows the same steps as RAF, but it stores the value in tl_lei and shows TLANZ
            ' first. Its error message puts the expression into T2 instead of T3.
            Case "RAL"
                TLANZ.Show()
                InpString = iBSStr(TLEIN.Rows(0).Cells("RAL").Text).Trim.Replace(".", ",")
                If Not InpString = "" Then
                    If InpString.Substring(0, 1) = "," Then InpString = "0" & InpString
                    Dim sText As System.Text.StringBuilder = New System.Text.StringBuilder()
                    sText.Append(InpString)
                    sText.Replace("+,", "+0,")
                    sText.Replace("-,", "-0,")
                    sText.Replace("*,", "*0,")
                    sText.Replace("/,", "/0,")
                    sText.Replace(":,", ":0,")
                    sText.Replace("(,", "(0,")
                    sText.Replace("),", ")0,")
                    InpString = sText.ToString
                End If
                Dim t_strings() As String
                t_strings = InpString.Split(CChar(" "))
                TempString = ""
                ' RNG is set here but not read in this branch.
                Dim RNG As Decimal = 1

                If Not tsm_VNP.Checked Then
                    ' The same DollarStatus codes apply as in RAF: -2 warns, -9 clears silently,
                    ' and both skip the recalculation.
                    KAS210.FOVAR(OZAktuell, iBSStr(dtKABPO1.Rows(0)("TEXT")).Trim, InpString, "")
                    If DollarStatus = -2 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie haben mehr als '10' Variable eingegeben!") : PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "")
                        PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "F")
                        DollarStatus = 0
                        ASK()
                        TLEIN.Rows(0).Cells("RAL").Value = ""
                        Exit Sub
                    ElseIf DollarStatus = -9 Then
                        TLEIN.Rows(0).Cells("RAL").Value = ""
                        Exit Sub
                    End If
                End If

                rechner1 = New rechnen
                If InpString = "" Then
                    ' Empty input yields tl_lei = 1, so recalculation proceeds with a neutral
                    ' value.
                    tl_lei = 1
                Else
                    Dim StrSplit() As String
                    StrSplit = InpString.Split(CChar(" "))
                    Try
                        Dim MyVarSplit() As String
                        Dim MyGLS As Integer
                        MyGLS = CInt(StrSplit(0).IndexOf("="))
                        If MyGLS > 0 Then
                            MyVarSplit = StrSplit(0).Split(CChar("="))
                            StrSplit(0) = CStr(MyVarSplit(0))
                            t_strings(0) = CStr(MyVarSplit(0))
                        End If
                        ' As in RAF, the value is rounded to four decimals away from zero, e.g.
                        ' 2,00005 becomes 2,0001.
                        tl_lei = Math.Round(rechner1.Eval(StrSplit(0), GRADEINGABEN), 4, System.MidpointRounding.AwayFromZero)
                        StrSplit(0) = t_strings(0)

                        L_ANZ_YY(StrSplit(0), tl_lei, TempString)
                        If TempString = "" Then
                            TLEIN.Rows(0).Cells("RAL").Value = InpString
                        Else
                            Try
                                ' The text after the first space is appended to the formatted
                                ' result. A missing second piece is caught and only TempString is
                                ' shown.
                                TLEIN.Rows(0).Cells("RAL").Value = TempString & " " & StrSplit(1)
                            Catch ex As Exception
                                TLEIN.Rows(0).Cells("RAL").Value = TempString
                            End Try
                        End If
                    Catch ex As Exception
                        ' On any evaluation error tl_lei is left unchanged and L_RECHNEN is
                        ' skipped.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler bei der Auswertung des Rechenansatzes!") : PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", StrSplit(0)) : PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "")
                        PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    End Try
                End If
                ' L_RECHNEN recalculates using the new tl_lei.
                L_RECHNEN()
        End Select
    End Sub

End Class
