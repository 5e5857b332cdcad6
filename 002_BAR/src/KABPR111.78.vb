' Provides handlers for this form's menu and controls, plus one routine that copies KABPOS rows
' from a template project into the project in H_NUMMER. Database work goes through the shared
' connection cnnPGMKAIBS, and KABPOS data passes through the form-level adapter daKABPOS and table
' dtKABPOS. Yes/no prompts and notices are built by filling ASKText with PutItemID and calling
' ASK, which reports back through DollarStatus. Help entries open documents with Process.Start.
' Other entries open windows or modal dialogs, disabling this form while a dialog is open and
' re-enabling it afterwards.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Copies every KABPOS row of project _vorlage and the firm in PR_FIRMA, within the OZ range
    ''' below, to the project number in H_NUMMER. It returns with nothing copied when no row
    ''' matches.
    ''' </summary>
    Private Sub L_ANL_VB(ByVal _vorlage As String)
        Dim cmdKABPOS As Odbc.OdbcCommand
        Dim KABPOS_row As DataRow
        Dim MY_KABPOS_row As DataRow
        Dim OZ_UNTEN As String
        Dim OZ_OBEN As String
        ' The two bounds share the same blank-and-colon prefix and differ only in their last three
        ' characters (blanks versus "zzz"). Under ordinary character order, only OZ values
        ' beginning with that prefix fall between them.
        OZ_UNTEN = "   :   :   :   :   :        :   "
        OZ_OBEN = "   :   :   :   :   :        :zzz"

        cmdKABPOS = New Odbc.OdbcCommand
        Try
            cmdKABPOS.Parameters.Clear()
            cmdKABPOS.Connection = cnnPGMKAIBS
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
            cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value() = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value() = _vorlage
            ' ODBC binds parameters by position, not by name, so the two "OZ" entries fill the
            ' lower and upper "?" in the order they are added.
            cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value() = OZ_UNTEN
            cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value() = OZ_OBEN
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' The Return inside Try still runs Finally, so the command is disposed on this path
            ' too.
            If dtKABPOS.Rows.Count = 0 Then
                Return
            End If
        Catch ex As Exception

        Finally
            cmdKABPOS.Dispose()
        End Try

        ' The upper bound of a For loop is evaluated once, so the copies appended below do not
        ' extend the loop and are never copied again.
        For iZeilen = 0 To dtKABPOS.Rows.Count - 1
            KABPOS_row = dtKABPOS.Rows(iZeilen)
            ' Neue Zeile generieren 
            MY_KABPOS_row = dtKABPOS.NewRow()

            ' Every column is copied first, and then PROJEKT is overwritten. Any column added to
            ' KABPOS is carried over automatically.
            For Each Dc As DataColumn In dtKABPOS.Columns
                ' den bestehenden Wert kopieren..
                MY_KABPOS_row(Dc.ColumnName) = KABPOS_row(Dc.ColumnName)
            Next
            Try

                ' Projektnummer übergeben..

                MY_KABPOS_row("PROJEKT") = H_NUMMER.Value

                ' Update is called once per added row. Each call sends only rows still pending,
                ' and rows saved successfully are accepted as unchanged, so earlier copies are not
                ' inserted twice.
                dtKABPOS.Rows.Add(MY_KABPOS_row)
                Try
                    daKABPOS.Update(dtKABPOS)
                Catch ex As Exception
                    ' A failed save stops the copying. Rows saved by earlier passes stay in the
                    ' database.
                    Exit For
                End Try


            Catch ex As Exception
                ' Errors while building a row are handed to GL.Fehlermeldung, and the loop then
                ' moves on to the next source row.
                Dim st As New StackTrace
                Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Finally

            End Try
        Next

    End Sub
    '
    'Der Mauszeiger geht auf die Menüauswahl. Es wird der Statustext aktiviert
    Private Sub DD_AKTIV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_AKTIV.Enter
        Me.iBS_SetStatusText("Momentan aktive Benutzer der Bauauftragsrechnung. Zum Löschen des Eintrages: Mit Links anklicken, dann Rechtsclick!")
    End Sub
    ''' <summary>
    ''' Only a right click continues. The user is asked to confirm, and the KAVOR entry of the
    ''' selected user for program "BARSTART" is deleted. A notice is then shown, and L_AKTIVE_USER
    ''' is called.
    ''' </summary>
    Private Sub DD_AKTIV_MouseDown(sender As Object, e As MouseEventArgs) Handles DD_AKTIV.MouseDown
        Select Case e.Button
            Case (MouseButtons.Right)


                ' ASKText is rebuilt from empty: T0 to T5 hold text lines, B0 to B5 hold button
                ' captions, and BI holds the icon sign. Empty entries are passed explicitly for
                ' every key.
                ASKText = ""
                PutItemID(ASKText, "T0", "Soll der Eintrag '" & DD_AKTIV.Text & "' entfernt werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Nein")
                PutItemID(ASKText, "B1", "Ja")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                Call ASK()

                ' DollarStatus is reset to 0 before ASK runs. A result of 1 stops here without
                ' deleting anything.
                If DollarStatus = 1 Then
                    Exit Sub
                End If

            Case Else
                Exit Sub

        End Select

        Dim X_cmdKAVOR As Odbc.OdbcCommand

        X_cmdKAVOR = New Odbc.OdbcCommand
        Try
            X_cmdKAVOR.Connection = cnnPGMKAIBS
            X_cmdKAVOR.Parameters.Clear()
            X_cmdKAVOR.CommandText = "DELETE KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            X_cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value() = "BARSTART"
            ' The user is identified by the text currently shown in DD_AKTIV. An empty selection
            ' therefore matches only rows whose BENUTZER is blank.
            X_cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value() = DD_AKTIV.Text
            X_cmdKAVOR.CommandType = CommandType.Text
            X_cmdKAVOR.ExecuteNonQuery()
        Catch ex As Exception

        Finally
            X_cmdKAVOR.Dispose()
        End Try

        ' The notice has a single "OK" button, so its DollarStatus result is not checked.
        ASKText = ""
        PutItemID(ASKText, "T0", "Der Eintrag '" & DD_AKTIV.Text & "' wurde entfernt!")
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
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        Call ASK()
        L_AKTIVE_USER()
    End Sub

    Private Sub tsm_BAR_ALL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_BAR_ALL.Click

        Try
            ' Opens the help document with the system's default handler. Failures to start it are
            ' passed to GL.Fehlermeldung, and the form keeps running. The other help entries below
            ' follow the same pattern.
            System.Diagnostics.Process.Start("http://www.miberen.net/INFO/BAR_ALL.RTF")
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_BAR_KAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BAR_KAL.Click
        Try
            System.Diagnostics.Process.Start("http://www.miberen.net/INFO/BAR_KAL.RTF")
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    Private Sub tsm_BAR_MAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BAR_MAS.Click

        Try
            System.Diagnostics.Process.Start("http://www.miberen.net/INFO/BAR_MAS.RTF")
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_BAR_AUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BAR_AUS.Click
        Try
            System.Diagnostics.Process.Start("http://www.miberen.net/INFO/BAR_AUS.RTF")
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_BAR_ALF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BAR_ALF.Click
        Try
            System.Diagnostics.Process.Start("http://www.miberen.net/INFO/BAR_ALF.RTF")
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_KABAN111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABAN111.Click
        '///Headdaten der Bauauftragsrechnung

        Cursor.Current = Cursors.WaitCursor

        Dim iZaehler As Integer = 0
        ' Only one header window is kept and reused. If Show fails, the instance is thrown away
        ' and the loop tries again with a new one; one that closed itself (Mono's Show does not
        ' fail on it) is replaced too.
        Do
            If X_KABAN111 Is Nothing OrElse X_KABAN111.IsDisposed Then
                X_KABAN111 = New KABAN111
                Me.AddOwnedForm(X_KABAN111)
                X_KABAN111.ShowInTaskbar = False
            Else
                ' A window that is still alive is restored from a minimized or maximized state
                ' before it is shown and brought to the front.
                X_KABAN111.WindowState = FormWindowState.Normal
            End If

            Try
                X_KABAN111.Show()
                X_KABAN111.Activate()
            Catch
                iZaehler = iZaehler + 1
                X_KABAN111 = Nothing
                Continue Do
            Finally
                ' Finally runs on every pass, including the retry passes, so the wait cursor set
                ' before the loop is always cleared.
                Cursor.Current = Cursors.Default
            End Try
            Exit Do
        Loop

    End Sub

    Private Sub tsm_GLKUNDENKUERZEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GLKUNDENKUERZEL.Click

        Cursor.Current = Cursors.WaitCursor
        Dim DLG As New GL.GLKUNDENKUERZEL

        DLG.ShowInTaskbar = False
        Try
            ' Disabling the form keeps the user from starting more actions while the modal dialog
            ' runs. Finally re-enables the form even when ShowDialog throws, and focus then goes
            ' back to H_NUMMER.
            Me.Enabled = False
            DLG.ShowDialog()
            ' wg ShowInTaskbar = False darf dieser Dialog nicht mit "Enddate" 
            '    beendet werden. Ansonsten ist das gesamte tool weg
            DLG.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            Me.Enabled = True
        End Try
        H_NUMMER.Focus()

    End Sub
    Private Sub tsm_GLEINSTELLUNGEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GLEINSTELLUNGEN.Click

        Cursor.Current = Cursors.WaitCursor
        Dim DLG As New GL.GLEinstellungen

        DLG.ShowInTaskbar = False
        Try
            Me.Enabled = False
            DLG.ShowDialog()
            ' Dispose is reached only when ShowDialog returns normally. On an exception, the
            ' dialog is left for the garbage collector.
            DLG.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            Me.Enabled = True
        End Try
        H_NUMMER.Focus()

    End Sub

    Private Sub tsm_GLLIZENZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GLLIZENZ.Click

        Cursor.Current = Cursors.WaitCursor
        Dim DLG As New GL.GLLIZENZ

        DLG.ShowInTaskbar = False
        Try
            Me.Enabled = False
            DLG.ShowDialog()
            DLG.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            Me.Enabled = True
        End Try
        H_NUMMER.Focus()


    End Sub

    Private Sub tsm_KABXR111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABXR111.Click
        ' Hands the name "KABXR111" to L_AUFRUF.
        Call L_AUFRUF("KABXR111")
    End Sub

    Private Sub tsm_KABME310_Blatt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABME310_Blatt.Click

        Cursor.Current = Cursors.WaitCursor
        Dim DLG310 As New KABBL310

        DLG310.ShowInTaskbar = False

        Try
            Me.Enabled = False
            DLG310.ShowDialog()
            DLG310.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            ' Exit Sub here still runs the Finally block, so the form is re-enabled. Unlike the GL
            ' dialogs, focus is not returned to H_NUMMER.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    Private Sub tsm_WinSCP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_WinSCP.Click

        Try

            Dim WinSCP As New System.Diagnostics.Process

            ' The executable is expected directly inside ProgrammVerzeichnis. Only the file name
            ' is set, so it starts with no arguments, and a missing file ends up in the handler
            ' below.
            WinSCP.StartInfo.FileName = ProgrammVerzeichnis & "\WinSCP.exe"

            WinSCP.Start()

        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

End Class
