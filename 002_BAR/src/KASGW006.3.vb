' Loads one KASGEW record for the current firm (GW_FIRMA), type (DD_TYP) and number (H_NUMMER)
' into the form, and creates the record when it is missing. L_ANZ queries the record and, if there
' is none, calls L_ANL_NEU("0"). L_ANL_NEU copies a template row (number "0", created by L_ANL_0
' if absent) under the entered number and saves it. It then adds the number to dtGEW and the GWANZ
' grid and calls L_ANZ again to show the new record. All methods share dtKASGEW and daKASGEW: each
' load replaces the table and the adapter's SelectCommand, and the later Update calls use both.
Imports System.Data.Odbc
Imports GL
Partial Class KASGW006
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '-------------------------------------------------------------
    Public Sub L_ANZ()

        ' An empty number becomes 0, so the query looks up number 0 instead of an empty value.
        If H_NUMMER.Value = "" Then H_NUMMER.Value = 0

        Dim Command As New OdbcCommand
        Try
            Command.Connection = cnnPGMKAIBS
            Command.CommandText = "Select * FROM KASGEW WHERE FIRMA = ? And TYP = ? And NUMMER = ?"
            Command.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
            Command.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = DD_TYP.Value
            Command.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            Command.CommandType = CommandType.Text
            ' The adapter keeps this select command, and later Update calls in this class go
            ' through the same adapter.
            daKASGEW.SelectCommand = Command

            dtKASGEW = New DataTable
            daKASGEW.Fill(dtKASGEW)
            If dtKASGEW.Rows.Count = 0 Then
                ' With no row found, a new record is created from the "0" template; that path ends
                ' by calling L_ANZ again, when the row exists.
                L_ANL_NEU("0")
            End If
        Catch ex As Exception
            Dim NeueFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            If Not Command Is Nothing Then Command.Dispose()
        End Try
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        ' The field is overwritten with the trimmed stored number, so padding from the database
        ' column does not remain.
        H_NUMMER.Value = iBSStr(dtKASGEW.Rows(0).Item("NUMMER")).Trim

        BEZ1.Appearance.ForeColor = FARBE_ANZ_V
        BEZ1.Appearance.BackColor = FARBE_ANZ_H
        BEZ1.Value = iBSStr(dtKASGEW.Rows(0).Item("BEZ1")).Trim

        BEZ2.Appearance.ForeColor = FARBE_ANZ_V
        BEZ2.Appearance.BackColor = FARBE_ANZ_H
        BEZ2.Value = iBSStr(dtKASGEW.Rows(0).Item("BEZ2")).Trim

        KOM.Appearance.ForeColor = FARBE_ANZ_V
        KOM.Appearance.BackColor = FARBE_ANZ_H
        KOM.Value = iBSStr(dtKASGEW.Rows(0).Item("TEXT")).Trim

        ' Types P and W show the bidder controls and load bidders through L_HOLE_BI; every other
        ' type hides them, including BIANZ.
        If DD_TYP.Value = "P" Or DD_TYP.Value = "W" Then
            BIETER_Label.Show()
            B_BIETER.Show()
            B_LOE.Show()
            L_HOLE_BI()
        Else
            BIETER_Label.Hide()
            B_BIETER.Hide()
            BIANZ.Hide()
            B_LOE.Hide()
        End If

        For Each rows As Infragistics.Win.UltraWinGrid.UltraGridRow In GWANZ.Rows
            ' Exactly the grid rows whose trimmed GNR equals the shown number are activated and
            ' selected; all others are cleared.
            If iBSStr(rows.Cells("GNR").Value).Trim = H_NUMMER.Value Then
                rows.Activated = True
                rows.Selected = True
            Else
                rows.Activated = False
                rows.Selected = False
            End If
        Next

        ' While a search text is active, focus stays in SUEIN with the caret at the end so typing
        ' can continue. In that case the rebate field is left untouched.
        If SUEIN.Value <> "" And SUEIN_AKTIV = True Then
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength
        Else
            If DD_TYP.Value = "W" Then
                LB_RAB_PRO.Visible = True
                RAB_PRO.Visible = True
                RAB_PRO.Appearance.ForeColor = FARBE_ANZ_V
                RAB_PRO.Appearance.BackColor = FARBE_ANZ_H
                RAB_PRO.Value = iBSDec(dtKASGEW.Rows(0).Item("RAB_PRO"))
                ' RAB_PRO_ORG keeps the value as loaded, separate from later edits in RAB_PRO.
                RAB_PRO_ORG = RAB_PRO.Value
            Else
                LB_RAB_PRO.Visible = False
                RAB_PRO.Visible = False
            End If
            H_NUMMER.Focus()
        End If
    End Sub
    Public Sub L_ANL_NEU(ByVal _aka As String)
        ' When the lower-cased company name contains this text, the number "0" row is deleted
        ' first. A call with "0" then finds nothing and L_ANL_0 rebuilds a bare template. A failed
        ' delete only shows a message and continues.
        If Not AppVar.BEZ_FIRMA.ToLower.IndexOf("obvito") < 0 Then
            'Löschen KASGEW
            Dim cmdDELETE As OdbcCommand = New OdbcCommand

            Try
                cmdDELETE.Connection = cnnPGMKAIBS
                cmdDELETE.Parameters.Clear()
                cmdDELETE.CommandText = "DELETE FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
                cmdDELETE.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
                cmdDELETE.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                cmdDELETE.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                cmdDELETE.CommandType = CommandType.Text
                cmdDELETE.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show("Löschen '0' fehlgeschlagen !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If Not cmdDELETE Is Nothing Then cmdDELETE.Dispose()
            End Try
        End If

        Dim Command As New OdbcCommand
        Try
            Command.Connection = cnnPGMKAIBS
            Command.CommandText = "Select * FROM KASGEW WHERE FIRMA = ? And TYP = ? And NUMMER = ?"
            Command.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
            Command.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = DD_TYP.Value
            ' _aka chooses which existing row serves as the template for the copy.
            Command.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _aka
            Command.CommandType = CommandType.Text
            daKASGEW.SelectCommand = Command

            dtKASGEW = New DataTable
            daKASGEW.Fill(dtKASGEW)
            If dtKASGEW.Rows.Count = 0 Then
                ' L_ANL_0 appends and saves a "0" row, so Rows(0) below refers to it.
                L_ANL_0()
            End If
        Catch ex As Exception
            Dim NeueFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            If Not Command Is Nothing Then Command.Dispose()
        End Try
        ' Every column is copied from the template; only NUMMER and the placeholder BEZ1 "????"
        ' differ in the new row.
        Dim rowOrig As DataRow = dtKASGEW.Rows(0)
        Dim row As DataRow = dtKASGEW.NewRow()
        For Each column As DataColumn In dtKASGEW.Columns
            row(column.ColumnName) = rowOrig(column.ColumnName)
        Next
        Try

            row("NUMMER") = iBSStr(H_NUMMER.Value).Trim
            row("BEZ1") = "????"

            dtKASGEW.Rows.Add(row)

            Try
                daKASGEW.Update(dtKASGEW)
            Catch ex As Exception
                ' If saving fails, the error is reported and the unsaved row is removed again.
                ' Neither the list nor the display changes.
                dtKASGEW.Rows.Remove(row)
                Dim NeueFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                Exit Sub
            End Try

        Catch ex As Exception
            Dim NeueFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
        End Try

        ' The grid list receives the same number and placeholder, so the new record appears
        ' without reloading dtGEW.
        dtGEW.Rows.Add(iBSStr(H_NUMMER.Value).Trim, "????")
        GWANZ.DataSource = dtGEW
        L_ANZ()
        ' Unlike L_ANZ, this compares GNR untrimmed and activates only the first match.
        For Each rows As Infragistics.Win.UltraWinGrid.UltraGridRow In GWANZ.Rows
            If iBSStr(rows.Cells("GNR").Value) = H_NUMMER.Value Then
                rows.Activated = True
                Exit For
            Else
                rows.Activated = False
            End If
        Next
        StartMerker = False
        H_NUMMER.Focus()
    End Sub
    ''' <summary>
    ''' Creates the template row with only FIRMA, TYP and NUMMER "0" set, leaving every other column
    ''' at its default. A failing save is ignored here.
    ''' </summary>
    Public Sub L_ANL_0()
        'Anlegen
        Dim rowNeu As DataRow = dtKASGEW.NewRow()
        Try

            rowNeu("FIRMA") = GW_FIRMA
            rowNeu("TYP") = DD_TYP.Value
            rowNeu("NUMMER") = "0"

            dtKASGEW.Rows.Add(rowNeu)

            Try
                daKASGEW.Update(dtKASGEW)
            Catch ex As Exception
            End Try

        Catch ex As Exception
            Dim NeueFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
        End Try

    End Sub

End Class
