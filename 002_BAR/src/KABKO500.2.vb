' Saves one cost line of a project from the form fields into the KABKOS table through daKABKOS,
' either as a new row or as changes to the row already loaded. For a new line, L_LNR_HOCH first
' reloads the project's rows into dtKABKOS and sets IdentNummer to the next free ident, then L_OK
' appends the row and writes it back. After a successful save, L_KO_ANZ is called, the saved line
' is selected in KOANZ, and input fields are cleared for the next entry. Any failure is logged
' through GL.Fehlermeldung and ends the save before the grid or fields are touched.
Imports GL

Partial Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Sub L_OK()
        Dim R As System.Data.DataRow
        ' A zero ident marks a new line; any other value means the line already loaded into
        ' dtKABKOS is being edited.
        If iBSInt(IDENT.Value) = 0 Then
            ' Must run before NewRow: it replaces dtKABKOS with this project's rows and sets
            ' IdentNummer, which the new row takes as its IDENT.
            L_LNR_HOCH()
            R = dtKABKOS.NewRow
            Try
                R("FIRMA") = PR_FIRMA
                R("PROJEKT") = KST.Value
                R("IDENT") = IdentNummer
                R("KA") = KA.Value
                R("ARNR") = ANR.Value
                R("LINR") = LNR.Value
                '15.02.18
                Try
                    ' If assigning the supplier fails, DBNull is stored instead and the save goes
                    ' on.
                    R("LIEFERANT") = LINR.Value
                Catch ex As Exception
                    R("LIEFERANT") = DBNull.Value
                End Try
                R("KOMMENTAR") = LINR_A.Value
                R("DATUM") = H_DAT.Value
                R("MENGE") = iBSDec(MEN.Value)
                R("ME") = H_ME.Value
                R("PREIS") = iBSDec(H_EP.Value)
                R("BEZ") = BEZ.Value
                dtKABKOS.Rows.Add(R)
                Try
                    ' Writes the added row to the database; on error the method exits before
                    ' clearing, so the form keeps its input.
                    daKABKOS.Update(dtKABKOS)
                Catch exB As Exception
                    Dim logfehler As New GL.Fehlermeldung(New StackTrace, exB, False, "")
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim logfehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
            End Try

            L_KO_ANZ()
            ' Finds the saved line by project and ident in the KOANZ grid, selects it and scrolls
            ' it into view; the loop stops at the first match.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KOANZ.Rows
                If iBSStr(row.Cells("PROJEKT").Value) = iBSStr(KST.Value) And iBSInt(row.Cells("IDENT").Value) = IdentNummer Then
                    row.Activated = True
                    row.Selected = True
                    KOANZ.ActiveRowScrollRegion.ScrollRowIntoView(KOANZ.ActiveRow)
                    Exit For
                End If
            Next
            ' Only the article-level fields are cleared; project, supplier and the other header
            ' fields stay, so further lines for the same project can be entered at once.
            ANR.Value = ""
            BEZ.Value = ""
            MEN.Value = ""
            H_ME.Value = ""
            H_EP.Value = ""
            IDENT.Value = ""

            ANR.Focus()

        Else
            Try
                ' Edit mode relies on the record being edited sitting in the first row of
                ' dtKABKOS; every column, key fields included, is overwritten from the form.
                dtKABKOS.Rows(0).Item("FIRMA") = PR_FIRMA
                dtKABKOS.Rows(0).Item("PROJEKT") = KST.Value
                dtKABKOS.Rows(0).Item("IDENT") = iBSInt(IDENT.Value)
                dtKABKOS.Rows(0).Item("KA") = KA.Value
                dtKABKOS.Rows(0).Item("ARNR") = ANR.Value
                dtKABKOS.Rows(0).Item("LINR") = LNR.Value
                dtKABKOS.Rows(0).Item("LIEFERANT") = LINR.Value
                dtKABKOS.Rows(0).Item("KOMMENTAR") = LINR_A.Value
                dtKABKOS.Rows(0).Item("DATUM") = H_DAT.Value
                dtKABKOS.Rows(0).Item("MENGE") = iBSDec(MEN.Value)
                dtKABKOS.Rows(0).Item("ME") = H_ME.Value
                dtKABKOS.Rows(0).Item("PREIS") = iBSDec(H_EP.Value)
                dtKABKOS.Rows(0).Item("BEZ") = BEZ.Value
                Try
                    daKABKOS.Update(dtKABKOS)
                Catch ex As Exception
                    Dim logfehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim logfehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally
            End Try

            L_KO_ANZ()
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In KOANZ.Rows
                ' IDENT still holds the edited line's ident here, so the line can be located
                ' before the fields are cleared below.
                If iBSStr(row.Cells("PROJEKT").Value) = iBSStr(KST.Value) And iBSInt(row.Cells("IDENT").Value) = iBSInt(IDENT.Value) Then
                    row.Activated = True
                    row.Selected = True
                    KOANZ.ActiveRowScrollRegion.ScrollRowIntoView(KOANZ.ActiveRow)
                    Exit For
                End If
            Next

            ' After an edit all fields are cleared, the F7 caption is reset and focus returns to
            ' the project field for the next selection.
            KST.Value = ""
            LINR.Value = ""
            LINR_A.Value = ""
            LNR.Value = ""
            ANR.Value = ""
            BEZ.Value = ""
            MEN.Value = ""
            H_ME.Value = ""
            H_EP.Value = ""
            IDENT.Value = ""
            F7.Text = "F7:Ende"

            KST.Focus()

        End If

    End Sub

    Sub L_LNR_HOCH()
        Dim CMD As New Odbc.OdbcCommand
        CMD.Parameters.Clear()
        Try

            CMD.Connection = cnnPGMKAIBS
            ' Descending order puts the highest existing ident for this firm and project in the
            ' first row.
            CMD.CommandText = "SELECT * FROM KABKOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY IDENT DESC"
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = KST.Value
            CMD.CommandType = CommandType.Text

            daKABKOS.SelectCommand = CMD
            ' The fresh table is also the one L_OK adds its new row to and passes to Update.
            dtKABKOS = New DataTable
            daKABKOS.Fill(dtKABKOS)

            If dtKABKOS.Rows.Count = 0 Then
                ' A project without lines starts numbering at 1.
                IdentNummer = 1
                Exit Sub
            End If

        Catch ex As Exception
            Dim logfehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If CMD IsNot Nothing Then CMD.Dispose()
        End Try

        ' The next ident is the highest plus one, for example idents 1, 2 and 5 give 6; gaps are
        ' not reused.
        IdentNummer = iBSInt(dtKABKOS.Rows(0).Item("IDENT")) + 1

    End Sub
End Class
