' Reformats a grid cell after the user leaves edit mode and recalculates two totals from it. The
' KA1 to KA9 cells in row 0 of EK215 are the inputs, and EP_ and STD in row 0 of TLEIN are the
' outputs. Only the edited cell is reformatted, but all nine cells are read again on every exit.
' The totals rely on the class fields k1_mlb, k2_bfa to k9_bfa, tl_fak and tl_lei already holding
' their values.
Imports GL

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub EK215_AfterExitEditMode(sender As Object, e As EventArgs) Handles EK215.AfterExitEditMode
        ' DollarStatus is reset on every exit from edit mode, before any formatting or
        ' recalculation takes place.
        DollarStatus = 0

        ' Only the cell just edited is reformatted, and the other cells keep their current text. A
        ' zero becomes an empty cell, so unused inputs show nothing rather than 0.
        Select Case EK215.ActiveCell.Column.Key
            Case "KA1"
                If iBSDec(EK215.Rows(0).Cells("KA1").Value) = 0 Then
                    EK215.Rows(0).Cells("KA1").Value = ""
                Else
                    ' KA1 keeps three decimals, so an entry of 1234.5 shows as "1,234.500". KA2 to
                    ' KA9 use two decimals instead.
                    EK215.Rows(0).Cells("KA1").Value = iBSDec(EK215.Rows(0).Cells("KA1").Value).ToString("###,###,##0.000")
                End If

            Case "KA2"
                If iBSDec(EK215.Rows(0).Cells("KA2").Value) = 0 Then
                    EK215.Rows(0).Cells("KA2").Value = ""
                Else
                    EK215.Rows(0).Cells("KA2").Value = iBSDec(EK215.Rows(0).Cells("KA2").Value).ToString("###,###,##0.00")
                End If

            Case "KA3"
                If iBSDec(EK215.Rows(0).Cells("KA3").Value) = 0 Then
                    EK215.Rows(0).Cells("KA3").Value = ""
                Else
                    EK215.Rows(0).Cells("KA3").Value = iBSDec(EK215.Rows(0).Cells("KA3").Value).ToString("###,###,##0.00")
                End If

            Case "KA4"
                If iBSDec(EK215.Rows(0).Cells("KA4").Value) = 0 Then
                    EK215.Rows(0).Cells("KA4").Value = ""
                Else
                    EK215.Rows(0).Cells("KA4").Value = iBSDec(EK215.Rows(0).Cells("KA4").Value).ToString("###,###,##0.00")
                End If

            Case "KA5"
                If iBSDec(EK215.Rows(0).Cells("KA5").Value) = 0 Then
                    EK215.Rows(0).Cells("KA5").Value = ""
                Else
                    EK215.Rows(0).Cells("KA5").Value = iBSDec(EK215.Rows(0).Cells("KA5").Value).ToString("###,###,##0.00")
                End If

            Case "KA6"
                If iBSDec(EK215.Rows(0).Cells("KA6").Value) = 0 Then
                    EK215.Rows(0).Cells("KA6").Value = ""
                Else
                    EK215.Rows(0).Cells("KA6").Value = iBSDec(EK215.Rows(0).Cells("KA6").Value).ToString("###,###,##0.00")
                End If

            Case "KA7"
                If iBSDec(EK215.Rows(0).Cells("KA7").Value) = 0 Then
                    EK215.Rows(0).Cells("KA7").Value = ""
                Else
                    EK215.Rows(0).Cells("KA7").Value = iBSDec(EK215.Rows(0).Cells("KA7").Value).ToString("###,###,##0.00")
                End If

            Case "KA8"
                If iBSDec(EK215.Rows(0).Cells("KA8").Value) = 0 Then
                    EK215.Rows(0).Cells("KA8").Value = ""
                Else
                    EK215.Rows(0).Cells("KA8").Value = iBSDec(EK215.Rows(0).Cells("KA8").Value).ToString("###,###,##0.00")
                End If

            Case "KA9"
                If iBSDec(EK215.Rows(0).Cells("KA9").Value) = 0 Then
                    EK215.Rows(0).Cells("KA9").Value = ""
                Else
                    EK215.Rows(0).Cells("KA9").Value = iBSDec(EK215.Rows(0).Cells("KA9").Value).ToString("###,###,##0.00")
                End If

        End Select

        Dim kant1 As Decimal
        Dim kant2 As Decimal
        Dim kant3 As Decimal
        Dim kant4 As Decimal
        Dim kant5 As Decimal
        Dim kant6 As Decimal
        Dim kant7 As Decimal
        Dim kant8 As Decimal
        Dim kant9 As Decimal

        ' All nine cells are read after the reformatting above, so the edited cell is read from
        ' its newly formatted text.
        kant1 = iBSDec(EK215.Rows(0).Cells("KA1").Value)
        kant2 = iBSDec(EK215.Rows(0).Cells("KA2").Value)
        kant3 = iBSDec(EK215.Rows(0).Cells("KA3").Value)
        kant4 = iBSDec(EK215.Rows(0).Cells("KA4").Value)
        kant5 = iBSDec(EK215.Rows(0).Cells("KA5").Value)
        kant6 = iBSDec(EK215.Rows(0).Cells("KA6").Value)
        kant7 = iBSDec(EK215.Rows(0).Cells("KA7").Value)
        kant8 = iBSDec(EK215.Rows(0).Cells("KA8").Value)
        kant9 = iBSDec(EK215.Rows(0).Cells("KA9").Value)

        ' EP_ weights each quantity by its own factor, KA1 by k1_mlb and KA2 to KA9 by k2_bfa to
        ' k9_bfa. It then multiplies by tl_fak, divides by tl_lei and rounds half away from zero,
        ' so 12.345 becomes 12.35 rather than 12.34.
        TLEIN.Rows(0).Cells("EP_").Value = Math.Round(((kant1 * k1_mlb + kant2 * k2_bfa + kant3 * k3_bfa + kant4 * k4_bfa + kant5 * k5_bfa + kant6 * k6_bfa + kant7 * k7_bfa + kant8 * k8_bfa + kant9 * k9_bfa) * tl_fak) / tl_lei, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

        ' STD uses only KA1, with the same tl_fak scaling, tl_lei division and rounding as EP_.
        TLEIN.Rows(0).Cells("STD").Value = Math.Round((kant1 * tl_fak) / tl_lei, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

        ' Unlike EP_, which shows a zero as "0.00", a zero STD is cleared to an empty cell.
        If iBSDec(TLEIN.Rows(0).Cells("STD").Value) = 0 Then
            TLEIN.Rows(0).Cells("STD").Value = ""
        End If

    End Sub
End Class
