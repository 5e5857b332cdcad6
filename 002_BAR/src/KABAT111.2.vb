' Writes the text edited in the form back to a KABPRN database row through an ODBC data adapter.
' The row is first loaded into dtKABPRN by a parameterised query keyed on firm, project and a
' number taken from CB_A250. Then either the plain text, or the RTF content together with its
' plain-text rendering, is put into that row, and daKABPRN.Update sends the change. Results are
' shown through the ASK dialog built from ASKText keys, and exceptions are passed to
' Fehlermeldung.
Imports Infragistics.Win
Imports System.Data.Odbc
Imports GL
Imports GL.InputFormatter

Partial Friend Class KABAT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Saves the edited text into the KABPRN row selected by PR_FIRMA, PROJEKT_AKT and the number
    ''' chosen by CB_A250, then closes the form. Every failure disposes the command and exits early,
    ''' so L_SETZE_VG and Close at the end run only when reading and saving both succeed, and the form
    ''' stays open after an error.
    ''' </summary>
    Public Sub L_SPEICHERN()

        ' The NUMMER key takes one of two fixed values: 250A when CB_A250 is checked, 250E
        ' otherwise.
        Dim A250 As String = ""
        If CB_A250.Checked = True Then
            A250 = "250A"
        Else
            A250 = "250E"
        End If

        Dim oCmd As New OdbcCommand
        oCmd.Parameters.Clear()
        Try
            oCmd.Connection = cnnPGMKAIBS
            oCmd.CommandText = "SELECT * FROM KABPRN WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
            oCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            oCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            oCmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = A250
            oCmd.CommandType = CommandType.Text
            ' The same adapter performs the Update later. A new DataTable is created so that
            ' Rows(0) is the row this query returns and no earlier rows remain.
            daKABPRN.SelectCommand = oCmd
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)
        Catch ex As Exception
            Dim stacktrace As New StackTrace
            Dim a As New Fehlermeldung(stacktrace, ex, False, "")
            ' This Try has an empty Finally, so the command is disposed here before leaving.
            oCmd.Dispose()
            Exit Sub
        Finally
        End Try

        Try
            'Text eintragen
            If RTF_AKTIV = 0 Then
                dtKABPRN.Rows(0).Item("TEXT") = TEXT_ALT.Value
            Else
                Try
                    dtKABPRN.Rows(0).Item("RTF_TEXT") = RTF_TEXT.Content
                    ' Loading the RTF into the RichTextBox produces its plain text, which keeps
                    ' the TEXT column matching RTF_TEXT.
                    RichTextBox.Rtf = RTF_TEXT.Content
                    dtKABPRN.Rows(0).Item("TEXT") = RichTextBox.Text
                Catch ex As Exception
                    ' ASKText is cleared and every T and B key is set, unused ones to empty, so no
                    ' text from an earlier dialog remains.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der RTF Text konnte nicht übernommen werden!")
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
                    Dim stacktrace As New StackTrace
                    Dim a As New Fehlermeldung(stacktrace, ex, False, "")
                    ' Leaving here skips Update, so nothing is saved when the RTF content cannot
                    ' be taken over, and the outer Finally still disposes the command.
                    Exit Sub
                End Try
            End If
            Try
                ' The success message is shown only after Update returns without an exception.
                daKABPRN.Update(dtKABPRN)
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Text wurde gespeichert.")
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
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Speichern des Textes!")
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
                Dim stacktrace As New StackTrace
                Dim a As New Fehlermeldung(stacktrace, ex, False, "")
                Exit Sub
            End Try
        Catch ex As Exception
            Dim stacktrace As New StackTrace
            Dim a As New Fehlermeldung(stacktrace, ex, False, "")
            Exit Sub
        Finally
            ' Runs on every exit from the outer Try, including the Exit Sub statements in the
            ' inner Catch blocks.
            oCmd.Dispose()
        End Try

        L_SETZE_VG()
        Me.Close()

    End Sub

End Class
