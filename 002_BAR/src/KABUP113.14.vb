' Copies all rows belonging to one item number (OZ) of the current firm and project to another
' item number, in four tables: KABPOT, KABPOV, KABTL and KABEKT. Each copy method follows the same
' path. It queries through the shared connection cnnPGMKAIBS into its form-level adapter and table
' pair, clones each row with the new OZ, and saves each clone through the adapter right after
' adding it. Each method reloads its own table, so none depends on another having run. The KABTL
' and KABEKT copies also write progress and error lines into the shared log table dtPROTO. A menu
' handler at the end reruns L_SCHRIST when an option is toggled.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABUP113 : Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Angepasster Code"

    ''' <summary>
    ''' Copies every KABPOT row of item number _qoz to item number _zoz within the current firm and
    ''' project. Does nothing when no rows are found; a failed query is reported.
    ''' </summary>
    Private Sub L_KABPOT(_zoz As String, _qoz As String)
        ' The command becomes daKABPOT's SelectCommand and is disposed in Finally whether the
        ' query succeeds, finds nothing or fails.
        Dim cmd As OdbcCommand = New OdbcCommand

        Try
            With cmd
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS

                ' ODBC binds the question marks by position, so the parameters must be added in
                ' this order; only the source item _qoz changes between calls.
                .CommandText = "SELECT * FROM KABPOT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = _qoz
                .CommandType = CommandType.Text
                daKABPOT.SelectCommand = cmd
                dtKABPOT.Clear()
                ' A fresh table lets Fill build its columns from SELECT * and drops rows from
                ' earlier calls. Fill leaves the loaded rows Unchanged, so a later Update sends
                ' only the added copies.
                dtKABPOT = New DataTable
                daKABPOT.Fill(dtKABPOT)
                ' Leaving here still runs Finally; with no rows nothing is copied and no message
                ' appears.
                If dtKABPOT.Rows.Count = 0 Then Exit Sub
            End With
        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        ' The upper bound is evaluated once, so copies appended below are never read back. With 3
        ' source rows, i runs 0 to 2 while the copies land at indices 3 to 5.
        For i As Integer = 0 To dtKABPOT.Rows.Count - 1
            Dim drI As DataRow = dtKABPOT.Rows(i)
            Dim drNEW As DataRow = dtKABPOT.NewRow
            ' Every column is copied by name, keys included, so after OZ is overwritten the copy
            ' differs from its source only in the item number.
            For Each c As DataColumn In dtKABPOT.Columns
                drNEW.Item(c.ColumnName) = drI.Item(c.ColumnName)
            Next

            Try
                drNEW.Item("OZ") = _zoz
                dtKABPOT.Rows.Add(drNEW)
                Try
                    ' A successful Update accepts the inserted row, so each call writes only the
                    ' copy just added. Copies saved before a failure remain in the database.
                    daKABPOT.Update(dtKABPOT)
                Catch ex_w As Exception
                    ' If saving a copy fails, the error is reported and the remaining rows are
                    ' skipped. The dialog below only appears when setting OZ or adding the row
                    ' throws.
                    Dim fehler As New Fehlermeldung(New StackTrace, ex_w, False, "")
                    Exit For
                End Try
            Catch ex As Exception
                ' If setting OZ or adding the row throws, that copy is not added and the loop
                ' continues with the next source row. ASKText is rebuilt from scratch: T0 holds
                ' the message, B0 the single "OK" button, and the other keys are blanked.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Position [KABPOT]!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            Finally
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Same copy as L_KABPOT, but for KABPOV through daKABPOV and dtKABPOV. Rows of item _qoz are
    ''' duplicated under _zoz, zero rows leave it silent, and a failed query is reported without a
    ''' log entry.
    ''' </summary>
    Private Sub L_KABPOV(_zoz As String, _qoz As String)
        Dim cmd As OdbcCommand = New OdbcCommand

        Try
            With cmd
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = _qoz
                .CommandType = CommandType.Text
                daKABPOV.SelectCommand = cmd
                dtKABPOV.Clear()
                dtKABPOV = New DataTable
                daKABPOV.Fill(dtKABPOV)
                If dtKABPOV.Rows.Count = 0 Then Exit Sub
            End With
        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        For i As Integer = 0 To dtKABPOV.Rows.Count - 1
            Dim drI As DataRow = dtKABPOV.Rows(i)
            Dim drNEW As DataRow = dtKABPOV.NewRow
            For Each c As DataColumn In dtKABPOV.Columns
                drNEW.Item(c.ColumnName) = drI.Item(c.ColumnName)
            Next

            Try
                drNEW.Item("OZ") = _zoz
                dtKABPOV.Rows.Add(drNEW)
                Try
                    ' When this Update throws, the error is reported and the remaining rows are
                    ' skipped; nothing is written to dtPROTO for KABPOV.
                    daKABPOV.Update(dtKABPOV)
                Catch ex_w As Exception
                    Dim fehler As New Fehlermeldung(New StackTrace, ex_w, False, "")
                    Exit For
                End Try
            Catch ex As Exception
                ' Reached only when setting OZ or adding the row fails; the dialog is shown and
                ' the next source row is still tried.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Position [KABPOV]!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            Finally
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Copies KABTL rows the same way as the other methods and also records its work in dtPROTO.
    ''' </summary>
    Private Sub L_KABTL(_zoz As String, _qoz As String)
        ' This log line is added before the query, so it appears even when the source item has no
        ' rows or the query fails. drPROTO is one shared field reused for every log row.
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "Kopiere Teilleistung:" & _qoz & " nach " & _zoz
        dtPROTO.Rows.Add(drPROTO)

        Dim cmd As OdbcCommand = New OdbcCommand

        Try
            With cmd
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = _qoz
                .CommandType = CommandType.Text
                daKABTL.SelectCommand = cmd
                dtKABTL.Clear()
                dtKABTL = New DataTable
                daKABTL.Fill(dtKABTL)
                If dtKABTL.Rows.Count = 0 Then Exit Sub
            End With
        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        For i As Integer = 0 To dtKABTL.Rows.Count - 1
            Dim drI As DataRow = dtKABTL.Rows(i)
            Dim drNEW As DataRow = dtKABTL.NewRow
            For Each c As DataColumn In dtKABTL.Columns
                drNEW.Item(c.ColumnName) = drI.Item(c.ColumnName)
            Next

            Try
                drNEW.Item("OZ") = _zoz
                dtKABTL.Rows.Add(drNEW)
                Try
                    ' On failure the error is reported, the target item number is appended
                    ' directly to a log line, and Exit For abandons the remaining rows.
                    daKABTL.Update(dtKABTL)
                Catch ex_w As Exception
                    Dim fehler As New Fehlermeldung(New StackTrace, ex_w, False, "")
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = "Fehler beim Speichern der Teilleistung!" & _zoz
                    dtPROTO.Rows.Add(drPROTO)
                    Exit For
                End Try
            Catch ex As Exception
                ' Unlike a failed Update, this path keeps copying the following rows after the
                ' dialog closes.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Teilleistungen [KABTL]!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()

                ' This log entry is only written for the errors that reach this Catch. A failed
                ' Update is logged above before it ends the loop.
                drPROTO = dtPROTO.NewRow
                drPROTO.Item("TEXT") = "Fehler beim Speichern der Teilleistung!" & _zoz
                dtPROTO.Rows.Add(drPROTO)
            Finally
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Copies KABEKT rows like L_KABTL, with its own log texts. A log line is added both when
    ''' Update fails and when setting OZ or adding a row fails.
    ''' </summary>
    Private Sub L_KABEKT(_zoz As String, _qoz As String)
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "Kopiere Einzelkosten:" & _qoz & " nach " & _zoz
        dtPROTO.Rows.Add(drPROTO)

        Dim cmd As OdbcCommand = New OdbcCommand

        Try
            With cmd
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = _qoz
                .CommandType = CommandType.Text
                daKABEKT.SelectCommand = cmd
                dtKABEKT.Clear()
                dtKABEKT = New DataTable
                daKABEKT.Fill(dtKABEKT)
                If dtKABEKT.Rows.Count = 0 Then Exit Sub
            End With
        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        For i As Integer = 0 To dtKABEKT.Rows.Count - 1
            Dim drI As DataRow = dtKABEKT.Rows(i)
            Dim drNEW As DataRow = dtKABEKT.NewRow
            For Each c As DataColumn In dtKABEKT.Columns
                drNEW.Item(c.ColumnName) = drI.Item(c.ColumnName)
            Next

            Try
                drNEW.Item("OZ") = _zoz
                dtKABEKT.Rows.Add(drNEW)
                Try
                    ' A failure here is reported and logged, and ends the loop; earlier saved
                    ' copies stay.
                    daKABEKT.Update(dtKABEKT)
                Catch ex_w As Exception
                    Dim fehler As New Fehlermeldung(New StackTrace, ex_w, False, "")
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = "Fehler beim Speichern der Einzelkosten!" & _zoz
                    dtPROTO.Rows.Add(drPROTO)
                    Exit For
                End Try
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern der Einzelkosten [KABEKT]!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()

                ' Logged after the dialog returns; the loop then moves on to the next source row.
                drPROTO = dtPROTO.NewRow
                drPROTO.Item("TEXT") = "Fehler beim Speichern der Einzelkosten!" & _zoz
                dtPROTO.Rows.Add(drPROTO)
            Finally
            End Try
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Runs L_SCHRIST each time the option's checked state changes.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is set, changes to the checked state are ignored, so setting it from
        ' code with the flag raised does not run L_SCHRIST.
        If StartMerker Then Exit Sub
        L_SCHRIST()
        ' Reopens the options dropdown, which closes when the item is clicked, so further options
        ' can be toggled at once.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

End Class
