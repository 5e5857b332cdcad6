' Runs a dialog that creates a menu for the procedure in EinVERFAHREN in one of three ways: empty,
' copied from an existing menu, or imported from an XML file. Load opens the ODBC connection and
' calls InitPGM, which sets up the ADMEN and ADPG adapters and fills the copy-source combo. On
' save, Kopieren builds the new ADMEN rows from the chosen source and, for file imports, passes
' the program rows to KopiereADPG before writing ADMEN. The file picker fills dsDATEI, which
' Kopieren reads later, so a valid file must be chosen before saving in file mode.
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLMenuVerwKopieren

    ' ------------------------------------------------------------------------
    ' Aufgaben der Funktion:
    ' 
    ' - legt ein neues Menü an (leeres Menü),
    ' - kopiert ein vorhandenes Menü und
    ' - liest ein neues Menü aus einer Datei ein
    ' ------------------------------------------------------------------------

    Public EincnnstrgDBIBS As String
    ''' <summary>
    ''' Procedure key used to filter every ADMEN query and to validate imported files; must be set
    ''' before the form loads.
    ''' </summary>
    Public EinVERFAHREN As String

    ' Zugriff DB
    Dim dsPGM As New DataSet

    ' Einleseoptionen
    Dim dsDATEI As New DataSet

    ''' <summary>
    ''' Opened in the Load handler and closed in FormClosing, so every query in between shares this
    ''' one connection.
    ''' </summary>
    Dim cnnDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Its insert command is generated once in InitPGM and kept even when Kopieren later replaces
    ''' the select command.
    ''' </summary>
    Dim daADMEN As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Receives the new menu rows; Kopieren clears it before each run so only the rows of the
    ''' current copy get inserted.
    ''' </summary>
    Dim dtADMEN As New DataTable
    ''' <summary>
    ''' Gets insert and update commands in InitPGM; KopiereADPG swaps its select command to load the
    ''' whole ADPG table.
    ''' </summary>
    Dim daADPG As New Odbc.OdbcDataAdapter
    Dim dtADPG As New DataTable


    ''' <summary>
    ''' F1 is swallowed with no action, F7 and F8 click the close and save buttons, and all other
    ''' keys go to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' F1-Taste
        If keyData = Keys.F1 Then
            Return True

            ' F7-Taste
        ElseIf keyData = Keys.F7 Then
            btnEnde.PerformClick()
            Return True

            ' F8-Taste
        ElseIf keyData = Keys.F8 Then
            btnSpeichern.PerformClick()
            Return True

        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    ''' <summary>
    ''' Only an Enter message with this exact LParam value is turned into a Tab, so focus moves to
    ''' the next control; any other Enter goes on to the default handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            ' nur wenn die Eingabe mit ENTER erfolgte

            Select Case CInt(msg.LParam)

                Case 18612225
                    ' KeyCode "Enter"
                    SendKeys.Send("{TAB}")
                    Return True

            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


    ''' <summary>
    ''' Runs once from Load, after the connection is open.
    ''' </summary>
    Private Sub InitPGM()

        Dim cmdDBIBS As Odbc.OdbcCommand = Nothing
        Dim daDBIBS As Odbc.OdbcDataAdapter = Nothing
        Dim cmbDBIBS As Odbc.OdbcCommandBuilder = Nothing

        Try

            ' --------------------------------------------------------------------
            '   für das Kopieren der Menüs
            ' --------------------------------------------------------------------

            ' alle Menünamen laden
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS
            ' Loads only rows with a null VERFAHREN so dtADMEN takes on the ADMEN column layout;
            ' the command builder derives the insert command from this select.
            cmdDBIBS.CommandText = "SELECT * FROM ADMEN WHERE VERFAHREN IS NULL"
            cmdDBIBS.CommandType = CommandType.Text
            daADMEN.SelectCommand = cmdDBIBS
            cmbDBIBS = New Odbc.OdbcCommandBuilder(daADMEN)
            daADMEN.InsertCommand = cmbDBIBS.GetInsertCommand(True)
            daADMEN.Fill(dtADMEN)
            cmdDBIBS.Dispose()

            ' alle Programne laden
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS
            ' Same approach for ADPG, giving dtADPG its columns plus generated insert and update
            ' commands for KopiereADPG.
            cmdDBIBS.CommandText = "SELECT * FROM ADPG WHERE PROGRAMM IS NULL"
            cmdDBIBS.CommandType = CommandType.Text
            daADPG.SelectCommand = cmdDBIBS
            cmbDBIBS = New Odbc.OdbcCommandBuilder(daADPG)
            daADPG.InsertCommand = cmbDBIBS.GetInsertCommand(True)
            daADPG.UpdateCommand = cmbDBIBS.GetUpdateCommand(True)
            daADPG.Fill(dtADPG)
            cmdDBIBS.Dispose()

            ' leere Tabelle initialisieren
            Dim dt As New DataTable
            dt.Columns.Add("NAME", GetType(System.String))
            ucboKOPIE.DataSource = dt
            ucboKOPIE.DisplayMember = "NAME"
            ucboKOPIE.ValueMember = "NAME"
            ucboKOPIE.DisplayLayout.Bands(0).ColHeadersVisible = False
            ucboKOPIE.DisplayLayout.AutoFitStyle = AutoFitStyle.ExtendLastColumn

            ' alle vorhandenen Menü-Namen für das angegebene Verfahren laden
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS
            ' DISTINCT is needed because a menu consists of several ADMEN rows that share one
            ' name.
            cmdDBIBS.CommandText = "SELECT DISTINCT NAME FROM ADMEN WHERE VERFAHREN = ? ORDER BY NAME ASC"
            cmdDBIBS.CommandType = CommandType.Text
            cmdDBIBS.Parameters.Clear()
            cmdDBIBS.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = EinVERFAHREN
            daDBIBS = New Odbc.OdbcDataAdapter(cmdDBIBS)
            daDBIBS.Fill(dt)

            ' Starts in empty-menu mode with new-programs-only import, which uosWoher_ValueChanged
            ' turns into the matching enabled states.
            uosWoher.Value = "LEER"
            uosDATEI_ADPG.Value = "NEU"

        Catch ex As Exception
            ' Errors are handed to Fehlermeldung and the form stays open with whatever was loaded
            ' before the failure.
            Dim neuerfehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If daDBIBS IsNot Nothing Then daDBIBS.Dispose()
            If cmdDBIBS IsNot Nothing Then cmdDBIBS.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Returns True only after the ADMEN rows are committed; a declined overwrite, a missing file
    ''' menu, or any exception returns False, and btnSpeichern then reports failure.
    ''' </summary>
    Private Function Kopieren() As Boolean

        Kopieren = False

        Dim cmdDBIBS As Odbc.OdbcCommand = Nothing
        Dim ue_dsADMEN As New DataSet
        Dim bErsetzen As Boolean = False
        Dim trDBIBS As Odbc.OdbcTransaction = Nothing

        Try

            ' --------------------------------------------------------------------
            '   ist das Menü bereits vorhanden
            ' --------------------------------------------------------------------
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS
            cmdDBIBS.CommandText = "SELECT COUNT(*) FROM ADMEN WHERE VERFAHREN = ? " & _
                                   "  AND NAME = ?"
            cmdDBIBS.CommandType = CommandType.Text
            cmdDBIBS.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = EinVERFAHREN
            cmdDBIBS.Parameters.Add("NAME", Odbc.OdbcType.Char).Value = uteNAME.Text.TrimEnd
            ' An existing menu is deleted only when the new rows are saved, in one transaction with them.
            If GLModule.iBSInt(cmdDBIBS.ExecuteScalar) > 0 Then
                ' Meldung für die Anwwender

                If MessageBox.Show("Das Menü ist bereits vorhanden. Soll es ersetzt werden?", Me.Text, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' vorhandenes Menü beim Speichern löschen
                    bErsetzen = True
                Else
                    Return False
                End If
            End If
            cmdDBIBS.Dispose()

            Select Case uosWoher.Value.ToString

                ' If no combo row is active, ActiveRow is Nothing and the resulting exception
                ' lands in the Catch, so the method returns False.
                Case "KOPIE"
                    ' Menü kopieren

                    cmdDBIBS = New Odbc.OdbcCommand
                    cmdDBIBS.Connection = cnnDBIBS
                    cmdDBIBS.CommandText = "SELECT * FROM ADMEN WHERE VERFAHREN = ? " & _
                                           "  AND NAME = ?"
                    cmdDBIBS.CommandType = CommandType.Text
                    cmdDBIBS.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = EinVERFAHREN
                    cmdDBIBS.Parameters.Add("NAME", Odbc.OdbcType.Char).Value = ucboKOPIE.ActiveRow.Cells("NAME").Value.ToString
                    daADMEN.SelectCommand = cmdDBIBS
                    daADMEN.Fill(ue_dsADMEN, "ADMEN")

                Case "DATEI"
                    ' Menü aus Datei importieren
                    If Not dsDATEI.Tables.Contains("ADMEN") Then
                        ' keine Verfahrenszeile in der Datei vorhanden
                        MessageBox.Show("Die Datei enthält kein Menü", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    Else
                        ' Copies are added because a DataTable can belong to only one DataSet; the
                        ' ADPG table is optional and only its presence triggers the program import
                        ' below.
                        ue_dsADMEN.Tables.Add(dsDATEI.Tables("ADMEN").Copy)
                        If dsDATEI.Tables.Contains("ADPG") Then
                            ue_dsADMEN.Tables.Add(dsDATEI.Tables("ADPG").Copy)
                        End If
                    End If

            End Select

            ' --------------------------------------------------------------------
            '   Menüs schreiben
            ' --------------------------------------------------------------------
            dtADMEN.Rows.Clear()
            ' Each source row becomes a new row with the entered name, so a copy of menu "ALT"
            ' saved as "NEU1" gets the same entries under NEU1.
            For Each dr As DataRow In ue_dsADMEN.Tables("ADMEN").Rows

                Dim n_drADMEN As DataRow = dtADMEN.NewRow

                ' Felder der Tabelle ADMEN durchlaufen
                For Each dc As DataColumn In n_drADMEN.Table.Columns

                    Select Case dc.ColumnName.ToUpper
                        Case "NAME"
                            n_drADMEN("NAME") = uteNAME.Text.TrimEnd
                        Case "U_VERSION"
                            ' die Menüs werden aus anderen Umgebungen eingelesen
                            n_drADMEN("U_VERSION") = "!"
                        ' Columns the source lacks keep the new row's default value; source
                        ' columns that ADMEN lacks are ignored.
                        Case Else
                            ' nicht alle Felder von ADMEN in der Quelle vorhanden
                            If dr.Table.Columns.Contains(dc.ColumnName) Then
                                ' Daten in die neue Zeile übertragen
                                n_drADMEN(dc.ColumnName) = dr(dc.ColumnName)
                            End If
                    End Select
                Next

                ' die Tabelle ADMEN speichern
                dtADMEN.Rows.Add(n_drADMEN)
            Next

            ' ----------------------------------------------------------------
            '   Programme
            ' ----------------------------------------------------------------
            If (GLModule.iBSStr(uosDATEI_ADPG.Value) = "NEU" OrElse GLModule.iBSStr(uosDATEI_ADPG.Value) = "UPD") AndAlso _
                ue_dsADMEN.Tables.Contains("ADPG") Then
                ' Program rows are written by their own adapter call before the ADMEN transaction
                ' starts, so they stay saved even if the menu insert later fails.
                If Not KopiereADPG(ue_dsADMEN) Then Return False
            End If

            ' --------------------------------------------------------------------
            '   ADMEN speichern
            ' --------------------------------------------------------------------
            trDBIBS = cnnDBIBS.BeginTransaction
            If bErsetzen Then
                ' vorhandenes Menü löschen
                cmdDBIBS.Dispose()
                cmdDBIBS = New Odbc.OdbcCommand
                cmdDBIBS.Connection = cnnDBIBS
                cmdDBIBS.Transaction = trDBIBS
                cmdDBIBS.CommandText = "DELETE FROM ADMEN WHERE VERFAHREN = ? " & _
                                       "  AND NAME = ?"
                cmdDBIBS.CommandType = CommandType.Text
                cmdDBIBS.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = EinVERFAHREN
                cmdDBIBS.Parameters.Add("NAME", Odbc.OdbcType.Char).Value = uteNAME.Text.TrimEnd
                cmdDBIBS.ExecuteNonQuery()
            End If
            daADMEN.InsertCommand.Transaction = trDBIBS
            daADMEN.Update(dtADMEN)
            trDBIBS.Commit()

            Kopieren = True

        Catch ex As Exception
            Dim neuerfehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Kopieren = False
            ' Rollback is attempted only while the transaction still has a connection, since a
            ' committed or broken transaction no longer has one.
            If trDBIBS IsNot Nothing AndAlso trDBIBS.Connection IsNot Nothing Then trDBIBS.Rollback()

        Finally
            If trDBIBS IsNot Nothing Then trDBIBS.Dispose()
            ue_dsADMEN.Dispose()
            If cmdDBIBS IsNot Nothing Then cmdDBIBS.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Merges the file's ADPG rows into the full ADPG table: unknown programs are always added, and
    ''' known ones are overwritten only in UPD mode.
    ''' </summary>
    Private Function KopiereADPG(ByVal ue_dsADMEN As DataSet) As Boolean

        KopiereADPG = False
        Dim cmdDBIBS As Odbc.OdbcCommand = Nothing
        Dim n_drADPG As DataRow = Nothing

        Try

            ' ----------------------------------------------------------------
            '   Initialisierung
            ' ----------------------------------------------------------------
            dtADPG.Rows.Clear()
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnDBIBS
            cmdDBIBS.CommandText = "SELECT * FROM ADPG"
            cmdDBIBS.CommandType = CommandType.Text
            daADPG.SelectCommand = cmdDBIBS
            ' Reloads every ADPG row after clearing, so the filter below checks the file's
            ' programs against the whole table.
            daADPG.Fill(dtADPG)

            ' ----------------------------------------------------------------
            '   alle Programme lesen
            ' ----------------------------------------------------------------
            For Each dr As DataRow In ue_dsADMEN.Tables("ADPG").Rows

                ' Single quotes are doubled for the filter expression, so a program O'X becomes
                ' PROGRAMM='O''X'.
                dtADPG.DefaultView.RowFilter = "PROGRAMM='" & Replace(GLModule.iBSStr(dr("PROGRAMM")), "'", "''") & "'"

                ' Rows added earlier in this loop are visible to the filter, so a program listed
                ' twice in the file is inserted once and on its second occurrence counts as found.
                If dtADPG.DefaultView.Count = 0 Then

                    ' Programm wurde nicht gefunden -->  Zeile anlegen und speichern
                    n_drADPG = dtADPG.NewRow
                    n_drADPG("PROGRAMM") = dr("PROGRAMM").ToString
                    n_drADPG("U_VERSION") = dr("U_VERSION").ToString
                    n_drADPG("BATCH") = GLModule.DBMacheTF(False)
                    dtADPG.Rows.Add(n_drADPG)

                    ' Programm gefunden, es sollen alle Programme übernommwen werden -->  Zeile aktualisieren
                ElseIf dtADPG.DefaultView.Count = 1 AndAlso GLModule.iBSStr(uosDATEI_ADPG.Value) = "UPD" Then

                    n_drADPG = dtADPG.DefaultView(0).Row

                Else
                    n_drADPG = Nothing
                End If

                ' Description and call fields are set for both new and updated rows; DBNull source
                ' values become empty strings through ToString.
                If n_drADPG IsNot Nothing Then
                    n_drADPG("BEZ") = dr("BEZ").ToString
                    n_drADPG("AUFRUF_PROGRAMM") = dr("AUFRUF_PROGRAMM").ToString
                    n_drADPG("AUFRUF_TYP") = dr("AUFRUF_TYP").ToString
                    n_drADPG("ASSEMBLY") = dr("ASSEMBLY").ToString
                End If

            Next

            ' Rows that fail to save are marked with errors instead of aborting, so the method
            ' still returns True after a partial save.
            daADPG.ContinueUpdateOnError = True
            daADPG.Update(dtADPG)
            KopiereADPG = True

        Catch ex As Exception
            Dim neuerfehler As New Fehlermeldung(New StackTrace, ex, False, "")
            KopiereADPG = False

        Finally
            ' The filter is reset even after an error, since dtADPG's default view is reused on
            ' the next call.
            dtADPG.DefaultView.RowFilter = ""
            If cmdDBIBS IsNot Nothing Then cmdDBIBS.Dispose()
        End Try

    End Function


    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        ' Abort lets the caller tell closing the dialog apart from a failed save, which returns
        ' Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
        Me.Close()

    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click

        ' --------------------------------------------------------------------
        '   Namen überprüfen
        ' --------------------------------------------------------------------
        If uteNAME.Text.Trim = "" Then
            MessageBox.Show("Bitte einen Menünamen angeben", "", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            uteNAME.Focus()

            Exit Sub
        End If

        Select Case uosWoher.Value.ToString

            ' For an empty menu nothing is written here; the dialog only closes with OK and the
            ' entered name.
            Case "LEER"
                Me.DialogResult = Windows.Forms.DialogResult.OK

            Case "DATEI", "KOPIE"
                ' Setting DialogResult closes the modal dialog in both cases, so a failed copy is
                ' not retried in place.
                If Kopieren() Then
                    MessageBox.Show("Menü wurde fehlerfrei angelegt", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    MessageBox.Show("Menü wurde nicht angelegt", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If

        End Select

    End Sub

    Private Sub GLMenuVerwKopieren_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Closes the connection opened in Load, whichever way the form is closed.
        cnnDBIBS.Close()

    End Sub

    Private Sub GLMenuVerwKopieren_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")

        ' The connection must be open before InitPGM, which fills its tables through it.
        cnnDBIBS.ConnectionString = EincnnstrgDBIBS
        cnnDBIBS.Open()

        InitPGM()

    End Sub


    Private Sub uosWoher_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uosWoher.ValueChanged

        Try

            ' Each mode switch discards the selected copy source and the file path so that no
            ' input from another mode stays behind.
            ucboKOPIE.Value = Nothing
            uteDatei.Text = ""
            Select Case uosWoher.Value.ToString

                Case "LEER"
                    ucboKOPIE.Enabled = False
                    uteDatei.Enabled = False
                    ' The program-import option only matters for file imports, so it is enabled
                    ' only in file mode.
                    uosDATEI_ADPG.Enabled = False

                Case "KOPIE"
                    ucboKOPIE.Enabled = True
                    uteDatei.Enabled = False
                    uosDATEI_ADPG.Enabled = False

                Case "DATEI"
                    ucboKOPIE.Enabled = False
                    uteDatei.Enabled = True
                    uosDATEI_ADPG.Enabled = True

            End Select

        Catch ex As Exception
            Dim neuerfehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    Private Sub uteDatei_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteDatei.EditorButtonClick

        Dim dlg As Windows.Forms.OpenFileDialog = Nothing

        Try

            ' Cleared first, so a cancelled dialog or a rejected file leaves no earlier import
            ' behind.
            dsDATEI.Tables.Clear()

            dlg = New Windows.Forms.OpenFileDialog
            dlg.CheckFileExists = True
            dlg.AddExtension = True
            dlg.Filter = "XML-Datei (*.xml)|*.xml|alle Dateien (*.*)|*.*"
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then

                uteDatei.Text = dlg.FileName
                ' ReadXml infers tables from the file's element names, so ADMEN and ADPG only
                ' exist if the file contains elements with those names.
                dsDATEI.ReadXml(uteDatei.Text)

                ' A file is accepted only if it has an ADMEN table with a VERFAHREN column, at
                ' least one row, and a first row whose VERFAHREN matches EinVERFAHREN once
                ' trailing spaces are ignored; the short-circuit keeps the row access from running
                ' on an empty or missing table.
                If Not (dsDATEI.Tables.Contains("ADMEN") AndAlso _
                   dsDATEI.Tables("ADMEN").Columns.Contains("VERFAHREN") AndAlso _
                   dsDATEI.Tables("ADMEN").Rows.Count <> 0) OrElse _
                   dsDATEI.Tables("ADMEN").Rows(0)("VERFAHREN").ToString.TrimEnd <> EinVERFAHREN.TrimEnd Then

                    ' keine Verfahrenszeile in der Datei vorhanden
                    MessageBox.Show("Die Datei scheint kein Menü zu enthalten.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Clearing makes Kopieren report that the file contains no menu if the user
                    ' saves anyway.
                    dsDATEI.Tables.Clear()
                End If
            End If

        Catch ex As Exception
            Dim neuerfehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If dlg IsNot Nothing Then dlg.Dispose()
        End Try

    End Sub

End Class
