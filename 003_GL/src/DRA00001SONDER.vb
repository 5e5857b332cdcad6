' Renumbers the DRKOPF lists of the current Firma and VERFAHREN so that their SPNR values run 1,
' 2, 3 without gaps, and renames each list's files in the print folder to match. The OK button
' builds a protocol path, and Verschieben walks the list numbers in ascending order. For each
' number that must move, Verschieben opens a transaction on the shared connection and lets
' VerschiebenSPNR rewrite the row and move the files. The adapter and table that Load prepares
' through InitPGM are reused for every move, and each file rename goes into the protocol, which is
' opened once the run ends.
Partial Public Class DRA00001SONDER

    ''' <summary>
    ''' One connection for the form's lifetime. It is opened in Load, closed in FormClosing, and
    ''' used by every command here.
    ''' </summary>
    Private cnnPGM As New Odbc.OdbcConnection
    ''' <summary>
    ''' Set anew by Verschieben for each list that moves, and read by VerschiebenSPNR so that its
    ''' select and the adapter's delete and insert join the same transaction.
    ''' </summary>
    Private transPGM As Odbc.OdbcTransaction
    Private daDRKOPF As New Odbc.OdbcDataAdapter
    Private dtDRKOPF As New DataTable

    ''' <summary>
    ''' Protocol writer. It is open only while Verschieben runs, and VerschiebenSPNR writes to it.
    ''' </summary>
    Private srVERSCHIEBEN As IO.StreamWriter = Nothing

    ''' <summary>
    ''' Stays True until Load has opened the connection and prepared the adapter.
    ''' </summary>
    Private KeineEvents As Boolean = True

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            ' Code to open the Help page for this window.
            Dim glo As New telleRioGlobal
            glo.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' Code to escape out of the current page.
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' Focus moves to btnOK before the click, so the control that had focus loses it first.
            btnOK.Focus()
            btnOK.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = System.Windows.Forms.Keys.Enter Then
            Select Case CInt(msg.LParam)
                ' When Enter comes with this LParam value, a Tab is sent instead and the key
                ' counts as handled.
                Case 18612225 ' Return im Vorsetzer drücken
                    ' lt. Infragistics immer am Ende...
                    SendKeys.Send("{TAB}")
                    Return True
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' The select with FIRMA = -1 gives dtDRKOPF its columns. The command builder creates only
    ''' delete and insert commands, so a renumbering is saved as deleting the old row and inserting
    ''' a copy. Returns False after reporting any error, and Load then closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim dbcom As Odbc.OdbcCommand = Nothing

        Try
            With Me
                .utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                .utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
            End With

            dbcom = New Odbc.OdbcCommand
            With dbcom
                .Connection = cnnPGM
                .CommandText = "SELECT * FROM DRKOPF WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With
            daDRKOPF = New Odbc.OdbcDataAdapter(dbcom)
            With New Odbc.OdbcCommandBuilder(daDRKOPF)
                daDRKOPF.DeleteCommand = .GetDeleteCommand(True)
                daDRKOPF.InsertCommand = .GetInsertCommand(True)
            End With
            daDRKOPF.Fill(dtDRKOPF)

            Return True
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Close the gaps in the list numbers. Example with numbers 1, 2, 5, 9: 1 and 2 already equal
    ''' SPNRneu and stay. 5 becomes 3 and 9 becomes 4. The next query finds no number above 9 and
    ''' the loop ends.
    ''' </summary>
    Private Function Verschieben(ue_ProtPfad As String) As Boolean
        Dim dbcomSPNR As Odbc.OdbcCommand = Nothing

        Dim SPNR As Integer = 0
        ' SPNR is the last old number handled and SPNRneu is the number it should have. The two
        ' advance separately.
        Dim SPNRneu As Integer = 1

        Try
            srVERSCHIEBEN = New IO.StreamWriter(ue_ProtPfad, False)

            Do
                dbcomSPNR = New Odbc.OdbcCommand
                With dbcomSPNR
                    .Connection = cnnPGM
                    ' Uses the old number as the lower bound. A list just moved down to a smaller
                    ' number is therefore never found again.
                    .CommandText = "SELECT MIN(SPNR) FROM DRKOPF WHERE FIRMA = ?   AND VERFAHREN = ?   AND SPNR > ?"
                    .CommandType = CommandType.Text
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
                    .Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = iBSVariable.GLDLLVar.VERFAHREN
                    .Parameters.Add("SPNR", Odbc.OdbcType.Int).Value = SPNR
                    SPNR = iBSInt(.ExecuteScalar)
                End With
                ' A result of zero or less means no higher number is left, which is the only
                ' normal exit of the loop.
                If SPNR <= 0 Then
                    Exit Do
                End If
                dbcomSPNR.Dispose()

                ' Equal numbers need no move. Each moved list gets its own transaction, so lists
                ' already committed stay moved if a later one fails.
                If SPNR > SPNRneu Then

                    ' VerschiebenSPNR reads this field, so it must be assigned before the call.
                    transPGM = cnnPGM.BeginTransaction

                    If VerschiebenSPNR(SPNR, SPNRneu) = True Then
                        transPGM.Commit()
                    Else
                        transPGM.Rollback()
                        Dim strMsg As String = "Beim Verschieben ist ein Fehler aufgetreten. Funktion wird abgebrochen."
                        MessageBox.Show(strMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If

                ' Advances whether or not a move happened, so the next existing list aims at the
                ' next free number.
                SPNRneu += 1

            Loop Until False

            MessageBox.Show("Verschieben fehlerfrei beendet.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return True
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace, ex)
            Return False
        Finally
            iBS_SetStatusText("")
            ' Runs on success, on failure and on the early Return alike, so the protocol file is
            ' released before btnOK opens it.
            srVERSCHIEBEN.Close()
            srVERSCHIEBEN.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Moves one list from ue_SPNRalt to ue_SPNRneu inside transPGM. Returns False without
    ''' committing anything, and the caller then rolls back.
    ''' </summary>
    Private Function VerschiebenSPNR(ue_SPNRalt As Integer, ue_SPNRneu As Integer) _
                        As Boolean
        Dim dbcom As Odbc.OdbcCommand = Nothing
        Dim lstVerschoben As New System.Collections.Generic.List(Of String())

        Try
            iBS_SetStatusText(ue_SPNRalt.ToString & " --> " & ue_SPNRneu.ToString)
            Application.DoEvents()

            ' Clears the rows of the previous call so that Update sends only this list's delete
            ' and insert.
            dtDRKOPF.Rows.Clear()

            dbcom = New Odbc.OdbcCommand
            With dbcom
                .Connection = cnnPGM
                .Transaction = transPGM
                .CommandText = "SELECT * FROM DRKOPF WHERE FIRMA = ?   AND VERFAHREN = ?   AND SPNR = ?"
                .CommandType = CommandType.Text
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
                .Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = iBSVariable.GLDLLVar.VERFAHREN
                .Parameters.Add("SPNR", Odbc.OdbcType.Int).Value = ue_SPNRalt
            End With
            ' Replaces the schema-only select from InitPGM. It shares the adapter, so the prepared
            ' delete and insert commands stay in place.
            daDRKOPF.SelectCommand = dbcom
            daDRKOPF.Fill(dtDRKOPF)

            ' Copies the first fetched row. Every column is taken over except SPNR, which gets the
            ' new number.
            Dim drCurrdrKOPF As DataRow = dtDRKOPF.Rows(0)
            Dim drNewdrKOPF As DataRow = dtDRKOPF.NewRow

            For Each dcCurr As DataColumn In dtDRKOPF.Columns
                Select Case dcCurr.ColumnName.ToUpper
                    Case "SPNR"
                        drNewdrKOPF.Item("SPNR") = ue_SPNRneu
                    Case Else
                        drNewdrKOPF.Item(dcCurr.ColumnName) = drCurrdrKOPF.Item(dcCurr.ColumnName)
                End Select
            Next

            dtDRKOPF.Rows.Add(drNewdrKOPF)
            ' Marks the old row for deletion. Nothing reaches the database until Update below.
            drCurrdrKOPF.Delete()

            ' Prüfen, ob Zieldatei bereits existiert
            For Each found In My.Computer.FileSystem.GetFiles(iBSVariable.GLDLLVar.PfadDruckDir _
                                                              & "\FA" _
                                                              & iBSVariable.GLDLLVar.Firma.ToString("000"), _
                                                              Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, _
                                                              iBSVariable.GLDLLVar.VERFAHREN _
                                                              & ue_SPNRneu.ToString("0000") & ".*")
                ' Files already named with the new number end the move before any file is touched.
                ' With Firma 7 and new number 3, the search is in folder FA007 for VERFAHREN
                ' followed by 0003 and any extension.
                Dim errMsg As String = "Für die neue Listennummer " & ue_SPNRneu.ToString _
                                        & " gibt es bereits Dateien. Bitte prüfen Sie dies."
                MessageBox.Show(errMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Next

            ' Dateien verschieben
            Dim strFileName As String
            Dim strFileNameNew As String
            ' Each file of the old number keeps its folder and extension and gets only the
            ' four-digit new number. Each rename is logged and remembered, so the catch block can
            ' undo it in reverse order.
            For Each found In My.Computer.FileSystem.GetFiles(iBSVariable.GLDLLVar.PfadDruckDir _
                                                              & "\FA" _
                                                              & iBSVariable.GLDLLVar.Firma.ToString("000"), _
                                                              Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, _
                                                              iBSVariable.GLDLLVar.VERFAHREN _
                                                              & ue_SPNRalt.ToString("0000") & ".*")
                strFileName = found
                strFileNameNew = System.IO.Path.GetDirectoryName(strFileName) & "\" _
                                & iBSVariable.GLDLLVar.VERFAHREN _
                                & ue_SPNRneu.ToString("0000") _
                                & System.IO.Path.GetExtension(strFileName)
                srVERSCHIEBEN.WriteLine(strFileName & " --> " & strFileNameNew)
                My.Computer.FileSystem.MoveFile(strFileName, strFileNameNew)
                lstVerschoben.Add(New String() {strFileName, strFileNameNew})
            Next

            ' Files are moved before the rows are written. If Update fails, the catch can still
            ' move them back while the caller rolls back the rows.
            With daDRKOPF
                .DeleteCommand.Transaction = transPGM
                .InsertCommand.Transaction = transPGM
                ' Sends the delete of the old row and the insert of the copy, both within
                ' transPGM.
                .Update(dtDRKOPF)
            End With

            Return True
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace, ex)
            srVERSCHIEBEN.WriteLine(ex.Message)
            ' Moves the files of this list back, so they match the rows that the caller rolls back.
            For i As Integer = lstVerschoben.Count - 1 To 0 Step -1
                Try
                    srVERSCHIEBEN.WriteLine(lstVerschoben(i)(1) & " --> " & lstVerschoben(i)(0))
                    My.Computer.FileSystem.MoveFile(lstVerschoben(i)(1), lstVerschoben(i)(0))
                Catch exZurueck As Exception
                    srVERSCHIEBEN.WriteLine(exZurueck.Message)
                End Try
            Next
            Return False
        End Try
    End Function

    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles MyBase.Load
        If Me.Modal = False Then
            If iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
        End If

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")

        cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        cnnPGM.Open()

        ' The connection must be open before InitPGM fills the schema. If preparing fails, the
        ' form is closed.
        If InitPGM() = False Then
            Me.Close()
            Exit Sub
        End If

        KeineEvents = False

    End Sub

    Private Sub EINSTGEEIN_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) _
            Handles MyBase.FormClosing
        cnnPGM.Close()
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As System.EventArgs) Handles btnEnde.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' A modal form closes through DialogResult alone. Otherwise the form is closed directly.
        If Not Me.Modal Then Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click

        Try
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Only the tab with key VERSCHIEBEN starts work. Other tabs just show the wait cursor
            ' briefly.
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "VERSCHIEBEN"

                    ' The protocol file sits in the Firma folder. Its name is an underscore,
                    ' VERFAHREN, an underscore, and a timestamp in the format yyyyMMdd_HHmmss, so
                    ' each run writes a new file.
                    Dim Pfad As String _
                        = iBSVariable.GLDLLVar.PfadDruckDir _
                        & "\FA" _
                        & iBSVariable.GLDLLVar.Firma.ToString("000") _
                        & "\_" _
                        & iBSVariable.GLDLLVar.VERFAHREN _
                        & "_" _
                        & GL.ZeitMarke().ToString("yyyyMMdd_HHmmss") _
                        & ".TXT"

                    Verschieben(Pfad)

                    ' Opens the protocol with the program associated with .TXT, whatever
                    ' Verschieben returned.
                    Process.Start(Pfad)

            End Select

        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace, ex)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
