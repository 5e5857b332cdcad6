Imports GL

Partial Public Class KAX285
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the price comparison KAL285 wrote to VerbindungsOffizier into dtEX and shows it in
    ''' EXANZ. "U" lines are headings (the one that starts with "Ordnungszahl" names the own price
    ''' and up to five bidders), "P" lines positions (OZ, text, quantity, unit, position type, own
    ''' price, one price per bidder, lowest price), "S" lines section totals. Totals (G), the new
    ''' total after edited prices (N) and its difference (D) close the list.
    ''' </summary>
    Private Sub L_LESE_SE()
        dtEX = New DataTable
        For Each col As String In New String() {"ART", "POS", "LVM", "ME_", "PA_", "EPE", "GPE", "EP1", "GP1", "EP2", "GP2", "EP3", "GP3", "EP4", "GP4", "EP5", "GP5"}
            dtEX.Columns.Add(col, GetType(String))
        Next
        Dim summe(5) As Decimal
        Try
            Using tp As New Microsoft.VisualBasic.FileIO.TextFieldParser(VerbindungsOffizier)
                tp.SetDelimiters(";")
                tp.HasFieldsEnclosedInQuotes = True
                Do Until tp.EndOfData
                    Dim f() As String = tp.ReadFields()
                    If f Is Nothing OrElse f.Length < 2 Then Continue Do
                    Dim dr As DataRow = dtEX.NewRow
                    dr("ART") = f(0)
                    Select Case f(0)
                        Case "U"
                            dr("POS") = f(1)
                            If f(1) = "Ordnungszahl" And f.Length > 7 Then
                                Überschr = f(1) & " " & f(2)
                                EP_Eigen = f(6)
                                Dim bieter() As String = {"", "", "", "", ""}
                                For b As Integer = 0 To Math.Min(4, f.Length - 9)
                                    bieter(b) = f(7 + b)
                                Next
                                Bieter_01 = bieter(0) : Bieter_02 = bieter(1) : Bieter_03 = bieter(2) : Bieter_04 = bieter(3) : Bieter_05 = bieter(4)
                            End If
                        Case "P"
                            dr("POS") = f(1) & " " & f(2)
                            dr("LVM") = f(3)
                            dr("ME_") = f(4)
                            dr("PA_") = f(5)
                            ' Prices: own (EPE) at 6, bidders from 7; the last field is the lowest price.
                            For k As Integer = 0 To 5
                                If 6 + k > f.Length - 2 And k > 0 Then Exit For
                                Dim ep As String = If(k = 0, "EPE", "EP" & k)
                                Dim gp As String = If(k = 0, "GPE", "GP" & k)
                                dr(ep) = f(6 + k)
                                Dim g As Decimal = 0
                                If iBSStr(dr("PA_")) = "" Then g = Math.Round(iBSDec(f(3)) * iBSDec(f(6 + k)), 2, MidpointRounding.AwayFromZero)
                                dr(gp) = g.ToString("###,###,##0.00")
                                summe(k) += g
                            Next
                        Case "S"
                            dr("POS") = f(1) & " " & f(2)
                            For k As Integer = 0 To Math.Min(5, f.Length - 5)
                                dr(If(k = 0, "GPE", "GP" & k)) = f(3 + k)
                            Next
                    End Select
                    dtEX.Rows.Add(dr)
                Loop
            End Using
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
        dtEX.Rows.Add("G", "Gesamtsumme")
        Dim drN As DataRow = dtEX.Rows.Add("N", "Neue Summe")
        Dim drD As DataRow = dtEX.Rows.Add("D", "Differenz")
        For k As Integer = 0 To 5
            drN(If(k = 0, "GPE", "GP" & k)) = summe(k).ToString("###,###,##0.00")
            drD(If(k = 0, "GPE", "GP" & k)) = 0D.ToString("###,###,##0.00")
        Next
        EXANZ.DataSource = dtEX
    End Sub
    ''' <summary>
    ''' Remembers which bidder's price cell is active (BieNr, for KeyDown) and the price it held
    ''' before editing (EPOrg, for AfterExitEditMode).
    ''' </summary>
    Private Sub EXANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles EXANZ.AfterCellActivate
        If EXANZ.ActiveCell Is Nothing Then Exit Sub
        Dim key As String = EXANZ.ActiveCell.Column.Key
        If key.Length = 3 AndAlso key.StartsWith("EP") AndAlso Char.IsDigit(key(2)) Then
            BieNr = CInt(key.Substring(2))
            EPOrg = iBSDec(EXANZ.ActiveCell.Value)
        End If
    End Sub
End Class
