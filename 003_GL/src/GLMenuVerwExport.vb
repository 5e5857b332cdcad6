' Exports one menu, picked by name, as an XML file with schema. The file holds that menu's ADMEN
' rows and the ADPG rows of the programs it references. The caller sets the connection string and
' the VERFAHREN value before showing the form. Load opens the shared ODBC connection and fills the
' menu combo. The editor button picks the target path. The save button (or F8) checks that a menu
' is selected, calls Exportieren and sets DialogResult. Closing the form closes the connection.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Partial Public Class GLMenuVerwExport

    ''' <summary>
    ''' Read in Load to open cnnDBIBS, so it must be set before the form is shown.
    ''' </summary>
    Public EincnnstrgDBIBS As String
    ''' <summary>
    ''' Filters every query here, so the combo lists and the export covers only menus of this
    ''' VERFAHREN.
    ''' </summary>
    Public EinVERFAHREN As String

    Private dsPGM As New DataSet

    ''' <summary>
    ''' Opened in Load, closed in FormClosing, and used by every command in the form.
    ''' </summary>
    Dim cnnDBIBS As New OdbcConnection
    Dim daADMEN As New OdbcDataAdapter
    Dim dtADMEN As DataTable
    Dim dvADMEN As DataView

    ''' <summary>
    ''' F1 is swallowed without action. F7 and F8 trigger the same click handlers as the Ende and
    ''' Speichern buttons.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Return True
        ElseIf keyData = Keys.F7 Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            btnSpeichern.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Enter is turned into a Tab only when LParam equals this value. Every other Enter
            ' goes to the base handler unchanged.
            If msg.LParam = &H11C0001 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Fills two tables, ADMEN and ADPG, into one DataSet and writes it with its schema so column
    ''' types survive a later read. Any exception is reported through Fehlermeldung and yields
    ''' False. The Finally block disposes whatever was created.
    ''' </summary>
    Private Function Exportieren() As Boolean

        Dim cmdSpeicher As OdbcCommand = Nothing
        Dim daADMEN As OdbcDataAdapter = Nothing
        Dim daADPG As OdbcDataAdapter = Nothing
        Dim dsExp As New System.Data.DataSet

        Try

            'ADMEN
            cmdSpeicher = New OdbcCommand
            cmdSpeicher.Connection = cnnDBIBS
            cmdSpeicher.CommandText = "SELECT * FROM ADMEN WHERE VERFAHREN = ? " & _
                               "  AND NAME = ?"
            cmdSpeicher.CommandType = CommandType.Text
            cmdSpeicher.Parameters.Clear()
            ' ODBC parameters are positional, so the Add order must match the order of the ?
            ' markers.
            cmdSpeicher.Parameters.Add("VERFAHREN", OdbcType.Char).Value = EinVERFAHREN
            ' Needs an active row in the combo. Without one, the exception is caught below and the
            ' export returns False.
            cmdSpeicher.Parameters.Add("NAME", OdbcType.Char).Value = ucboMENNAME.ActiveRow.Cells("NAME").Value.ToString
            daADMEN = New OdbcDataAdapter(cmdSpeicher)
            daADMEN.Fill(dsExp, "ADMEN")
            ' The first command is disposed here because the variable is reused. Finally only
            ' disposes the second.
            cmdSpeicher.Dispose()

            'Programmbeschreibungen
            cmdSpeicher = New OdbcCommand
            cmdSpeicher.Connection = cnnDBIBS
            ' The subquery limits ADPG to programs referenced by this menu's rows, skipping rows
            ' whose PROGRAMM is NULL.
            cmdSpeicher.CommandText = "SELECT PROGRAMM, U_VERSION, BEZ, AUFRUF_PROGRAMM, AUFRUF_TYP, ASSEMBLY FROM ADPG WHERE PROGRAMM IN (SELECT DISTINCT PROGRAMM FROM ADMEN WHERE PROGRAMM IS NOT NULL AND VERFAHREN = ? "
            cmdSpeicher.CommandText += " AND NAME = ?)"
            cmdSpeicher.CommandType = CommandType.Text
            cmdSpeicher.Parameters.Clear()
            cmdSpeicher.Parameters.Add("VERFAHREN", OdbcType.Char).Value = EinVERFAHREN
            cmdSpeicher.Parameters.Add("NAME", OdbcType.Char).Value = ucboMENNAME.ActiveRow.Cells("NAME").Value.ToString
            daADPG = New OdbcDataAdapter(cmdSpeicher)
            daADPG.Fill(dsExp, "ADPG")

            'In die XML-Datei schreiben
            dsExp.WriteXml(uteDatei.Text, System.Data.XmlWriteMode.WriteSchema)

            Return True

        Catch ex As Exception

            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False

        Finally

            dsExp.Dispose()
            If Not daADMEN Is Nothing Then
                daADMEN.Dispose()
            End If
            If Not daADPG Is Nothing Then
                daADPG.Dispose()
            End If
            If Not cmdSpeicher Is Nothing Then
                cmdSpeicher.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Binds an empty one-column table to the combo first, then fills it. If the query fails, the
    ''' combo stays bound but empty and the error is only reported.
    ''' </summary>
    Private Sub InitPGM()

        Dim cmdMENNAME As OdbcCommand = Nothing
        Dim daMENNAME As OdbcDataAdapter = Nothing

        Try

            Dim dtMENNAME As New DataTable
            dtMENNAME.Columns.Add("NAME", GetType(String))
            ucboMENNAME.DataSource = dtMENNAME
            ucboMENNAME.DisplayMember = "NAME"
            ucboMENNAME.ValueMember = "NAME"
            ucboMENNAME.DisplayLayout.Bands(0).ColHeadersVisible = False
            ucboMENNAME.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

            cmdMENNAME = New OdbcCommand
            cmdMENNAME.Connection = cnnDBIBS
            ' DISTINCT gives one entry per menu name even though a menu has many ADMEN rows.
            cmdMENNAME.CommandText = "SELECT DISTINCT NAME FROM ADMEN WHERE VERFAHREN = ? ORDER BY NAME ASC"
            cmdMENNAME.CommandType = CommandType.Text
            cmdMENNAME.Parameters.Clear()
            cmdMENNAME.Parameters.Add("VERFAHREN", OdbcType.Char).Value = EinVERFAHREN
            daMENNAME = New OdbcDataAdapter(cmdMENNAME)

            daMENNAME.Fill(dtMENNAME)

        Catch ex As Exception

            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally

            If Not daMENNAME Is Nothing Then
                daMENNAME.Dispose()
            End If
            If Not cmdMENNAME Is Nothing Then
                cmdMENNAME.Dispose()
            End If
        End Try

    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        ' Abort marks a user exit, unlike the Cancel used for a failed export.
        DialogResult = Windows.Forms.DialogResult.Abort
        Close()

    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click

        Try


            ' Only the menu selection is checked here. Problems with the file path surface as a
            ' failed export.
            If ucboMENNAME.Value Is Nothing Then
                MessageBox.Show("Bitte ein Menü auswählen.", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                uteDatei.Focus()
                Exit Sub
            End If

            'Exportieren
            If Exportieren() Then
                MessageBox.Show("Menü wurde fehlerfrei exportiert.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' OK is set only after a successful export, so callers can tell the outcomes
                ' apart.
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                MessageBox.Show("Das Menü wurde nicht exportiert.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                DialogResult = Windows.Forms.DialogResult.Cancel
            End If

        Catch ex As Exception

            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            DialogResult = Windows.Forms.DialogResult.Cancel

        End Try

    End Sub

    Private Sub GLMenuVerwExport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closes the connection opened in Load, whichever button closed the form.
        cnnDBIBS.Close()

    End Sub

    Private Sub GLMenuVerwExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")

        cnnDBIBS.ConnectionString = EincnnstrgDBIBS
        ' Opened outside any Try, so a connection failure propagates out of Load.
        cnnDBIBS.Open()

        InitPGM()

    End Sub

    Private Sub uteDatei_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteDatei.EditorButtonClick

        Dim dlgSave As SaveFileDialog = Nothing

        Try

            dlgSave = New SaveFileDialog
            ' The user confirms overwriting. The extension is added if omitted, and the chosen
            ' name goes into uteDatei, which Exportieren writes to. Cancelling leaves the old
            ' text.
            dlgSave.OverwritePrompt = True
            dlgSave.AddExtension = True
            dlgSave.Filter = "XML-Datei (*.xml)|*.xml|alle Dateien (*.*)|*.*"
            dlgSave.DefaultExt = "xml"

            If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                uteDatei.Text = dlgSave.FileName
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

End Class
