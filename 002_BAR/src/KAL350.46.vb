' Computes the actual quantity recorded for one position (OZ) of the current project and names
' where it came from, and sets Excel number formats for exported grid columns. L_SOLL_IST_IM first
' sums ERG from active quantity-survey rows with MKZ 3, filtered by the KTR dropdown and the sheet
' range in the toolbar, and reports "Mengenermittlung". Only when that query returns no rows, and
' no KTR is selected, does it sum NEU from KABKTM rows with KTR "0" and report
' "Teilmengenfaktura". Each call replaces the form-level adapters' tables dtKABMED and dtKABKTM.
Imports iBS.DATEV.SCF
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL.Listenausdruck
Imports GL.DBZugriff
Imports GL.GLModule
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports CYLARIA.ENTW.iBS.BI
Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _ist is reset to 0, but _her is only assigned on success, so the caller keeps its prior
    ''' value when no source yields rows.
    ''' </summary>
    Public Sub L_SOLL_IST_IM(_oz As String, ByRef _ist As Decimal, ByRef _her As String)
        _ist = 0
        Dim sqlSTR_VMD As String = ""
        ' PROJEKT occurs twice among the positional ? markers, so parameters must be added in
        ' marker order, which is why PROJEKT is added twice below.
        sqlSTR_VMD = "SELECT DISTINCT KABMED.*, " _
                & "KABMEK.TEXT_01 FROM KABMED, KABMEK " _
                & "WHERE " _
                & "KABMEK.FIRMA = ? AND " _
                & "KABMEK.PROJEKT = ? AND " _
                & "KABMED.PROJEKT = ? AND " _
                & "KABMEK.BLATT = KABMED.BLATT AND " _
                & "KABMED.OZ = ? AND " _
                & "KABMEK.AKTIV_KZ = ? AND " _
                & "KABMED.MKZ = ? " _
                & "ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"

        Dim _KZ As String = ""
        Dim _ADRVOR1 As String = ""
        Dim _ADRNAE1 As String = ""
        Dim _BLATTOK As Boolean = True

        Dim cmdVMD As New OdbcCommand
        cmdVMD.Parameters.Clear()
        Try
            cmdVMD.Connection = cnnPGMKAIBS
            cmdVMD.CommandText = sqlSTR_VMD
            cmdVMD.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdVMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdVMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdVMD.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            GL.DBZugriff.MacheCmdParameterBool(cmdVMD, "AKTIV_KZ", True)
            cmdVMD.Parameters.Add("MKZ", OdbcType.Int).Value = 3
            cmdVMD.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdVMD
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count > 0 Then
                For ii As Integer = 0 To dtKABMED.Rows.Count - 1
                    _BLATTOK = True
                    ' An empty KTR selection accepts every row; otherwise rows of other cost units
                    ' are skipped.
                    If DD_KTR.Value <> "" Then
                        If DD_KTR.Value <> iBSStr(dtKABMED.Rows(ii)("KTR")).Trim Then _BLATTOK = False
                    End If
                    ' The sheet range applies once either bound is filled. Comparisons are on
                    ' strings, so with BVON "2" a BLATT of "10" is excluded. An empty BVON
                    ' excludes nothing, leaving only the upper bound.
                    If iBSStr(tsb_BVON.Text).Trim = "" And iBSStr(tsb_BBIS.Text).Trim = "" Then
                    Else
                        If iBSStr(dtKABMED.Rows(ii)("BLATT")).Trim < iBSStr(tsb_BVON.Text).Trim Then _BLATTOK = False
                        If iBSStr(tsb_BBIS.Text).Trim <> "" AndAlso iBSStr(dtKABMED.Rows(ii)("BLATT")).Trim > iBSStr(tsb_BBIS.Text).Trim Then _BLATTOK = False
                    End If

                    If _BLATTOK Then
                        _ADRVOR1 = iBSStr(dtKABMED.Rows(ii)("ADRVOR")).Trim
                        _ADRNAE1 = iBSStr(dtKABMED.Rows(ii)("ADRNAE")).Trim
                        ' _KZ is only reassigned when ADRNAE is empty, so following rows with a
                        ' non-empty ADRNAE reuse that KZ. Example: after a row with empty ADRNAE
                        ' and KZ "H", a row with ADRNAE "x" is also skipped.
                        If _ADRNAE1 = "" Then _KZ = iBSStr(dtKABMED.Rows(ii)("KZ")).Trim
                        ' Rows marked "H" this way or with KZ "*" add nothing; all others add ERG.
                        If _KZ = "H" Or iBSStr(dtKABMED.Rows(ii)("KZ")).Trim = "*" Then

                        Else
                            _ist += iBSDec(dtKABMED.Rows(ii)("ERG"))
                        End If
                    End If
                Next
                ' The label is set whenever the survey query returned rows, even if every row was
                ' filtered out and _ist remains 0.
                _her = "Mengenermittlung"
                Exit Sub
            End If

        Catch ex As Exception
            ' On an error the message is shown and the call ends, keeping any partial sum already
            ' in _ist; Finally still disposes the command.
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdVMD Is Nothing Then cmdVMD.Dispose()
        End Try


        ' Reached when the survey query returned no rows.
        _BLATTOK = True
        ' With a cost unit selected there is no fallback, so _ist stays 0.
        If DD_KTR.Value <> "" Then
            Exit Sub
        End If

        Dim cmdKTM As New OdbcCommand
        cmdKTM.Parameters.Clear()

        Try
            cmdKTM.Connection = cnnPGMKAIBS
            cmdKTM.CommandText = "SELECT * FROM KABKTM WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND OZ = ? ORDER BY BLATT ASC"
            cmdKTM.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdKTM.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            ' The fallback reads only rows with KTR "0", matching the case where no cost unit is
            ' chosen.
            cmdKTM.Parameters.Add("KTR", OdbcType.Char).Value = "0"
            cmdKTM.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            cmdKTM.CommandType = CommandType.Text
            daKABKTM.SelectCommand = cmdKTM
            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)
            ' No fallback rows leaves _her unchanged and _ist at 0.
            If dtKABKTM.Rows.Count = 0 Then Exit Sub

            For ii As Integer = 0 To dtKABKTM.Rows.Count - 1
                _ist += iBSDec(dtKABKTM.Rows(ii)("NEU"))
            Next
            _her = "Teilmengenfaktura"
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKTM Is Nothing Then cmdKTM.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Keys are upper-cased, so matching ignores case. SON, ISN, DIN and PRN get three decimals,
    ''' EPN, GPN, NIN and MEN get two, and other columns keep the exporter's default.
    ''' </summary>
    Private Sub OZANZ_InitializeColumn(sender As Object, e As InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try
            If e.Column.Key.ToUpper = "SON" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "ISN" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "DIN" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "PRN" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "EPN" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "GPN" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "NIN" Then
                e.ExcelFormatStr = "###,###,##0.00"
            ElseIf e.Column.Key.ToUpper = "MEN" Then
                e.ExcelFormatStr = "###,###,##0.00"
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New GL.Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

End Class
