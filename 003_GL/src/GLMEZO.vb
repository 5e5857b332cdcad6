' Maintains conversion factors between the unit in uteME and other units in table GLMEZO under
' FIRMA 0, writing every forward row together with a reverse row that holds the reciprocal factor.
' iBSEbene drives the form: 99 collects search criteria, 1 browses the list in udgAnzeige, and 2
' edits the upper forward line and the lower reverse line, with iBSVariante 2 for a new pair and 3
' for a change. Ebene applies each level to the controls. Lade_HIGLMEZO fills the list,
' Lese_GLMEZO loads one pair, and Schreibe_GLMEZO writes it in a transaction opened by
' btnSpeichern_Click. All of them go through the shared adapter daGLMEZO.
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Partial Public Class GLMEZO
    Inherits iBSForm
    ''' <summary>
    ''' The one ODBC connection behind every command in the form. GLMEZO_Load opens it,
    ''' GLMEZO_FormClosing closes it, and btnSpeichern_Click begins its transactions on it.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Starts True so that handlers raised while the form is built and filled return at once.
    ''' GLMEZO_Load clears it at the end, and Lese_GLMEZO raises it again while it writes fields.
    ''' While it is True, GLMEZO_FormClosing also skips its shutdown steps.
    ''' </summary>
    Dim KeineEvents As Boolean = True
    ''' <summary>
    ''' Holds two tables. "GLMEZO" has the forward and reverse row of the pair being edited, and
    ''' "HIGLMEZO" has the rows shown in the list. Only "GLMEZO" is ever passed to daGLMEZO.Update.
    ''' </summary>
    Dim dsPGM As New DataSet

    ''' <summary>
    ''' btnSpeichern_Click sets this just before Schreibe_GLMEZO runs. The adapter's commands are
    ''' given it because an ODBC command on a connection with an open local transaction has to be
    ''' enlisted in that transaction.
    ''' </summary>
    Dim transPGM As Odbc.OdbcTransaction
    ''' <summary>
    ''' Shared by the list load, the pair load, saving and deleting. INIT generates its Insert,
    ''' Update and Delete commands once. Every later read only swaps SelectCommand, and each of
    ''' those is a SELECT * on GLMEZO, so the generated commands still match the columns that get
    ''' filled.
    ''' </summary>
    Dim daGLMEZO As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' View over table "GLMEZO". Schreibe_GLMEZO and btnSpeichern_Click rely on index 0 being the
    ''' forward row and index 1 the reverse row.
    ''' </summary>
    Dim dvGLMEZO As DataView
    ''' <summary>
    ''' Total row count of GLMEZO for the status text. It is 0 when the count query fails.
    ''' </summary>
    Dim _anzDBSaetze As Integer = 0

    ''' <summary>
    ''' View bound to udgAnzeige. It is rebuilt whenever Lade_HIGLMEZO recreates the list table, and
    ''' rows are added, edited or deleted in it by hand after saves and deletes.
    ''' </summary>
    Dim dvHIGLMEZO As DataView
    ''' <summary>
    ''' Sort key that Lade_HIGLMEZO and mache_Statistik reapply, so the list view is ordered by
    ''' target unit.
    ''' </summary>
    Dim dvHIGLMEZO_Sort As String = "ZIEL_ME "
    ''' <summary>
    ''' Base query that Lade_HIGLMEZO extends with its WHERE clause. It selects all columns, which
    ''' the commands generated in INIT expect.
    ''' </summary>
    Dim dvHIGLMEZO_Select As String = "SELECT * FROM GLMEZO "

    Dim pCode As Integer

    Public Enum LLFkt As Integer
        none
        print
        design
    End Enum
    Dim LLFunktion As LLFkt
    Dim letztesFeld As Boolean = False

    ''' <summary>
    ''' Upper bound applied only to the reverse factor in Schreibe_GLMEZO. For example, a forward
    ''' factor of 0.000001 gives a reciprocal of 1000000, which is stored as 99999.999999.
    ''' </summary>
    Dim maxFaktor As Double = 99999.999999

    ''' <summary>
    ''' Opens the connection and builds the empty edit table before anything reads. It then sets
    ''' level 99 and calls btnSpeichern_Click, whose level-99 branch runs the search at once, so the
    ''' form opens at level 1 with the list loaded. KeineEvents is cleared only after that, so the
    ''' loading does not switch the form into edit mode.
    ''' </summary>
    Private Sub GLMEZO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' A modeless form is placed at the start position from its base class. A modal one
            ' loses its minimize box; minimizing any instance hides it in GLMEZO_Resize.
            If Not Me.Modal Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            Else
                Me.MinimizeBox = False
            End If

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnSpeichern, "F8")

            cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            INIT()
            iBSEbene = 99

            btnSpeichern_Click(Me, e)

            KeineEvents = False
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' For modeless instances only, reports the closing form's name through GLModule.myPGMEnde,
    ''' then closes the connection. While KeineEvents is True the handler returns first, so neither
    ''' step runs.
    ''' </summary>
    Private Sub GLMEZO_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If KeineEvents Then
                Exit Sub
            End If
            If Not Me.Modal Then
                If Not GLModule.myPGMEnde Is Nothing Then
                    GLModule.myPGMEnde.Invoke(Me.Name)
                End If
            End If
            cnnPGMDBIBS.Close()
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    Private Sub GLMEZO_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Try
            ' A minimized form is hidden.
            If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                Me.Hide()
            End If
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Maps keys to the form's buttons. F1 opens help for this form's name. F2 clicks the first
    ''' context-menu item of the focused control whose name starts with TSMIAUSWAHL, compared
    ''' upper-case on the first 11 characters. F8 clicks save only while that button is enabled. F7
    ''' and Escape click btnEnde, which closes, cancels or leaves search depending on the level.
    ''' Other keys go to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        Try
            If keyData = Keys.F1 Then
                Dim HilfeControl_Global As New telleRioGlobal
                HilfeControl_Global.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
                Return True
            ElseIf keyData = Keys.F2 Then
                ' A focused control without a context menu, or with no matching item, falls
                ' through to the base handler.
                If Not Me.ActiveControl.ContextMenuStrip Is Nothing Then
                    For I As Integer = 0 To Me.ActiveControl.ContextMenuStrip.Items.Count - 1
                        If Mid(Me.ActiveControl.ContextMenuStrip.Items(I).Name.ToUpper, 1, 11) = "TSMIAUSWAHL" Then
                            Me.ActiveControl.ContextMenuStrip.Items(I).PerformClick()
                            Return True
                        End If
                    Next
                End If
            ElseIf keyData = Keys.F8 And btnSpeichern.Enabled Then
                btnSpeichern.PerformClick()
                Return True
            ElseIf keyData = Keys.F7 Then
                btnEnde.PerformClick()
                Return True
            ElseIf keyData = Keys.Escape Then
                btnEnde.PerformClick()
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Function

    ''' <summary>
    ''' Runs before ProcessDialogKey. Ctrl+F clicks the search toolbar button only at level 1; at
    ''' other levels the key passes to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            If msg.Msg = 256 Or msg.Msg = 260 Then ' Taste gedrücktWM_KEYDOWN =&H100,WM_SYSKEYDOWN = &H104,
                Select Case keyData
                    Case Keys.F Or Keys.Control
                        If iBSEbene = 1 Then
                            tsbSuchen.PerformClick()
                            Return True
                        End If
                End Select
            End If

            ' Enter becomes Tab only when the message's LParam equals the exact value compared
            ' here; any other Enter reaches the base handler unchanged. With letztesFeld set, F8
            ' is sent instead, and ProcessDialogKey turns that into a save click when save is
            ' enabled.
            If keyData = Keys.Enter Then

                If CInt(msg.LParam) = 18612225 Then
                    If Not letztesFeld Then
                        SendKeys.Send("{TAB}")
                    Else
                        SendKeys.Send("{F8}")
                    End If
                    Return True
                End If
            End If

            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Function

    ''' <summary>
    ''' Applies the current level, and at level 2 the variant, to buttons, menu items and input
    ''' fields. Callers set iBSEbene, and where needed iBSVariante, before calling. This method
    ''' changes iBSVariante itself in three cases: at level 1 it becomes 0, at level 99 it becomes
    ''' 99, and at level 2 a value of 0 becomes 3.
    ''' </summary>
    Private Sub Ebene()
        Try
            ' Level 1, browsing: the list is usable and save is off. The target-unit combo is
            ' locked, so only the factor can be typed, and typing in it moves the form to level 2.
            If iBSEbene = 1 Then
                iBSVariante = 0
                udgAnzeige.Enabled = True
                btnNeu.Enabled = True
                tsbNeu.Enabled = True
                tsmiMaskeNeuerSatz.Enabled = True
                tsbSpeichern.Enabled = False
                tsmiMaskeSpeichern.Enabled = False
                btnSpeichern.Enabled = False
                tsbLoeschen.Enabled = True
                tsmiMaskeLoeschen.Enabled = True
                ucboZIEL_ME_Text.Enabled = False
                uneFAKTOR.Enabled = True
                btnSpeichern.Text = "Speichern"
                btnEnde.Text = "Ende"
            ElseIf iBSEbene = 2 Then
                ' Reaching level 2 with variant 0, as an edit made while browsing does, is treated
                ' as changing the loaded pair.
                If iBSVariante = 0 Then
                    iBSVariante = 3
                End If
                udgAnzeige.Enabled = False
                tsbSpeichern.Enabled = True
                tsmiMaskeSpeichern.Enabled = True
                btnSpeichern.Enabled = True
                btnEnde.Text = "Abbruch"
                ' A new pair (variant 2) needs a target unit, so its combo is opened and focused,
                ' and New and Delete are blocked until the pair is saved or cancelled. For a
                ' change the target unit is part of the key and stays locked, and focus goes to
                ' the factor.
                If iBSVariante = 2 Then
                    tsbLoeschen.Enabled = False
                    tsmiMaskeLoeschen.Enabled = False
                    btnNeu.Enabled = False
                    tsbNeu.Enabled = False
                    tsmiMaskeNeuerSatz.Enabled = False
                    ucboZIEL_ME_Text.Enabled = True
                    uneFAKTOR.Enabled = True
                    ucboZIEL_ME_Text.Focus()
                Else
                    tsbLoeschen.Enabled = True
                    tsmiMaskeLoeschen.Enabled = True
                    btnNeu.Enabled = True
                    tsbNeu.Enabled = True
                    tsmiMaskeNeuerSatz.Enabled = True
                    ucboZIEL_ME_Text.Enabled = False
                    uneFAKTOR.Enabled = True
                    uneFAKTOR.Focus()
                End If
            ElseIf iBSEbene = 99 Then
                iBSVariante = 99
                udgAnzeige.Enabled = False
                btnNeu.Enabled = False
                tsbNeu.Enabled = False
                tsmiMaskeNeuerSatz.Enabled = False
                tsbSpeichern.Enabled = False
                tsmiMaskeSpeichern.Enabled = False
                btnSpeichern.Enabled = True
                btnSpeichern.Text = "Suchen"
                tsbLoeschen.Enabled = False
                tsmiMaskeLoeschen.Enabled = False
                btnEnde.Text = "Abbruch"
                ucboZIEL_ME_Text.Enabled = True
                uneFAKTOR.Enabled = True

                If KeineEvents Then
                    ' ist der Event über eine Maniplualtion einer Spalte ausgelöst worden
                    Exit Sub
                End If
                ucbo_uZIEL_ME_Text.Focus()
            End If
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the adapter's write commands and the empty edit table, clears the factors and
    ''' source units, and flags the target-unit choices. It has to run after the connection opens
    ''' and before any read, because later reads only replace SelectCommand.
    ''' </summary>
    Private Sub INIT()
        Try
            '************************* GLMEZO ********************************************
            Dim cmdDBIBS As New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnPGMDBIBS
            cmdDBIBS.Parameters.Clear()

            Dim sCommand As String = "SELECT * FROM GLMEZO WHERE FIRMA = 0 "

            cmdDBIBS.CommandText = sCommand
            cmdDBIBS.CommandType = CommandType.Text
            daGLMEZO.SelectCommand = cmdDBIBS

            ' The builder derives all three commands from the SELECT * on GLMEZO set just above,
            ' and passing True names their parameters after the columns. FillSchema then creates
            ' table "GLMEZO" with its columns but no rows, so dvGLMEZO exists before the first
            ' Lese_GLMEZO.
            Dim cvbDBIBS As New Odbc.OdbcCommandBuilder(daGLMEZO)
            daGLMEZO.InsertCommand = cvbDBIBS.GetInsertCommand(True)
            daGLMEZO.UpdateCommand = cvbDBIBS.GetUpdateCommand(True)
            daGLMEZO.DeleteCommand = cvbDBIBS.GetDeleteCommand(True)

            daGLMEZO.FillSchema(dsPGM, SchemaType.Source, "GLMEZO")

            dvGLMEZO = New DataView(dsPGM.Tables("GLMEZO"))

            une_uFAKTOR.Value = DBNull.Value
            uneFAKTOR.Value = DBNull.Value
            uteQuell_ME.Value = DBNull.Value
            ute_uQuell_ME.Value = DBNull.Value

            ' Mengeninaktiv markieren
            For Each ucbo_ME_TextAktRow As UltraWinGrid.UltraGridRow In ucboZIEL_ME_Text.Rows
                ' In the target-unit combo, the row for the form's own unit (uteME) gets INAKTIV
                ' True and NoEdit, and every other row gets INAKTIV False and Disabled. Later,
                ' units already used as targets are flagged the same way, and
                ' reaktiviere_in_ZIEL_ME clears the flag after a delete.
                If GLModule.iBSStr(ucbo_ME_TextAktRow.Cells("ME").Value).Trim = GLModule.iBSStr(uteME.Value).Trim Then
                    ucbo_ME_TextAktRow.Cells("INAKTIV").Value = True
                    ucbo_ME_TextAktRow.Activation = Activation.NoEdit
                Else
                    ucbo_ME_TextAktRow.Cells("INAKTIV").Value = False
                    ucbo_ME_TextAktRow.Activation = Activation.Disabled
                End If
            Next
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opening the column chooser is cancelled even when an error occurs, so the chooser never
    ''' appears. The only effect is constructing Loesche_alle_Filter for udgAnzeige.
    ''' </summary>
    Private Sub udgAnzeige_BeforeColumnChooserDisplayed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) Handles udgAnzeige.BeforeColumnChooserDisplayed
        Try
            Dim loFilter As New Loesche_alle_Filter(udgAnzeige)
            e.Cancel = True
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' EIN and ENT are unbound columns that Lade_HIGLMEZO adds. They are filled as each row is
    ''' initialized, so every list row shows the constants 1 and entspr. between the units.
    ''' </summary>
    Private Sub udgAnzeige_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles udgAnzeige.InitializeRow
        Try
            e.Row.Cells("EIN").Value = "1"
            e.Row.Cells("ENT").Value = "entspr."
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    Private Sub udgAnzeige_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles udgAnzeige.InitializeLayout
        'Konfiguration einer einzeiligen Anzeige in der udgAnzeige Grid
        Try
            ' Every column is set to Disabled and all but five are hidden. Clicking selects the
            ' whole row, so the grid serves only as a picker; editing happens in the input lines.
            Dim lgrdSource As iBSuGrid = sender
            Dim lbandGrid As UltraGridBand = lgrdSource.DisplayLayout.Bands(0)

            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
            e.Layout.UseFixedHeaders = True

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.[False]
            e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.[False]
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.[False]
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.[Default]
            e.Layout.Override.SelectTypeCell = SelectType.[Single]
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.[Single]

            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            UltraGridModule.iBSuGrid_InitializeFilterRow(lgrdSource)

            'Mit Schlüssel die verschiedenen Spalten konfigurieren
            lbandGrid.SortedColumns.Add("QUELL_ME", False)
            lbandGrid.ScrollTipField = "QUELL_ME"

            Dim lEnumSpalten As ColumnEnumerator = lbandGrid.Columns.GetEnumerator
            Dim lColumn As UltraGridColumn
            While lEnumSpalten.MoveNext
                lColumn = DirectCast(lEnumSpalten.Current, UltraGridColumn)
                lColumn.CellActivation = Activation.Disabled
                Select Case lColumn.Key.ToLower
                    Case "ein"
                        lColumn.Header.Caption = ""
                        lColumn.Width = 40
                        lColumn.CellAppearance.TextHAlign = HAlign.Center
                        lColumn.Header.Appearance.TextHAlign = HAlign.Center
                    Case "quell_me"
                        lColumn.Header.Caption = ""
                        lColumn.Width = 70
                        lColumn.CellAppearance.TextHAlign = HAlign.Center
                        lColumn.Header.Appearance.TextHAlign = HAlign.Center
                        lColumn.Header.ToolTipText = "Mengeneinheit 1"
                    Case "ent"
                        lColumn.Header.Caption = ""
                        lColumn.Width = 40
                        lColumn.CellAppearance.TextHAlign = HAlign.Center
                        lColumn.Header.Appearance.TextHAlign = HAlign.Center
                    Case "faktor"
                        lColumn.Header.Caption = ""
                        lColumn.Width = 150
                        lColumn.CellAppearance.TextHAlign = HAlign.Right
                        lColumn.Header.Appearance.TextHAlign = HAlign.Right
                        lColumn.Header.ToolTipText = "Faktor"
                        ' Six decimals, matching the six places kRound keeps for reciprocals; a
                        ' factor of 0.125 shows as 0.125000, with separators per culture.
                        lColumn.Format = "N6"
                    Case "ziel_me"
                        lColumn.Header.Caption = ""
                        lColumn.Width = 70
                        lColumn.CellAppearance.TextHAlign = HAlign.Center
                        lColumn.Header.Appearance.TextHAlign = HAlign.Center
                        lColumn.Header.ToolTipText = "Mengeneinheit 2"
                    Case Else
                        lColumn.Hidden = True
                        lColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.[True]
                End Select
            End While

            ' The visible order is FAKTOR, QUELL_ME, ENT, EIN, ZIEL_ME. For example, a row with
            ' factor 8, source unit A and target unit B reads 8.000000 A entspr. 1 B.
            Dim ltabPLoeschKZ As Integer = 0
            lbandGrid.Columns("FAKTOR").Header.VisiblePosition = ltabPLoeschKZ : ltabPLoeschKZ += 1
            lbandGrid.Columns("QUELL_ME").Header.VisiblePosition = ltabPLoeschKZ : ltabPLoeschKZ += 1
            lbandGrid.Columns("ENT").Header.VisiblePosition = ltabPLoeschKZ : ltabPLoeschKZ += 1
            lbandGrid.Columns("EIN").Header.VisiblePosition = ltabPLoeschKZ : ltabPLoeschKZ += 1
            lbandGrid.Columns("ZIEL_ME").Header.VisiblePosition = ltabPLoeschKZ : ltabPLoeschKZ += 1

            ' Every target unit already in the list is flagged in the target combo, next to the
            ' form's own unit. This runs whenever the grid lays out a newly bound source, so after
            ' each Lade_HIGLMEZO.
            For Each uUmkehrsatzInDB As UltraWinGrid.UltraGridRow In udgAnzeige.Rows
                deaktiviere_in_ZIEL_ME(GLModule.iBSStr(uUmkehrsatzInDB.Cells("ZIEL_ME").Value))
            Next

            iBSTranslate.iBSTranslateGrid(lgrdSource)
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the list for uteME, using the search line as optional filters, recreates table
    ''' HIGLMEZO and rebinds udgAnzeige. An empty target combo or a zero factor leaves that filter
    ''' out. For example, target B with factor 0 yields WHERE FIRMA = 0 AND QUELL_ME = ? and ZIEL_ME
    ''' = ?.
    ''' </summary>
    Private Sub Lade_HIGLMEZO()
        Try
            Dim cmdDBIBS As New Odbc.OdbcCommand
            Dim sCommand As String = dvHIGLMEZO_Select

            cmdDBIBS.Connection = cnnPGMDBIBS
            cmdDBIBS.Parameters.Clear()

            ' ODBC binds ? markers by position, so parameters are added in the same order as their
            ' markers; the names given here play no part in binding.
            sCommand += " WHERE FIRMA = 0 AND QUELL_ME = ? "
            cmdDBIBS.Parameters.Add(":QUELL_ME", Odbc.OdbcType.Char).Value = GLModule.iBSStr(uteME.Value).Trim

            If GLModule.iBSStr(ucboZIEL_ME_Text.Value).Trim <> "" Then
                sCommand += " and ZIEL_ME = ? "
                cmdDBIBS.Parameters.Add(":ZIEL_ME", Odbc.OdbcType.Char).Value = GLModule.iBSStr(ucboZIEL_ME_Text.Value).Trim
            End If

            If GLModule.iBSDbl(uneFAKTOR.Value) <> 0 Then
                sCommand += " and FAKTOR = ?"
                cmdDBIBS.Parameters.Add(":FAKTOR", Odbc.OdbcType.Decimal).Value = GLModule.iBSDec(uneFAKTOR.Value)
            End If

            cmdDBIBS.CommandText = sCommand
            cmdDBIBS.CommandType = CommandType.Text
            ' Replacing SelectCommand leaves the write commands built in INIT in place.
            daGLMEZO.SelectCommand = cmdDBIBS

            ' The old list table is removed so that Fill builds a fresh one instead of merging new
            ' rows into the previous result.
            If dsPGM.Tables.Contains("HIGLMEZO") Then dsPGM.Tables.Remove("HIGLMEZO")
            daGLMEZO.Fill(dsPGM, "HIGLMEZO")
            ' The display columns are added after Fill, so the query never has to supply them.
            ' Because the table is new every time, they have to be added again on each load.
            dsPGM.Tables("HIGLMEZO").Columns.Add("EIN", GetType(String))
            dsPGM.Tables("HIGLMEZO").Columns.Add("ENT", GetType(String))
            dvHIGLMEZO = New DataView(dsPGM.Tables("HIGLMEZO"))

            dvHIGLMEZO.Sort = dvHIGLMEZO_Sort
            udgAnzeige.DataSource = dvHIGLMEZO
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Clears any row filter on the list, enables Delete only when the list has rows, and writes a
    ''' status line comparing the rows shown with the table total. The total counts every GLMEZO
    ''' row, with no FIRMA or unit condition. For example, 3 shown of 10 gives "3 Sätze von 10
    ''' Sätzen angezeigt", and 1 of 1 gives "1 Satz von 1 Satz angezeigt".
    ''' </summary>
    Private Sub mache_Statistik()
        Try
            Dim Ungleich_Eins As String
            Dim Ungleich_Eins_Satz As String

            dvHIGLMEZO.Sort = dvHIGLMEZO_Sort
            dvHIGLMEZO.RowFilter = ""

            If dvHIGLMEZO.Count = 0 Then
                tsbLoeschen.Enabled = False
            Else
                tsbLoeschen.Enabled = True
            End If

            Dim cmdDBIBS As New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnPGMDBIBS
            Dim sCommand As String = "SELECT COUNT(*) FROM GLMEZO "
            cmdDBIBS.CommandText = sCommand
            cmdDBIBS.CommandType = CommandType.Text

            Try
                ' A failing count query is not reported; the total then shows as 0.
                _anzDBSaetze = CInt(cmdDBIBS.ExecuteScalar)
            Catch ex As Exception
                _anzDBSaetze = 0
            End Try

            If _anzDBSaetze = 1 Then
                Ungleich_Eins = "Satz"
            Else
                Ungleich_Eins = "Sätzen"
            End If

            If dvHIGLMEZO.Count = 1 Then
                Ungleich_Eins_Satz = "Satz"
            Else
                Ungleich_Eins_Satz = "Sätze"
            End If

            iBS_SetStatusText(dvHIGLMEZO.Count.ToString + " " + Ungleich_Eins_Satz + " von " + CStr(_anzDBSaetze) + " " + Ungleich_Eins + " angezeigt ")

        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the pair for QUELL_ME and ZIEL_ME into table GLMEZO and both input lines. The outer
    ''' call (Umkehrsatz False) replaces the table with the forward row. If exactly one row is
    ''' found, it fills the upper line and calls itself with the units swapped and Umkehrsatz True.
    ''' That nested call fills without clearing, so a stored reverse row lands at index 1. Any other
    ''' forward count clears both lines. ue_rcode is only ever set to 0.
    ''' </summary>
    Private Sub Lese_GLMEZO(ue_QUELL_ME As String, ue_ZIEL_ME As String, ByRef ue_rcode As Integer, Optional Umkehrsatz As Boolean = False)
        Try
            ' The label marks a reverse row that does not exist yet. Each load hides it first, and
            ' only the missing-reverse case shows it again, which tells Schreibe_GLMEZO to insert
            ' that row rather than update it.
            ulblUmkehrsatzNeu.Visible = False

            Dim cmdDBIBS As New Odbc.OdbcCommand()

            ue_rcode = 0

            cmdDBIBS.Connection = cnnPGMDBIBS
            cmdDBIBS.Parameters.Clear()

            Dim sCommand As String = "SELECT * FROM GLMEZO WHERE FIRMA = 0"

            sCommand += " AND QUELL_ME = ? "
            sCommand += " AND ZIEL_ME = ? "
            cmdDBIBS.CommandText = sCommand
            cmdDBIBS.CommandType = CommandType.Text

            cmdDBIBS.Parameters.Add(":QUELL_ME", Odbc.OdbcType.Char).Value = ue_QUELL_ME
            cmdDBIBS.Parameters.Add(":ZIEL_ME", Odbc.OdbcType.Char).Value = ue_ZIEL_ME

            daGLMEZO.SelectCommand = cmdDBIBS

            If Not Umkehrsatz Then
                If dsPGM.Tables.Contains("GLMEZO") Then dsPGM.Tables.Remove("GLMEZO")
            End If
            daGLMEZO.Fill(dsPGM, "GLMEZO")
            dvGLMEZO = New DataView(dsPGM.Tables("GLMEZO"))

            ' Suppresses the value-changed handlers while fields are filled, so a load neither
            ' recomputes the reverse factor nor switches to level 2.
            KeineEvents = True

            If (dsPGM.Tables("GLMEZO").Rows.Count = 1 And Not Umkehrsatz) Then
                Dim ldrGLMEZO As DataRow
                ldrGLMEZO = dsPGM.Tables("GLMEZO").Rows(0)

                uteZIEL_ME.Value = GLModule.iBSStr(ldrGLMEZO("ZIEL_ME"))
                ucboZIEL_ME_Text.Value = GLModule.iBSStr(ldrGLMEZO("ZIEL_ME"))

                uneFAKTOR.Value = GLModule.iBSDbl(ldrGLMEZO("FAKTOR"))

                ' The nested call clears KeineEvents when it finishes, so the assignment after it
                ' runs with the handlers active.
                Lese_GLMEZO(GLModule.iBSStr(ldrGLMEZO("ZIEL_ME")), GLModule.iBSStr(ldrGLMEZO("QUELL_ME")), ue_rcode, True)

                uteQuell_ME.Value = uteME.Value
            ElseIf (dsPGM.Tables("GLMEZO").Rows.Count = 2 And Umkehrsatz) Then
                Dim ldrGLMEZO As DataRow = dsPGM.Tables("GLMEZO").Rows(1)

                ute_uZIEL_ME.Value = GLModule.iBSStr(ldrGLMEZO("QUELL_ME"))
                ucbo_uZIEL_ME_Text.Value = GLModule.iBSStr(ldrGLMEZO("QUELL_ME"))

                une_uFAKTOR.Value = GLModule.iBSDbl(ldrGLMEZO("FAKTOR"))

                ute_uQuell_ME.Value = uteME.Value
            ElseIf (dsPGM.Tables("GLMEZO").Rows.Count = 1 And Umkehrsatz) Then
                Dim ldrGLMEZO As DataRow = dsPGM.Tables("GLMEZO").Rows(0)

                ute_uZIEL_ME.Value = GLModule.iBSStr(ldrGLMEZO("ZIEL_ME"))
                ucbo_uZIEL_ME_Text.Value = GLModule.iBSStr(ldrGLMEZO("ZIEL_ME"))

                If GLModule.iBSDbl(ldrGLMEZO("FAKTOR")) <> 0 Then
                    une_uFAKTOR.Value = GLModule.kRound(1 / GLModule.iBSDbl(ldrGLMEZO("FAKTOR")), 6)
                Else
                    une_uFAKTOR.Value = DBNull.Value
                End If

                ulblUmkehrsatzNeu.Visible = True

                ute_uQuell_ME.Value = uteME.Value
            Else
                ' Without a unique forward row, the outer call clears both lines and the nested
                ' call clears only the lower one. Both source-unit fields are cleared, which
                ' udgAnzeige_AfterRowActivate tests.
                If Not Umkehrsatz Then
                    ucboZIEL_ME_Text.Value = DBNull.Value
                    uteZIEL_ME.Value = DBNull.Value
                    uneFAKTOR.Value = DBNull.Value
                    ucbo_uZIEL_ME_Text.Value = DBNull.Value
                    ute_uZIEL_ME.Value = DBNull.Value
                    une_uFAKTOR.Value = DBNull.Value
                Else
                    ucbo_uZIEL_ME_Text.Value = DBNull.Value
                    ute_uZIEL_ME.Value = DBNull.Value
                    une_uFAKTOR.Value = DBNull.Value
                End If
                uteQuell_ME.Value = DBNull.Value
                ute_uQuell_ME.Value = DBNull.Value
            End If

            KeineEvents = False
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the forward rule from the upper input line and the reverse rule from the lower one,
    ''' then sends both in one Update under transPGM. Only iBSVariante 2 (new) and 3 (change) write;
    ''' any other value returns with ue_rcode untouched. ue_rcode becomes -999 on a duplicate and -1
    ''' on any other error.
    ''' </summary>
    Private Sub Schreibe_GLMEZO(ByRef ue_rcode As Integer)
        Try

            '********************** Schreibe DB GLMEZO #01 ********************************************************
            Dim dvrGLMEZO As DataRowView

            ' A new pair starts from an empty table. Rows.Clear removes rows without marking them
            ' deleted, so the following Update sends only the two inserts. The new rows take view
            ' indexes 0 and 1, which btnSpeichern_Click reads back.
            If iBSVariante = 2 Then

                daGLMEZO.InsertCommand.Transaction = transPGM
                dvGLMEZO.Table.Rows.Clear()
                dvrGLMEZO = dvGLMEZO.AddNew
                dvrGLMEZO("FIRMA") = 0
                dvrGLMEZO("QUELL_ME") = GLModule.iBSStr(uteQuell_ME.Value)
                dvrGLMEZO("ZIEL_ME") = GLModule.iBSStr(uteZIEL_ME.Value)

            ElseIf iBSVariante = 3 Then

                ' A change edits view row 0, the forward row that Lese_GLMEZO left there.
                daGLMEZO.UpdateCommand.Transaction = transPGM
                dvrGLMEZO = dvGLMEZO(0)
                dvrGLMEZO.BeginEdit()
            Else
                Exit Sub
            End If

            ' The forward factor is written as entered, with no upper bound.
            dvrGLMEZO("FAKTOR") = GLModule.iBSDbl(uneFAKTOR.Value)

            If iBSVariante = 2 Then
                dvrGLMEZO("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                dvrGLMEZO("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                dvrGLMEZO("DAT_ANL") = GLModule.ZeitMarke
                dvrGLMEZO("DAT_AEND") = GLModule.ZeitMarke
            ElseIf iBSVariante = 3 Then
                dvrGLMEZO("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                dvrGLMEZO("DAT_AEND") = GLModule.ZeitMarke
            End If

            dvrGLMEZO.EndEdit()

            ' The reverse row is inserted for a new pair, and also when Lese_GLMEZO found no
            ' stored reverse row; otherwise row 1, the loaded reverse row, is updated. Its keys
            ' are the lower line's units swapped: QUELL_ME comes from ute_uZIEL_ME and ZIEL_ME
            ' from ute_uQuell_ME.
            If iBSVariante = 2 OrElse ulblUmkehrsatzNeu.Visible Then

                daGLMEZO.InsertCommand.Transaction = transPGM
                dvrGLMEZO = dvGLMEZO.AddNew
                dvrGLMEZO("FIRMA") = 0
                dvrGLMEZO("QUELL_ME") = GLModule.iBSStr(ute_uZIEL_ME.Value)
                dvrGLMEZO("ZIEL_ME") = GLModule.iBSStr(ute_uQuell_ME.Value)

            Else
                daGLMEZO.UpdateCommand.Transaction = transPGM
                dvrGLMEZO = dvGLMEZO(1)
                dvrGLMEZO.BeginEdit()
            End If

            If (GLModule.iBSDbl(une_uFAKTOR.Value) > maxFaktor) Then
                dvrGLMEZO("FAKTOR") = maxFaktor
            Else
                dvrGLMEZO("FAKTOR") = GLModule.iBSDbl(une_uFAKTOR.Value)
            End If

            If iBSVariante = 2 OrElse ulblUmkehrsatzNeu.Visible Then
                dvrGLMEZO("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                dvrGLMEZO("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                dvrGLMEZO("DAT_ANL") = GLModule.ZeitMarke
                dvrGLMEZO("DAT_AEND") = GLModule.ZeitMarke
            Else
                dvrGLMEZO("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                dvrGLMEZO("DAT_AEND") = GLModule.ZeitMarke
            End If

            dvrGLMEZO.EndEdit()

            Dim boFertig As Boolean = True
            Do
                Try
                    ' A single Update sends the pending insert or update of both rows, inside the
                    ' transaction set on the commands above.
                    daGLMEZO.Update(dsPGM, "GLMEZO")
                Catch ODBCEx As Odbc.OdbcException
                    ' Native error 1 is treated as the record already existing and returns -999.
                    ' btnSpeichern_Click answers that by rolling back and keeping the form in edit
                    ' mode. Any other ODBC error returns -1.
                    If ODBCEx.Errors(0).NativeError = 1 Then
                        ue_rcode = -999
                        MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                        uneFAKTOR.Focus()
                    Else
                        ue_rcode = -1
                        MessageBox.Show("Fehler beim Speichern des Satzes [" _
                                        + ODBCEx.Message.ToString + "]", Me.Text, MessageBoxButtons.OK)
                    End If
                End Try
            Loop Until boFertig = True
        Catch ex As Exception
            ue_rcode = -1
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Acts by level. At level 1 it closes the form. At level 2 (cancel edit) and level 99 (leave
    ''' search) it returns to level 1 and reloads the active list row, or clears the input lines
    ''' when no row is active, which discards unsaved input. Leaving level 99 does not rerun the
    ''' search, so the list keeps its previous content.
    ''' </summary>
    Private Sub btnEnde_Click(sender As Object, e As System.EventArgs) Handles btnEnde.Click
        Try
            Dim Aktuelle_Zeile As UltraWinGrid.UltraGridRow = Nothing

            If Not udgAnzeige.ActiveRow Is Nothing Then
                Aktuelle_Zeile = udgAnzeige.ActiveRow
            End If
            If iBSEbene = 1 Then
                Me.Close()
            ElseIf iBSEbene = 2 Then
                iBSEbene = 1
                Ebene()
                If Not Aktuelle_Zeile Is Nothing Then
                    Dim ue_QUELL_ME As String = GLModule.iBSStr(Aktuelle_Zeile.Cells("QUELL_ME").Value)
                    Dim ue_ZIEL_ME As String = GLModule.iBSStr(Aktuelle_Zeile.Cells("ZIEL_ME").Value)

                    Dim ue_rcode As Integer = 0

                    Lese_GLMEZO(ue_QUELL_ME, ue_ZIEL_ME, ue_rcode)
                Else
                    Dim ue_QUELL_ME As String = ""
                    Dim ue_ZIEL_ME As String = ""

                    Dim ue_rcode As Integer = 0

                    Lese_GLMEZO(ue_QUELL_ME, ue_ZIEL_ME, ue_rcode)
                End If
                mache_Statistik()
                uneFAKTOR.Focus()
            ElseIf iBSEbene = 99 Then
                iBSEbene = 1
                Ebene()
                If Not Aktuelle_Zeile Is Nothing Then
                    Dim ue_QUELL_ME As String = GLModule.iBSStr(Aktuelle_Zeile.Cells("QUELL_ME").Value)
                    Dim ue_ZIEL_ME As String = GLModule.iBSStr(Aktuelle_Zeile.Cells("ZIEL_ME").Value)

                    Dim ue_rcode As Integer = 0

                    Lese_GLMEZO(ue_QUELL_ME, ue_ZIEL_ME, ue_rcode)
                Else
                    Dim ue_QUELL_ME As String = ""
                    Dim ue_ZIEL_ME As String = ""

                    Dim ue_rcode As Integer = 0

                    Lese_GLMEZO(ue_QUELL_ME, ue_ZIEL_ME, ue_rcode)
                End If
                mache_Statistik()
                uneFAKTOR.Focus()
            End If
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As System.EventArgs) Handles tsbHardCopy.Click
        GLModule.HardCopy(Me)
    End Sub

    ''' <summary>
    ''' The toolbar and menu handlers below only forward to the matching button, so each action runs
    ''' through one implementation.
    ''' </summary>
    Private Sub tsbEnde_Click(sender As Object, e As System.EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsmiDateiBeenden_Click(sender As Object, e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbNeu_Click(sender As Object, e As System.EventArgs) Handles tsbNeu.Click
        btnNeu.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbEnde.MouseEnter
        ' The tooltip follows the button caption, which Ebene switches between Ende and Abbruch.
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub

    Private Sub tsbSpeichern_Click(sender As Object, e As System.EventArgs) Handles tsbSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsbSpeichern_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        ' Shows Speichern or Suchen, as Ebene set the caption.
        tsbSpeichern.ToolTipText = btnSpeichern.Text
    End Sub

    Private Sub btnNeu_Click(sender As Object, e As System.EventArgs) Handles btnNeu.Click
        Try
            ' The variant is set before the fields are cleared and before Ebene runs. Ebene keeps
            ' a nonzero variant at level 2, and with variant 2 it unlocks the target combo for the
            ' new key. Clearing the combos can already fire their change handlers, which read the
            ' variant too.
            iBSVariante = 2
            Eingabezeilen_leeren()
            iBSEbene = 2
            Ebene()
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Checks only the upper line: the factor must not be 0 and a target unit must be chosen. On
    ''' failure it shows the message, selects the offending field and returns False.
    ''' </summary>
    Private Function pruefen() As Boolean
        Try
            If GLModule.iBSDbl(uneFAKTOR.Value) = 0 Then
                MessageBox.Show("Faktor darf nicht 0 sein !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                uneFAKTOR.Select()
                Return False
            Else
                If GLModule.iBSStr(ucboZIEL_ME_Text.Value).Trim = "" Then
                    MessageBox.Show("Ziel Mengeneinheit darf nicht leer  sein !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ucboZIEL_ME_Text.Select()
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Function

    ''' <summary>
    ''' At level 2 it saves the pair and mirrors the result into the list; at level 99 it runs the
    ''' search. Saving validates the input and, for a new pair, first asks the database whether the
    ''' key exists. It then runs Schreibe_GLMEZO in a transaction that is committed only when the
    ''' return code is 0.
    ''' </summary>
    Private Sub btnSpeichern_Click(sender As Object, e As System.EventArgs) Handles btnSpeichern.Click
        Try
            Dim dvrHIGLMEZO As DataRowView = Nothing
            Dim ie_rcode As Integer = 0
            Dim ie_ZeileHI As Integer = 0

            If iBSEbene = 2 Then
                If iBSVariante = 2 Or iBSVariante = 3 Then
                    If Not pruefen() Then Exit Sub
                    ie_rcode = -1
                    If iBSVariante = 2 Then
                        Dim cmdDBIBS As New Odbc.OdbcCommand
                        cmdDBIBS.Connection = cnnPGMDBIBS
                        Dim sCommand As String = "SELECT COUNT(*) FROM GLMEZO WHERE FIRMA = 0"
                        sCommand += " AND QUELL_ME = ? AND ZIEL_ME = ?  "
                        cmdDBIBS.Parameters.Add(":QUELL_ME", Odbc.OdbcType.VarChar).Value = GLModule.iBSStr(uteQuell_ME.Value)
                        cmdDBIBS.Parameters.Add(":ZIEL_ME", Odbc.OdbcType.VarChar).Value = GLModule.iBSStr(uteZIEL_ME.Value)
                        cmdDBIBS.CommandText = sCommand
                        cmdDBIBS.CommandType = CommandType.Text
                        ' If the count query itself fails, the error is ignored and saving goes
                        ' ahead. A duplicate can then still come back from Schreibe_GLMEZO as
                        ' -999.
                        Try
                            Dim ie_Anzahl As Integer = cmdDBIBS.ExecuteScalar
                            If ie_Anzahl > 0 Then
                                MessageBox.Show("Satz für ID ist bereits vorhanden !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                uneFAKTOR.Focus()
                                Exit Sub
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                    ' The transaction begins only after all checks, so an early Exit Sub leaves
                    ' none open.
                    transPGM = cnnPGMDBIBS.BeginTransaction
                    ie_rcode = 0
                    Schreibe_GLMEZO(ie_rcode)
                    If ie_rcode = 0 Then
                        transPGM.Commit()
                    Else
                        transPGM.Rollback()
                        ' On a duplicate the form stays at level 2 with the target combo selected,
                        ' so the key can be corrected.
                        If ie_rcode = -999 Then
                            ucboZIEL_ME_Text.Select()
                            Exit Sub
                        End If
                    End If
                    ' The list table is never written to the database. Instead it is updated by
                    ' hand from the saved forward row (dvGLMEZO row 0), so the list matches
                    ' without a reload. A new pair appends a row; a change finds the list row
                    ' whose trimmed units match.
                    If ie_rcode = 0 Then
                        If iBSVariante = 2 Then
                            dvrHIGLMEZO = dvHIGLMEZO.AddNew
                            dvrHIGLMEZO("FIRMA") = 0
                            dvrHIGLMEZO("QUELL_ME") = dvGLMEZO(0)("QUELL_ME")
                            dvrHIGLMEZO("ZIEL_ME") = dvGLMEZO(0)("ZIEL_ME")
                            dvrHIGLMEZO("FAKTOR") = dvGLMEZO(0)("FAKTOR")
                            dvrHIGLMEZO("EIN") = "1!"
                            dvrHIGLMEZO("ENT") = "entspr."
                        ElseIf iBSVariante = 3 Then
                            For ie_ZeileHI = 0 To dvHIGLMEZO.Count - 1
                                If GLModule.iBSStr(dvHIGLMEZO(ie_ZeileHI)("QUELL_ME")).Trim = GLModule.iBSStr(dvGLMEZO(0)("QUELL_ME")).Trim _
                                        AndAlso GLModule.iBSStr(dvHIGLMEZO(ie_ZeileHI)("ZIEL_ME")).Trim = GLModule.iBSStr(dvGLMEZO(0)("ZIEL_ME")).Trim Then
                                    dvrHIGLMEZO = dvHIGLMEZO(ie_ZeileHI)
                                    dvrHIGLMEZO.BeginEdit()
                                    Exit For
                                End If
                            Next
                        End If
                        dvrHIGLMEZO("FAKTOR") = GLModule.iBSDbl(dvGLMEZO(0)("FAKTOR"))
                        dvrHIGLMEZO("USER_ANL") = dvGLMEZO(0)("USER_ANL")
                        dvrHIGLMEZO("USER_AEND") = dvGLMEZO(0)("USER_AEND")
                        dvrHIGLMEZO("DAT_ANL") = dvGLMEZO(0)("DAT_ANL")
                        dvrHIGLMEZO("DAT_AEND") = dvGLMEZO(0)("DAT_AEND")

                        dvrHIGLMEZO.EndEdit()

                        ' For a new pair, its target unit is flagged INAKTIV. The loop leaves
                        ' ie_ZeileHI at the grid index of the new row, or at the row count if none
                        ' matches. A change keeps the active row's index.
                        If iBSVariante = 2 Then
                            deaktiviere_in_ZIEL_ME(GLModule.iBSStr(dvGLMEZO(0)("ZIEL_ME")))
                            For ie_ZeileHI = 0 To dvHIGLMEZO.Count - 1
                                If GLModule.iBSStr(udgAnzeige.Rows(ie_ZeileHI).Cells("QUELL_ME").Value) = GLModule.iBSStr(dvGLMEZO(0)("QUELL_ME")) _
                                        AndAlso udgAnzeige.Rows(ie_ZeileHI).Cells("ZIEL_ME").Value.ToString = GLModule.iBSStr(dvGLMEZO(0)("ZIEL_ME")) Then
                                    Exit For
                                End If
                            Next
                        ElseIf iBSVariante = 3 Then
                            ie_ZeileHI = udgAnzeige.ActiveRow.Index
                        End If
                    Else
                        MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
                    End If
                Else
                    MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
                End If

                ' The selection is cleared and the row activated while iBSEbene is still 2, so
                ' udgAnzeige_AfterRowActivate returns early. The explicit Lese_GLMEZO below
                ' therefore reloads the pair, including the reverse row this save wrote.
                For I As Integer = udgAnzeige.Selected.Rows.Count - 1 To 0 Step -1
                    udgAnzeige.Selected.Rows(I).Selected = False
                Next
                udgAnzeige.Rows(ie_ZeileHI).Activated = True

                If iBSVariante = 3 OrElse iBSVariante = 2 Then
                    Dim ue_QUELL_ME As String = GLModule.iBSStr(dvGLMEZO(0)("QUELL_ME"))
                    Dim ue_ZIEL_ME As String = GLModule.iBSStr(dvGLMEZO(0)("ZIEL_ME"))

                    Dim ue_rcode As Integer = 0
                    Lese_GLMEZO(ue_QUELL_ME, ue_ZIEL_ME, ue_rcode)
                End If
                iBSEbene = 1
                Ebene()
                mache_Statistik()
            ElseIf iBSEbene = 99 Then
                ' GLMEZO_Load also takes this level-99 branch at start-up.
                Lade_HIGLMEZO()
                iBSEbene = 1
                Ebene()
                mache_Statistik()
            End If
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    Private Sub umeFAKTOR_Enter(sender As Object, e As System.EventArgs) Handles uneFAKTOR.Enter
        Try
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Leaving either input field clears letztesFeld, so the next Enter in ProcessCmdKey becomes
    ''' Tab.
    ''' </summary>
    Private Sub EingabeFelder_Leave(sender As Object, e As System.EventArgs) Handles uneFAKTOR.Leave, ucboZIEL_ME_Text.Leave
        Try
            letztesFeld = False
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Editing the factor or the upper target unit recomputes the lower factor and switches the
    ''' form to level 2; during loads, KeineEvents stops both. For example, entering 8 sets the
    ''' reverse factor to 0.125, while 0 or an empty field clears it.
    ''' </summary>
    Private Sub EingabeFelder_TextChanged(sender As Object, e As System.EventArgs) _
        Handles uneFAKTOR.ValueChanged, ucboZIEL_ME_Text.TextChanged

        Try
            If KeineEvents Then
                ' ist der Event über eine Maniplualtion einer Spalte ausgelöst worden
                Exit Sub
            End If

            ' Only the factor field triggers the reciprocal; a change of target unit goes straight
            ' to the level check.
            If TypeOf (sender) Is iBSuNumericEditor Then
                Dim lUmeLösche As iBSuNumericEditor = CType(sender, iBSuNumericEditor)
                If lUmeLösche.Name.ToUpper = "uneFAKTOR".ToUpper Then
                    If GLModule.iBSDbl(lUmeLösche.Value) <> 0 Then
                        une_uFAKTOR.Value = GLModule.kRound(1 / GLModule.iBSDbl(lUmeLösche.Value), 6)
                    Else
                        une_uFAKTOR.Value = DBNull.Value
                    End If
                End If
            End If

            ' From level 1 this starts editing, and Ebene then turns variant 0 into 3. Level 99 is
            ' not below 2 and stays unchanged, so typing search criteria does not start an edit.
            If iBSEbene < 2 Then
                iBSEbene = 2
                Ebene()
            End If
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, with No as the default, then deletes the pair loaded in dvGLMEZO: the
    ''' forward row and, when stored, the reverse row. On success the matching list row is removed
    ''' and its target unit loses its INAKTIV flag. A neighbouring row is then activated so the
    ''' input lines show it.
    ''' </summary>
    Private Sub tsbLoeschen_Click(sender As Object, e As System.EventArgs) Handles tsbLoeschen.Click

        Try
            Dim Aktuelle_Zeile As UltraWinGrid.UltraGridRow
            Dim ie_ZeileHI As Integer

            If udgAnzeige.ActiveRow Is Nothing Then
                Exit Sub
            Else
                Aktuelle_Zeile = udgAnzeige.ActiveRow
                ie_ZeileHI = udgAnzeige.ActiveRow.Index
            End If

            If MessageBox.Show("Sollen die angezeigten Zuordnungen wirklich gelöscht werden ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                ie_ZeileHI = Aktuelle_Zeile.Index

                daGLMEZO.DeleteCommand.Transaction = transPGM
                ' Rows are deleted from the end, because a deleted row leaves the view and the
                ' indexes after it shift.
                For I As Integer = dvGLMEZO.Count - 1 To 0 Step -1
                    dvGLMEZO(I).Delete()
                Next
                Try
                    daGLMEZO.Update(dsPGM, "GLMEZO")

                    For I As Integer = 0 To dvHIGLMEZO.Count - 1
                        If GLModule.iBSStr(dvHIGLMEZO(I)("QUELL_ME")) = GLModule.iBSStr(Aktuelle_Zeile.Cells("QUELL_ME").Value) _
                                AndAlso GLModule.iBSStr(dvHIGLMEZO(I)("ZIEL_ME")) = GLModule.iBSStr(Aktuelle_Zeile.Cells("ZIEL_ME").Value) Then
                            reaktiviere_in_ZIEL_ME(GLModule.iBSStr(Aktuelle_Zeile.Cells("ZIEL_ME").Value))
                            dvHIGLMEZO(I).Delete()
                            Exit For
                        End If
                    Next
                Catch ODBCEx As Odbc.OdbcException
                    MessageBox.Show("Satz kann nicht gelöscht werden [" _
                                    + ODBCEx.Message.ToString + "]", Me.Text, MessageBoxButtons.OK)
                Catch ex As Exception
                    MessageBox.Show("Satz kann nicht gelöscht werden [" _
                                    + ex.Message.ToString + "]", Me.Text, MessageBoxButtons.OK)
                End Try
            Else
                ' On No, the index points one past the active row, so the next row is activated
                ' instead.
                ie_ZeileHI = Aktuelle_Zeile.Index + 1
            End If
            ' Level 1 is set before activating so that udgAnzeige_AfterRowActivate loads the
            ' activated row into the input lines.
            iBSEbene = 1
            Ebene()

            ' Traced with 5 rows: deleting index 4 leaves 4 rows, the index equals the count, and
            ' row 3 is activated. Deleting index 2 activates index 2, the former row 3. Deleting
            ' index 0 with rows left activates index 0. An empty list clears the input lines
            ' through Lese_GLMEZO with empty keys.
            If ie_ZeileHI > 0 And udgAnzeige.Rows.Count = ie_ZeileHI Then
                udgAnzeige.Rows(ie_ZeileHI - 1).Activated = True
            ElseIf ie_ZeileHI > 0 Then
                udgAnzeige.Rows(ie_ZeileHI).Activated = True
            ElseIf ie_ZeileHI = 0 And dvHIGLMEZO.Count > 0 Then
                udgAnzeige.Rows(ie_ZeileHI).Activated = True
            Else
                Dim ue_QUELL_ME As String = ""
                Dim ue_ZIEL_ME As String = ""

                Dim ue_rcode As Integer = 0
                Lese_GLMEZO(ue_QUELL_ME, ue_ZIEL_ME, ue_rcode)
            End If

            mache_Statistik()
            uneFAKTOR.Focus()
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiFZHilfe_Click(sender As Object, e As System.EventArgs) Handles tsmiFZHilfe.Click
        ' F1 is sent as a key so that help opens through ProcessDialogKey.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub tsmiLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub

    Private Sub tsmiDateiNeuerSatz_Click(sender As Object, e As EventArgs) Handles tsmiMaskeNeuerSatz.Click
        btnNeu.PerformClick()
    End Sub

    Private Sub tsmiMaskeSpeichern_Click(sender As Object, e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsmiMaskeLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub

    ''' <summary>
    ''' Clears both input lines and preloads both source units with uteME; the target and factor
    ''' fields are left empty.
    ''' </summary>
    Private Sub Eingabezeilen_leeren()
        Try
            ucboZIEL_ME_Text.Value = ""
            ucbo_uZIEL_ME_Text.Value = ""
            uteZIEL_ME.Text = ""
            ute_uZIEL_ME.Text = ""
            uneFAKTOR.Value = DBNull.Value
            une_uFAKTOR.Value = DBNull.Value
            uteQuell_ME.Value = uteME.Value
            ute_uQuell_ME.Value = uteME.Value
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' While browsing, activating a list row loads its pair. Both branches then call Ebene at level
    ''' 1, which resets iBSVariante to 0, so a later field edit reaches level 2 as variant 3.
    ''' </summary>
    Private Sub udgAnzeige_AfterRowActivate(sender As Object, e As System.EventArgs) Handles udgAnzeige.AfterRowActivate
        Try
            If iBSEbene > 1 Then
                Exit Sub
            End If
            If udgAnzeige.ActiveRow Is Nothing Then
                Exit Sub
            End If
            Dim Aktuelle_Zeile As UltraWinGrid.UltraGridRow = udgAnzeige.ActiveRow
            Dim ue_QUELL_ME As String = GLModule.iBSStr(Aktuelle_Zeile.Cells("QUELL_ME").Value)
            Dim ue_ZIEL_ME As String = GLModule.iBSStr(Aktuelle_Zeile.Cells("ZIEL_ME").Value)
            Dim ue_rcode As Integer = 0

            Lese_GLMEZO(ue_QUELL_ME, ue_ZIEL_ME, ue_rcode)
            Select Case GLModule.iBSStr(uteQuell_ME.Value).Trim
                Case ""

                    iBSEbene = 1
                    iBSVariante = 2
                Case Else

                    iBSEbene = 1
                    iBSVariante = 3

            End Select
            Ebene()
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Shared by both target combos. Only BEZ and TEXT stay visible, each set to width 1 and then
    ''' auto-sized to its visible rows, and the headers are hidden.
    ''' </summary>
    Private Sub ucbo_ME_Text_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboZIEL_ME_Text.InitializeLayout, ucbo_uZIEL_ME_Text.InitializeLayout
        Try
            Dim lucbo_ME_TextAct As iBSuCombo = DirectCast(sender, iBSuCombo)
            Dim lband_ME_TextAct As UltraGridBand = lucbo_ME_TextAct.DisplayLayout.Bands(0)

            e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn

            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

            lband_ME_TextAct.ColHeadersVisible = False
            lband_ME_TextAct.HeaderVisible = False

            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            Dim lEnumSpalten As ColumnEnumerator = lband_ME_TextAct.Columns.GetEnumerator
            Dim lColumn As UltraGridColumn
            While lEnumSpalten.MoveNext
                lColumn = CType(lEnumSpalten.Current, UltraGridColumn)
                Select Case lColumn.Key.ToUpper
                    Case "BEZ"
                        lColumn.Width = 1
                        lColumn.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                        lColumn.CellAppearance.TextHAlign = HAlign.Left
                        lColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "TEXT"
                        lColumn.Width = 1
                        lColumn.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                        lColumn.CellAppearance.TextHAlign = HAlign.Left
                        lColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        lColumn.Hidden = True
                End Select
            End While
            Dim ltabPLoeschKZ As Integer = 0
            If lucbo_ME_TextAct.Name.ToUpper = "ucboKATEGORIE".ToUpper Then
                lband_ME_TextAct.Columns("BEZ").Header.VisiblePosition = ltabPLoeschKZ : ltabPLoeschKZ += 1
            ElseIf lucbo_ME_TextAct.Name.ToUpper = "ucboGRUND_ME_Text".ToUpper Then
                lband_ME_TextAct.Columns("TEXT").Header.VisiblePosition = ltabPLoeschKZ : ltabPLoeschKZ += 1
            End If
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try

    End Sub


    ''' <summary>
    ''' Copies the chosen target unit into uteZIEL_ME, which Schreibe_GLMEZO writes as ZIEL_ME.
    ''' Whenever iBSVariante is nonzero, the choice is mirrored into the lower combo, whose own
    ''' handler then fills ute_uZIEL_ME; at variant 0 the lower line is left alone.
    ''' </summary>
    Private Sub ucboZIEL_ME_Text_ValueChanged(sender As Object, e As System.EventArgs) Handles ucboZIEL_ME_Text.ValueChanged
        Try
            If KeineEvents Then
                ' ist der Event über eine Maniplualtion einer Spalte ausgelöst worden
                Exit Sub
            End If
            uteZIEL_ME.Value = GLModule.iBSStr(ucboZIEL_ME_Text.Value)
            If iBSVariante <> 0 Then
                ucbo_uZIEL_ME_Text.Value = ucboZIEL_ME_Text.Value
            End If

            ' Same level rule as EingabeFelder_TextChanged, which also handles this combo's
            ' TextChanged.
            If iBSEbene < 2 Then
                iBSEbene = 2
                Ebene()
            End If
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps ute_uZIEL_ME, the reverse row's QUELL_ME in Schreibe_GLMEZO, in step with the lower
    ''' combo.
    ''' </summary>
    Private Sub ucbo_uZIEL_ME_Text_ValueChanged(sender As Object, e As System.EventArgs) Handles ucbo_uZIEL_ME_Text.ValueChanged
        Try
            If KeineEvents Then
                ' ist der Event über eine Maniplualtion einer Spalte ausgelöst worden
                Exit Sub
            End If
            ute_uZIEL_ME.Value = GLModule.iBSStr(ucbo_uZIEL_ME_Text.Value)

        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Scans from the end and flags the first matching unit as INAKTIV and NoEdit. Units are
    ''' compared trimmed, and a unit that is not in the combo changes nothing.
    ''' </summary>
    Private Sub deaktiviere_in_ZIEL_ME(ue_ME As String)
        Try
            For I As Integer = ucboZIEL_ME_Text.Rows.Count - 1 To 0 Step -1
                Dim ucbo_ME_TextAktRow As UltraWinGrid.UltraGridRow = ucboZIEL_ME_Text.Rows(I)
                If GLModule.iBSStr(ucbo_ME_TextAktRow.Cells("ME").Value).Trim = ue_ME.Trim Then
                    ucbo_ME_TextAktRow.Cells("INAKTIV").Value = True
                    ucbo_ME_TextAktRow.Activation = Activation.NoEdit
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of deaktiviere_in_ZIEL_ME, used after a delete. It returns the unit to INAKTIV
    ''' False and Disabled, the state INIT gives every unit except the form's own.
    ''' </summary>
    Private Sub reaktiviere_in_ZIEL_ME(ue_ME As String)
        Try
            For I As Integer = ucboZIEL_ME_Text.Rows.Count - 1 To 0 Step -1
                Dim ucbo_ME_TextAktRow As UltraWinGrid.UltraGridRow = ucboZIEL_ME_Text.Rows(I)
                If GLModule.iBSStr(ucbo_ME_TextAktRow.Cells("ME").Value).Trim = ue_ME.Trim Then
                    ucbo_ME_TextAktRow.Cells("INAKTIV").Value = False
                    ucbo_ME_TextAktRow.Activation = Activation.Disabled
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Reapplies each combo row's activation from its INAKTIV flag, with the same mapping INIT
    ''' uses: True gives NoEdit and False gives Disabled.
    ''' </summary>
    Private Sub ucboZIEL_ME_TextAkt_Deakt()
        Try
            For Each ucbo_ME_TextAktRow As UltraWinGrid.UltraGridRow In ucboZIEL_ME_Text.Rows
                If GLModule.iBSBool(ucbo_ME_TextAktRow.Cells("INAKTIV")) Then
                    ucbo_ME_TextAktRow.Activation = Activation.NoEdit
                Else
                    ucbo_ME_TextAktRow.Activation = Activation.Disabled
                End If
            Next
        Catch ex As Exception
            Dim MyStack As New StackTrace()
            Dim MyFehlermeldung As New Fehlermeldung(MyStack, ex, False, "")
        End Try
    End Sub
End Class
