' Loads one KASKAT catalog record for the firm in BAR_Global.KT_FIRMA and shows it in the form's
' editors. If the typed number does not exist yet, the record is created first. L_ANZ is the entry
' point: when its lookup finds nothing it calls L_ANL_NEU, which copies the record numbered "0" as
' a template, saves the copy and calls L_ANZ again to display it. When that template is missing
' too, L_ANL_0 inserts it first. The methods share the form-level adapter daKASKAT and the table
' dtKASKAT, which each query replaces, so the method that ran last decides which rows the others
' see.
#Region "Imports"
Imports GL
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

#End Region

Partial Friend Class KASKT015
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Shows the record whose number is in H_NUMMER. H_NUMMER gets the input colours and the other
    ''' fields get display colours. The grid KTANZ and the focus are then brought in line with the
    ''' loaded record.
    ''' </summary>
    Sub L_ANZ()

        ' A blank number is ignored, so no empty record is looked up or created.
        If iBSStr(H_NUMMER.Value).Trim = "" Then Exit Sub

        Using cmd As New Odbc.OdbcCommand
            Try
                cmd.Connection = cnnPGMKAIBS

                cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"

                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.KT_FIRMA
                cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(H_NUMMER.Value).Trim

                cmd.CommandType = CommandType.Text

                daKASKAT.SelectCommand = cmd

                ' A fresh table for each lookup, so rows from an earlier lookup never mix with
                ' this result.
                dtKASKAT = New DataTable

                daKASKAT.Fill(dtKASKAT)

                ' For an unknown number, L_ANL_NEU creates the record from template "0" and
                ' displays it through its own call back into L_ANZ. This call then carries on with
                ' the dtKASKAT left by that nested call.
                If dtKASKAT.Rows.Count = 0 Then
                    L_ANL_NEU("0")
                End If

            Catch ex As Exception
                ' On a failed lookup, the exception and a stack trace with source info are handed
                ' to Fehlermeldung and nothing is displayed.
                Dim st As New StackTrace(True)
                Dim fm As New Fehlermeldung(st, ex, False)
                Exit Sub
            End Try
        End Using

        ' Rows(0) throws when the table is empty, for example after the creation step failed and
        ' cleared dtKASKAT. The method then stops without a message, after recolouring H_NUMMER
        ' but before filling any other field.
        Try
            H_NUMMER.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
            H_NUMMER.Appearance.BackColor = BAR_Global.FARBE_WIF_H
            H_NUMMER.Value = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim
        Catch ex As Exception
            Exit Sub
        End Try

        BEZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BEZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        BEZ.Value = iBSStr(dtKASKAT.Rows(0).Item("BEZ")).Trim

        DD_TYP.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_TYP.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        DD_TYP.Value = iBSStr(dtKASKAT.Rows(0).Item("TYP")).Trim

        UK_MA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        UK_MA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        UK_MA.Value = iBSStr(dtKASKAT.Rows(0).Item("UK_MA")).Trim

        UK_GE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        UK_GE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        UK_GE.Value = iBSStr(dtKASKAT.Rows(0).Item("UK_GE")).Trim

        UK_LO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        UK_LO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        UK_LO.Value = iBSStr(dtKASKAT.Rows(0).Item("UK_LO")).Trim

        UK_TL.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        UK_TL.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        UK_TL.Value = iBSStr(dtKASKAT.Rows(0).Item("UK_TL")).Trim

        KOM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KOM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        KOM.Value = iBSStr(dtKASKAT.Rows(0).Item("KOM")).Trim

        ' The type-related editors all start enabled and the checks below can only disable them,
        ' so their final state depends on this record alone.
        DD_TYP.Enabled = True
        UK_MA.Enabled = True
        UK_GE.Enabled = True
        UK_LO.Enabled = True
        UK_TL.Enabled = True

        If iBSStr(dtKASKAT.Rows(0).Item("TYP")).Trim = "H" Then

            ' A type H record with any UK_ value filled keeps its type fixed. For example, UK_GE =
            ' "5" disables DD_TYP even when the other three are empty.
            If iBSStr(dtKASKAT.Rows(0).Item("UK_GE")).Trim <> "" Or
                     iBSStr(dtKASKAT.Rows(0).Item("UK_MA")).Trim <> "" Or
                     iBSStr(dtKASKAT.Rows(0).Item("UK_LO")).Trim <> "" Or
                     iBSStr(dtKASKAT.Rows(0).Item("UK_TL")).Trim <> "" Then
                DD_TYP.Enabled = False
            End If
        End If

        ' Types M, G, L and T follow the same pattern. Each queries its own detail table (KASMAT,
        ' KASGER, KASLON, KASTL) using its own firm number, and one or more rows make DD_TYP
        ' read-only. Query errors are swallowed and leave DD_TYP enabled.
        If iBSStr(dtKASKAT.Rows(0).Item("TYP")).Trim = "M" Then
            Using cmd As New OdbcCommand
                cmd.Parameters.Clear()
                Try
                    cmd.Connection = cnnPGMKAIBS

                    cmd.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ?"

                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.MA_FIRMA
                    cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim
                    ' NUMMER > "0" compares character values, so an entry numbered "0" does not
                    ' count as a detail row.
                    cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

                    cmd.CommandType = CommandType.Text

                    daKASMAT.SelectCommand = cmd

                    dtKASMAT = New DataTable
                    dtKASMAT.Clear()

                    daKASMAT.Fill(dtKASMAT)
                    If dtKASMAT.Rows.Count > 0 Then
                        DD_TYP.Enabled = False
                    End If

                Catch ex As Exception

                End Try
            End Using
        End If

        If iBSStr(dtKASKAT.Rows(0).Item("TYP")).Trim = "G" Then
            Using cmd As New OdbcCommand
                cmd.Parameters.Clear()
                Try
                    cmd.Connection = cnnPGMKAIBS

                    cmd.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ?"

                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.GE_FIRMA
                    cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim
                    cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

                    cmd.CommandType = CommandType.Text

                    daKASGER.SelectCommand = cmd

                    dtKASGER = New DataTable
                    dtKASGER.Clear()

                    daKASGER.Fill(dtKASGER)
                    If dtKASGER.Rows.Count > 0 Then
                        DD_TYP.Enabled = False
                    End If

                Catch ex As Exception

                End Try
            End Using
        End If

        If iBSStr(dtKASKAT.Rows(0).Item("TYP")).Trim = "L" Then
            Using cmd As New OdbcCommand
                cmd.Parameters.Clear()
                Try
                    cmd.Connection = cnnPGMKAIBS

                    cmd.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ?"

                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.LO_FIRMA
                    cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim
                    cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

                    cmd.CommandType = CommandType.Text

                    daKASLON.SelectCommand = cmd

                    dtKASLON = New DataTable
                    dtKASLON.Clear()

                    daKASLON.Fill(dtKASLON)
                    If dtKASLON.Rows.Count > 0 Then
                        DD_TYP.Enabled = False
                    End If

                Catch ex As Exception

                End Try
            End Using
        End If

        If iBSStr(dtKASKAT.Rows(0).Item("TYP")).Trim = "T" Then
            Using cmd As New OdbcCommand
                cmd.Parameters.Clear()
                Try
                    cmd.Connection = cnnPGMKAIBS

                    cmd.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ?"

                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.TL_FIRMA
                    cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = iBSStr(dtKASKAT.Rows(0).Item("NUMMER")).Trim
                    cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

                    cmd.CommandType = CommandType.Text

                    daKASTL.SelectCommand = cmd

                    dtKASTL = New DataTable
                    dtKASTL.Clear()

                    daKASTL.Fill(dtKASTL)

                    If dtKASTL.Rows.Count > 0 Then
                        DD_TYP.Enabled = False
                    End If

                Catch ex As Exception

                End Try
            End Using
        End If

        ' The UK_ editors stay editable only for type H; every other type, including an empty one,
        ' disables them.
        If iBSStr(dtKASKAT.Rows(0).Item("TYP")).Trim <> "H" Then
            UK_MA.Enabled = False
            UK_GE.Enabled = False
            UK_LO.Enabled = False
            UK_TL.Enabled = False
        End If

        ' Highlights the grid line whose KNR equals the shown number and clears activation and
        ' selection from every other line.
        For Each row In KTANZ.Rows
            If iBSStr(row.Cells.Item("KNR").Value) = iBSStr(H_NUMMER.Value).Trim Then
                row.Activated = True
                row.Selected = True
            Else
                row.Activated = False
                row.Selected = False
            End If
        Next

        ' Focus goes to SUEIN, with the caret at the end, when it holds text and
        ' BAR_Global.SUEIN_AKTIV is set; otherwise it returns to the number field.
        If iBSStr(SUEIN.Value) <> "" And BAR_Global.SUEIN_AKTIV Then
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength
        Else
            H_NUMMER.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Creates the record typed in H_NUMMER as a copy of the KASKAT record numbered _aka. It saves
    ''' the copy, adds it to the grid list and displays it.
    ''' </summary>
    Sub L_ANL_NEU(ByVal _aka As String)

        Using cmd As New Odbc.OdbcCommand
            Try
                cmd.Connection = cnnPGMKAIBS

                cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"

                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.KT_FIRMA
                cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _aka

                cmd.CommandType = CommandType.Text

                daKASKAT.SelectCommand = cmd

                dtKASKAT = New DataTable

                daKASKAT.Fill(dtKASKAT)

                ' With no template yet, L_ANL_0 adds a blank "0" row to dtKASKAT and saves it, and
                ' that row then serves as the template.
                If dtKASKAT.Rows.Count = 0 Then
                    L_ANL_0()
                End If

            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim fm As New Fehlermeldung(st, ex, False)
            End Try
        End Using

        Dim row As DataRow
        Dim newRow As DataRow

        ' Rows(0) is the template row. The copy takes every column from it, so values such as TYP
        ' and the UK_ fields are inherited.
        row = dtKASKAT.Rows(0)

        newRow = dtKASKAT.NewRow

        For Each dc As DataColumn In dtKASKAT.Columns
            newRow(dc.ColumnName) = row(dc.ColumnName)
        Next

        Try
            ' Only NUMMER and BEZ differ from the template; FIRMA is copied too, so the new record
            ' belongs to the template's firm.
            newRow.Item("NUMMER") = iBSStr(H_NUMMER.Value).Trim
            newRow.Item("BEZ") = "????"

            dtKASKAT.Rows.Add(newRow)

            Try
                ' Update sends only rows with pending changes. The template row is unchanged after
                ' Fill or after L_ANL_0, so only the new row is written.
                daKASKAT.Update(dtKASKAT)
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim fm As New Fehlermeldung(st, ex, False)
                ' A failed save empties dtKASKAT, so the unsaved copy is neither shown nor retried
                ' later, and the grid list stays untouched.
                dtKASKAT.Clear()
                Exit Sub
            End Try

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try

        ' The grid list dtKAT gets a line holding the number and "????" in that column order.
        ' Rebinding KTANZ shows it before L_ANZ reloads the record from the database.
        dtKAT.Rows.Add(New Object() {iBSStr(H_NUMMER.Value).Trim, "????"})

        KTANZ.DataSource = dtKAT

        'ANZEIGEN
        L_ANZ()

        ' After L_ANZ returns, the line of the new number becomes the active grid row, and the
        ' loop stops at the first match.
        For Each gridRow As UltraGridRow In KTANZ.Rows
            If iBSStr(gridRow.Cells.Item("KNR").Value) = iBSStr(H_NUMMER.Value) Then
                gridRow.Activated = True
                Exit For
            Else
                gridRow.Activated = False
            End If
        Next
        StartMerker = False
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Inserts the template record "0" for KT_FIRMA with only FIRMA, NUMMER and BEZ set. All other
    ''' columns keep the DataTable's column defaults.
    ''' </summary>
    Sub L_ANL_0()

        Dim newRow As DataRow

        newRow = dtKASKAT.NewRow

        Try
            newRow.Item("FIRMA") = BAR_Global.KT_FIRMA
            newRow.Item("NUMMER") = "0"
            newRow.Item("BEZ") = "????"

            dtKASKAT.Rows.Add(newRow)

            Try
                daKASKAT.Update(dtKASKAT)
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim fm As New Fehlermeldung(st, ex, False)
                ' If the save fails, the row is marked unchanged. It stays in dtKASKAT as an
                ' in-memory template, but the later Update in L_ANL_NEU does not try to insert it
                ' again.
                newRow.AcceptChanges()
            End Try

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
        Finally

        End Try

    End Sub

End Class
