' Rewrites phone, fax and mobile numbers for a list of addresses by replacing a chosen leading
' prefix, in the GLADRES address table and the GLADAP table. Load opens the ODBC connection, and
' InitPGM prepares both adapters with UPDATE commands and binds the grid to EindtAdressen. On OK,
' btnOK_Click re-reads the rows for every IDENT in the grid, rewrites the ticked columns through
' Wandeln, and saves both tables in one transaction via UpdateGLADRES. btnOK_Click sets
' Wandeln_Was and Wandeln_RestAbStelle before Wandeln runs, and Wandeln reads the replacement text
' and space option straight from the form controls.
Option Strict On

Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLADRESSENINTERNATIONAL
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Opened in Load and closed in FormClosing; every command and the transaction use this one
    ''' connection.
    ''' </summary>
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Shown read-only in the grid; its IDENT values decide which database rows btnOK_Click loads
    ''' and rewrites.
    ''' </summary>
    Public EindtAdressen As DataTable
    ''' <summary>
    ''' Started in btnOK_Click and attached to both UPDATE commands in UpdateGLADRES, so both tables
    ''' and the change log commit or roll back together.
    ''' </summary>
    Private transPGM As Odbc.OdbcTransaction
    ''' <summary>
    ''' The SelectCommand of each adapter is replaced for every address in btnOK_Click, while the
    ''' UpdateCommand built in InitPGM stays in place.
    ''' </summary>
    Private daGLADRES As New Odbc.OdbcDataAdapter
    Private daGLADAP As New Odbc.OdbcDataAdapter
    Private dtGLADRES As New DataTable
    Private dtGLADAP As New DataTable
    ''' <summary>
    ''' Prefix to replace, and the 1-based Mid start just after it: for prefix "0049" (length 4) the
    ''' rest starts at position 5.
    ''' </summary>
    Private Wandeln_Was As String = ""
    Private Wandeln_RestAbStelle As Int32 = 0
    ''' <summary>
    ''' Cleared in the Finally of Load, so it turns False even when loading fails.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' F1 opens help for this form's name; F7 and Escape go through btnEnde so they close the form
    ''' exactly as the button does.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Windows.Forms.Keys.F1 Then
            Dim iBS As New telleRioGlobal
            iBS.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    Private Sub InitPGM()

        Dim cmdDBIBS As Odbc.OdbcCommand = Nothing
        Try
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnPGMDBIBS
            ' The IDENT = -1 select gives the adapter the table's column schema, which the command
            ' builder needs to generate the UPDATE.
            cmdDBIBS.CommandText = "SELECT * FROM GLADRES WHERE IDENT = -1"
            cmdDBIBS.CommandType = CommandType.Text
            daGLADRES.SelectCommand = cmdDBIBS
            Dim cb As New Odbc.OdbcCommandBuilder(daGLADRES)
            ' Assigned explicitly, so this UPDATE is used later even after btnOK_Click swaps in
            ' per-address select commands; True names parameters after the columns.
            daGLADRES.UpdateCommand = cb.GetUpdateCommand(True)
            daGLADRES.Fill(dtGLADRES)
            ugAdressen.DataSource = EindtAdressen
            ' The first command is disposed here; the variable then holds the second one, which
            ' the Finally disposes.
            cmdDBIBS.Dispose()

            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnPGMDBIBS
            cmdDBIBS.CommandText = "SELECT * FROM GLADAP WHERE IDENT = -1"
            cmdDBIBS.CommandType = CommandType.Text
            daGLADAP.SelectCommand = cmdDBIBS
            Dim cb2 As New Odbc.OdbcCommandBuilder(daGLADAP)
            daGLADAP.UpdateCommand = cb2.GetUpdateCommand(True)
            daGLADAP.Fill(dtGLADAP)

        Catch ex As Exception
            ' Errors are only reported; the form stays open with whatever setup finished.
            Dim msg As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If cmdDBIBS IsNot Nothing Then
                cmdDBIBS.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Returns False on any exception, which makes btnOK_Click roll back. Logging runs first, while
    ''' rows still hold their Modified state and original values, because DataAdapter.Update accepts
    ''' the changes of each row it writes.
    ''' </summary>
    Private Function UpdateGLADRES() As Boolean
        Try
            ' ODBC commands on a connection with a pending local transaction must carry that
            ' transaction, or execution throws.
            daGLADRES.UpdateCommand.Transaction = transPGM
            daGLADAP.UpdateCommand.Transaction = transPGM

            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLADRES", dtGLADRES, transPGM)
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, Me.Name, "GLADAP", dtGLADAP, transPGM)

            daGLADRES.Update(dtGLADRES)
            daGLADAP.Update(dtGLADAP)

            Return True
        Catch ex As Exception
            Dim msg As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces a leading Wandeln_Was with the replacement text, optionally followed by a space,
    ''' then the rest with trailing blanks trimmed. Example: prefix "0049", replacement "0", input
    ''' "0049123456" gives "0123456", or "0 123456" with the space box ticked. Input without the
    ''' prefix, or a result longer than ue_MaxLength, comes back unchanged.
    ''' </summary>
    Private Function Wandeln(ByVal ue_InStrg As String, ByVal ue_MaxLength As Int32) As String

        Dim Ergebnis As String = ""
        Try
            If ue_InStrg.StartsWith(Wandeln_Was) Then
                Ergebnis = uteErsetzenDurch.Text
                If uchkMitLeerstelle.Checked Then
                    Ergebnis &= " "
                End If
                Ergebnis &= Mid$(ue_InStrg, Wandeln_RestAbStelle).TrimEnd
                If Ergebnis.Length > ue_MaxLength Then
                    Return ue_InStrg
                Else
                    Return Ergebnis
                End If

            Else
                Return ue_InStrg
            End If
        Catch ex As Exception
            Dim msg As New Fehlermeldung(New StackTrace, ex, False, "")
            Return ue_InStrg
        End Try

    End Function

    Private Sub EINSTGEEIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Only a non-modal form started from the menu program is moved to its stored start
            ' position.
            If Me.Modal Then

            Else
                If iBSVariable.GLDLLVar.MitMenueProgramm Then
                    Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
                End If
            End If
            tipFTaste.SetToolTip(btnEnde, "F7")
            cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' The connection stays open for the form's lifetime; BeginTransaction in btnOK_Click
            ' needs it open.
            cnnPGMDBIBS.Open()
            InitPGM()
        Catch ex As Exception
            Dim msg As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            KeineEvents = False
        End Try
    End Sub

    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        cnnPGMDBIBS.Close()
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a modal form with Cancel.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The grid is read-only: no add, delete or update, all cells disabled, and only IDENT and
    ''' NAME1 visible.
    ''' </summary>
    Private Sub ugAdressen_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAdressen.InitializeLayout
        e.Layout.TabNavigation = TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.None
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowColSizing = AllowColSizing.Free
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None
        e.Layout.Override.HeaderClickAction = HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        'Farbe einer aktiven Zeile ändern
        e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
        e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)

        'Spaltenüberschriften einstellen
        For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
            col.CellActivation = Activation.Disabled
            col.TabStop = False

            Select Case col.Key.ToUpper
                Case "IDENT"
                    col.Header.Caption = "Adr.Nr."
                    col.Width = 60
                    col.Format = "0"
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "NAME1"
                    col.Header.Caption = "Name 1"
                    ' NAME1 is placed last, so ExtendLastColumn widens it from this width of 1 to
                    ' fill the grid.
                    col.Width = 1
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case Else
                    col.Hidden = True
            End Select
        Next

        ' Unterschriebene Spalten in richtige Reihenfolge bringen
        Dim indx As Int32
        ' indx starts at 0, giving IDENT position 0 and NAME1 position 1; both columns must exist
        ' in EindtAdressen or this throws.
        e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = indx
        indx += 1
        e.Layout.Bands(0).Columns("NAME1").Header.VisiblePosition = indx
        indx += 1
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim cmdDBIBS As Odbc.OdbcCommand = Nothing

        Try

            'Prüfung ob überhaupt alles eingegeben
            If Not uchkTEL.Checked _
                AndAlso Not uchkFAX.Checked _
                AndAlso Not uchkTEL_PRIV.Checked _
                AndAlso Not uchkTEL2.Checked _
                AndAlso Not uchkHANDY1.Checked _
                AndAlso Not uchkHANDY2.Checked _
                AndAlso Not uchkAP_TEL.Checked _
                AndAlso Not uchkAP_FAX.Checked _
                AndAlso Not uchkAP_PRIVAT.Checked _
                AndAlso Not uchkAP_HANDY.Checked Then
                ' At least one number column must be ticked, or nothing would be rewritten.
                MessageBox.Show("Welche Nummern sollen umgestellt werden?", Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Question)
                uchkTEL.Focus()
                Return
            End If

            If uosWas.Value Is Nothing Then
                MessageBox.Show("Was soll ersetzt werden?", Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Question)
                uosWas.Focus()
                Return
            End If
            ' Only the check is trimmed; Wandeln uses the text exactly as typed.
            If uteErsetzenDurch.Text.Trim = "" Then
                MessageBox.Show("Durch was soll ersetzt werden?", Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Question)
                uteErsetzenDurch.Focus()
                Return
            End If

            ' ----- Jetzt gehts richtig los.
            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor appear before the long database loop starts.
            Application.DoEvents()
            'Vorbereitungen
            Wandeln_Was = iBSStr(uosWas.Value)
            Wandeln_RestAbStelle = Wandeln_Was.Length + 1
            ' Clears rows from any earlier click so only this run's addresses are loaded and
            ' written.
            dtGLADRES.Rows.Clear()
            dtGLADAP.Rows.Clear()

            'Daten einlesen.
            For Each row As UltraGridRow In ugAdressen.Rows
                ' Skips the empty rows the layout shows, so only real addresses are queried.
                If row.IsDataRow Then
                    cmdDBIBS = New Odbc.OdbcCommand
                    cmdDBIBS.Connection = cnnPGMDBIBS
                    ' Each address costs one GLADRES and one GLADAP query, and Fill appends to the
                    ' tables, which collect rows across all addresses.
                    cmdDBIBS.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    cmdDBIBS.Parameters.Add("IDENT", Odbc.OdbcType.Numeric).Value = iBSLng(row.Cells("IDENT").Value)
                    daGLADRES.SelectCommand = cmdDBIBS
                    daGLADRES.Fill(dtGLADRES)
                    cmdDBIBS.Dispose()
                    cmdDBIBS = New Odbc.OdbcCommand
                    cmdDBIBS.Connection = cnnPGMDBIBS
                    cmdDBIBS.CommandText = "SELECT * FROM GLADAP WHERE IDENT = ?"

                    cmdDBIBS.Parameters.Add("IDENT", Odbc.OdbcType.Numeric).Value = iBSLng(row.Cells("IDENT").Value)
                    daGLADAP.SelectCommand = cmdDBIBS
                    daGLADAP.Fill(dtGLADAP)
                    cmdDBIBS.Dispose()
                End If
            Next

            'Umwandeln

            For Each dt As DataRow In dtGLADRES.Rows
                ' Blank values are skipped. TEL, FAX, TEL_PRIV and TEL2 allow 20 characters and
                ' HANDY1 and HANDY2 allow 35; longer results leave the value unchanged.
                If uchkTEL.Checked Then
                    If iBSStr(dt("TEL")).Trim <> "" Then
                        dt("TEL") = Wandeln(iBSStr(dt("TEL")), 20)
                    End If
                End If
                If uchkFAX.Checked Then
                    If iBSStr(dt("FAX")).Trim <> "" Then
                        dt("FAX") = Wandeln(iBSStr(dt("FAX")), 20)
                    End If
                End If
                If uchkHANDY1.Checked Then
                    If iBSStr(dt("HANDY1")).Trim <> "" Then
                        dt("HANDY1") = Wandeln(iBSStr(dt("HANDY1")), 35)
                    End If
                End If
                If uchkHANDY2.Checked Then
                    If iBSStr(dt("HANDY2")).Trim <> "" Then
                        dt("HANDY2") = Wandeln(iBSStr(dt("HANDY2")), 35)
                    End If
                End If
                If uchkTEL_PRIV.Checked Then
                    If iBSStr(dt("TEL_PRIV")).Trim <> "" Then
                        dt("TEL_PRIV") = Wandeln(iBSStr(dt("TEL_PRIV")), 20)
                    End If
                End If
                If uchkTEL2.Checked Then
                    If iBSStr(dt("TEL2")).Trim <> "" Then
                        dt("TEL2") = Wandeln(iBSStr(dt("TEL2")), 20)
                    End If
                End If
            Next

            ' In GLADAP, TEL, FAX and HANDY allow 35 characters and PRIVAT allows 20, each ticked
            ' by its own AP checkbox.
            For Each dt As DataRow In dtGLADAP.Rows
                If uchkAP_TEL.Checked Then
                    If iBSStr(dt("TEL")).Trim <> "" Then
                        dt("TEL") = Wandeln(iBSStr(dt("TEL")), 35)
                    End If
                End If

                If uchkAP_FAX.Checked Then
                    If iBSStr(dt("FAX")).Trim <> "" Then
                        dt("FAX") = Wandeln(iBSStr(dt("FAX")), 35)
                    End If
                End If
                If uchkAP_HANDY.Checked Then
                    If iBSStr(dt("HANDY")).Trim <> "" Then
                        dt("HANDY") = Wandeln(iBSStr(dt("HANDY")), 35)
                    End If
                End If
                If uchkAP_PRIVAT.Checked Then
                    If iBSStr(dt("PRIVAT")).Trim <> "" Then
                        dt("PRIVAT") = Wandeln(iBSStr(dt("PRIVAT")), 20)
                    End If
                End If
            Next

            'Update durchführen
            transPGM = cnnPGMDBIBS.BeginTransaction
            ' Commits only when both change logs and both table updates succeeded, then closes the
            ' form with OK.
            If UpdateGLADRES() Then
                transPGM.Commit()
                MessageBox.Show("Die Änderungen wurden durchgeführt.", Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' Rollback undoes the log entries and any rows already written, and the form
                ' closes with Abort.
                transPGM.Rollback()
                MessageBox.Show("Es wurde keine Adresse geändert!", Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If


        Catch ex As Exception
            ' An exception before BeginTransaction leaves the database untouched and the form
            ' open.
            Dim msg As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
            ' Only the last per-row command can still be undisposed here.
            If cmdDBIBS IsNot Nothing Then
                cmdDBIBS.Dispose()
            End If
        End Try
    End Sub
End Class
