' Maintains the GLAUSW entries of the current VERFAHREN; each entry holds a list name and
' description, a target application (Excel, Word or direct call), two paths, a start macro and a
' company flag. Load opens the ODBC connection, and InitPGM sets up the shared adapter daGLAUSW
' and its table dtGLAUSW and fills both combos. Picking a list in ucboLISTE runs LesenParameter,
' which refills dtGLAUSW with that one row and shows it at level 1. Editing a field moves iBSEbene
' to 2 through Ebene, and saving writes the fields into dtGLAUSW, calls daGLAUSW.Update and reads
' the list back. KeineEvents blocks the change handlers while the code sets control values itself.
Imports iBS_Net_Schnittstelle
Imports System.Linq
Imports System.Xml.Serialization
Imports S_Tools
Imports System.ComponentModel
Imports System.Data.Odbc

Partial Public Class GLEIGENEAUSWSTAMM
#Region "Declarations ..."
    ''' <summary>
    ''' Connection zum Programm
    ''' </summary>
    Private cnnPGM As New OdbcConnection

    ''' <summary>
    ''' OdbcDataAdapter der Parameter
    ''' </summary>
    Private daGLAUSW As New OdbcDataAdapter
    ''' <summary>
    ''' DataTable der Parameter
    ''' </summary>
    Private dtGLAUSW As New DataTable

    ''' <summary>
    ''' Wenn True, werden Events (z.B. ValueChanged bei ucboLISTE) nicht verarbeitet
    ''' </summary>
    ''' <remarks></remarks>
    Private KeineEvents As Boolean = True

#End Region

#Region "Steuerungs-Prozeduren ..."

    ''' <summary>
    ''' Verarbeitet die Tasten
    ''' </summary>
    '''
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' F1 opens the help for this form; F7 and Escape act like the Ende/zurück button, so they
        ' close the form at level 1 and drop the edits at level 2.
        If keyData = Keys.F1 Then
            Dim IBSglobal As New telleRioGlobal
            Call IBSglobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True

        ElseIf keyData = Keys.F8 Then
            ' Focus moves to the save button first, so the control being edited is left before the
            ' click runs.
            btnSpeichern.Focus()
            btnSpeichern.PerformClick()
            Return True
        Else
            ' Any other key keeps the normal dialog handling.
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Übergabe von Tab anstatt Return an Controls
        If keyData = Keys.Enter AndAlso msg.LParam.ToInt32() = 18612225 Then
            ' Only Enter with this exact LParam is turned into a Tab to reach the next control;
            ' every other Enter press goes to the base handling below.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Empties every input field; ucboLISTE keeps its value. When KeineEvents is False these
    ''' changes can raise uFelder_ValueChanged, so callers reset the level afterwards.
    ''' </summary>
    Private Sub ClearFelder()
        Try
            uteLISTE.Text = ""
            uteTEXT1.Text = ""
            ucboAPP.Value = ""
            uteAPP_PFAD.Text = ""
            utePFAD.Text = ""
            uteSTARTMAKRO.Text = ""
            uchkMIT_FIRMA.Checked = False

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

#End Region

#Region "Allgemeine Methoden ..."


    ''' <summary>
    ''' Sperren-Entsperren UserControls
    ''' </summary>
    Private Sub Ebene()

        ' Level 1 is browse mode: only list selection and "new" are possible. Level 2 is edit
        ' mode, where save is allowed and the list can't be changed.
        Select Case iBSEbene
            Case 1
                ' Going back to level 1 resets the variant, so the next edit decides again between
                ' new and change.
                iBSVariante = iBSEnumVariante.keine
                ucboLISTE.Enabled = True
                tsbNeu.Enabled = True
                tsbLoeschen.Enabled = False
                tsbSpeichern.Enabled = False
                btnEnde.Text = "Ende"
                btnSpeichern.Enabled = False

            Case 2
                ucboLISTE.Enabled = False
                ' The variant is chosen only once per edit. An empty ucboLISTE value means the
                ' "neue Liste" row is selected, so the edit creates a new row; any other value
                ' changes the loaded row.
                If iBSVariante = iBSEnumVariante.keine Then
                    If iBSStr(ucboLISTE.Value) = "" Then
                        iBSVariante = iBSEnumVariante.Neu_eintragen
                    Else
                        iBSVariante = iBSEnumVariante.aendern
                    End If
                End If

                tsbNeu.Enabled = False
                ' A row that isn't saved yet can't be deleted, so delete is enabled only when
                ' changing an existing row.
                If iBSVariante = iBSEnumVariante.Neu_eintragen Then
                    tsbLoeschen.Enabled = False
                Else
                    tsbLoeschen.Enabled = True
                End If
                tsbSpeichern.Enabled = True

                btnEnde.Text = "zurück"
                btnSpeichern.Enabled = True
        End Select

        ' The toolbar end button shows the same text as btnEnde, "Ende" or "zurück".
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub

    Private Function InitPGM() As Boolean
        Using cmd As New OdbcCommand
            Try
                cmd.Connection = cnnPGM
                ' This first fill uses a fixed filter value. Its main job is to give the command
                ' builder the GLAUSW schema for the insert, update and delete commands fetched
                ' below.
                cmd.CommandText = "SELECT * FROM GLAUSW WHERE VERFAHREN = '*#MUS#*'"
                cmd.CommandType = CommandType.Text

                daGLAUSW.SelectCommand = cmd

                Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daGLAUSW)
                ' The commands are taken out of the builder and set on the adapter. They stay in
                ' place when LesenParameter later replaces the SelectCommand, and True makes their
                ' parameters use the column names.
                daGLAUSW.DeleteCommand = cb.GetDeleteCommand(True)
                daGLAUSW.InsertCommand = cb.GetInsertCommand(True)
                daGLAUSW.UpdateCommand = cb.GetUpdateCommand(True)

                daGLAUSW.Fill(dtGLAUSW)

                '+++++++++++++++++++++++++++++++++++
                ' ucboAPP
                Dim Table As New System.Data.DataTable()
                ' Fixed choice list for the target application; the stored VALUE is what
                ' btnSpeichern writes into APP and what utePFAD and uteAPP_PFAD react to.
                Table.Columns.Add("VALUE", GetType(String))
                Table.Columns.Add("DISPLAY", GetType(String))
                Table.Rows.Add(New String() {"EXCEL", "Excel-Liste"})
                Table.Rows.Add(New String() {"WORD", "Word-Dokument"})
                Table.Rows.Add(New String() {"DIREKT", "Dirketaufruf"})

                ucboAPP.DataSource = Table
                ucboAPP.DisplayMember = "DISPLAY"
                ucboAPP.ValueMember = "VALUE"
                ' No application is preselected, so Pruefen forces a choice.
                ucboAPP.Value = Nothing

                ' Liste laden
                If Not Lade_ucboLISTE("") Then
                    ' If the list combo can't be loaded, False tells Load to close the form.
                    InitPGM = False
                    Exit Function
                End If

                ClearFelder()

                InitPGM = True

            Catch ex As Exception
                ' On an exception the error is reported and the function returns its default
                ' False, so the form is closed as well.
                Dim FM As New Fehlermeldung(New StackTrace, ex)
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Rebuilds the ucboLISTE source and selects ue_IDENT. An empty ue_IDENT selects the leading
    ''' "neue Liste" row, and a saved list name keeps that list selected after a save.
    ''' </summary>
    Private Function Lade_ucboLISTE(ByVal ue_IDENT As String) As Boolean
        Dim cmd As OdbcCommand = Nothing
        Dim rdr As OdbcDataReader = Nothing
        Dim dt As New DataTable
        Try
            ' The source is detached before the new table is built, so the combo never shows a
            ' half-filled table.
            ucboLISTE.DataSource = Nothing
            dt.Columns.Add("LISTE", GetType(String))
            dt.Columns.Add("TEXT1", GetType(String))

            ' The row with the empty key always comes first; Ebene and LesenParameter treat an
            ' empty value as "create a new list".
            dt.Rows.Add(New String() {"", "neue Liste"})

            cmd = New System.Data.Odbc.OdbcCommand
            cmd.Connection = cnnPGM
            cmd.CommandText = "SELECT RTRIM(LISTE) AS LISTE, " _
             & "RTRIM(TEXT1) AS TEXT1 " _
             & "FROM GLAUSW " _
             & "WHERE VERFAHREN = ? " _
             & "ORDER BY LISTE ASC"
            cmd.CommandType = CommandType.Text

            cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = iBSVariable.GLDLLVar.VERFAHREN

            rdr = cmd.ExecuteReader
            Dim neuZeile As DataRow
            Do While rdr.Read
                neuZeile = dt.NewRow
                neuZeile.Item("LISTE") = iBSStr(rdr.Item("LISTE"))
                neuZeile.Item("TEXT1") = iBSStr(rdr.Item("TEXT1"))
                dt.Rows.Add(neuZeile)
            Loop
            rdr.Close()

            ucboLISTE.DataSource = dt
            ucboLISTE.DisplayMember = "TEXT1"
            ucboLISTE.ValueMember = "LISTE"
            ' Setting Value can raise ValueChanged; callers set KeineEvents first when that must
            ' not reread the entry.
            ucboLISTE.Value = ue_IDENT

            Lade_ucboLISTE = True

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
            Lade_ucboLISTE = False

        Finally
            ' The reader and command are released in every case, also when an exception stops the
            ' loop early.
            If Not rdr Is Nothing AndAlso Not rdr.IsClosed Then rdr.Close()
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads the entry selected in ucboLISTE into the fields and returns to level 1. An empty
    ''' selection instead opens a blank form with an editable list name.
    ''' </summary>
    Private Function LesenParameter() As Boolean
        Dim cmd As OdbcCommand = Nothing
        Dim sAuswahl As String = ""
        Try
            ' Old rows are removed first, so dtGLAUSW holds at most the row read here, and
            ' btnSpeichern can rely on Rows(0) when changing an entry.
            dtGLAUSW.Rows.Clear()

            uteLISTE.ReadOnly = True
            ClearFelder()
            If iBSStr(ucboLISTE.Value) = "" Then
                ' The list name is part of the key, so it can be typed in only for a new entry.
                ' For an existing entry it stays read-only.
                uteLISTE.ReadOnly = False
                uteLISTE.Focus()
            Else
                ' Satz suchen
                cmd = New OdbcCommand
                cmd.Connection = cnnPGM
                cmd.CommandText = "SELECT * FROM GLAUSW " _
                 & "WHERE VERFAHREN = ?  " _
                 & " AND LISTE = ?"
                cmd.CommandType = CommandType.Text

                cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = iBSVariable.GLDLLVar.VERFAHREN
                cmd.Parameters.Add("LISTE", OdbcType.Char).Value = iBSStr(ucboLISTE.Value)

                ' The adapter's SelectCommand is replaced by this keyed query; the insert, update
                ' and delete commands set in InitPGM are not touched.
                daGLAUSW.SelectCommand = cmd
                daGLAUSW.Fill(dtGLAUSW)
                ' Fields are filled only when exactly one row matches; with zero rows the form
                ' stays empty.
                If dtGLAUSW.Rows.Count = 1 Then
                    uteLISTE.Text = iBSStr(dtGLAUSW.Rows(0).Item("LISTE")).TrimEnd
                    uteTEXT1.Text = iBSStr(dtGLAUSW.Rows(0).Item("TEXT1")).TrimEnd
                    ucboAPP.Value = iBSStr(dtGLAUSW.Rows(0).Item("APP")).TrimEnd
                    uteAPP_PFAD.Text = iBSStr(dtGLAUSW.Rows(0).Item("APP_PFAD")).TrimEnd
                    utePFAD.Text = iBSStr(dtGLAUSW.Rows(0).Item("PFAD")).TrimEnd
                    uteSTARTMAKRO.Text = iBSStr(dtGLAUSW.Rows(0).Item("STARTMAKRO")).TrimEnd
                    uchkMIT_FIRMA.Checked = iBSBool(dtGLAUSW.Rows(0).Item("MIT_FIRMA"))

                    uteTEXT1.Focus()
                End If
            End If

            ' The field assignments above can move the level to 2 through the value-changed
            ' handlers. Setting level 1 here returns to browse mode and resets the variant.
            iBSEbene = 1
            Ebene()
            Return True

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks that a list name and an application are given. On the first missing value it shows a
    ''' message, puts focus on that field and returns False, so nothing is saved.
    ''' </summary>
    Private Function Pruefen() As Boolean
        Try
            ' Liste
            If uteLISTE.Text.Trim = "" Then
                MessageBox.Show("Bitte Name für den Parameter eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uteLISTE.Focus()
                Return False
            End If

            ' APP
            If iBSStr(ucboAPP.Value) = "" Then
                MessageBox.Show("Bitte das Programm auswählen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ucboAPP.Focus()
                Return False
            End If

            Return True

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the pending changes in dtGLAUSW to the database. On failure it shows the error text
    ''' and returns False; the row stays in the table and the form isn't reread, so the user's
    ''' entries are kept.
    ''' </summary>
    Private Function Speichern() As Boolean
        Try
            daGLAUSW.Update(dtGLAUSW)
            MessageBox.Show("Parameter fehlerfrei gespeichert.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' ucboLISTE aktualisieren
            KeineEvents = True
            ' KeineEvents keeps the reload from triggering ucboLISTE_ValueChanged; the caller
            ' rereads the entry afterwards. For example, after saving a new list "ABC" the combo
            ' is rebuilt with "ABC" selected.
            Lade_ucboLISTE(uteLISTE.Text)
            KeineEvents = False

            Speichern = True
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Kopfsatz. [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Speichern = False
        End Try
    End Function

#End Region

#Region "Ereignisse ..."
    ''' <summary>
    ''' Order matters here. KeineEvents is still True from its declaration, so the combo loading in
    ''' InitPGM and the translation raise no edit events; handlers are enabled only afterwards.
    ''' </summary>
    Private Sub GLEIGENEAUSWSTAMM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")

        cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        cnnPGM.Open()

        If Not InitPGM() Then
            ' If setup fails the form closes right after loading.
            Me.Close()
        End If

        Call iBSTranslate.iBSTranslateControl(Me)

        KeineEvents = False

        iBSEbene = 1
        Ebene()
    End Sub

    Private Sub GLEIGENEAUSWSTAMM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The connection opened in Load is closed together with the form.
        cnnPGM.Close()
    End Sub


#End Region

#Region "ToolStripMenu's ..."

    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub


    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        Call HardCopy(Me)
    End Sub


    ''' <summary>
    ''' Selects the "neue Liste" row without triggering the reread, then calls LesenParameter
    ''' directly, which leaves a blank form with an editable list name.
    ''' </summary>
    Private Sub tsbNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNeu.Click
        KeineEvents = True
        ucboLISTE.Value = ""
        KeineEvents = False

        LesenParameter()
    End Sub

    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    ''' <summary>
    ''' At level 1 the form closes; validation of the active control is turned off so it can't block
    ''' closing. At level 2 the entry is reread, which drops unsaved edits.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Select Case iBSEbene
            Case 1
                Me.ActiveControl.CausesValidation = False
                Me.Close()

            Case 2
                LesenParameter()
        End Select
    End Sub

#Region "USER ControlElemente ..."


    Private Sub ucboLISTE_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboLISTE.InitializeLayout
        '+++ Gestaltung des Comboboxen-Layouts und des Bands
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        ' Scrolling is limited so the last item ends at the bottom of the dropdown.
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem

        e.Layout.Bands(0).ColHeadersVisible = False

        e.Layout.Bands(0).Override.RowAlternateAppearance.BackColor = System.Drawing.Color.Gainsboro


        '+++ Ausblenden Felder
        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            ' Cells are display only; the columns serve only for picking an entry.
            column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            Select Case column.Key.ToString.ToUpper
                Case "LISTE"
                    column.Header.Caption = "Liste"
                    ' Equal minimum and maximum keep LISTE at 100, so under ResizeAllColumns the
                    ' rest of the width goes to TEXT1.
                    column.Width = 100
                    column.MinWidth = 100
                    column.MaxWidth = 100
                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left       'Horizontal
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left    'Horizontal

                Case "TEXT1"
                    column.Header.Caption = "Bezeichnung"
                    column.Width = 1
                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left       'Horizontal
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left    'Horizontal

                    column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left   'Horizontal
                    column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left 'Horizontal

                Case Else
                    ' Any other column of the source is hidden.
                    column.Hidden = True

            End Select
        Next

        Dim intHead As Integer = 0

        ' The shown order is always LISTE, then TEXT1, whatever the order of the source columns.
        e.Layout.Bands(0).Columns("LISTE").Header.VisiblePosition = intHead
        intHead += 1

        e.Layout.Bands(0).Columns("TEXT1").Header.VisiblePosition = intHead
        intHead += 1
    End Sub

    Private Sub ucboLISTE_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ucboLISTE.InitializeRow
        '+++ Positionieren und Gestaltung der Datenzeile
        Try
            ' The empty-key "neue Liste" row is pinned at the top and set apart by a small gap.
            If iBSStr(e.Row.Cells("LISTE").Value) = "" Then
                e.Row.Fixed = True
                e.Row.RowSpacingAfter = 5
            End If


        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
        End Try

    End Sub

    Private Sub ucboLISTE_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ucboLISTE.ValueChanged
        Try
            ' Ignored while the code sets the combo itself, for example during reloads after
            ' saving.
            If KeineEvents Then Exit Sub

            LesenParameter()

            ' The selected entry is shown in browse mode; LesenParameter already ends at level 1.
            iBSEbene = 1
            Ebene()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the input and then either adds a new row with the key or takes the row loaded by
    ''' LesenParameter. It copies all field values into that row, saves, and on success reads the
    ''' entry back.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim dr As DataRow = Nothing
        Try
            If Not Pruefen() Then Exit Sub

            ' Speichern
            If iBSVariante = iBSEnumVariante.Neu_eintragen Then
                ' Neuer Satz
                dtGLAUSW.RejectChanges()
                dr = dtGLAUSW.NewRow
                ' PK
                dr.Item("VERFAHREN") = iBSVariable.GLDLLVar.VERFAHREN
                dr.Item("LISTE") = uteLISTE.Text
                ' Für transaktionssichere Tabellen nur besser als FREI
                dr.Item("U_VERSION") = "!"
                dtGLAUSW.Rows.Add(dr)
            Else
                ' Bestehenden Satz übernehmen
                dr = dtGLAUSW.Rows(0)
            End If

            dr.Item("APP") = iBSStr(ucboAPP.Value)
            dr.Item("APP_PFAD") = uteAPP_PFAD.Text
            dr.Item("STARTMAKRO") = uteSTARTMAKRO.Text
            ' The checkbox value is converted to the database form of a boolean by iBSDBBool.
            dr.Item("MIT_FIRMA") = iBSDBBool(uchkMIT_FIRMA.Checked)
            dr.Item("TEXT1") = uteTEXT1.Text
            dr.Item("PFAD") = utePFAD.Text

            ' The reread also returns to level 1 and resets the variant, so a later edit of the
            ' entry just created counts as a change.
            If Speichern() Then LesenParameter()

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    Private Sub utePFAD_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles utePFAD.EditorButtonClick
        Dim OpenFD As OpenFileDialog = Nothing
        Try
            ' Only the editor button with key "PFAD" opens the file dialog.
            Select Case e.Button.Key.ToUpper
                Case "PFAD"
                    OpenFD = New OpenFileDialog
                    ' The file filter follows the chosen application: Excel files, Word documents
                    ' or all files. Each filter also offers "Alle Dateien".
                    Select Case iBSStr(ucboAPP.Value)
                        Case "EXCEL"
                            OpenFD.Filter = "Excel-Datei (*.xls*)|*.xls*|Alle Dateien|*.*"
                        Case "WORD"
                            OpenFD.Filter = "Word-Dokument (*.doc*)|*.doc*|Alle Dateien|*.*"
                        Case Else
                            OpenFD.Filter = "Alle Dateien|*.*"
                    End Select

                    If OpenFD.ShowDialog() = DialogResult.OK Then
                        utePFAD.Text = OpenFD.FileName
                    End If
            End Select

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not OpenFD Is Nothing Then OpenFD.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Like uFelder_ValueChanged: the first user change at level 1 switches to edit mode.
    ''' </summary>
    Private Sub uchkFelder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uchkMIT_FIRMA.CheckedChanged
        If KeineEvents Then Exit Sub
        If iBSEbene = 1 Then
            iBSEbene = 2
            Ebene()
        End If
    End Sub

    Private Sub uteAPP_PFAD_EditorButtonClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteAPP_PFAD.EditorButtonClick
        Dim OpenFD As OpenFileDialog = Nothing
        Try
            Select Case e.Button.Key.ToUpper
                Case "PFAD"
                    OpenFD = New OpenFileDialog
                    ' The application path can be any file.
                    OpenFD.Filter = "Alle Dateien|*.*"

                    If OpenFD.ShowDialog() = DialogResult.OK Then
                        uteAPP_PFAD.Text = OpenFD.FileName
                    End If
            End Select

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not OpenFD Is Nothing Then OpenFD.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The first user change to any of these fields switches from level 1 to edit mode; later
    ''' changes at level 2 change nothing.
    ''' </summary>
    Private Sub uFelder_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uteTEXT1.ValueChanged, uteAPP_PFAD.ValueChanged, ucboAPP.ValueChanged, uteSTARTMAKRO.ValueChanged, utePFAD.ValueChanged
        If KeineEvents Then Exit Sub
        If iBSEbene = 1 Then
            iBSEbene = 2
            Ebene()
        End If
    End Sub

    Private Sub ucboAPP_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucboAPP.ValueChanged
        ' Reuses the layout handler to switch uteAPP_PFAD on or off; that handler doesn't read its
        ' event arguments, so Nothing is passed.
        ucboAPP_InitializeLayout(sender, Nothing)
    End Sub

    Private Sub ucboAPP_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboAPP.InitializeLayout
        Try
            ' Only the "DIREKT" choice uses an application path. For any other choice the path is
            ' cleared and the field is locked, so no old path is saved with Excel or Word.
            If iBSStr(ucboAPP.Value) = "DIREKT" Then
                uteAPP_PFAD.Enabled = True
                uteAPP_PFAD.TabStop = True
            Else
                uteAPP_PFAD.Text = ""
                uteAPP_PFAD.Enabled = False
                uteAPP_PFAD.TabStop = False
            End If

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub


#End Region
#End Region

End Class
