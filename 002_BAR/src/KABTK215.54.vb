' Double-clicking a nonzero price cell in the TLEIN grid offers to copy that price into the KASMAT
' master article matching company, catalog and the row's SNR. The handler loads that row through
' daKASMAT, derives write commands from its select, asks for confirmation through ASK, then writes
' KPREIS and KPREIS_VOM and shows a confirmation. Every database error goes to Fehlermeldung and
' ends the handler without changes or further dialogs.
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub TLEIN_DoubleClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickCellEventArgs) Handles TLEIN.DoubleClickCell
        ' Datensatz zum Abwalzen in den Stammartikel ?
        ' Doppelklick auf einen Artikelpreis
        ASKText = ""
        ' In VB an empty string also compares equal to Nothing, so cells without a column key end
        ' here too.
        If TLEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Dim wS As String = iBSStr(TLEIN.ActiveCell.Column.Key)
        ' The clicked column's value is the price to copy; zero or empty cells are ignored.
        Dim wD As Decimal = iBSDec(TLEIN.ActiveRow.Cells(wS).Value)
        If wD = 0 Then Exit Sub
        Dim wSnr As Object = iBSStr(TLEIN.ActiveRow.Cells("SNR").Value).Trim
        If wSnr = "" Then Exit Sub
        'Artikel in KASMAT abholen
        Dim cmdKASMAT As New Odbc.OdbcCommand
            Try
                cmdKASMAT.Connection() = cnnPGMKAIBS
                cmdKASMAT.Parameters.Clear()
                cmdKASMAT.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                cmdKASMAT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                cmdKASMAT.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
                cmdKASMAT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = wSnr
                cmdKASMAT.CommandType = CommandType.Text
                ' The select must sit on daKASMAT before the command builder runs, because the
                ' builder derives insert, update and delete from it.
                daKASMAT.SelectCommand = cmdKASMAT
                dtKASMAT = New DataTable
                dtKASMAT.Clear()
                daKASMAT.Fill(dtKASMAT)
                ' No matching master article means nothing to update, so no dialog is shown.
                If dtKASMAT.Rows.Count = 0 Then Exit Sub
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim myFehler = New Fehlermeldung(st, ex, False)
                Exit Sub
            End Try
        Try
            ' Command-Builder erzeugen
            cbKASMAT = New Odbc.OdbcCommandBuilder(daKASMAT)
            ' True makes the generated parameters use the column names.
            daKASMAT.InsertCommand = cbKASMAT.GetInsertCommand(True)
            daKASMAT.UpdateCommand = cbKASMAT.GetUpdateCommand(True)
            daKASMAT.DeleteCommand = cbKASMAT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler = New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try
        ' ASK anzeigen
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Artikelpreis: " & wD.ToString("###,###,##0.00") & " €")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "in den Stammartikel '" & wSnr & "' übernommen werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' Reset before ASK so a stale status cannot decide the answer; 2 leaves the master article
        ' unchanged.
        DollarStatus = 0
        ASK()
        If DollarStatus = 2 Then
            Exit Sub
        End If
        ' Übernehmen des Preises in Stammartikel
        Try
            ' Only the first matched row is changed; the Update call writes it back through the
            ' generated UpdateCommand.
            dtKASMAT.Rows(0)("KPREIS") = wD
            dtKASMAT.Rows(0)("KPREIS_VOM") = iBSDate(Now)
            daKASMAT.Update(dtKASMAT)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler = New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try
        ' Info anzeigen
        ASKText = ""
        PutItemID(ASKText, "T0", "Der Preis wurde in den Artikelstamm übernommen.")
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
        PutItemID(ASKText, "BI", "I")
        ' The info dialog's result is not checked.
        DollarStatus = 0
        ASK()
    End Sub
End Class
