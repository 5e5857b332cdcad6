' Loads, saves and creates text records for the number in H_NUMMER, with RTF_AKTIV choosing
' between two stores: plain keyword/text rows in KASTEX over cnnPGMKAIBS, or rich-text rows in
' GLRTFTEXT over cnnPGMDBIBS, keyed "BAR-" plus the number with LFDNR 0. L_SPEICHERN writes STICH
' and TEBAU (or RTF_TEXT) back, and L_ANZ reads the record into those controls and marks its row
' in the grid TXANZ. When L_ANZ finds no plain row, it calls L_ANL_NEU, which copies the template
' row NUMMER "0", creating that template through L_ANL_0 if needed. The adapters and tables
' daKASTEX/dtKASTEX and daGLRTFTEXT/dtGLRTFTEXT are form-level state, refilled by each call.
' Errors are reported through Fehlermeldung, and most steps then stop.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KASTX009
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen"
    '------------------------------ Für ADO.NET
    '------------------------------ Für KASTEX
    '------------------------------ Für GLRTFTEXT
#End Region
#Region "Pflege-Routinen"
    ''' <summary>
    ''' Saves the current record. The row is re-read by firm 0 and number first, so the adapter's
    ''' update applies to a freshly filled table rather than whatever an earlier call left in
    ''' dtKASTEX.
    ''' </summary>
    Sub L_SPEICHERN()
        If RTF_AKTIV = True Then
            L_SPEICHERN_RTF()
        Else
            '----------------------------------------------------- Befehl zusammensetzen
            Using MyOleDbCommand As New OdbcCommand
                MyOleDbCommand.Parameters.Clear()
                Try
                    'Befehl absetzen
                    MyOleDbCommand.Connection = cnnPGMKAIBS
                    MyOleDbCommand.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"
                    MyOleDbCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                    MyOleDbCommand.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
                    MyOleDbCommand.CommandType = CommandType.Text
                    daKASTEX.SelectCommand = MyOleDbCommand
                    dtKASTEX = New DataTable
                    dtKASTEX.Clear()
                    daKASTEX.Fill(dtKASTEX)
                Catch ex As Exception
                    Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
                End Try
            End Using
            Try
                ' If the fill found no row or failed, Rows(0) throws here; the Catch below reports
                ' it and leaves before the display is refreshed.
                dtKASTEX.Rows(0).Item("STICH") = iBSStr(STICH.Value).Trim
                dtKASTEX.Rows(0).Item("TEXT") = iBSStr(TEBAU.Value).Trim
                daKASTEX.Update(dtKASTEX)
            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally

            End Try
            ' Reloads the stored row so the controls show the trimmed values just written.
            Call L_ANZ()
            ' Patches the keyword cell of the first grid row whose trimmed TNR matches the number,
            ' so the list reflects the change without rebinding dtTEX.
            For Each MyZeile As UltraGridRow In TXANZ.Rows
                If iBSStr(MyZeile.Cells("TNR").Value).Trim = H_NUMMER.Value Then
                    Try
                        MyZeile.Cells("STI").Value = iBSStr(STICH.Value).Trim
                    Catch ex As Exception
                    End Try
                    Exit For
                End If
            Next
            H_NUMMER.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Upserts the rich-text row for the current number: a fill that returns nothing leads to an
    ''' insert with creation and change stamps, and an existing row gets only its change stamps,
    ''' keyword and content updated.
    ''' </summary>
    Sub L_SPEICHERN_RTF()
        Using MyOleDbCommand As New OdbcCommand
            Try
                'Befehl absetzen
                MyOleDbCommand.Connection = cnnPGMDBIBS
                MyOleDbCommand.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                ' The key is the number with a fixed four-character prefix, e.g. H_NUMMER "17"
                ' gives PROGRAMM "BAR-17"; L_ANZ_RTF strips the same prefix when reading back.
                MyOleDbCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & iBSStr(H_NUMMER.Value).Trim
                MyOleDbCommand.Parameters.Add("LFDNR", OdbcType.Int).Value = 0
                MyOleDbCommand.CommandType = CommandType.Text
                daGLRTFTEXT.SelectCommand = MyOleDbCommand
                dtGLRTFTEXT = New DataTable
                daGLRTFTEXT.Fill(dtGLRTFTEXT)
                If dtGLRTFTEXT.Rows.Count = 0 Then
                    Try
                        ' The command builder derives insert, update and delete statements from
                        ' the select just assigned, so it must be built after SelectCommand is
                        ' set. True makes the parameters take column names.
                        cbGLRTFTEXT = New OdbcCommandBuilder(daGLRTFTEXT)
                        daGLRTFTEXT.InsertCommand = cbGLRTFTEXT.GetInsertCommand(True)
                        daGLRTFTEXT.UpdateCommand = cbGLRTFTEXT.GetUpdateCommand(True)
                        daGLRTFTEXT.DeleteCommand = cbGLRTFTEXT.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
                        Exit Sub
                    Finally
                    End Try
                    Dim NEUZEILEGLRTFTEXT As DataRow = dtGLRTFTEXT.NewRow
                    NEUZEILEGLRTFTEXT.Item("PROGRAMM") = "BAR-" & iBSStr(H_NUMMER.Value).Trim
                    ' The string "0" is converted to the column's type when the row is added to
                    ' the table.
                    NEUZEILEGLRTFTEXT.Item("LFDNR") = "0"
                    NEUZEILEGLRTFTEXT.Item("BEZ") = iBSStr(STICH.Value).Trim
                    NEUZEILEGLRTFTEXT.Item("RTFTEXT") = RTF_TEXT.Content
                    NEUZEILEGLRTFTEXT.Item("USER_ANL") = AppVar.BENUTZER
                    NEUZEILEGLRTFTEXT.Item("USER_AEND") = AppVar.BENUTZER
                    NEUZEILEGLRTFTEXT.Item("DAT_ANL") = Date.Today
                    NEUZEILEGLRTFTEXT.Item("DAT_AEND") = Date.Today
                    dtGLRTFTEXT.Rows.Add(NEUZEILEGLRTFTEXT)
                    daGLRTFTEXT.Update(dtGLRTFTEXT)
                Else
                    Try
                        cbGLRTFTEXT = New OdbcCommandBuilder(daGLRTFTEXT)
                        daGLRTFTEXT.InsertCommand = cbGLRTFTEXT.GetInsertCommand(True)
                        daGLRTFTEXT.UpdateCommand = cbGLRTFTEXT.GetUpdateCommand(True)
                        daGLRTFTEXT.DeleteCommand = cbGLRTFTEXT.GetDeleteCommand(True)
                    Catch ex As Exception
                        Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
                        Exit Sub
                    Finally
                    End Try
                    Try
                        dtGLRTFTEXT.Rows(0).Item("USER_AEND") = AppVar.BENUTZER
                        dtGLRTFTEXT.Rows(0).Item("DAT_AEND") = Date.Today
                        dtGLRTFTEXT.Rows(0).Item("BEZ") = iBSStr(STICH.Value).Trim
                        dtGLRTFTEXT.Rows(0).Item("RTFTEXT") = RTF_TEXT.Content

                        daGLRTFTEXT.Update(dtGLRTFTEXT)
                    Catch ex As Exception
                        Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
                        Exit Sub
                    Finally
                        If Not MyOleDbCommand Is Nothing Then
                            MyOleDbCommand.Dispose()
                        End If
                    End Try
                End If
            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
            Finally
                If Not MyOleDbCommand Is Nothing Then
                    MyOleDbCommand.Dispose()
                End If
            End Try
        End Using
        ' With RTF_AKTIV set, L_ANZ goes to L_ANZ_RTF, so the saved row is read back before
        ' L_HOLE_TX runs.
        Call L_ANZ()
        Call L_HOLE_TX()
        H_NUMMER.Focus()
    End Sub
    ''' <summary>
    ''' Shows the record for H_NUMMER. A missing plain row is created first through L_ANL_NEU("0"),
    ''' which calls L_ANZ again. After that nested call, dtKASTEX holds the table it filled for the
    ''' new number, so the code below reads that row.
    ''' </summary>
    Sub L_ANZ()
        If RTF_AKTIV = True Then
            L_ANZ_RTF()
        Else
            '----------------------------------------------------- Befehl zusammensetzen
            Using MyOleDbCommand As New OdbcCommand
                Try
                    'Befehl absetzen
                    MyOleDbCommand.Connection = cnnPGMKAIBS
                    MyOleDbCommand.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"
                    MyOleDbCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                    MyOleDbCommand.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
                    MyOleDbCommand.CommandType = CommandType.Text
                    daKASTEX.SelectCommand = MyOleDbCommand
                    dtKASTEX = New DataTable
                    daKASTEX.Fill(dtKASTEX)
                    If dtKASTEX.Rows.Count = 0 Then
                        Call L_ANL_NEU("0")
                    End If
                Catch ex As Exception
                    Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
                    Exit Sub
                Finally
                    If Not MyOleDbCommand Is Nothing Then
                        MyOleDbCommand.Dispose()
                    End If
                End Try
            End Using
            ' The number field uses the FARBE_WIF colour pair, while the keyword and text fields
            ' use the FARBE_ANZ pair.
            H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
            H_NUMMER.Appearance.BackColor = FARBE_WIF_H
            H_NUMMER.Value = iBSStr(dtKASTEX.Rows(0).Item("NUMMER")).Trim
            STICH.Appearance.ForeColor = FARBE_ANZ_V
            STICH.Appearance.BackColor = FARBE_ANZ_H
            STICH.Value = iBSStr(dtKASTEX.Rows(0).Item("STICH")).Trim
            TEBAU.Appearance.ForeColor = FARBE_ANZ_V
            TEBAU.Appearance.BackColor = FARBE_ANZ_H
            TEBAU.Value = iBSStr(dtKASTEX.Rows(0).Item("TEXT")).Trim
            ' Activates and selects only the grid rows whose TNR equals the number and clears the
            ' others, so exactly the matching entries stay highlighted.
            For Each MyZeile As UltraGridRow In TXANZ.Rows
                If iBSStr(MyZeile.Cells("TNR").Value) = iBSStr(H_NUMMER.Value).Trim Then
                    MyZeile.Activated = True
                    MyZeile.Selected = True
                Else
                    MyZeile.Activated = False
                    MyZeile.Selected = False
                End If
            Next
            ' Focus goes to SUEIN with the caret at the end of its text when it has content and
            ' SUEIN_AKTIV is set; otherwise it goes to the number field.
            If SUEIN.Value <> "" And SUEIN_AKTIV = True Then
                SUEIN.Focus()
                SUEIN.SelectionStart = SUEIN.TextLength
            Else
                H_NUMMER.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rich-text counterpart of the display. When no GLRTFTEXT row exists, it returns before
    ''' touching any control, so the form keeps its previous values; the row is created later by
    ''' L_SPEICHERN_RTF.
    ''' </summary>
    Sub L_ANZ_RTF()
        Using MyOleDbCommand As New OdbcCommand
            Try
                'Befehl absetzen
                MyOleDbCommand.Connection = cnnPGMDBIBS
                MyOleDbCommand.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                MyOleDbCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & iBSStr(H_NUMMER.Value).Trim
                MyOleDbCommand.Parameters.Add("LFDNR", OdbcType.Int).Value = 0
                MyOleDbCommand.CommandType = CommandType.Text
                daGLRTFTEXT.SelectCommand = MyOleDbCommand
                dtGLRTFTEXT = New DataTable
                daGLRTFTEXT.Fill(dtGLRTFTEXT)
                If dtGLRTFTEXT.Rows.Count = 0 Then
                    Exit Sub
                End If
            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally
                If Not MyOleDbCommand Is Nothing Then
                    MyOleDbCommand.Dispose()
                End If
            End Try
        End Using
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        ' Recovers the number by dropping the four-character prefix: "BAR-17" has length 6,
        ' tmpPROG is 2, and Substring(4, 2) gives "17".
        Dim tmpPROG As Integer = iBSStr(dtGLRTFTEXT.Rows(0).Item("PROGRAMM")).Trim.Length - 4
        H_NUMMER.Value = iBSStr(dtGLRTFTEXT.Rows(0).Item("PROGRAMM")).Trim.Substring(4, tmpPROG)
        STICH.Appearance.ForeColor = FARBE_ANZ_V
        STICH.Appearance.BackColor = FARBE_ANZ_H
        STICH.Value = iBSStr(dtGLRTFTEXT.Rows(0).Item("BEZ")).Trim
        Try
            ' Errors from assigning the stored content to the editor are swallowed, leaving the
            ' editor's content as it was.
            RTF_TEXT.Content = dtGLRTFTEXT.Rows(0).Item("RTFTEXT")
        Catch ex As Exception

        End Try
        ' StartMerker is True only while the loop below changes grid activation and selection, and
        ' is reset right after it.
        StartMerker = True
        For Each MyZeile As UltraGridRow In TXANZ.Rows
            If iBSStr(MyZeile.Cells("TNR").Value).Trim = iBSStr(H_NUMMER.Value).Trim Then
                MyZeile.Activated = True
                MyZeile.Selected = True
            Else
                MyZeile.Activated = False
                MyZeile.Selected = False
            End If
        Next
        StartMerker = False
        H_NUMMER.Focus()
    End Sub
    ''' <summary>
    ''' For rich text, a new entry is only prepared in the form: the editor is cleared and focus
    ''' moves to the keyword. No database row exists until L_SPEICHERN_RTF inserts one.
    ''' </summary>
    Sub L_ANL_RTF(_aka As String)
        StartMerker = False
        Try
            RTF_TEXT.Content = Nothing
        Catch ex As Exception

        End Try
        STICH.Focus()
    End Sub
    ''' <summary>
    ''' Creates a plain record for H_NUMMER by copying every column of the row whose NUMMER is _aka
    ''' (the template "0" when called from L_ANZ). It then gives the copy the current number and the
    ''' placeholder keyword "????", inserts it, and adds it to the grid.
    ''' </summary>
    Sub L_ANL_NEU(_aka As String)
        If RTF_AKTIV = True Then
            L_ANL_RTF(_aka)
        Else
            '----------------------------------------------------- Befehl zusammensetzen
            Using MyOleDbCommand As New OdbcCommand
                Try
                    'Befehl absetzen
                    MyOleDbCommand.Connection = cnnPGMKAIBS
                    MyOleDbCommand.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"
                    MyOleDbCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                    MyOleDbCommand.Parameters.Add("NUMMER", OdbcType.Char).Value = _aka
                    MyOleDbCommand.CommandType = CommandType.Text
                    daKASTEX.SelectCommand = MyOleDbCommand
                    dtKASTEX = New DataTable
                    daKASTEX.Fill(dtKASTEX)
                    If dtKASTEX.Rows.Count = 0 Then
                        ' With no template row, L_ANL_0 adds one to dtKASTEX, so Rows(0) below is
                        ' that template.
                        Call L_ANL_0()
                    End If
                Catch ex As Exception
                    Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
                Finally
                    If Not MyOleDbCommand Is Nothing Then
                        MyOleDbCommand.Dispose()
                    End If
                End Try
            End Using
            ' If the fill failed and L_ANL_0 was not reached, the table is empty and this line
            ' throws.
            Dim KS As DataRow = dtKASTEX.Rows(0)
            Dim dr As DataRow = dtKASTEX.NewRow
            For Each dc As DataColumn In dtKASTEX.Columns
                ' Copies column by column so that fields not overwritten below (FIRMA, TEXT and
                ' any others) inherit the template's values.
                dr(dc.ColumnName) = KS(dc.ColumnName)
            Next
            Try
                dr("NUMMER") = iBSStr(H_NUMMER.Value).Trim
                dr("STICH") = "????"
                dtKASTEX.Rows.Add(dr)
                Try
                    ' A failing Update leaves the method here without a message and without
                    ' touching the grid or the display.
                    daKASTEX.Update(dtKASTEX)
                Catch ex As Exception
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally

            End Try
            ' Adds the new number and placeholder to dtTEX and rebinds it, so TXANZ lists the new
            ' entry before L_ANZ selects it.
            dtTEX.Rows.Add(New Object() {iBSStr(H_NUMMER.Value).Trim, "????"})
            TXANZ.DataSource = dtTEX
            Call L_ANZ()
            ' Activates the first row whose TNR equals the number and stops there; rows before it
            ' are deactivated.
            For Each MyZeile As UltraGridRow In TXANZ.Rows
                If iBSStr(MyZeile.Cells("TNR").Value) = H_NUMMER.Value Then
                    MyZeile.Activated = True
                    Exit For
                Else
                    MyZeile.Activated = False
                End If
            Next
            StartMerker = False
            H_NUMMER.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Inserts the template row used by L_ANL_NEU: firm 0, number "0", keyword "????" and empty
    ''' text. Update errors are ignored, so the row stays in dtKASTEX even if the insert did not
    ''' reach the database.
    ''' </summary>
    Sub L_ANL_0()
        Dim dr As DataRow = dtKASTEX.NewRow
        Try
            dr("FIRMA") = 0
            dr("NUMMER") = "0"
            dr("STICH") = "????"
            dr("TEXT") = ""
            dtKASTEX.Rows.Add(dr)
            Try
                daKASTEX.Update(dtKASTEX)
            Catch ex As Exception

            End Try
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally

        End Try
    End Sub
#End Region
End Class
