' Lets the user keep up to 20 numbered short texts and one default choice for the current company
' and procedure in table GLSONDERBELEG, using only rows with BELKR 0. Load opens the connection,
' InitPGM checks the procedure and builds the adapter's write commands and the fixed 20-row grid
' table, and AnzeigenWerte maps the stored rows onto that grid. Editing a cell switches to level
' 2, which enables saving. Saving runs SpeichernWerte, which turns grid rows into inserts, updates
' and deletes on dtGLSONDERBELEG, logs them, writes them through the adapter and then reloads.
' Each grid row keeps a reference to its database row in the DATAROW column, and this links
' display and save.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Math
Imports Newtonsoft.Json
Imports iBSVariable

Partial Public Class GLEINSONDERBELEG
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' F1 is swallowed with no action. F7 and Escape act as the end/back button, and F8 acts as
    ''' save.
    ''' </summary>
    Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = (Keys.F1) Then
            Try

            Catch ex As Exception

            End Try

            Return True

        End If

        If keyData = (Keys.F7) OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        End If

        If keyData = Keys.F8 Then
            ' Focus moves to the save button first, so the grid leaves edit mode and the typed
            ' value reaches dtDaten before SpeichernWerte reads it.
            btnSpeichern.Focus()
            btnSpeichern.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Only an Enter message with this exact LParam becomes a Tab keystroke. Every other Enter
        ' goes to the base handling.
        If keyData = Keys.Enter Then
            If msg.LParam = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#Region "private Deklarationen"

    Private NurAnzeigen As Boolean = False

    ''' <summary>
    ''' Opened in Load and closed in FormClosing. Every command in the form uses it.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection()
    ''' <summary>
    ''' Insert, update and delete commands are built once in InitPGM. AnzeigenWerte only swaps the
    ''' SelectCommand.
    ''' </summary>
    Dim daGLSONDERBELEG As New OdbcDataAdapter()
    ''' <summary>
    ''' Holds the database rows. Its columns come from the empty fill in InitPGM.
    ''' </summary>
    Dim dtGLSONDERBELEG As New DataTable

    ''' <summary>
    ''' Grid source with fixed rows LFDNR 1 to 20. DATAROW holds the matching dtGLSONDERBELEG row,
    ''' or DBNull when that slot has no stored text.
    ''' </summary>
    Dim dtDaten As New DataTable

    ''' <summary>
    ''' Stays True until the Finally block of Load sets it to False.
    ''' </summary>
    Dim KeineEvents As Boolean = True

#End Region

#Region "private Functions"

    ''' <summary>
    ''' Re-reads the stored texts and the default from the database and writes them onto the 20 grid
    ''' rows, discarding any unsaved grid edits.
    ''' </summary>
    Private Sub AnzeigenWerte()
        Dim cmdSB As OdbcCommand = Nothing

        Dim DefKText As Integer = 0

        Try
            ' Cleared so that a refill does not stack new rows onto those from earlier loads.
            dtGLSONDERBELEG.Rows.Clear()

            For Each dr As DataRow In dtDaten.Rows
                dr("KTEXT") = DBNull.Value
                dr("DEFAULT") = False
                dr("DATAROW") = DBNull.Value
            Next
            ' Accepting the reset keeps these cleared cells from counting as pending edits.
            dtDaten.AcceptChanges()


            cmdSB = New OdbcCommand

            cmdSB.Connection = cnnPGMDBIBS
            cmdSB.CommandText = "SELECT * FROM GLSONDERBELEG " + _
                              "WHERE FIRMA = ? " + _
                              "  AND VERFAHREN = ? " + _
                              "  AND BELKR = 0 " + _
                              "  AND ART IN ('" & "KTEXT" & "', '" & "DEFAULT" & "')"

            cmdSB.CommandType = CommandType.Text

            ' ODBC binds ? markers by position, so the parameter named IDENT supplies VERFAHREN.
            cmdSB.Parameters.Add("FIRMA", Odbc.OdbcType.Char).Value = GLDLLVar.Firma
            cmdSB.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = GLDLLVar.VERFAHREN

            daGLSONDERBELEG.SelectCommand = cmdSB

            daGLSONDERBELEG.Fill(dtGLSONDERBELEG)

            ' The DEFAULT row stores the LFDNR of the default text in its KTEXT column. If it
            ' holds 3, grid row 3 gets the tick. With no DEFAULT row, or more than one, DefKText
            ' stays 0, which matches no LFDNR, so no row is ticked.
            dtGLSONDERBELEG.DefaultView.RowFilter = "ART='DEFAULT'"

            If dtGLSONDERBELEG.DefaultView.Count = 1 Then
                DefKText = iBSInt(dtGLSONDERBELEG.DefaultView(0)("KTEXT"))
            End If

            dtGLSONDERBELEG.DefaultView.RowFilter = ""

            For Each dr As DataRow In dtGLSONDERBELEG.Rows

                If Not iBSStr(dr("ART")) = "KTEXT" Then Continue For

                ' BELEG is the grid slot number. A BELEG outside 1 to 20 matches no row, and that
                ' text is not shown.
                dtDaten.DefaultView.RowFilter = "LFDNR=" & iBSLng(dr("BELEG"))

                If dtDaten.DefaultView.Count = 1 Then
                    dtDaten.DefaultView(0)("KTEXT") = iBSStr(dr("KTEXT"))
                    If iBSInt(dtDaten.DefaultView(0)("LFDNR")) = DefKText Then
                        dtDaten.DefaultView(0)("DEFAULT") = True
                    Else
                        dtDaten.DefaultView(0)("DEFAULT") = False
                    End If
                    ' Keeps the database row so SpeichernWerte can update or delete it instead of
                    ' inserting.
                    dtDaten.DefaultView(0)("DATAROW") = dr
                Else
                    'alle sind schon angezeigt
                End If

            Next

        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(ST, ex, False, "")
        Finally
            ' Reset in Finally so the grid shows all 20 rows even after a failure.
            dtDaten.DefaultView.RowFilter = ""
            If Not cmdSB Is Nothing Then
                cmdSB.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Level 1 is the unchanged view, where saving is off and the button closes the form. Level 2
    ''' means edits exist, so saving is on and the button discards them.
    ''' </summary>
    Private Sub Ebene()
        Select Case iBSEbene
            Case 1
                btnEnde.Text = "Ende"
                btnSpeichern.Enabled = False
            Case 2
                btnEnde.Text = "zurück"
                btnSpeichern.Enabled = True
        End Select
    End Sub

    Private Function InitPGM() As Boolean
        Dim cmdSB As OdbcCommand = Nothing
        Try

            ' Only the procedures BB and FI are accepted. Any other procedure returns False, and
            ' Load closes the form.
            Select Case GLDLLVar.VERFAHREN
                Case "BB"
                    lblAufbau.Text = "Aufbau: JJnnn (JJ=Jahr Lemo; 3-stellige lfd. Nr.)"
                Case "FI"
                    lblAufbau.Text = "Aufbau: JJBKnnn (JJ=Jahr Bumo; BK für Belegkreis; 3-stellige lfd. Nr.)"
                Case Else
                    MessageBox.Show("Für dieses Verfahren sind keine Sonderbelege möglich!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
            End Select

            cmdSB = New OdbcCommand

            cmdSB.Connection = cnnPGMDBIBS
            ' Gives the command builder a single-table SELECT * to derive its commands from, and
            ' the Fill below loads the table's columns.
            cmdSB.CommandText = "SELECT * FROM GLSONDERBELEG WHERE FIRMA = -1"
            cmdSB.CommandType = CommandType.Text

            daGLSONDERBELEG.SelectCommand = cmdSB

            Dim cmdBuilder As New OdbcCommandBuilder(daGLSONDERBELEG)
            ' Passing True makes the builder name parameters after the columns.
            daGLSONDERBELEG.DeleteCommand = cmdBuilder.GetDeleteCommand(True)
            daGLSONDERBELEG.InsertCommand = cmdBuilder.GetInsertCommand(True) 'Aktualisiere ein Datenbankteil ...
            daGLSONDERBELEG.UpdateCommand = cmdBuilder.GetUpdateCommand(True) 'Aktualisiere ein Datenbankteil ...

            daGLSONDERBELEG.Fill(dtGLSONDERBELEG)


            dtDaten.Columns.Add("LFDNR", GetType(Long))
            dtDaten.Columns.Add("KTEXT", GetType(String))
            dtDaten.Columns.Add("DEFAULT", GetType(Boolean))
            dtDaten.Columns("DEFAULT").DefaultValue = False
            dtDaten.Columns.Add("DATAROW", GetType(DataRow))

            ' Each Add passes i as the first column value, so LFDNR runs from 1 to 20 and caps the
            ' number of texts.
            For i As Integer = 1 To 20
                dtDaten.Rows.Add(i)
            Next

            ' Binding raises InitializeLayout, which sets up the columns.
            ugKTEXT.DataSource = dtDaten

            Return True

        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(ST, ex, False, "")
            Return False
        Finally
            If Not cmdSB Is Nothing Then
                cmdSB.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Walks every grid row and turns it into pending changes on dtGLSONDERBELEG. A non-blank text
    ''' with no DATAROW becomes an insert, a changed text becomes an update, and a cleared text with
    ''' a DATAROW becomes a delete. It then stores the ticked row number in the DEFAULT row, logs
    ''' the changes and writes them.
    ''' </summary>
    Private Function SpeichernWerte() As Boolean
        Dim TL As DataRow = Nothing
        Dim ZM As Date = ZeitMarke()

        Dim cntDEFAULT As Integer = 0
        Dim valDEFAULT As Integer = 0

        Try
            For Each dr As DataRow In dtDaten.Rows

                ' A tick counts even on a row with blank text. If several rows are ticked,
                ' valDEFAULT ends as the last one, but that case is rejected below.
                If iBSBool(dr("DEFAULT")) Then
                    cntDEFAULT += 1
                    valDEFAULT = iBSInt(dr("LFDNR"))
                End If


                If Not iBSStr(dr("KTEXT")) = "" Then
                    ' An empty string here means the slot has no database row yet.
                    If iBSStr(dr("DATAROW")) = "" Then
                        TL = dtGLSONDERBELEG.NewRow

                        TL("FIRMA") = GLDLLVar.Firma
                        TL("VERFAHREN") = GLDLLVar.VERFAHREN
                        TL("ART") = "KTEXT"
                        TL("BELKR") = 0
                        TL("BELEG") = iBSLng(dr("LFDNR"))

                        TL("KTEXT") = iBSStr(dr("KTEXT")).TrimEnd

                        TL("USER_ANL") = GLDLLVar.Benutzer
                        TL("DAT_ANL") = ZM
                        TL("USER_AEND") = GLDLLVar.Benutzer
                        TL("DAT_AEND") = ZM

                        dtGLSONDERBELEG.Rows.Add(TL)
                    Else
                        TL = dr("DATAROW")
                        ' Only a changed trimmed text gets new user and time stamps, so an
                        ' unchanged row stays unmodified and is not written.
                        If Not iBSStr(TL("KTEXT")) = iBSStr(dr("KTEXT")).TrimEnd Then
                            TL("KTEXT") = iBSStr(dr("KTEXT")).TrimEnd
                            TL("USER_AEND") = GLDLLVar.Benutzer
                            TL("DAT_AEND") = ZM
                        Else
                            'unverändert
                        End If
                    End If
                Else
                    If Not iBSStr(dr("DATAROW")) = "" Then
                        TL = dr("DATAROW")
                        ' Marks the row for deletion. The adapter then issues a DELETE for it.
                        TL.Delete()
                    End If
                End If
            Next

            ' Two or more ticks undo every pending change from this pass, including changes to
            ' rows referenced through DATAROW. The grid keeps the typed values, and returning
            ' False leaves the form at level 2.
            If cntDEFAULT > 1 Then
                dtGLSONDERBELEG.RejectChanges()
                MessageBox.Show("Bitte nur einen Default-Text angeben!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            Else
                dtGLSONDERBELEG.DefaultView.RowFilter = "ART='DEFAULT'"

                ' Example: the stored default is 3 and row 5 is now ticked, so KTEXT becomes 5.
                ' With no tick, valDEFAULT is 0 and an existing DEFAULT row is set to 0.
                If dtGLSONDERBELEG.DefaultView.Count > 0 Then
                    If iBSInt(dtGLSONDERBELEG.DefaultView(0)("KTEXT")) = valDEFAULT Then
                        'unverändert
                    Else
                        dtGLSONDERBELEG.DefaultView(0)("KTEXT") = valDEFAULT
                        dtGLSONDERBELEG.DefaultView(0)("USER_AEND") = GLDLLVar.Benutzer
                        dtGLSONDERBELEG.DefaultView(0)("DAT_AEND") = ZM

                    End If
                Else
                    ' A DEFAULT row is created only when a row is ticked. Its BELEG is always 0.
                    If valDEFAULT > 0 Then
                        TL = dtGLSONDERBELEG.NewRow

                        TL("FIRMA") = GLDLLVar.Firma
                        TL("VERFAHREN") = GLDLLVar.VERFAHREN
                        TL("ART") = "DEFAULT"
                        TL("BELKR") = 0
                        TL("BELEG") = 0
                        TL("KTEXT") = valDEFAULT

                        TL("USER_ANL") = GLDLLVar.Benutzer
                        TL("DAT_ANL") = ZM
                        TL("USER_AEND") = GLDLLVar.Benutzer
                        TL("DAT_AEND") = ZM

                        dtGLSONDERBELEG.Rows.Add(TL)
                    End If
                End If

            End If

            ' Cleared so the change log and the update see the whole table.
            dtGLSONDERBELEG.DefaultView.RowFilter = ""

            ' Must run before the adapter update, because a successful update accepts the rows and
            ' drops their insert, update and delete states.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(GLDLLVar.Firma, _
                                                        GLDLLVar.Benutzer, _
                                                        "EinSonderBeleg", _
                                                        "GLSONDERBELEG", _
                                                        dtGLSONDERBELEG, _
                                                        Nothing)

            Return SchreibeGLSONDERBELEG()

        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(ST, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends all pending rows through the builder commands. On an error, rows still pending are
    ''' rolled back and a message is shown. Rows written before the error have already been
    ''' accepted.
    ''' </summary>
    Private Function SchreibeGLSONDERBELEG() As Boolean

        Try
            daGLSONDERBELEG.Update(dtGLSONDERBELEG)
            Return True

        Catch ex As Exception
            dtGLSONDERBELEG.RejectChanges()
            MessageBox.Show("Einstellungen können nicht erfasst/geändert werden", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End Try

    End Function


#End Region

#Region "Control- und Form-Events"


    Private Sub EINSTGEEIN_Load(sender As System.Object, _
                                e As System.EventArgs) _
                                Handles Me.Load

        Try
            ' The window is positioned only when it is not modal and is opened from the menu
            ' program.
            If Modal Then
            Else
                If GLDLLVar.MitMenueProgramm Then SetDesktopLocation(StartPosX, StartPosY)
            End If


            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnSpeichern, "F8")

            cnnPGMDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
            ' The connection must be open before InitPGM fills the table.
            cnnPGMDBIBS.Open()

            If InitPGM() Then
                'OK
            Else
                ' If InitPGM fails, the form closes without loading data.
                Me.Close()
                Me.Dispose()
                Return
            End If

            AnzeigenWerte()

            iBSEbene = 1
            Ebene()

        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(ST, ex, False, "")
        Finally
            ' Cleared even after a failure.
            KeineEvents = False
        End Try
    End Sub


    Private Sub EINSTGEEIN_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When not modal, notifies the registered end callback with the form name before the
        ' connection closes.
        If Not Modal AndAlso Not myPGMEnde Is Nothing Then myPGMEnde.Invoke(Name)
        cnnPGMDBIBS.Close()

    End Sub

    Private Sub btnEnde_Click(sender As Object,
                             e As EventArgs) Handles btnEnde.Click
        If iBSEbene = 1 Then
            Me.Close()
        ElseIf iBSEbene = 2 Then
            AnzeigenWerte()
            iBSEbene = 1
            Ebene()
        End If
    End Sub

    Private Sub btnSpeichern_Click(sender As Object,
                                 e As EventArgs) Handles btnSpeichern.Click

        Dim bolRet As Boolean = True
        Try
            ' A failed save leaves the level and the grid values unchanged, so the user can
            ' correct them.
            bolRet = SpeichernWerte()

            If bolRet Then
                ' Reloading rebuilds the DATAROW references from the rows just written.
                AnzeigenWerte()

                iBSEbene = 1
                Ebene()
            End If

        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(ST, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Any cell edit switches the form to level 2 and enables saving.
    ''' </summary>
    Private Sub ugKTEXT_CellChange(sender As Object,
                                   e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugKTEXT.CellChange
        iBSEbene = 2
        Ebene()
    End Sub

    Private Sub ugKTEXT_InitializeLayout(sender As Object,
                                         e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugKTEXT.InitializeLayout

        Try
            ' Every column starts read-only and hidden, and only KTEXT and DEFAULT are then made
            ' visible and editable. Rows are sorted by LFDNR ascending so slots show in order 1 to
            ' 20.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True


            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle


            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement

            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

            ' These assignments replace the HeaderStyle and HeaderClickAction values set earlier,
            ' because the later value wins.
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

            e.Layout.Bands(0).SortedColumns.Add("LFDNR", False)
            For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                c.TabStop = False

                Select Case c.Key.ToLower
                    Case "ktext"
                        c.Header.Caption = "Kurztext"
                        c.Width = 1
                        ' Limits entry to 50 characters in the grid.
                        c.MaxLength = 50
                        c.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
                        c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        c.TabStop = True
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "default"
                        c.Header.Caption = "Def."
                        c.Width = 50
                        c.MinWidth = 50
                        c.MaxWidth = 50
                        c.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
                        c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        c.TabStop = True
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

                    Case Else
                        c.Hidden = True
                End Select
            Next

            Dim PosCount As Integer = 0

            ' Shows KTEXT first and the DEFAULT checkbox second.
            e.Layout.Bands(0).Columns("KTEXT").Header.VisiblePosition = PosCount
            PosCount += 1
            e.Layout.Bands(0).Columns("DEFAULT").Header.VisiblePosition = PosCount
            PosCount += 1


        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(ST, ex, False, "")
        End Try

    End Sub

#End Region


End Class
