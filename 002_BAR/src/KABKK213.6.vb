' Handles cell activation in the OZANZ grid. It first records the active cell's trimmed text in
' AktiveCelle. For columns KA01 to KA09 it then shows that column's cost type name (k1_bez to
' k9_bez) with its rate or factor (k1_zuf to k9_zuf) in the status bar, and stores the cell's
' decimal value in ek_alt, which other code in the class can read.
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports GL.GLModule
Imports BAR.BARModule

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub OZANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterCellActivate
        ' Any exception here is swallowed, so AktiveCelle keeps its previous value rather than
        ' being cleared.
        Try
            AktiveCelle = iBSStr(OZANZ.ActiveCell.Value).Trim
        Catch Ex As Exception

        End Try

        ' Only the nine keys KA01 to KA09 are handled; any other column leaves both the status
        ' text and ek_alt unchanged from the last handled activation.
        Select Case OZANZ.ActiveCell.Column.Key
            Case "KA01"
                ' KA01 is the only column shown as a euro amount with two decimals, e.g. k1_zuf =
                ' 42.5 gives "42.50 €"; the other columns show six decimals, e.g. 1.25 gives
                ' "1.250000".
                Me.iBS_SetStatusText("Kostenart: " & k1_bez & "  Kalkulatorischer Mittellohn: " & k1_zuf.ToString("##0.00") & " €")

                Try
                    ' CDec throws on a blank, non-numeric or DBNull cell value, so such a cell
                    ' yields ek_alt = 0 instead of an error.
                    ek_alt = CDec(OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    ek_alt = 0
                Finally

                End Try

            Case "KA02"
                ' The same pattern repeats for KA02 to KA09, each reading its own name and factor
                ' field and resetting ek_alt to 0 when conversion fails.
                Me.iBS_SetStatusText("Kostenart: " & k2_bez & "  Gesamtzuschlagsfaktor: " & k2_zuf.ToString("##0.000000"))

                Try
                    ek_alt = CDec(OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    ek_alt = 0
                Finally
                End Try

            Case "KA03"
                Me.iBS_SetStatusText("Kostenart: " & k3_bez & "  Gesamtzuschlagsfaktor: " & k3_zuf.ToString("##0.000000"))

                Try
                    ek_alt = CDec(OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    ek_alt = 0
                Finally
                End Try

            Case "KA04"
                Me.iBS_SetStatusText("Kostenart: " & k4_bez & "  Gesamtzuschlagsfaktor: " & k4_zuf.ToString("##0.000000"))

                Try
                    ek_alt = CDec(OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    ek_alt = 0
                Finally
                End Try

            Case "KA05"
                Me.iBS_SetStatusText("Kostenart: " & k5_bez & "  Gesamtzuschlagsfaktor: " & k5_zuf.ToString("##0.000000"))

                Try
                    ek_alt = CDec(OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    ek_alt = 0
                Finally
                End Try

            Case "KA06"
                Me.iBS_SetStatusText("Kostenart: " & k6_bez & "  Gesamtzuschlagsfaktor: " & k6_zuf.ToString("##0.000000"))

                Try
                    ek_alt = CDec(OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    ek_alt = 0
                Finally
                End Try

            Case "KA07"
                Me.iBS_SetStatusText("Kostenart: " & k7_bez & "  Gesamtzuschlagsfaktor: " & k7_zuf.ToString("##0.000000"))

                Try
                    ek_alt = CDec(OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    ek_alt = 0
                Finally
                End Try

            Case "KA08"
                Me.iBS_SetStatusText("Kostenart: " & k8_bez & "  Gesamtzuschlagsfaktor: " & k8_zuf.ToString("##0.000000"))

                Try
                    ek_alt = CDec(OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    ek_alt = 0
                Finally
                End Try

            Case "KA09"
                Me.iBS_SetStatusText("Kostenart: " & k9_bez & "  Gesamtzuschlagsfaktor: " & k9_zuf.ToString("##0.000000"))

                Try
                    ek_alt = CDec(OZANZ.ActiveCell.Value)
                Catch ex As Exception
                    ek_alt = 0
                Finally
                End Try

            Case Else
        End Select
    End Sub

End Class
