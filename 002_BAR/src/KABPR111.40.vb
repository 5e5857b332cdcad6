' Menu handlers on the KABPR111 form open other program forms as modal dialogs, with this form
' disabled until each one closes. If tsm_Programmauswahl is checked, the KAS handlers first ask
' through ASK whether to delete the current user's KAVOR row for that program, and run the delete
' only when ASK leaves DollarStatus at 2. Child forms share the DollarStatus field: a negative
' value after the dialog closes makes the KAS handlers return without refocusing H_NUMMER. The
' tax-key handler first reads GLFIRMA and refuses to open when KZ_FIBU is "E". The handlers repeat
' the same steps and differ only in program name, so a change to that pattern must be made in each
' one.
Imports GL
Imports iBS
Imports VB = Microsoft.VisualBasic

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region " Waren "

    ''' <summary>
    ''' Opens KASMA020, optionally clearing its KAVOR row for the current user first. The steps run
    ''' in this order: prompt, delete, modal dialog, then refocus unless DollarStatus is negative.
    ''' </summary>
    Private Sub tsm_KASMA020_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASMA020.Click

        ' Clears any DollarStatus left over from an earlier action, so the negative-value check at
        ' the end reacts only to this dialog.
        DollarStatus = 0
        Cursor.Current = Cursors.WaitCursor
        'KASSEN
        If tsm_Programmauswahl.Checked Then
            ' The prompt text is built from scratch: T0–T5 are the text lines and B0–B5 the button
            ' captions passed to ASK.
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Das Programm 'KASMA020' wird jetzt aktiv!")
            Call PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            Call PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "Nein")
            Call PutItemID(ASKText, "B1", "Ja (Löschen)")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            ' Reset again just before ASK, so the check below sees only the answer given to this
            ' prompt.
            DollarStatus = 0
            Call ASK()
            ' With "Nein" or any other result, the KAVOR row is kept and the program opens with
            ' it.
            If DollarStatus = 2 Then
                With New Odbc.OdbcCommand
                    Try
                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        ' ODBC binds "?" markers by position, not by parameter name. BENUTZER must
                        ' therefore be added before PROGRAMM to match the WHERE clause.
                        .CommandText = "DELETE KAVOR WHERE BENUTZER = ? " & _
                                       "AND PROGRAMM = ?"
                        .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        ' The program name is fixed per handler. Choosing delete here removes only
                        ' the rows where BENUTZER is the current user and PROGRAMM is 'KASMA020';
                        ' rows for other programs or other users stay.
                        .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASMA020"
                        .CommandType = CommandType.Text
                        ' Any exception from the delete is swallowed. The program still opens, and
                        ' the user is not told whether anything was removed.
                        .ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    .Dispose()
                End With
            End If
        End If
        ' The child form is created fresh on each click, so no state carries over from an earlier
        ' opening.
        With New KASMA020
            .ShowInTaskbar = False
            Try
                ' Disabling this form blocks clicks on it while the modal child is open.
                Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim st As New StackTrace()
                ' Reports the exception. Exit Sub then skips the refocus, but the Finally block
                ' still runs first.
                Dim FM As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                ' Runs on both normal and exceptional exit, so the form cannot stay disabled after
                ' a failed dialog.
                Enabled = True
            End Try
        End With
        'WIEDERAUSSTIEG AUS NACHFOLGENDEM PROGRAMM?
        If DollarStatus < 0 Then Exit Sub
        ' Reached only when the child left DollarStatus at zero or above.
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Same sequence as the KASMA020 handler, but for KASGE022; the KAVOR delete is keyed on
    ''' 'KASGE022'.
    ''' </summary>
    Private Sub tsm_KASGE022_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASGE022.Click

        DollarStatus = 0
        Cursor.Current = Cursors.WaitCursor
        'POSITION KASSE
        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Das Programm 'KASGE022' wird jetzt aktiv!")
            Call PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            Call PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "Nein")
            Call PutItemID(ASKText, "B1", "Ja (Löschen)")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            Call ASK()
            If DollarStatus = 2 Then
                With New Odbc.OdbcCommand
                    Try
                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        .CommandText = "DELETE KAVOR WHERE BENUTZER = ? " & _
                                       "AND PROGRAMM = ?"
                        .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        ' Only this program's KAVOR row for the current user is targeted.
                        .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASGE022"
                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    .Dispose()
                End With
            End If
        End If

        ' As in the other handlers, a negative DollarStatus set while this dialog is open stops
        ' the refocus below.
        With New KASGE022
            .ShowInTaskbar = False
            Try
                Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim FM As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Enabled = True
            End Try
        End With
        'WIEDERAUSSTIEG AUS NACHFOLGENDEM PROGRAMM?
        If DollarStatus < 0 Then Exit Sub
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Same sequence for KASLO024: optional KAVOR cleanup, then a modal launch with this form
    ''' disabled.
    ''' </summary>
    Private Sub tsm_KASLO024_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASLO024.Click

        DollarStatus = 0
        Cursor.Current = Cursors.WaitCursor
        'POSITION KASSE
        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Das Programm 'KASLO024' wird jetzt aktiv!")
            Call PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            Call PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "Nein")
            Call PutItemID(ASKText, "B1", "Ja (Löschen)")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            Call ASK()
            If DollarStatus = 2 Then
                With New Odbc.OdbcCommand
                    Try
                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        .CommandText = "DELETE KAVOR WHERE BENUTZER = ? " & _
                                       "AND PROGRAMM = ?"
                        .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        ' Positional binding again: this value fills the second "?", the PROGRAMM
                        ' column.
                        .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASLO024"
                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    .Dispose()
                End With
            End If
        End If

        With New KASLO024
            .ShowInTaskbar = False
            Try
                Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim FM As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Enabled = True
            End Try
        End With
        'WIEDERAUSSTIEG AUS NACHFOLGENDEM PROGRAMM?
        If DollarStatus < 0 Then Exit Sub
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Same sequence for KASTL030.
    ''' </summary>
    Private Sub tsm_KASTL030_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASTL030.Click

        DollarStatus = 0
        Cursor.Current = Cursors.WaitCursor
        'POSITION KASSE
        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Das Programm 'KASTL030' wird jetzt aktiv!")
            Call PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            Call PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "Nein")
            Call PutItemID(ASKText, "B1", "Ja (Löschen)")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            Call ASK()
            If DollarStatus = 2 Then
                With New Odbc.OdbcCommand
                    Try
                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        .CommandText = "DELETE KAVOR WHERE BENUTZER = ? " & _
                                       "AND PROGRAMM = ?"
                        .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        ' Only rows with PROGRAMM = 'KASTL030' for the current user are deleted.
                        .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASTL030"
                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    .Dispose()
                End With
            End If
        End If

        With New KASTL030
            .ShowInTaskbar = False
            Try
                Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim FM As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Enabled = True
            End Try
        End With
        'WIEDERAUSSTIEG AUS NACHFOLGENDEM PROGRAMM?
        If DollarStatus < 0 Then Exit Sub
        H_NUMMER.Focus()
    End Sub

#End Region
    ''' <summary>
    ''' Opens KASFO080 with the same optional KAVOR cleanup and the same DollarStatus exit check as
    ''' the handlers above.
    ''' </summary>
    Private Sub tsm_KASFO080_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASFO080.Click

        Cursor.Current = Cursors.WaitCursor

#Region "KASFO080"
        'Beleg-Retoure
        If tsm_Programmauswahl.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KASFO080' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            ' Reset before the prompt, so a value of 2 can only come from this ASK call.
            DollarStatus = 0
            ASK()
            If DollarStatus = 2 Then
                With New Odbc.OdbcCommand
                    Try
                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        .CommandText = "DELETE KAVOR WHERE BENUTZER = ? " & _
                                       "AND PROGRAMM = ?"
                        .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        ' Restricts the delete to this program's rows for the current user.
                        .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASFO080"
                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    .Dispose()
                End With
            End If
        End If

        With New KASFO080
            .ShowInTaskbar = False
            Try
                Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim FM As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Enabled = True
            End Try
        End With
        'WIEDERAUSSTIEG AUS NACHFOLGENDEM PROGRAMM?
        If DollarStatus < 0 Then Exit Sub
        ' Skipped when DollarStatus was below zero after the dialog closed.
        H_NUMMER.Focus()
#End Region

    End Sub

#Region " FIBU "

    ''' <summary>
    ''' Opens the translation maintenance form without a KAVOR prompt, then relabels this form.
    ''' </summary>
    Private Sub tsm_GLTRANSLATE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GLTRANSLATE.Click

        Cursor.Current = Cursors.WaitCursor
        'UEBERSETZUNG
        With New GLTRANSLATE
            .ShowInTaskbar = False
            Try
                Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim FM As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Enabled = True
            End Try
        End With
        ' JE NACH SPRACHE ALLE CONTROLS BESCHRIFTEN 
        Call iBSTranslateInit(AppVar.Sprache)
        ' Applies the translations to this form's controls. This only happens when the dialog
        ' closed normally, because the Catch block exits before it.
        iBSTranslateControl(Me)
        'WIEDERAUSSTIEG AUS NACHFOLGENDEM PROGRAMM?
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Opens the user maintenance form. Unlike the KAS handlers, the Catch block does not exit, so
    ''' H_NUMMER gets focus even after an error.
    ''' </summary>
    Private Sub tsm_GLBENUTZER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GLBENUTZER.Click

        Cursor.Current = Cursors.WaitCursor
        Dim BENUTZER As New GLBENUTZER
        BENUTZER.ShowInTaskbar = False
        Try
            Enabled = False
            ' ShowDialog blocks until the form closes; the next line then disposes it.
            BENUTZER.ShowDialog()
            BENUTZER.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
        Finally
            Enabled = True
        End Try
        'WIEDERAUSSTIEG AUS NACHFOLGENDEM PROGRAMM?
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Opens the company maintenance form with the same pattern as the user form: no prompt, and
    ''' focus always returns to H_NUMMER.
    ''' </summary>
    Private Sub tsm_GLFIRMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GLFIRMA.Click

        Cursor.Current = Cursors.WaitCursor
        Dim FIRMA As New GLFIRMA
        FIRMA.ShowInTaskbar = False
        Try
            Enabled = False
            FIRMA.ShowDialog()
            FIRMA.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
        Finally
            Enabled = True
        End Try
        'WIEDERAUSSTIEG AUS NACHFOLGENDEM PROGRAMM?
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Opens the tax-key form only when the company is not linked to an external accounting system.
    ''' The check is made first, and any error in it prevents the form from opening.
    ''' </summary>
    Private Sub tsm_FISteuerschluessel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FISteuerschluessel.Click
        'Steuerschlüssel
        '/-------------------------------------------------------------------\
        '|Finanzbuchhaltung angekoppelt ?                                    |
        '+-------------------------------------------------------------------+
        Using cmdGLFIRMA As New Odbc.OdbcCommand
            With cmdGLFIRMA
                Try
                    .Parameters.Clear()
                    .Connection = cnnPGMDBIBS
                    ' Reads this company's row; AppVar.FIRMA is bound as an integer to the single
                    ' "?" marker.
                    .CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                    .CommandType = CommandType.Text
                    ' The shared adapter daGLFIRMA takes this command for the fill. dtGLFIRMA is
                    ' replaced with a new table, so rows from an earlier read are not kept.
                    daGLFIRMA.SelectCommand = cmdGLFIRMA
                    dtGLFIRMA = New DataTable
                    dtGLFIRMA.Clear()
                    daGLFIRMA.Fill(dtGLFIRMA)
                    With dtGLFIRMA
                        ' If no GLFIRMA row exists for the company, the check passes and the form
                        ' opens.
                        If .Rows.Count > 0 Then
                            ' Only a KZ_FIBU of exactly "E" after trimming blocks the form. For
                            ' example, " E " is trimmed to "E" and blocks, while "e" or an empty
                            ' value lets it open.
                            If iBSStr(dtGLFIRMA.Rows(0)("KZ_FIBU")).Trim = "E" Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie können dieses Programm nicht " & _
                                                                    "aufrufen, da Sie eine " & _
                                                                    "angeschlossene Fianzbuchhaltung haben [-->GLFIRMA]!" & vbCrLf & vbCrLf & _
                                                                    "Wenden Sie sich bitte an die Finanzbuchhaltung.")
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
                                ' A single OK button. The answer is not examined, because the
                                ' handler exits right after ASK.
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                ' Leaving here still disposes the command, since the exit passes
                                ' through End Using.
                                Exit Sub
                            End If
                        End If
                    End With
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim FM As New Fehlermeldung(st, ex, False, "")
                    ' A failed company lookup is reported, and the tax-key form is not opened.
                    Exit Sub
                End Try
            End With
        End Using
        ' The wait cursor is set only after the check passes, so a blocked call never shows it.
        Cursor.Current = Cursors.WaitCursor
        'STEUERSCHLUESSEL
        Dim STEUERSCHLUESSEL As New FISTEUERSCHLUESSEL
        STEUERSCHLUESSEL.ShowInTaskbar = False
        Try
            Enabled = False
            STEUERSCHLUESSEL.ShowDialog()
            STEUERSCHLUESSEL.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
        Finally
            Enabled = True
        End Try
        ' L_HOLE_MW runs after the tax-key dialog closes, including after an error, and before the
        ' focus returns to H_NUMMER.
        L_HOLE_MW()
        H_NUMMER.Focus()
    End Sub

#End Region

End Class
