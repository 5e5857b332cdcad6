' Loads, deletes and lists the texts edited on this form. L_ANZ reads the KABPRN record for the
' current company and project, keyed "250A" or "250E" according to CB_A250, creates it when it is
' missing, and shows its text in the RTF editor or in the plain text field according to RTF_AKTIV.
' L_LOESCHEN asks for confirmation through the shared ASK dialog, deletes that same record, calls
' L_SETZE_VG and closes the form. L_HOLE_TX fills the TXANZ grid from GLRTFTEXT or KASTEX, again
' chosen by RTF_AKTIV, and the grid handlers move the active cell. Errors go to GL.Fehlermeldung
' and end the method early.
Imports System.Data.Odbc

Partial Class KABAT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " LOKALE VARIABELN -----------------------------------------"

#End Region

#Region " L_ANZ = Anfangstext aufbauen"

    ''' <summary>
    ''' Afterwards dtKABPRN holds the record for PR_FIRMA, PROJEKT_AKT and the selected key, and the
    ''' text is in RTF_TEXT or TEXT_ALT. If the database fails, the method returns before touching
    ''' either control.
    ''' </summary>
    Public Sub L_ANZ()

        ' The key chooses between the start text ("250A", CB_A250 checked) and the end text
        ' ("250E"). L_LOESCHEN uses the same rule, so both methods act on the same record.
        Dim PRG As String = ""
        If CB_A250.Checked = True Then
            PRG = "250A"
        Else
            PRG = "250E"
        End If
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            ' The three key columns pick out one record. The code below reads only Rows(0).
            cmd.CommandText = "SELECT * FROM KABPRN " & _
                              "WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PRG

            cmd.CommandType = CommandType.Text
            ' The select command must be on the adapter before the OdbcCommandBuilder below is
            ' created, because the builder derives the insert, update and delete statements from
            ' it.
            daKABPRN.SelectCommand = cmd

            ' A new table is used on every call, so rows from an earlier project or key are never
            ' mixed in.
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)

            'Satz vorhanden ?
            If dtKABPRN.Rows.Count = 0 Then
                ' The builder is created only when the record is missing. In that case the adapter
                ' needs an insert command for the Update call further down.
                Try
                    ' GetInsertCommand(True) and the others name their parameters after the
                    ' table's columns rather than by position.
                    cbKABPRN = New OdbcCommandBuilder(daKABPRN)
                    daKABPRN.InsertCommand = cbKABPRN.GetInsertCommand(True)
                    daKABPRN.UpdateCommand = cbKABPRN.GetUpdateCommand(True)
                    daKABPRN.DeleteCommand = cbKABPRN.GetDeleteCommand(True)
                Catch ex As Exception
                    Dim ErrorText As String = ""
                    Dim ErrorFile As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, ErrorText)
                    Exit Sub
                Finally
                    'mit finally wird immer aufgeräumt, auch wenn ein Fehler eintritt!
                End Try
                Dim sr As DataRow                                   ' Datenzeile
                ' NewRow takes its columns from the schema that Fill loaded, even though Fill
                ' returned no rows.
                sr = dtKABPRN.NewRow
                sr.Item("FIRMA") = PR_FIRMA
                sr.Item("PROJEKT") = PROJEKT_AKT
                sr.Item("NUMMER") = PRG
                ' The STICH label follows the same start/end choice as PRG.
                If CB_A250.Checked = True Then
                    sr.Item("STICH") = "Anfangstext der Angebotsschreibung"
                Else
                    sr.Item("STICH") = "Endetext der Angebotsschreibung"
                End If
                sr.Item("FORMULAR") = "A"
                dtKABPRN.Rows.Add(sr)
                ' Update sends the added row as an INSERT. Because the row stays in dtKABPRN,
                ' Rows(0) exists for the display code below.
                daKABPRN.Update(dtKABPRN)
            End If

        Catch ex As Exception
            Dim ErrorText As String = ""
            Dim ErrorFile As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, ErrorText)
            Exit Sub
        Finally
            'mit finally wird immer aufgeräumt, auch wenn ein Fehler eintritt!
        End Try

        ' Both branches read dtKABPRN.Rows(0), which the previous block guarantees unless an error
        ' has already ended the method.
        If RTF_AKTIV = True Then
            'Text übertragen
            Try
                ' The stored RTF column is tried first. If reading or assigning it throws, the
                ' plain TEXT column is loaded into the hidden RichTextBox, and its Rtf property
                ' turns that text into RTF for the editor.
                RTF_TEXT.Content = dtKABPRN.Rows(0).Item("RTF_TEXT")
            Catch ex As Exception
                ' If the fallback fails as well, the empty catch leaves RTF_TEXT.Content as it
                ' was.
                Try
                    RichTextBox.Text = iBSStr(dtKABPRN.Rows(0).Item("TEXT"))
                    RTF_TEXT.Content = RichTextBox.Rtf
                Catch
                End Try
            End Try
            'Text auf Fontsize prüfen
            RichTextBox.Rtf = RTF_TEXT.Content
            ' The RichTextBox is loaded with the content and its plain text is checked. The menu
            ' font is forced only when that text is blank, so a new or empty text starts with the
            ' chosen font.
            If iBSStr(RichTextBox.Text).Trim = "" Then    'ist der gespeicherte Text leer?
                ' The first checked menu entry wins. Each entry swaps the font family and then
                ' rewrites the RTF size tag, where \fsN gives half-points: fs18 is 9 pt, fs20 is
                ' 10 pt, fs22 is 11 pt, fs24 is 12 pt.
                If tsm_RTF_ARIAL_09.Checked = True Then
                    ' Only the first font name found is replaced. If the content holds both
                    ' "Microsoft Sans Serif" and "Courier New", the Courier entries remain.
                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    End If
                    ' The size tags are checked in order and only the first one found is
                    ' rewritten. For example, content with fs24 and fs20 under the 9 pt entry
                    ' becomes fs18 and fs20.
                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs18")
                    ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs18")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs18")
                    End If
                ElseIf tsm_RTF_ARIAL_10.Checked = True Then
                    ' Same pattern as the 9 pt Arial entry, but the target is fs20. An existing
                    ' fs20 is left alone because the target size is not among the tags checked.
                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    End If
                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs20")
                    ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs20")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs20")
                    End If
                ElseIf tsm_RTF_ARIAL_11.Checked = True Then
                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    End If
                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs22")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs22")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs22")
                    End If
                ElseIf tsm_RTF_ARIAL_12.Checked = True Then
                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    End If
                    If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs24")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs24")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs24")
                    End If
                ElseIf tsm_RTF_COURIER_09.Checked = True Then
                    ' The Courier entries mirror the Arial ones but swap Arial (or the default
                    ' font) to "Courier New".
                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    End If
                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs18")
                    ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs18")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs18")
                    End If
                ElseIf tsm_RTF_COURIER_10.Checked = True Then
                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    End If
                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs20")
                    ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs20")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs20")
                    End If
                ElseIf tsm_RTF_COURIER_11.Checked = True Then
                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    End If
                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs22")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs22")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs22")
                    End If
                ElseIf tsm_RTF_COURIER_12.Checked = True Then
                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    End If
                    If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs24")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs24")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs24")
                    End If
                End If
            End If
            ' Focus moves to whichever editor holds the text, so typing can start at once.
            RTF_TEXT.Focus()
        Else
            ' The plain field takes the form's display colours before the text is put into it.
            TEXT_ALT.Appearance.ForeColor = FARBE_ANZ_V
            TEXT_ALT.Appearance.BackColor = FARBE_ANZ_H

            ' Trailing blanks are trimmed from the stored text before it is shown.
            TEXT_ALT.Value = iBSStr(dtKABPRN.Rows(0).Item("TEXT")).Trim
            TEXT_ALT.Focus()
        End If

    End Sub

#End Region

#Region " L_ANZ_LOESCHEN -- Anfangstext löschen"

    ''' <summary>
    ''' A cancel result from ASK leaves the record and the form untouched.
    ''' </summary>
    Private Sub L_LOESCHEN()

        ' PRG follows the same checkbox rule as in L_ANZ, so the record deleted here is the one
        ' L_ANZ loaded.
        Dim PRG As String = ""
        Dim TEXT As String = ""

        If CB_A250.Checked = True Then
            PRG = "250A"
            TEXT = "Soll der komplette Anfangstext gelöscht werden?"
        Else
            PRG = "250E"
            TEXT = "Soll der komplette Endetext gelöscht werden?"
        End If

        ' The ASK dialog takes its text lines T0 to T5, its buttons B0 to B5 and its icon BI from
        ' the tagged ASKText string. Unused slots are set to empty.
        ASKText = ""
        PutItemID(ASKText, "T0", TEXT)
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Text löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before ASK so that a result left over from an earlier dialog
        ' cannot decide this one.
        DollarStatus = 0
        ASK()
        ' The shown code treats a status of 1 as a refusal and returns without deleting.
        If DollarStatus = 1 Then Exit Sub

        ' Database errors are reported here and the form stays open. Otherwise L_SETZE_VG runs and the form closes.
        Dim DeleteCMD As New OdbcCommand
        Try
            DeleteCMD.Parameters.Clear()
            DeleteCMD.Connection = cnnPGMKAIBS
            ' The delete uses the same three key columns as the select in L_ANZ. If no row
            ' matches, nothing is deleted and the method continues normally.
            DeleteCMD.CommandText = "DELETE FROM KABPRN " & _
                                    "WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"

            DeleteCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            DeleteCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            DeleteCMD.Parameters.Add("NUMMER", OdbcType.Char).Value = PRG

            DeleteCMD.CommandType = CommandType.Text
            DeleteCMD.ExecuteNonQuery()
        Catch aUserException As Exception
            Dim ErrorText As String = ""
            Dim ErrorFile As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, aUserException, False, ErrorText)
            Exit Sub
        Finally
        End Try
        ' L_SETZE_VG runs only after a delete that raised no error.
        L_SETZE_VG()
        Me.Close()
    End Sub

#End Region

#Region " Textbausteine einlesen und grid füllen"

    ' Textbausteine einlesen und Grid füllen 
    '
    Private Sub L_HOLE_TX()

        ' Refresh repaints the form so the status text appears before the query blocks the UI
        ' thread.
        iBS_SetStatusText("Einlesen Textbausteine aktiv...")
        Me.Refresh()

        ' All three columns are strings. TNR is the module number, STI the label and TEX the text,
        ' which stays empty when the data comes from GLRTFTEXT.
        dtTEX = New DataTable
        dtTEX.Columns.Add("TNR", GetType(String))
        dtTEX.Columns.Add("STI", GetType(String))
        dtTEX.Columns.Add("TEX", GetType(String))

        ' RTF modules come from GLRTFTEXT on cnnPGMDBIBS. Plain modules come from KASTEX on
        ' cnnPGMKAIBS.
        If RTF_AKTIV = True Then
            Dim cmdGLRTFTEXT As New OdbcCommand
            cmdGLRTFTEXT.Parameters.Clear()
            Try
                cmdGLRTFTEXT.Connection = cnnPGMDBIBS
                ' The ODBC placeholders are positional, so the two parameters, which share a name,
                ' bind in the order they are added: lower bound, then upper bound.
                cmdGLRTFTEXT.CommandText = "SELECT * " & _
                                           "FROM GLRTFTEXT " & _
                                           "WHERE PROGRAMM > ? AND PROGRAMM <= ? " & _
                                           "ORDER BY PROGRAMM"
                ' The string range selects PROGRAMM values above "BAR-" and up to
                ' "BAR-zzzzzzzzzz". The bare prefix "BAR-" itself is excluded by the strict
                ' comparison.
                cmdGLRTFTEXT.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-"
                cmdGLRTFTEXT.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-zzzzzzzzzz"

                cmdGLRTFTEXT.CommandType = CommandType.Text
                daGLRTFTEXT.SelectCommand = cmdGLRTFTEXT

                dtGLRTFTEXT = New DataTable
                dtGLRTFTEXT.Clear()
                daGLRTFTEXT.Fill(dtGLRTFTEXT)

                ' When no module is found, a single OK dialog with the "I" icon is shown and the
                ' grid is not refilled. The status text set above stays in place.
                If dtGLRTFTEXT.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Textbausteine vorhanden!")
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If

                Dim ANZ As Integer
                Dim TX As String
                Dim NNNN As String
                Dim ANZ1 As Integer
                Dim EIN As DataRow                                          'Datenzeile
                Dim TEX As String
                Dim NULL As String

                ' ANZ ends up as the row count, but nothing below reads it.
                ANZ = 0
                For i As Integer = 0 To dtGLRTFTEXT.Rows.Count - 1
                    EIN = dtGLRTFTEXT.Rows(i)
                    ANZ = dtGLRTFTEXT.Rows.Count
                    ' The first four characters ("BAR-") are cut off to give the module number.
                    ' For example, "BAR-0012" has length 8, so ANZ1 is 4 and Substring(4, 4) gives
                    ' "0012".
                    ANZ1 = iBSStr(dtGLRTFTEXT.Rows(i).Item("PROGRAMM")).Trim.Length - 4
                    NNNN = iBSStr(dtGLRTFTEXT.Rows(i).Item("PROGRAMM")).Trim.Substring(4, ANZ1)
                    TX = iBSStr(dtGLRTFTEXT.Rows(i).Item("BEZ")).Trim
                    NULL = ""

                    Dim sr As DataRow                                           ' Datenzeile
                    ' The values are added in column order TNR, STI, TEX.
                    dtTEX.Rows.Add(NNNN, TX, NULL)
                Next

                ' Grid füllen 
                TXANZ.DataSource = dtTEX
                TXANZ.Show()

            Catch ex As Exception
                Dim ErrorText As String = ""
                Dim ErrorFile As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, ErrorText)
                Exit Sub
            Finally
                ' The command is disposed in Finally, so this runs on success, on error and on the
                ' early exit.
                If Not cmdGLRTFTEXT Is Nothing Then cmdGLRTFTEXT.Dispose()
            End Try
        Else
            Dim cmdKASTEX As New OdbcCommand
            cmdKASTEX.Parameters.Clear()
            Try
                cmdKASTEX.Connection = cnnPGMKAIBS
                ' Only modules of company 0 are read, with NUMMER above "0" in string order,
                ' sorted by number.
                cmdKASTEX.CommandText = "SELECT * " & _
                                        "FROM KASTEX " & _
                                        "WHERE FIRMA = ? AND NUMMER > ? " & _
                                        "ORDER BY NUMMER"

                cmdKASTEX.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                cmdKASTEX.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

                cmdKASTEX.CommandType = CommandType.Text
                daKASTEX.SelectCommand = cmdKASTEX

                dtKASTEX = New DataTable
                dtKASTEX.Clear()
                daKASTEX.Fill(dtKASTEX)

                ' As in the RTF branch, but the grid is also hidden, so it shows no stale rows.
                If dtKASTEX.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Textbausteine vorhanden!")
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    TXANZ.Hide()
                    Exit Sub
                End If

                Dim ANZ As Integer = 0
                For i As Integer = 0 To dtKASTEX.Rows.Count - 1
                    Dim EIN As DataRow                                          'Datenzeile
                    EIN = dtKASTEX.Rows(i)
                    ANZ = dtKASTEX.Rows.Count

                    ' Unlike the RTF branch, the number is taken whole and the module text is
                    ' carried into the TEX column.
                    Dim nnnn As String = iBSStr(dtKASTEX.Rows(i).Item("NUMMER")).Trim
                    Dim tx As String = iBSStr(dtKASTEX.Rows(i).Item("STICH")).Trim
                    Dim tex As String = iBSStr(dtKASTEX.Rows(i).Item("TEXT")).Trim

                    dtTEX.Rows.Add(nnnn, tx, tex)

                Next

                ' Grid füllen 
                TXANZ.DataSource = dtTEX
                TXANZ.Show()


            Catch ex As Exception
                Dim ErrorText As String = ""
                Dim ErrorFile As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, ErrorText)
                Exit Sub
            Finally
                If Not cmdKASTEX Is Nothing Then cmdKASTEX.Dispose()
            End Try
        End If

        ' This is reached only on the success paths. Every early exit above skips resetting the
        ' status text.
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Keys that move around the grid are mapped to grid actions. Setting e.Handled stops the
    ''' grid's own handling of the same key, so each key press moves one step.
    ''' </summary>
    Private Sub TXANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXANZ.KeyDown
        ' StartMerker blocks navigation while it is set.
        If StartMerker Then Exit Sub

        ' KeyValue is compared with Keys members, so modifier combinations with these keys are
        ' matched as well.
        Select Case e.KeyValue
            Case Keys.Up
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case Keys.Right
                ' Left and Right move in tab order, which may continue into the neighbouring row
                ' at the end of a row.
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
            Case Keys.PageDown
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case Keys.Home
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInBand, False, False)
                e.Handled = True
            Case Keys.End
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInBand, False, False)
                e.Handled = True
            ' Enter is listed but does nothing and is not marked handled, so the grid processes it
            ' as usual.
            Case Keys.Enter
        End Select
    End Sub
    ''' <summary>
    ''' A double-click moves the active cell one step in tab order, the same as Right.
    ''' </summary>
    Private Sub TXANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TXANZ.MouseDoubleClick
        TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
    End Sub

End Class
