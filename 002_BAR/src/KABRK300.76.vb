' Handles editing in the invoice list RKANZ. Activating a text, amount or date cell blocks booked
' or cancelled invoices and gives the date column the date editor. Leaving edit mode checks the
' value, formats the cell and writes the value to the matching KABRKO row. Messages go through
' L_RKANZ_MELDUNG to ASK. StartMerker, set while L_START runs, suppresses both handlers.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The invoice list is edited in its texts (TE01, TE07, TE08), the paid amount (ZSUM) and the
    ''' payment date (ZDAT), as RKANZ_KeyDown moves between them. Booked or cancelled invoices
    ''' (status B or S) are not changed; the date is taken through the date editor.
    ''' </summary>
    Private Sub RKANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles RKANZ.AfterCellActivate
        If StartMerker Then Exit Sub
        Try
            ' With no active cell, reading its column throws, and the handler simply exits.
            If RKANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        Select Case RKANZ.ActiveCell.Column.Key
            Case "TE01", "TE07", "TE08", "ZSUM", "ZDAT"
                Dim status As String = iBSStr(RKANZ.ActiveRow.Cells("KZ__").Value).Trim
                If status = "B" Or status = "S" Then
                    L_RKANZ_MELDUNG("Gebuchte oder stornierte Rechnungen können nicht mehr geändert werden!", "!")
                    ' The cell stays read-only afterwards, not only for this activation.
                    RKANZ.ActiveCell.Activation = Activation.NoEdit
                    Exit Sub
                End If
                If RKANZ.ActiveCell.Column.Key = "ZDAT" Then RKANZ.ActiveCell.EditorComponent = UDT_BDA
        End Select
    End Sub

    ''' <summary>
    ''' Checks an edited paid amount or payment date, keeps the amount's number in ZSUN for the
    ''' sorting and writes the change to the invoice in KABRKO (as the status double-click does).
    ''' </summary>
    Private Sub RKANZ_AfterExitEditMode(sender As Object, e As EventArgs) Handles RKANZ.AfterExitEditMode
        If StartMerker Then Exit Sub
        Dim spalte As String
        Try
            spalte = RKANZ.ActiveCell.Column.Key
        Catch ex As Exception
            Exit Sub
        End Try
        Dim feld As String
        Dim eingabe As String = iBSStr(RKANZ.ActiveCell.Value).Trim
        Dim wert As Object = eingabe
        Dim gueltig As Boolean = True
        Select Case spalte
            Case "TE01", "TE07", "TE08"
                ' "TE07" maps to column TEXT_07.
                feld = "TEXT_" & spalte.Substring(2)
            Case "ZSUM"
                feld = "ZSUMME"
                gueltig = eingabe = "" Or IsNumeric(eingabe)
                If gueltig Then
                    wert = iBSDec(eingabe)
                    RKANZ.ActiveRow.Cells("ZSUN").Value = wert
                    ' ZSUN keeps the number for sorting, while the cell shows it with group
                    ' separators and two decimals in the current culture.
                    RKANZ.ActiveCell.Value = CDec(wert).ToString("###,###,##0.00")
                End If
            Case "ZDAT"
                feld = "ZDATUM"
                gueltig = eingabe = "" Or IsDate(eingabe)
                ' An empty date is stored as database null. A valid one keeps only its date part
                ' and is shown as a short date.
                If eingabe = "" Then
                    wert = DBNull.Value
                ElseIf gueltig Then
                    wert = CDate(eingabe).Date
                    RKANZ.ActiveCell.Value = CDate(wert).ToShortDateString
                End If
            Case Else
                Exit Sub
        End Select
        ' An invalid value is not written to the database: the user sees the message and the cell
        ' is cleared.
        If Not gueltig Then
            L_RKANZ_MELDUNG("Die Eingabe '" & eingabe & "' ist kein gültiger Wert!", "F")
            RKANZ.ActiveCell.Value = ""
            Exit Sub
        End If
        Dim jahr As Integer = 0
        Dim bkr As Integer = 0
        ' Only type R carries a year and series, taken from DD_BKR as "year.series". For other
        ' types both key parts stay 0.
        If DD_TYP.Value = "R" Then
            Dim teile As String() = DD_BKR.Value.split("."c)
            jahr = iBSInt(teile(0))
            bkr = iBSInt(teile(1))
        End If
        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
            cmd.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
            cmd.Parameters.Add("JAHR", OdbcType.Char).Value = jahr
            cmd.Parameters.Add("BKR", OdbcType.Char).Value = bkr
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(RKANZ.ActiveRow.Cells("RENR").Value).Trim
            daKABRKO.SelectCommand = cmd
            ' A fresh table ensures that only the row found now is updated. When no invoice
            ' matches, nothing is written and no message appears.
            dtKABRKO = New DataTable
            daKABRKO.Fill(dtKABRKO)
            If dtKABRKO.Rows.Count > 0 Then
                dtKABRKO.Rows(0)(feld) = wert
                daKABRKO.Update(dtKABRKO)
            End If
        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an ASK text with a single OK button: T0 holds the message, the other texts and
    ''' buttons are cleared, and BI selects the picture ("!" or "F"). DollarStatus 0 keeps the call
    ''' apart from the database-error mark -999.
    ''' </summary>
    Private Sub L_RKANZ_MELDUNG(ByVal text As String, ByVal bild As String)
        ASKText = ""
        PutItemID(ASKText, "T0", text)
        For Each feld In {"T1", "T2", "T3", "T4", "T5", "B1", "B2", "B3", "B4", "B5"}
            PutItemID(ASKText, feld, "")
        Next
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "BI", bild)
        DollarStatus = 0
        ASK()
    End Sub

End Class
