' Menu handlers on the KABPR111 form that each open another program's form as a modal dialog,
' keeping this form disabled while it is shown and refreshing the display afterwards. Most
' handlers first check tsm_Programmauswahl. If it is set, they ask through ASK whether the user's
' KAVOR preset row for the target program should be deleted. The prompt is built in the shared
' ASKText through PutItemID keys, and the answer comes back in the shared DollarStatus field.
' After the dialog closes, handlers either reload the record in H_NUMMER through L_ANZ_PRO or
' first rebuild the view with L_PR_ST, L_PR_AG or L_PR_LIST.
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Menü-Events"

    ''' <summary>
    ''' Runs the preset prompt, opens KAL373 modally, then records KAL373 as the last print program
    ''' and reloads the current number.
    ''' </summary>
    Private Sub tsm_KAL373_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL373.Click

        ' fachlicher Programmcode eingeben und ausführen

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' When ebene is 2, the F8 button's click handler runs before the prompt and the dialog.
        If ebene = 2 Then F8.PerformClick()

        ' The delete prompt appears only while the Programmauswahl menu item is checked; otherwise
        ' the program opens straight away.
        If tsm_Programmauswahl.Checked Then
            ASKText = ""
            ' T0 to T5 carry the text lines and B0 to B5 the button captions; empty entries are
            ' filled explicitly, so every key is set on each call.
            PutItemID(ASKText, "T0", "Das Programm 'KAL373' wird jetzt aktiv!")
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
            ' Resetting DollarStatus before ASK keeps a value left over from an earlier dialog
            ' from being read as this answer.
            DollarStatus = 0
            ASK()
            ' B0 is "Nein" and B1 is "Ja (Löschen)", and only status 2 leads to the delete; any
            ' other value leaves the preset in place.
            If DollarStatus = 2 Then
                Using cmd As New System.Data.Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        ' ODBC binds "?" placeholders by position, so BENUTZER has to be added
                        ' before PROGRAMM to match the WHERE clause.
                        cmd.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL373"
                        cmd.CommandType = CommandType.Text
                        ' Any exception from the delete is swallowed, so a failed delete never
                        ' stops the program from opening.
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If
        End If

        ' wtypname stays empty and is handed to GL.Fehlermeldung only if the dialog throws.
        Dim wtypname As String = ""

        Dim A373 As New KAL373
        A373.ShowInTaskbar = False

        Try
            ' This form stays disabled while the modal dialog is open; the Finally block
            ' re-enables it even when the Catch leaves with Exit Sub.
            Me.Enabled = False
            A373.ShowDialog()
            ' Dispose is reached only when ShowDialog returns normally; after an exception the
            ' form is not disposed here.
            A373.Dispose()
        Catch ex As Exception
            Dim KMB As StackTrace = New StackTrace
            Dim FM As New GL.Fehlermeldung(KMB, ex, False, wtypname)
            ' Leaving here skips the last-program bookkeeping and the reload below, so a failed
            ' run does not become the last variant.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' =================================================================

        ' hartcodierte Ausgabe

        LetztesDruckProgramm = "KAL373"
        ' The number is appended to the tooltip, e.g. "Aufrufen der Letzten Programmvariante =
        ' 373".
        LetzteVariante = 373
        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        ' Reloads using whatever H_NUMMER holds after the dialog, then returns focus to that
        ' field.
        L_ANZ_PRO(H_NUMMER.Value)
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Same sequence as the KAL373 handler, with KAL374 as the program name and 374 as the last
    ''' variant.
    ''' </summary>
    Private Sub tsm_KAL374_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL374.Click

        ' fachlicher Programmcode eingeben und ausführen

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If ebene = 2 Then F8.PerformClick()

        If tsm_Programmauswahl.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KAL374' wird jetzt aktiv!")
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
            DollarStatus = 0
            ASK()
            If DollarStatus = 2 Then
                Using cmd As New System.Data.Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        cmd.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL374"
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If
        End If

        Dim wtypname As String = ""

        Dim A374 As New KAL374
        A374.ShowInTaskbar = False

        Try
            Me.Enabled = False
            A374.ShowDialog()
            A374.Dispose()
        Catch ex As Exception
            Dim KMB As StackTrace = New StackTrace
            Dim FM As New GL.Fehlermeldung(KMB, ex, False, wtypname)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' =================================================================

        ' hartcodierte Ausgabe

        LetztesDruckProgramm = "KAL374"
        LetzteVariante = 374
        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        L_ANZ_PRO(H_NUMMER.Value)
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Forwards to the KABA8730 menu item by simulating its click, so both entries run the same
    ''' handler.
    ''' </summary>
    Private Sub tsm_DA11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DA11.Click
        tsm_KABA8730.PerformClick()
    End Sub

    ''' <summary>
    ''' Saves AppVar.FIRMA before the L_AUFRUF call and restores it afterwards. For example, if
    ''' FIRMA is 1 and the called program leaves 5, it is set back to 1.
    ''' </summary>
    Private Sub tsm_KABRK300_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABRK300.Click
        Dim x As Integer
        x = AppVar.FIRMA
        L_AUFRUF("KABRK300")
        AppVar.FIRMA = x
        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_GLADRESSENBRIEF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Which branch runs depends only on whether VerboteneVarianten yields an index for "002".
        ' When it does, the PASUCH form is shown instead of the address-letter form.
        If VerboteneVarianten.IndexOf("002") >= 0 Then ' darf nicht gestartet werden
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim APV As New PASUCH
            APV.ShowInTaskbar = False
            Dim wtypname As String = ""
            Try
                Me.Enabled = False
                APV.ShowDialog()
                APV.Dispose()
            Catch ex As Exception
                Dim KMB As StackTrace = New StackTrace
                Dim FM As New GL.Fehlermeldung(KMB, ex, False, wtypname)
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
            ' DollarStatus is cleared after PASUCH closes, so no value it set reaches the next
            ' caller.
            DollarStatus = 0
        Else ' darf gestartet werden

            ' The F8 step runs only in the permitted branch, just before GL.GLADRESSENBRIEF opens.
            If ebene = 2 Then F8.PerformClick()

            Dim GLSER As New GL.GLADRESSENBRIEF
            GLSER.ShowInTaskbar = False
            Dim wtypname As String = ""
            Try
                Me.Enabled = False
                GLSER.ShowDialog()
                GLSER.Dispose()
            Catch ex As Exception
                Dim KMB As StackTrace = New StackTrace
                Dim FM As New GL.Fehlermeldung(KMB, ex, False, wtypname)
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
            ' Only the permitted branch puts focus back on H_NUMMER; the PASUCH branch leaves
            ' focus where it is.
            H_NUMMER.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Runs the preset prompt, opens KABAR700 modally, then rebuilds the view and reloads the
    ''' number captured before the dialog.
    ''' </summary>
    Private Sub tsm_KABAR700_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABAR700.Click

        ' fachlicher Programmcode eingeben und ausführen

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If ebene = 2 Then F8.PerformClick()

        If tsm_Programmauswahl.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KABAR700' wird jetzt aktiv!")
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
            DollarStatus = 0
            ASK()
            If DollarStatus = 2 Then
                Using cmd As New System.Data.Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        cmd.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABAR700"
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If
        End If

        '====================================================================

        Dim wtypname As String = ""

        Dim A700 As New KABAR700

        ' The number is captured before the dialog opens, so the final reload targets the record
        ' shown beforehand even if H_NUMMER changes meanwhile.
        Dim Belegnummer As String = H_NUMMER.Value

        A700.ShowInTaskbar = False
        Try
            Me.Enabled = False
            A700.ShowDialog()
            A700.Dispose()
        Catch ex As Exception
            Dim KMB As StackTrace = New StackTrace
            Dim FM As New GL.Fehlermeldung(KMB, ex, False, wtypname)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' A negative DollarStatus after the dialog closes ends the handler without rebuilding or
        ' reloading, and is reset to 0 first so later checks start clean.
        If DollarStatus < 0 Then
            DollarStatus = 0
            Exit Sub
        End If

        ' Ausgabe

        If tsm_ANZ_ST.Checked Then
            ' The view is chosen by menu check marks: ANZ_ST wins over ANZ_AG, and the list view
            ' is used when neither is checked.
            L_PR_ST()
        ElseIf tsm_ANZ_AG.Checked Then
            L_PR_AG()
        Else
            L_PR_LIST()
        End If

        ' Reloads the captured number rather than the current field value, then focuses H_NUMMER.
        L_ANZ_PRO(Belegnummer)
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Opens KABRA710 like the KABAR700 handler, then asks whether the projects should be re-read
    ''' before rebuilding the view.
    ''' </summary>
    Private Sub tsm_KABRA710_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABRA710.Click

        ' fachlicher Programmcode eingeben und ausführen

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If ebene = 2 Then F8.PerformClick()

        If tsm_Programmauswahl.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KABRA710' wird jetzt aktiv!")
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
            DollarStatus = 0
            ASK()
            If DollarStatus = 2 Then
                Using cmd As New System.Data.Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        cmd.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABRA710"
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If
        End If

        '====================================================================

        Dim wtypname As String = ""

        Dim A710 As New KABRA710

        ' Taken before the dialog so that both reload paths below use the same number.
        Dim Belegnummer As String = H_NUMMER.Value

        A710.ShowInTaskbar = False
        Try
            Me.Enabled = False
            A710.ShowDialog()
            A710.Dispose()
        Catch ex As Exception
            Dim KMB As StackTrace = New StackTrace
            Dim FM As New GL.Fehlermeldung(KMB, ex, False, wtypname)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' =================================================================
        'Projekte neu einlesen?
        ' =================================================================

        ASKText = ""
        ' This second prompt reuses the shared ASKText and DollarStatus, overwriting anything left
        ' from the preset prompt or the dialog.
        PutItemID(ASKText, "T0", "Sollen jetzt die Projekte neu eingelesen werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' Here B0 is "OK" and B1 is "Nein". With the same numbering as the delete prompt, "Nein"
        ' gives 2, so the view rebuild is skipped but the captured number is still reloaded; 0 or
        ' 1 continues to the rebuild.
        If DollarStatus > 1 Then ' not ok
            L_ANZ_PRO(Belegnummer)
            H_NUMMER.Focus()
            Exit Sub
        End If

        ' Ausgabe

        If tsm_ANZ_ST.Checked Then
            ' Same priority as in KABAR700: ANZ_ST first, then ANZ_AG, otherwise the list.
            L_PR_ST()
        ElseIf tsm_ANZ_AG.Checked Then
            L_PR_AG()
        Else
            L_PR_LIST()
        End If

        L_ANZ_PRO(Belegnummer)
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Opens KASFT001 and, if it changed PR_FIRMA, triggers the F3 button afterwards. Unlike the
    ''' other launchers, it never checks ebene or clicks F8.
    ''' </summary>
    Private Sub tsm_KASFT001_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASFT001.Click

        ' The company before the dialog is kept so the change check at the end has something to
        ' compare with.
        Dim holfirma As Integer = PR_FIRMA

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If tsm_Programmauswahl.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KASFT001' wird jetzt aktiv!")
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
            DollarStatus = 0
            ASK()
            If DollarStatus = 2 Then
                Using cmd As New System.Data.Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        cmd.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASFT001"
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If
        End If

        Dim K001 As New KASFT001

        K001.ShowInTaskbar = False
        Dim wtypname As String = ""
        Try
            Me.Enabled = False
            K001.ShowDialog()
            K001.Dispose()
        Catch ex As Exception
            Dim KMB As StackTrace = New StackTrace
            ' There is no Exit Sub in this Catch, so the company comparison below still runs after
            ' an error in the dialog.
            Dim FM As New GL.Fehlermeldung(KMB, ex, False, wtypname)
        Finally
            Me.Enabled = True
        End Try

        ' F3 is clicked only when the company actually differs, e.g. PR_FIRMA going from 1 to 2;
        ' an unchanged value leaves the form as it is.
        If holfirma <> PR_FIRMA Then F3.PerformClick()

    End Sub

    ''' <summary>
    ''' Opens GL.GLME modally with no preset prompt, no F8 step and no refresh or focus change
    ''' afterwards.
    ''' </summary>
    Private Sub tsm_GLME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GLME.Click

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim GLM As New GL.GLME
        GLM.ShowInTaskbar = False
        Dim wtypname As String = ""
        Try
            Me.Enabled = False
            GLM.ShowDialog()
            GLM.Dispose()
        Catch ex As Exception
            Dim KMB As StackTrace = New StackTrace
            Dim FM As New GL.Fehlermeldung(KMB, ex, False, wtypname)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Same preset prompt and modal launch as the others, for KASPA004, without the ebene check.
    ''' </summary>
    Private Sub tsm_KASPA004_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASPA004.Click

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If tsm_Programmauswahl.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KASPA004' wird jetzt aktiv!")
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
            DollarStatus = 0
            ASK()
            If DollarStatus = 2 Then
                Using cmd As New System.Data.Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        cmd.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                        cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASPA004"
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If
        End If

        Dim wtypname As String = ""

        Dim PA004 As New KASPA004
        PA004.ShowInTaskbar = False
        Try
            Me.Enabled = False
            PA004.ShowDialog()
            PA004.Dispose()
        Catch ex As Exception
            Dim KMB As StackTrace = New StackTrace
            Dim FM As New GL.Fehlermeldung(KMB, ex, False, wtypname)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' A negative status ends the handler before the focus step. Unlike the KABAR700 handler,
        ' DollarStatus is not reset to 0 here.
        If DollarStatus < 0 Then Exit Sub

        ' =================================================================

        H_NUMMER.Focus()

    End Sub

#End Region

End Class
