' Per-user settings dialog for program DRA00001, keeping four checkbox options in one GLEINSTELL
' row as a "KEY=JA¿" / "KEY=NEIN¿" string. On load the form opens its ODBC connection, InitPGM
' prepares the shared adapter's insert, update and delete commands, and AnzeigenDaten reads the
' current user's row into the checkboxes. Any checkbox change switches to level 2, which enables
' saving and turns Ende into "zurück". Saving rebuilds the string into the row held in
' dtGLEINSTELL and writes it through daGLEINSTELL, so InitPGM must run before SpeichernDaten.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class PAR_DRA00001

    Private NurAnzeigen As Boolean = False
    Private cnnPGMDBIBS As New OdbcConnection
    Private daGLEINSTELL As New OdbcDataAdapter
    Private dtGLEINSTELL As New DataTable
    ''' <summary>
    ''' Starts True so the tab-change handler ignores events until the first load in EINSTGEEIN_Load
    ''' has finished.
    ''' </summary>
    Private KeineEvents As Boolean = True

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Try
            Catch ex As Exception
            End Try
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            Call btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            Call btnSpeichern.Focus()
            ' PerformClick raises Click only while the button is enabled, so F8 saves only at
            ' level 2.
            Call btnSpeichern.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Sets the defaults first, then overrides a checkbox only when the stored value equals the
    ''' non-default word; any other result keeps the default. Each change raises CheckedChanged,
    ''' which sets level 2, so callers reset the level to 1 afterwards.
    ''' </summary>
    Private Sub AnzeigenDaten()

        Dim s As String = ""

        LeseGLEINSTELL("DRA00001")

        ' DEFAULT !
        uchkGroesse.Checked = True
        uchkMitSekunden.Checked = False
        uchkRahmen.Checked = True
        uchkLinien.Checked = True

        If Not dtGLEINSTELL Is Nothing Then
            ' With no saved row (or more than one), the defaults above stay on screen.
            If dtGLEINSTELL.Rows.Count = 1 Then
                If LX_Wert(dtGLEINSTELL.Rows(0).Item("DATEN").ToString, "DRA00001_GROESSE", "JA") = "NEIN" Then uchkGroesse.Checked = False
                If LX_Wert(dtGLEINSTELL.Rows(0).Item("DATEN").ToString, "DRA00001_MITSEKUNDEN", "NEIN") = "JA" Then uchkMitSekunden.Checked = True

                If LX_Wert(dtGLEINSTELL.Rows(0).Item("DATEN").ToString, "DRA00002_RAHMEN", "JA") = "NEIN" Then uchkRahmen.Checked = False
                If LX_Wert(dtGLEINSTELL.Rows(0).Item("DATEN").ToString, "DRA00002_LINIEN", "JA") = "NEIN" Then uchkLinien.Checked = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' Level 1 is the unchanged view (Ende closes, saving disabled); level 2 means unsaved edits
    ''' (Ende reloads the stored values).
    ''' </summary>
    Private Sub Ebene()
        Select Case Me.iBSEbene
            Case 1
                btnEnde.Text = "Ende"
                btnSpeichern.Enabled = False
            Case 2
                btnEnde.Text = "zurück"
                btnSpeichern.Enabled = True
        End Select
    End Sub

    Private Sub LeseGLEINSTELL(ByVal ue_IDENT As String)

        Dim dbcGLEINSTELLCommand As OdbcCommand = Nothing

        Try
            ' Clearing first keeps Rows(0) the freshly read row, which SpeichernDaten then edits
            ' in place.
            dtGLEINSTELL.Clear()
            dbcGLEINSTELLCommand = New OdbcCommand
            dbcGLEINSTELLCommand.Connection = cnnPGMDBIBS
            dbcGLEINSTELLCommand.CommandText = "SELECT * FROM GLEINSTELL " & _
                                               "WHERE FIRMA = 0   " & _
                                               "  AND IDENT = 'GLPGMEINST'   " & _
                                               "  AND PROGRAMM = ?   " & _
                                               "  AND BENUTZER = ?"
            dbcGLEINSTELLCommand.CommandType = CommandType.Text
            dbcGLEINSTELLCommand.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = ue_IDENT
            dbcGLEINSTELLCommand.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
            ' Only the select command is replaced; the insert, update and delete commands built in
            ' InitPGM stay on the adapter.
            daGLEINSTELL.SelectCommand = dbcGLEINSTELLCommand
            daGLEINSTELL.Fill(dtGLEINSTELL)
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim ErrMessage As New Fehlermeldung(myStackTrace, ex)
        Finally
            If Not dbcGLEINSTELLCommand Is Nothing Then
                dbcGLEINSTELLCommand.Dispose()
            End If
        End Try

    End Sub

    Private Sub InitPGM()

        Dim cmdGLEINSTELLCommand As OdbcCommand = Nothing

        Try
            cmdGLEINSTELLCommand = New OdbcCommand
            cmdGLEINSTELLCommand.Connection = cnnPGMDBIBS
            ' FIRMA = -1 differs from the FIRMA 0 rows this form writes; the fill gives
            ' dtGLEINSTELL its columns so NewRow in SpeichernDaten has them.
            cmdGLEINSTELLCommand.CommandText = "SELECT * FROM GLEINSTELL WHERE FIRMA = -1"
            cmdGLEINSTELLCommand.CommandType = CommandType.Text
            daGLEINSTELL.SelectCommand = cmdGLEINSTELLCommand
            ' The builder derives the write commands from this select, so the select must be
            ' assigned before it is created.
            Dim GLEINSTELLBuilder As New OdbcCommandBuilder(daGLEINSTELL)
            daGLEINSTELL.DeleteCommand = GLEINSTELLBuilder.GetDeleteCommand(True)
            daGLEINSTELL.InsertCommand = GLEINSTELLBuilder.GetInsertCommand(True)
            daGLEINSTELL.UpdateCommand = GLEINSTELLBuilder.GetUpdateCommand(True)
            daGLEINSTELL.Fill(dtGLEINSTELL)
        Catch ex As Exception
            MessageBox.Show("Fehler in InitPGM (GLEINSTELL). [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a keyed row when the user has none, otherwise edits the loaded one. Example: all boxes
    ''' checked except MitSekunden gives
    ''' "DRA00001_GROESSE=JA¿DRA00001_MITSEKUNDEN=NEIN¿DRA00002_RAHMEN=JA¿DRA00002_LINIEN=JA¿".
    ''' </summary>
    Private Function SpeichernDaten() As Boolean

        Try
            Dim RowHauptdaten As DataRow
            If dtGLEINSTELL.Rows.Count = 0 Then
                RowHauptdaten = dtGLEINSTELL.NewRow
                RowHauptdaten.Item("FIRMA") = 0
                RowHauptdaten.Item("IDENT") = "GLPGMEINST"
                RowHauptdaten.Item("PROGRAMM") = "DRA00001"
                RowHauptdaten.Item("BENUTZER") = iBSVariable.GLDLLVar.Benutzer
                dtGLEINSTELL.Rows.Add(RowHauptdaten)
            Else
                RowHauptdaten = dtGLEINSTELL.Rows(0)
            End If

            Dim s As String = ""

            If uchkGroesse.Checked = True Then s = s & "DRA00001_GROESSE=JA¿" Else s = s & "DRA00001_GROESSE=NEIN¿"
            If uchkMitSekunden.Checked = True Then s = s & "DRA00001_MITSEKUNDEN=JA¿" Else s = s & "DRA00001_MITSEKUNDEN=NEIN¿"

            If uchkRahmen.Checked = True Then s = s & "DRA00002_RAHMEN=JA¿" Else s = s & "DRA00002_RAHMEN=NEIN¿"
            If uchkLinien.Checked = True Then s = s & "DRA00002_LINIEN=JA¿" Else s = s & "DRA00002_LINIEN=NEIN¿"

            RowHauptdaten.Item("DATEN") = s
            ' The result decides in btnSpeichern_Click whether the form returns to level 1.
            Return SchreibeGLEINSTELL()
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim ErrMessage As New Fehlermeldung(myStackTrace, ex)
            SpeichernDaten = False
        End Try

    End Function

    Private Function SchreibeGLEINSTELL() As Boolean
        Try
            ' Update sends the new row as an insert and the edited row as an update through the
            ' commands from InitPGM.
            daGLEINSTELL.Update(dtGLEINSTELL)
            Return True
        Catch ex As Exception
            ' On failure the row keeps its pending change and the form stays at level 2.
            MessageBox.Show("Einstellungen können nicht erfasst/geändert werden", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub EINSTGEEIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A modal dialog keeps its default position; otherwise it is placed only when a menu
        ' program is active.
        If Me.Modal = True Then
        Else
            If iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                Call SetDesktopLocation(StartPosX, StartPosY)
            End If
        End If

        'FTasten Hints
        Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")
        Me.tipFTaste.SetToolTip(Me.btnSpeichern, "F8")

        cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' The connection stays open for the form's lifetime and is closed in
        ' EINSTGEEIN_FormClosing.
        cnnPGMDBIBS.Open()

        InitPGM()
        AnzeigenDaten()

        KeineEvents = False

        ' Set after AnzeigenDaten, because its checkbox changes have already switched to level 2.
        Me.iBSEbene = 1

        Call Ebene()
    End Sub

    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        cnnPGMDBIBS.Close()
    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        If Me.iBSEbene = 1 Then
            Me.Close()
        ElseIf Me.iBSEbene = 2 Then
            ' Discards unsaved edits by rereading the stored row before returning to level 1.
            Call AnzeigenDaten()
            Me.iBSEbene = 1
            Call Ebene()
        End If
    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim Ok As Boolean = True

        Ok = SpeichernDaten()
        If Ok = True Then
            Me.iBSEbene = 1
            Call Ebene()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the stored values and returns to level 1, dropping unsaved edits.
    ''' </summary>
    Private Sub utcPGM_ActiveTabChanging(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangingEventArgs)
        If KeineEvents Then Exit Sub
        Call AnzeigenDaten()
        Me.iBSEbene = 1
        Call Ebene()
    End Sub

    Private Sub uteFelder_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If KeineEvents Then Exit Sub

    End Sub

    ''' <summary>
    ''' Runs even while KeineEvents is True, which is why level 1 is set again after each load.
    ''' </summary>
    Private Sub uchkFelder_CheckedChanged(sender As Object, e As EventArgs) Handles uchkRahmen.CheckedChanged, uchkMitSekunden.CheckedChanged, uchkLinien.CheckedChanged, uchkGroesse.CheckedChanged
        Me.iBSEbene = 2
        Call Ebene()
    End Sub

End Class
