' Sums nine weighted totals for one position (_oz) of the current company and project and returns
' them through the ByRef parameters. The sub-items of the position are read from KABTL, and for
' each sub-item its entries are read from KABEKT. Each entry is weighted by the sub-item's FAK/LEI
' ratio times its own FAK/LEI ratio. The entry's KA code decides which total receives it, by
' comparison with the fields k1_koa to k9_koa. The form's connection, adapters and tables and the
' fields tl_anz, tl_nr_, tl_fak, ek_fak and gs_fak serve as working state, so after the call they
' hold the last values seen.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Documents.Excel

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _oz is only read here. A position without sub-items or matching entries comes back as nine
    ''' zeros.
    ''' </summary>
    Private Sub L_LADE_EKT(ByRef _oz As String, ByRef k1_ein As Decimal, ByRef k2_ein As Decimal, ByRef k3_ein As Decimal, _
                              ByRef k4_ein As Decimal, ByRef k5_ein As Decimal, ByRef k6_ein As Decimal, ByRef k7_ein As Decimal, ByRef k8_ein As Decimal, ByRef k9_ein As Decimal)

        ' Zeroing first makes the results independent of the values the caller passes in, because
        ' the loop below only adds to them.
        k1_ein = 0
        k2_ein = 0
        k3_ein = 0
        k4_ein = 0
        k5_ein = 0
        k6_ein = 0
        k7_ein = 0
        k8_ein = 0
        k9_ein = 0

        Using cmbKABTL As New Odbc.OdbcCommand
            Try
                cmbKABTL.Parameters.Clear()
                cmbKABTL.Connection = Me.cnnPGMKAIBS

                cmbKABTL.CommandText = "SELECT * FROM KABTL " & _
                                       "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? " & _
                                       "ORDER BY NR"

                cmbKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmbKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmbKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz

                cmbKABTL.CommandType = CommandType.Text

                Me.daKABTL.SelectCommand = cmbKABTL

                Me.dtKABTL = New DataTable
                ' tl_anz keeps the row count of this first load and bounds the sub-item loop
                ' below.
                tl_anz = daKABTL.Fill(dtKABTL)

                ' When this load adds no rows, tl_nr_ is set to 0 and the sub returns with all
                ' totals still zero.
                If daKABTL.Fill(dtKABTL) = 0 Then
                    tl_nr_ = 0
                    Exit Sub
                End If
            Catch es As Exception
                ' A failure in this block is reported without rethrowing, and control goes on to
                ' the summation.
                Dim st As New StackTrace(True)
                Dim ef As New GL.Fehlermeldung(st, es, False, "")
            End Try
        End Using

        Using cmbKABEKT As New Odbc.OdbcCommand
            Try

                ' With tl_anz at 0 the loop runs no iteration and the totals stay zero.
                For a As Integer = 0 To tl_anz - 1
                    ' tl_nr_ records the number of the sub-item being processed.
                    tl_nr_ = GL.GLModule.iBSInt(Me.dtKABTL.Rows(a).Item("NR"))
                    ' The sub-item weight is FAK / LEI, rounded to 6 places. For example, FAK 3
                    ' and LEI 2 give 1.5. A zero LEI throws, and the Catch below reports the error
                    ' and ends the summation with zero totals.
                    tl_fak = GL.GLModule.iBSDec(Me.dtKABTL.Rows(a).Item("FAK")) / GL.GLModule.iBSDec(Me.dtKABTL.Rows(a).Item("LEI"))
                    tl_fak = Math.Round(tl_fak, 6, MidpointRounding.AwayFromZero)

                    cmbKABEKT.Parameters.Clear()
                    cmbKABEKT.Connection = Me.cnnPGMKAIBS

                    cmbKABEKT.CommandText = "SELECT * FROM KABEKT " & _
                                            "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? " & _
                                            "ORDER BY NR"

                    cmbKABEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    cmbKABEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    cmbKABEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                    ' Entries are tied to their sub-item through TL, which is matched against the
                    ' sub-item's NR.
                    cmbKABEKT.Parameters.Add("TL", Odbc.OdbcType.Int).Value = GL.GLModule.iBSInt(Me.dtKABTL.Rows(a).Item("NR")) '24.03.2014

                    cmbKABEKT.CommandType = CommandType.Text

                    Me.daKABEKT.SelectCommand = cmbKABEKT

                    ' A fresh table for each sub-item keeps the previous sub-item's entries out of
                    ' the sums.
                    Me.dtKABEKT = New DataTable

                    If daKABEKT.Fill(dtKABEKT) > 0 Then
                        For b As Integer = 0 To daKABEKT.Fill(dtKABEKT) - 1
                            ' This uses the same ratio as the sub-item: FAK 1 and LEI 2 give 0.5.
                            ' A zero LEI throws into the Catch below.
                            ek_fak = GL.GLModule.iBSDec(Me.dtKABEKT.Rows(b).Item("FAK")) / GL.GLModule.iBSDec(Me.dtKABEKT.Rows(b).Item("LEI"))
                            ek_fak = Math.Round(ek_fak, 6, MidpointRounding.AwayFromZero)

                            ' The combined weight is rounded again to 6 places. A sub-item weight
                            ' of 1.5 times an entry weight of 0.5 gives 0.75.
                            gs_fak = tl_fak * ek_fak
                            gs_fak = Math.Round(gs_fak, 6, MidpointRounding.AwayFromZero)

                            ' The ElseIf chain adds an entry to the first total whose code equals
                            ' its trimmed KA. Entries matching no code are skipped. If two fields
                            ' hold the same code, only the lower-numbered total gets the entry.
                            If GL.GLModule.iBSStr(Me.dtKABEKT.Rows(b).Item("KA")).Trim = k1_koa Then
                                ' The first total sums STD and rounds each share to 4 places. For
                                ' example, STD 10 at weight 0.75 adds 7.5.
                                k1_ein = k1_ein + Math.Round(GL.GLModule.iBSDec(Me.dtKABEKT.Rows(b).Item("STD")) * gs_fak, 4, MidpointRounding.AwayFromZero)
                            ElseIf GL.GLModule.iBSStr(Me.dtKABEKT.Rows(b).Item("KA")).Trim = Me.k2_koa Then
                                ' Totals two to nine sum KOS, and each share is rounded to 2
                                ' places before adding. For example, KOS 33.33 at weight 0.75
                                ' gives 24.9975, so 25.00 is added.
                                k2_ein = k2_ein + Math.Round(GL.GLModule.iBSDec(Me.dtKABEKT.Rows(b).Item("KOS")) * gs_fak, 2, MidpointRounding.AwayFromZero)
                            ElseIf GL.GLModule.iBSStr(Me.dtKABEKT.Rows(b).Item("KA")).Trim = Me.k3_koa Then
                                k3_ein = k3_ein + Math.Round(GL.GLModule.iBSDec(Me.dtKABEKT.Rows(b).Item("KOS")) * gs_fak, 2, MidpointRounding.AwayFromZero)
                            ElseIf GL.GLModule.iBSStr(Me.dtKABEKT.Rows(b).Item("KA")).Trim = Me.k4_koa Then
                                k4_ein = k4_ein + Math.Round(GL.GLModule.iBSDec(Me.dtKABEKT.Rows(b).Item("KOS")) * gs_fak, 2, MidpointRounding.AwayFromZero)
                            ElseIf GL.GLModule.iBSStr(Me.dtKABEKT.Rows(b).Item("KA")).Trim = Me.k5_koa Then
                                k5_ein = k5_ein + Math.Round(GL.GLModule.iBSDec(Me.dtKABEKT.Rows(b).Item("KOS")) * gs_fak, 2, MidpointRounding.AwayFromZero)
                            ElseIf GL.GLModule.iBSStr(Me.dtKABEKT.Rows(b).Item("KA")).Trim = Me.k6_koa Then
                                k6_ein = k6_ein + Math.Round(GL.GLModule.iBSDec(Me.dtKABEKT.Rows(b).Item("KOS")) * gs_fak, 2, MidpointRounding.AwayFromZero)
                            ElseIf GL.GLModule.iBSStr(Me.dtKABEKT.Rows(b).Item("KA")).Trim = Me.k7_koa Then
                                k7_ein = k7_ein + Math.Round(GL.GLModule.iBSDec(Me.dtKABEKT.Rows(b).Item("KOS")) * gs_fak, 2, MidpointRounding.AwayFromZero)
                            ElseIf GL.GLModule.iBSStr(Me.dtKABEKT.Rows(b).Item("KA")).Trim = Me.k8_koa Then
                                k8_ein = k8_ein + Math.Round(GL.GLModule.iBSDec(Me.dtKABEKT.Rows(b).Item("KOS")) * gs_fak, 2, MidpointRounding.AwayFromZero)
                            ElseIf GL.GLModule.iBSStr(Me.dtKABEKT.Rows(b).Item("KA")).Trim = Me.k9_koa Then
                                k9_ein = k9_ein + Math.Round(GL.GLModule.iBSDec(Me.dtKABEKT.Rows(b).Item("KOS")) * gs_fak, 2, MidpointRounding.AwayFromZero)
                            End If
                        Next
                    End If

                Next
            Catch ts As Exception
                Dim st As New StackTrace(True)
                Dim ef As New GL.Fehlermeldung(st, ts, False, "")
                ' Any failure during summation is reported and all nine totals are reset to zero,
                ' so the caller gets no partial sums from this block.
                k1_ein = 0
                k2_ein = 0
                k3_ein = 0
                k4_ein = 0
                k5_ein = 0
                k6_ein = 0
                k7_ein = 0
                k8_ein = 0
                k9_ein = 0
            End Try
        End Using
    End Sub

End Class
