' Rebuilds cost-centre entries for one project and month by chaining three steps. L_LESE_MEK first
' deletes the open (STAT 0) CTEPOS rows for the firm and cost centre, then loads the project's
' KABMEK sheets and passes each sheet dated in the selected month to L_LESE_MED. L_LESE_MED groups
' that sheet's KABMED rows by OZ, sums ERG per group and hands each total to L_LESE_EKT. The
' loaded rows are kept in the form-level tables dtKABMEK and dtKABMED, and BNR holds the sheet
' being processed.
Imports iBSWindowsControls2
Imports GL

Partial Friend Class KABUB795
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_LESE_MEK(_pnr As String, _kst As Integer)
        Dim CmdSEKProt As New Odbc.OdbcCommand
        Dim CmdSEK As New Odbc.OdbcCommand
        Dim datTmp As String
        Dim datTmpM As String
        Try


            ' alte Tabellen Löschen
            With CmdSEKProt
                .Connection = cnnPGMDBIBS
                .Parameters.Clear()
                .CommandText = "DELETE FROM CTEPOS WHERE FIRMA = ? AND KST = ? AND STAT = ?"
                ' The firm entered in TST_FIRMA is used when iBSInt reads it as non-zero;
                ' otherwise the application-wide AppVar.FIRMA is used.
                If iBSInt(TST_FIRMA.Text) <> 0 Then
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSInt(TST_FIRMA.Text)
                Else
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                End If
                .Parameters.Add("KST", Odbc.OdbcType.Char).Value = _kst
                .Parameters.Add("STAT", Odbc.OdbcType.Int).Value = 0
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception

            ' If the delete fails, the error is reported and the method returns before any sheets
            ' are read.
            Dim st As New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            CmdSEKProt.Dispose()
        End Try
        ' Kopfdaten wählen
        Try
            With CmdSEK
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _pnr
                .CommandType = CommandType.Text
                daKABMEK.SelectCommand = CmdSEK
                dtKABMEK = New DataTable
                daKABMEK.Fill(dtKABMEK)
            End With
            ' With no sheets for the project, nothing below runs, so no new totals are written.
            If (dtKABMEK.Rows.Count = 0) Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            CmdSEK.Dispose()
        End Try

        datTmp = MONAT.Value

        datTmpM = ""
        For I = 0 To dtKABMEK.Rows.Count - 1
            datTmpM = iBSStr(dtKABMEK.Rows(I)("DATUM_ERF")).Trim
            ' Compares the seven characters starting at index 3 of the MONAT value and of
            ' DATUM_ERF. This comparison is outside the Try blocks, so a string shorter than ten
            ' characters throws to the caller.
            If datTmp.Substring(3, 7) = datTmpM.Substring(3, 7) Then
                ' BNR is overwritten for each matching sheet, so after the loop it holds the last
                ' matching BLATT.
                BNR = iBSStr(dtKABMEK.Rows(I)("BLATT")).Trim
                L_LESE_MED(_pnr, iBSStr(dtKABMEK.Rows(I)("BLATT")).Trim, _kst)
            End If
        Next
    End Sub
    Private Sub L_LESE_MED(_pnr As String, _bnr As String, _kst As Integer)
        Dim CmdSEK As New Odbc.OdbcCommand
        Try
            With CmdSEK
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _pnr
                .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _bnr
                .CommandType = CommandType.Text
                daKABMED.SelectCommand = CmdSEK
                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)
            End With
            If (dtKABMED.Rows.Count = 0) Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            CmdSEK.Dispose()
        End Try

        Dim TmpOzTxt As String
        ' Reading row 0 is possible because an empty result returned above. The grouping relies on
        ' the query's ORDER BY OZ, which keeps equal OZ values adjacent.
        TmpOzTxt = dtKABMED.Rows(0)("OZ")
        Dim TmpWert As Decimal = 0.0
        For I = 0 To dtKABMED.Rows.Count - 1
            If TmpOzTxt = dtKABMED.Rows(I)("OZ") Then
                ' Rows marked "*" or "H" stay in their OZ group but add nothing to its sum.
                If iBSStr(dtKABMED.Rows(I)("KZ")).Trim = "*" Then
                    'Kontrollekteneintrag
                ElseIf iBSStr(dtKABMED.Rows(I)("KZ")).Trim = "H" Then
                    'Hilfeeintrag
                Else    'Kostensummierung
                    TmpWert += iBSDec(dtKABMED.Rows(I)("ERG"))
                End If
            Else    'Oz geändert ==> EKT schreiben
                ' When OZ changes, the finished group is written and the new group starts with
                ' this row's ERG. Rows (A, ERG 10), (A, KZ H, ERG 5), (B, ERG 3) give A=10 here
                ' and then B=3.
                L_LESE_EKT(_pnr, TmpOzTxt, TmpWert, _kst)
                TmpOzTxt = dtKABMED.Rows(I)("OZ")
                TmpWert = 0
                If iBSStr(dtKABMED.Rows(I)("KZ")).Trim <> "*" AndAlso iBSStr(dtKABMED.Rows(I)("KZ")).Trim <> "H" Then TmpWert = iBSDec(dtKABMED.Rows(I)("ERG"))
            End If
        Next

        ' The last group never meets a change of OZ inside the loop, so it is written here.
        L_LESE_EKT(_pnr, TmpOzTxt, TmpWert, _kst)

    End Sub
End Class
