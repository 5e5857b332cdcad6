' Reads one Excel worksheet through late-bound COM automation and fills a caller-supplied
' DataTable. The method opens the workbook read-only and reads header values from row 1 of the
' first worksheet. It then scans rows 3 to 25 and adds one table row for each line that qualifies.
' Header values return through ByRef parameters, and the Boolean result reports success. A status
' label shows progress while the rows are read.
Imports System.Reflection
Imports GL

Public Class clsOhneOptionStrict
    Public Function BBWIN510_XLSLesen(ByVal ue_XLSPfad As String, ByRef ue_KST_GUT As Long, ByRef ue_Name As String, ByRef ue_Monat As Integer, ByRef ue_Jahr As Integer, ByRef ue_DataTable As DataTable, ByVal ue_tsslAnzeige As ToolStripStatusLabel) As Boolean
        Dim objExcel As Object = Nothing
        Dim objWorkbook As Object = Nothing
        Dim objZelle As Object = Nothing
        Dim lngSheet As Integer = 1
        Dim intZeile As Integer = 0
        Dim X As System.Data.DataRow = Nothing

        Try
            objExcel = CreateObject("Excel.Application")
            ' The third argument opens the workbook read-only, and Missing.Value keeps Excel's
            ' default for the skipped parameter.
            objWorkbook = objExcel.WorkBooks.Open(ue_XLSPfad, Missing.Value, True)
            ue_KST_GUT = iBSLng(objWorkbook.worksheets(lngSheet).range("Q1").value)
            ue_Name = iBSStr(objWorkbook.worksheets(lngSheet).range("B1").value)
            objZelle = iBSStr(objWorkbook.worksheets(lngSheet).range("Z1").value)
            ' If the month name matches none of these cases, ue_Monat keeps whatever value the
            ' caller passed in.
            Select Case iBSStr(objZelle).ToLower()
                Case "januar" : ue_Monat = 1
                Case "februar" : ue_Monat = 2
                Case "märz" : ue_Monat = 3
                Case "april" : ue_Monat = 4
                Case "mai" : ue_Monat = 5
                Case "juni" : ue_Monat = 6
                Case "juli" : ue_Monat = 7
                Case "august" : ue_Monat = 8
                Case "september" : ue_Monat = 9
                Case "oktober" : ue_Monat = 10
                Case "november" : ue_Monat = 11
                Case "dezember" : ue_Monat = 12
            End Select
            ue_Jahr = iBSInt(objWorkbook.worksheets(lngSheet).range("AG1").value)
            For intZeile = 3 To 25
                ue_tsslAnzeige.Text = "Lese Zeile " & intZeile.ToString()
                ue_tsslAnzeige.Invalidate()
                ' DoEvents lets the label repaint during the loop, but other UI events can also
                ' run while the sheet is being read.
                System.Windows.Forms.Application.DoEvents()
                objZelle = objWorkbook.worksheets(lngSheet).range("A" & intZeile)
                ' A row qualifies only if column A is between 1 and 9999999999 and AG is nonzero;
                ' for example, A=4711 with AG=0 is skipped by the next check.
                If Not (iBSLng(objZelle.value) >= 1 AndAlso iBSLng(objZelle.value) <= 9999999999) Then Continue For
                If iBSDbl(objWorkbook.worksheets(lngSheet).range("AG" & intZeile).value) = 0 Then Continue For

                ' The table must already have KST_BEL and MENGE columns, or the assignment fails
                ' and the method returns False.
                X = ue_DataTable.NewRow()
                X.Item("KST_BEL") = iBSLng(objZelle.value)
                X.Item("MENGE") = iBSDbl(objWorkbook.worksheets(lngSheet).range("AG" & intZeile).value)

                ue_DataTable.Rows.Add(X)
            Next

            ue_tsslAnzeige.Text = ""
            Return True
        Catch ex As Exception
            ue_tsslAnzeige.Text = "Fehler beim Einlesen"
            Dim myStackTrace As New System.Diagnostics.StackTrace()
            ' Rows added before the error stay in the table even though False is returned.
            Dim myFehler As New GL.Fehlermeldung(myStackTrace, ex, False)
            Return False
        Finally
            ' Quit runs after both success and failure.
            If objExcel IsNot Nothing Then
                objExcel.Quit()
            End If
            objExcel = Nothing
        End Try
    End Function
End Class
