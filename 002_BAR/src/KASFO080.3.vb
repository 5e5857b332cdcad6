' Loads one record from the KASFOR table by the number in H_NUMMER and copies its columns into the
' form's controls, then brings the FOANZ grid selection and the keyboard focus in line with that
' number. L_ANZ runs an ODBC query over cnnPGMKAIBS into the form-level dtKASFOR through daKASFOR,
' so other code on the form that reads dtKASFOR sees the row shown here. When the query finds
' nothing, L_ANL_NEU("0") runs. When row 0 still cannot be read, the first FNR from dtFOR, read
' after L_HOLE_FO, replaces the number. If dtFOR is empty too, the method returns before any
' display field or the grid is touched.
Imports GL

Partial Class KASFO080
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Expects H_NUMMER to hold the key to show, so callers must set it first. Each call reuses the
    ''' adapter daKASFOR and replaces dtKASFOR. The colours of every field are set again on each
    ''' run, so a field styled differently elsewhere is reset here.
    ''' </summary>
    Public Sub L_ANZ()
        Dim cmd As New Odbc.OdbcCommand

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASFOR WHERE NUMMER = ?"
            ' ODBC binds the ? marker by position, so this single parameter fills it and the name
            ' NUMMER is only a label. H_NUMMER.Value is sent as Char.
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmd.CommandType = CommandType.Text
            daKASFOR.SelectCommand = cmd
            ' A fresh table is needed because Fill appends to rows already present, and reusing
            ' the old table would leave the previous record at index 0.
            dtKASFOR = New DataTable
            daKASFOR.Fill(dtKASFOR)
            ' With no match, L_ANL_NEU gets "0". The code below still tries row 0 and falls back
            ' to dtFOR if that read throws.
            If dtKASFOR.Rows.Count = 0 Then
                L_ANL_NEU("0")
            End If
        Catch ex As Exception
            ' A query error is passed with the current stack trace to GL.Fehlermeldung and not
            ' rethrown, so execution goes on to the display code with whatever dtKASFOR holds.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
        ' The number field uses the FARBE_WIF pair and every field below uses the FARBE_ANZ pair.
        ' The colours are applied before the Try, so they also hold on the fallback path.
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        Try
            ' Writing the stored number back sets H_NUMMER to the trimmed database value. Reading
            ' Rows(0) throws when dtKASFOR has no row, and that exception is what triggers the
            ' fallback below.
            H_NUMMER.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("NUMMER")).Trim
        Catch ex As Exception
            ' Example: H_NUMMER holds 17 and no KASFOR row has it, so Rows(0) throws. After
            ' L_HOLE_FO, the first FNR in dtFOR, say 3, becomes the number shown. This method does
            ' not reload dtKASFOR after that.
            L_HOLE_FO()
            If dtFOR.Rows.Count > 0 Then
                H_NUMMER.Value = GLModule.iBSStr(dtFOR.Rows(0)("FNR")).Trim
            Else
                ' With no KASFOR row and no dtFOR row, the method ends here and leaves the display
                ' fields, the grid selection and the focus as they were.
                Exit Sub
            End If
        End Try
        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        ' From here on, row 0 is read outside any Try, so an exception in these lines is not
        ' caught by this method and goes to the caller. Text columns go through iBSStr and are
        ' trimmed.
        BEZ.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("BEZ")).Trim
        HFOR.Appearance.ForeColor = FARBE_ANZ_V
        HFOR.Appearance.BackColor = FARBE_ANZ_H
        HFOR.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("HFOR")).Trim
        NFOR.Appearance.ForeColor = FARBE_ANZ_V
        NFOR.Appearance.BackColor = FARBE_ANZ_H
        NFOR.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("NFOR")).Trim
        NERG.Appearance.ForeColor = FARBE_ANZ_V
        NERG.Appearance.BackColor = FARBE_ANZ_H
        NERG.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("NERG")).Trim
        VAR01.Appearance.ForeColor = FARBE_ANZ_V
        VAR01.Appearance.BackColor = FARBE_ANZ_H
        VAR01.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VAR01")).Trim
        VBE01.Appearance.ForeColor = FARBE_ANZ_V
        VBE01.Appearance.BackColor = FARBE_ANZ_H
        VBE01.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VBE01")).Trim
        MAX01.Appearance.ForeColor = FARBE_ANZ_V
        MAX01.Appearance.BackColor = FARBE_ANZ_H
        ' The limit columns MAXnn and MINnn are converted with iBSDec instead of iBSStr and are
        ' not trimmed. The four-field pattern VAR, VBE, MAX, MIN repeats for the slots 01 to 10.
        MAX01.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MAX01"))
        MIN01.Appearance.ForeColor = FARBE_ANZ_V
        MIN01.Appearance.BackColor = FARBE_ANZ_H
        MIN01.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MIN01"))
        VAR02.Appearance.ForeColor = FARBE_ANZ_V
        VAR02.Appearance.BackColor = FARBE_ANZ_H
        VAR02.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VAR02")).Trim
        VBE02.Appearance.ForeColor = FARBE_ANZ_V
        VBE02.Appearance.BackColor = FARBE_ANZ_H
        VBE02.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VBE02")).Trim
        MAX02.Appearance.ForeColor = FARBE_ANZ_V
        MAX02.Appearance.BackColor = FARBE_ANZ_H
        MAX02.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MAX02"))
        MIN02.Appearance.ForeColor = FARBE_ANZ_V
        MIN02.Appearance.BackColor = FARBE_ANZ_H
        MIN02.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MIN02"))
        VAR03.Appearance.ForeColor = FARBE_ANZ_V
        VAR03.Appearance.BackColor = FARBE_ANZ_H
        VAR03.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VAR03")).Trim
        VBE03.Appearance.ForeColor = FARBE_ANZ_V
        VBE03.Appearance.BackColor = FARBE_ANZ_H
        VBE03.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VBE03")).Trim
        MAX03.Appearance.ForeColor = FARBE_ANZ_V
        MAX03.Appearance.BackColor = FARBE_ANZ_H
        MAX03.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MAX03"))
        MIN03.Appearance.ForeColor = FARBE_ANZ_V
        MIN03.Appearance.BackColor = FARBE_ANZ_H
        MIN03.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MIN03"))
        VAR04.Appearance.ForeColor = FARBE_ANZ_V
        VAR04.Appearance.BackColor = FARBE_ANZ_H
        VAR04.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VAR04")).Trim
        VBE04.Appearance.ForeColor = FARBE_ANZ_V
        VBE04.Appearance.BackColor = FARBE_ANZ_H
        VBE04.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VBE04")).Trim
        MAX04.Appearance.ForeColor = FARBE_ANZ_V
        MAX04.Appearance.BackColor = FARBE_ANZ_H
        MAX04.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MAX04"))
        MIN04.Appearance.ForeColor = FARBE_ANZ_V
        MIN04.Appearance.BackColor = FARBE_ANZ_H
        MIN04.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MIN04"))
        VAR05.Appearance.ForeColor = FARBE_ANZ_V
        VAR05.Appearance.BackColor = FARBE_ANZ_H
        VAR05.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VAR05")).Trim
        VBE05.Appearance.ForeColor = FARBE_ANZ_V
        VBE05.Appearance.BackColor = FARBE_ANZ_H
        VBE05.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VBE05")).Trim
        MAX05.Appearance.ForeColor = FARBE_ANZ_V
        MAX05.Appearance.BackColor = FARBE_ANZ_H
        MAX05.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MAX05"))
        MIN05.Appearance.ForeColor = FARBE_ANZ_V
        MIN05.Appearance.BackColor = FARBE_ANZ_H
        MIN05.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MIN05"))
        VAR06.Appearance.ForeColor = FARBE_ANZ_V
        VAR06.Appearance.BackColor = FARBE_ANZ_H
        VAR06.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VAR06")).Trim
        VBE06.Appearance.ForeColor = FARBE_ANZ_V
        VBE06.Appearance.BackColor = FARBE_ANZ_H
        VBE06.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VBE06")).Trim
        MAX06.Appearance.ForeColor = FARBE_ANZ_V
        MAX06.Appearance.BackColor = FARBE_ANZ_H
        MAX06.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MAX06"))
        MIN06.Appearance.ForeColor = FARBE_ANZ_V
        MIN06.Appearance.BackColor = FARBE_ANZ_H
        MIN06.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MIN06"))
        VAR07.Appearance.ForeColor = FARBE_ANZ_V
        VAR07.Appearance.BackColor = FARBE_ANZ_H
        VAR07.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VAR07")).Trim
        VBE07.Appearance.ForeColor = FARBE_ANZ_V
        VBE07.Appearance.BackColor = FARBE_ANZ_H
        VBE07.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VBE07")).Trim
        MAX07.Appearance.ForeColor = FARBE_ANZ_V
        MAX07.Appearance.BackColor = FARBE_ANZ_H
        MAX07.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MAX07"))
        MIN07.Appearance.ForeColor = FARBE_ANZ_V
        MIN07.Appearance.BackColor = FARBE_ANZ_H
        MIN07.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MIN07"))
        VAR08.Appearance.ForeColor = FARBE_ANZ_V
        VAR08.Appearance.BackColor = FARBE_ANZ_H
        VAR08.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VAR08")).Trim
        VBE08.Appearance.ForeColor = FARBE_ANZ_V
        VBE08.Appearance.BackColor = FARBE_ANZ_H
        VBE08.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VBE08")).Trim
        MAX08.Appearance.ForeColor = FARBE_ANZ_V
        MAX08.Appearance.BackColor = FARBE_ANZ_H
        MAX08.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MAX08"))
        MIN08.Appearance.ForeColor = FARBE_ANZ_V
        MIN08.Appearance.BackColor = FARBE_ANZ_H
        MIN08.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MIN08"))
        VAR09.Appearance.ForeColor = FARBE_ANZ_V
        VAR09.Appearance.BackColor = FARBE_ANZ_H
        VAR09.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VAR09")).Trim
        VBE09.Appearance.ForeColor = FARBE_ANZ_V
        VBE09.Appearance.BackColor = FARBE_ANZ_H
        VBE09.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VBE09")).Trim
        MAX09.Appearance.ForeColor = FARBE_ANZ_V
        MAX09.Appearance.BackColor = FARBE_ANZ_H
        MAX09.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MAX09"))
        MIN09.Appearance.ForeColor = FARBE_ANZ_V
        MIN09.Appearance.BackColor = FARBE_ANZ_H
        MIN09.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MIN09"))
        VAR10.Appearance.ForeColor = FARBE_ANZ_V
        VAR10.Appearance.BackColor = FARBE_ANZ_H
        VAR10.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VAR10")).Trim
        VBE10.Appearance.ForeColor = FARBE_ANZ_V
        VBE10.Appearance.BackColor = FARBE_ANZ_H
        VBE10.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("VBE10")).Trim
        MAX10.Appearance.ForeColor = FARBE_ANZ_V
        MAX10.Appearance.BackColor = FARBE_ANZ_H
        MAX10.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MAX10"))
        MIN10.Appearance.ForeColor = FARBE_ANZ_V
        MIN10.Appearance.BackColor = FARBE_ANZ_H
        MIN10.Value = GLModule.iBSDec(dtKASFOR.Rows(0)("MIN10"))
        DD_P01.Appearance.ForeColor = FARBE_ANZ_V
        DD_P01.Appearance.BackColor = FARBE_ANZ_H
        ' The control DD_P01 is filled from column P01, not from a column with its own name.
        DD_P01.Value = GLModule.iBSStr(dtKASFOR.Rows(0)("P01")).Trim
        'Zur aktuellen Datatable springen:
        For Each gridrow In FOANZ.Rows
            ' The grid cell is converted but not trimmed, while the number is trimmed, so a row
            ' matches only when its FNR has no surrounding spaces. Example: H_NUMMER "12 " becomes
            ' "12" and selects the row whose FNR is exactly "12".
            If GLModule.iBSStr(gridrow.Cells("FNR").Value) = GLModule.iBSStr(H_NUMMER.Value).Trim Then
                gridrow.Activated = True
                gridrow.Selected = True
            Else
                ' Clearing the other rows keeps a previously selected row from staying
                ' highlighted. If several rows share the number, each of them is selected.
                gridrow.Activated = False
                gridrow.Selected = False
            End If
        Next

        'Anzeigen
        If SUEIN.Value <> "" And SUEIN_AKTIV = True Then
            ' The search field keeps the focus only when it holds text and SUEIN_AKTIV is set.
            ' Otherwise the cursor goes to the number field, on the edit level (L_SCHALTEN) it
            ' stays in the field entered.
            SUEIN.Focus()
            ' Placing the caret after the last character lets the user keep typing without
            ' overwriting the search text.
            SUEIN.SelectionStart = SUEIN.TextLength
        ElseIf ebene = 1 Then
            ' Only level 1 moves the focus here. For any other value of ebene, no Focus call is
            ' made.
            H_NUMMER.Focus()
        End If
    End Sub 'L_ANZ

End Class
