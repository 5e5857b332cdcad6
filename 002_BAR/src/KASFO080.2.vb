' Saves the record edited on the form. The KASFOR row whose NUMMER equals H_NUMMER is read fresh
' into dtKASFOR through daKASFOR, every field is overwritten from the matching form control, and
' the adapter writes the row back. Only when that write succeeds does the routine call L_ANZ and
' then put the new BEZ into the FOANZ grid row whose FNR matches, so the list shows the change.
' Focus returns to H_NUMMER at the end.
Imports GL
Imports Infragistics.Win

Partial Friend Class KASFO080
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_SPEICHERN()
        Using cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand()
            cmd.Parameters.Clear()
            Try
                ' The single ? placeholder is bound by position to the one parameter added below,
                ' so the SELECT returns only rows with that NUMMER.
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KASFOR WHERE NUMMER = ?"
                cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                cmd.CommandType = CommandType.Text
                daKASFOR.SelectCommand = cmd
                ' A fresh table on each save keeps rows from an earlier call out of the Update
                ' below.
                dtKASFOR = New DataTable
                dtKASFOR.Clear()
                daKASFOR.Fill(dtKASFOR)
            Catch ex As Exception
                ' Read errors are reported through Fehlermeldung but do not stop the routine; the
                ' write step below then works on whatever the table holds.
                Dim ST As New StackTrace()
                Dim FM As New Fehlermeldung(ST, ex, False, "")
            End Try
        End Using
        Try
            ' Row 0 is taken as the record. If the query returned no row, this index throws, the
            ' error is reported, and the method returns before the grid refresh. Text fields are
            ' trimmed, while the MAX and MIN limits are converted through iBSDec.
            dtKASFOR.Rows(0).Item("BEZ") = iBSStr(BEZ.Value).Trim
            dtKASFOR.Rows(0).Item("HFOR") = iBSStr(HFOR.Value).Trim
            dtKASFOR.Rows(0).Item("NFOR") = iBSStr(NFOR.Value).Trim
            dtKASFOR.Rows(0).Item("NERG") = iBSStr(NERG.Value).Trim
            dtKASFOR.Rows(0).Item("VAR01") = iBSStr(VAR01.Value).Trim
            dtKASFOR.Rows(0).Item("VBE01") = iBSStr(VBE01.Value).Trim
            dtKASFOR.Rows(0).Item("MAX01") = iBSDec(MAX01.Value)
            dtKASFOR.Rows(0).Item("MIN01") = iBSDec(MIN01.Value)
            dtKASFOR.Rows(0).Item("VAR02") = iBSStr(VAR02.Value).Trim
            dtKASFOR.Rows(0).Item("VBE02") = iBSStr(VBE02.Value).Trim
            dtKASFOR.Rows(0).Item("MAX02") = iBSDec(MAX02.Value)
            dtKASFOR.Rows(0).Item("MIN02") = iBSDec(MIN02.Value)
            dtKASFOR.Rows(0).Item("VAR03") = iBSStr(VAR03.Value).Trim
            dtKASFOR.Rows(0).Item("VBE03") = iBSStr(VBE03.Value).Trim
            dtKASFOR.Rows(0).Item("MAX03") = iBSDec(MAX03.Value)
            dtKASFOR.Rows(0).Item("MIN03") = iBSDec(MIN03.Value)
            dtKASFOR.Rows(0).Item("VAR04") = iBSStr(VAR04.Value).Trim
            dtKASFOR.Rows(0).Item("VBE04") = iBSStr(VBE04.Value).Trim
            dtKASFOR.Rows(0).Item("MAX04") = iBSDec(MAX04.Value)
            dtKASFOR.Rows(0).Item("MIN04") = iBSDec(MIN04.Value)
            dtKASFOR.Rows(0).Item("VAR05") = iBSStr(VAR05.Value).Trim
            dtKASFOR.Rows(0).Item("VBE05") = iBSStr(VBE05.Value).Trim
            dtKASFOR.Rows(0).Item("MAX05") = iBSDec(MAX05.Value)
            dtKASFOR.Rows(0).Item("MIN05") = iBSDec(MIN05.Value)
            dtKASFOR.Rows(0).Item("VAR06") = iBSStr(VAR06.Value).Trim
            dtKASFOR.Rows(0).Item("VBE06") = iBSStr(VBE06.Value).Trim
            dtKASFOR.Rows(0).Item("MAX06") = iBSDec(MAX06.Value)
            dtKASFOR.Rows(0).Item("MIN06") = iBSDec(MIN06.Value)
            dtKASFOR.Rows(0).Item("VAR07") = iBSStr(VAR07.Value).Trim
            dtKASFOR.Rows(0).Item("VBE07") = iBSStr(VBE07.Value).Trim
            dtKASFOR.Rows(0).Item("MAX07") = iBSDec(MAX07.Value)
            dtKASFOR.Rows(0).Item("MIN07") = iBSDec(MIN07.Value)
            dtKASFOR.Rows(0).Item("VAR08") = iBSStr(VAR08.Value).Trim
            dtKASFOR.Rows(0).Item("VBE08") = iBSStr(VBE08.Value).Trim
            dtKASFOR.Rows(0).Item("MAX08") = iBSDec(MAX08.Value)
            dtKASFOR.Rows(0).Item("MIN08") = iBSDec(MIN08.Value)
            dtKASFOR.Rows(0).Item("VAR09") = iBSStr(VAR09.Value).Trim
            dtKASFOR.Rows(0).Item("VBE09") = iBSStr(VBE09.Value).Trim
            dtKASFOR.Rows(0).Item("MAX09") = iBSDec(MAX09.Value)
            dtKASFOR.Rows(0).Item("MIN09") = iBSDec(MIN09.Value)
            dtKASFOR.Rows(0).Item("VAR10") = iBSStr(VAR10.Value).Trim
            dtKASFOR.Rows(0).Item("VBE10") = iBSStr(VBE10.Value).Trim
            dtKASFOR.Rows(0).Item("MAX10") = iBSDec(MAX10.Value)
            dtKASFOR.Rows(0).Item("MIN10") = iBSDec(MIN10.Value)
            ' P01 is taken from the DD_P01 drop-down rather than from a control of the same name.
            dtKASFOR.Rows(0).Item("P01") = iBSStr(DD_P01.Value).Trim
            ' Writes the modified row back through the adapter whose select command was set above.
            daKASFOR.Update(dtKASFOR)
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Return
        Finally
        End Try
        ' Reached only after a successful Update, because the catch above returns early.
        L_ANZ()
        For Each row As UltraWinGrid.UltraGridRow In FOANZ.Rows
            ' FNR cells are trimmed before they are compared with H_NUMMER, and the loop stops at
            ' the first match.
            If iBSStr(row.Cells("FNR").Value).Trim = H_NUMMER.Value Then
                Try
                    ' A failure while setting the cell is ignored, since the database already
                    ' holds the new value.
                    row.Cells("BEZ").Value = iBSStr(BEZ.Value).Trim
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next
        H_NUMMER.Focus()
    End Sub
End Class
