' Provides a search form for documents in the ELO archive: it lists the available ELO masks in a
' combo box, shows the fields of the selected mask in a grid where the user types search values,
' and passes the mask id and that table to DMSELO.EloDokumentSuchen. InitPGM fills the combo and
' binds the field table while KeineEvents is still True. Load clears that flag only after
' initialisation succeeds, so mask changes from then on reload the field grid. F7, Escape, F8, the
' toolbar and the menu all route to the two buttons btnEnde and btnSuchen.
Imports VS.FOM.iBSModule
Imports System.Data.Odbc
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports VS.FOM
Partial Public Class GLELOSUCHE
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Globale deklarationen"

    ''' <summary>
    ''' Opened in Load and closed in FormClosing, so it stays open for the form's whole lifetime.
    ''' </summary>
    Private cnnPGM As New OdbcConnection
    ''' <summary>
    ''' Columns FeldName and SuchWert are added once in InitPGM. ValueChanged refills the rows, and
    ''' btnSuchen hands the table to the search.
    ''' </summary>
    Private dtMaskenFelder As New DataTable
    ''' <summary>
    ''' Starts True so that ValueChanged events raised while InitPGM binds the combo box are
    ''' ignored. Load sets it False only after initialisation and translation have finished.
    ''' </summary>
    Private KeineEvents As Boolean = True

#End Region

#Region "Tastatur Standart"
    ''' <summary>
    ''' Handles F1, F7/Escape and F8 here and returns True, so the base form never processes these
    ''' keys.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim myGLGlobals As New telleRioGlobal
            myGLGlobals.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' Focus moves to the button before the click, so any grid cell still being edited is
            ' left before the button's handler runs.
            btnEnde.Focus()
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            btnSuchen.Focus()
            btnSuchen.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function
#End Region

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            If keyData = Keys.Enter Then
                ' Enter is turned into Tab only when the message's LParam equals this exact value.
                ' Every other Enter press goes to the base handling unchanged.
                If msg.LParam = 18612225 Then
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                    Return True
                End If
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            ' After an exception the function reaches its end without a Return, so it yields False
            ' and the key is treated as unhandled.
            Dim myGLModul As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        End Try
    End Function

#Region "Init"

    ''' <summary>
    ''' Returns False when the mask list cannot be read, is empty or cannot be parsed, and Load then
    ''' closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Dim dtMasken As New DataTable
        Dim strMasken As String = ""
        Try
            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel

            dtMasken.Columns.Add("ELO_MASKID", GetType(Integer))
            dtMasken.Columns.Add("MASKENNAME", GetType(String))

            If DMSELO.EloListeMasken(strMasken) = False Then
                MessageBox.Show("Die ELO-Masken können nicht ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' The mask list is "¿"-separated entries of the form id=name. For example,
            ' "12=Rechnung¿7=Vertrag" gives the rows (12, "Rechnung") and (7, "Vertrag").
            Dim arrMasken() As String = strMasken.Split("¿")

            For intloop = 0 To arrMasken.Length - 1 Step 1

                Dim strMaske() As String = arrMasken(intloop).Split("=")
                ' An entry without "=" has no second element, so strMaske(1) throws; the Catch
                ' then reports the error and returns False.
                dtMasken.Rows.Add(iBSInt(strMaske(0)), strMaske(1))

            Next

            If dtMasken.Rows.Count = 0 Then
                MessageBox.Show("Es können keine ELO-Masken ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Binding the DataSource can raise ValueChanged, which is why KeineEvents is still
            ' True at this point.
            Me.ucboELO_MASKID.DataSource = dtMasken
            Me.ucboELO_MASKID.DisplayMember = "MASKENNAME"
            Me.ucboELO_MASKID.ValueMember = "ELO_MASKID"

            ' The columns are added here, not in the field declaration, so the grid's
            ' InitializeLayout finds FeldName and SuchWert when the DataSource is set just below.
            Me.dtMaskenFelder.Columns.Add("FeldName", GetType(String))
            Me.dtMaskenFelder.Columns.Add("SuchWert", GetType(String))

            Me.ugMaskenFelder.DataSource = Me.dtMaskenFelder

            Return True

        Catch ex As Exception
            Dim myGLModul As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return False
        End Try

    End Function

#End Region

#Region "Basis"

    Private Sub GLELOSUCHE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If iBSVariable.GLDLLVar.MitMenueProgramm = True Then
            ' Restores the stored desktop position only when the form is started from the menu
            ' program.
            Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
        End If
        ' Format with "000" pads the company number to three digits, so company 5 gives the title
        ' prefix "Firma 005 : ".
        Me.Text = "Firma " & Format(iBSVariable.GLDLLVar.Firma, "000") & " : " & Me.Text

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSuchen, "F8")

        cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' The connection is opened before InitPGM, so even when initialisation fails and Close
        ' runs, FormClosing still closes an open connection.
        cnnPGM.Open()

        If Me.InitPGM = False Then
            Me.Close()
            Exit Sub
        End If

        iBSTranslate.iBSTranslateControl(Me)

        ' Cleared last, so a mask change made by the user from now on reloads the field grid.
        Me.KeineEvents = False

    End Sub

    Private Sub GLELOSUCHE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Event aufrufen
        If Not Me.Modal AndAlso Not myPGMEnde Is Nothing Then
            ' The end callback is raised only for forms that are not shown modally, and only when
            ' a handler is set. It receives the form's Name.
            myPGMEnde.Invoke(Me.Name)
        End If

        cnnPGM.Close()

    End Sub

#End Region

#Region "Hilfe Menü"

    Private Sub tsmiHilfeInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeInfo.Click

    End Sub

#End Region

#Region "Maske Menü"

    Private Sub tsmiMaskeSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSpeichern.Click

        Me.btnSuchen.Focus()
        ' The Save menu entry runs the search. Moving focus to the button first leaves any open
        ' grid edit before the click.
        Me.btnSuchen.PerformClick()

    End Sub

    Private Sub tsmiDateiBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeBeenden.Click

        Me.btnEnde.PerformClick()

    End Sub

    Private Sub tsmiHilfeHilfe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiHilfeHilfe.Click

        ' Simulates F1 so that ProcessDialogKey opens the help, the same path as the keyboard.
        System.Windows.Forms.SendKeys.Send("{F1}")

    End Sub

#End Region

#Region "Men 1 - Formulare,Einsprünge"


    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click

        HardCopy(Me)

    End Sub

    Private Sub tsbEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnde.Click

        Me.btnEnde.PerformClick()

    End Sub

    Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter

        Me.tsbEnde.ToolTipText = Me.btnEnde.Text

    End Sub

    Private Sub tsbSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSpeichern.Click

        Me.btnSuchen.Focus()
        ' The Save toolbar button runs the search, the same way as the menu entry and F8.
        Me.btnSuchen.PerformClick()

    End Sub

    Private Sub tsbSpeichern_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpeichern.MouseEnter

        ' The tooltip is copied from the button text at hover time, so it shows the translated
        ' caption.
        Me.tsbSpeichern.ToolTipText = Me.btnSuchen.Text

    End Sub


#End Region

#Region "Formatierungen"

    Private Sub ugMaskenFelder_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugMaskenFelder.InitializeLayout
        Dim myGrid As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
        e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.True
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.Single
        e.Layout.Override.HeaderStyle = HeaderStyle.Standard

        Call Aus_telleRio_Fibu.Fibu_iBSuGrid_InitializeFarben(myGrid)

        ' Every column starts read-only and outside the tab order. Only SuchWert is opened for
        ' editing below, so FeldName cannot be changed.
        For Each myColumns As UltraGridColumn In e.Layout.Bands(0).Columns
            myColumns.CellActivation = Activation.NoEdit
            myColumns.CellClickAction = CellClickAction.CellSelect
            myColumns.TabStop = False

            Select Case myColumns.Key.ToLower
                Case "feldname"
                    myColumns.Header.Caption = "Feld"
                    myColumns.Width = 120
                    myColumns.CellAppearance.TextHAlign = HAlign.Left
                    myColumns.Header.Appearance.TextHAlign = HAlign.Left
                    myColumns.Header.Appearance.TextHAlign = HAlign.Center

                Case "suchwert"
                    myColumns.Header.Caption = "Suchinhalt"
                    ' A width of 1 combined with AutoFitStyle.ExtendLastColumn lets the search
                    ' column take up all remaining grid width.
                    myColumns.Width = 1
                    myColumns.CellActivation = Activation.AllowEdit
                    myColumns.CellClickAction = CellClickAction.EditAndSelectText
                    myColumns.TabStop = True
                    myColumns.CellAppearance.TextHAlign = HAlign.Left
                    myColumns.Header.Appearance.TextHAlign = HAlign.Left

                Case Else
                    ' Any other column that appears in the bound table is hidden and kept out of
                    ' the column chooser.
                    myColumns.Hidden = True
                    myColumns.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

            End Select

        Next
        With e.Layout.Bands(0)
            Dim intVisiblePosition As Integer = 0

            ' Fixes the column order as FeldName first and SuchWert second, independent of the
            ' order of the table's columns.
            .Columns("FeldName").Header.VisiblePosition = intVisiblePosition
            intVisiblePosition = intVisiblePosition + 1
            .Columns("SuchWert").Header.VisiblePosition = intVisiblePosition
            intVisiblePosition = intVisiblePosition + 1

        End With

        ' Grid übersetzen
        Call iBSTranslate.iBSTranslateGrid(myGrid)
    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        Try

            Me.Close()

        Catch ex As Exception
            Dim myGLModul As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)

        End Try

    End Sub

    Private Sub ucboELO_MASKID_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboELO_MASKID.InitializeLayout

        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False

        e.Layout.Override.HeaderStyle = HeaderStyle.Standard

        ' Sorts the drop-down by mask name in ascending order, since the second argument False
        ' means not descending.
        e.Layout.Bands(0).SortedColumns.Add("MASKENNAME", False)

        For Each oColumn As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns

            ' Only the name is shown. ELO_MASKID stays hidden but is still the ValueMember, so
            ' Value returns the id.
            Select Case oColumn.Key.ToUpper
                Case "MASKENNAME"
                    oColumn.Width = 1
                    oColumn.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    oColumn.CellAppearance.TextHAlign = HAlign.Left
                    oColumn.Header.Appearance.TextHAlign = HAlign.Left

                Case Else
                    oColumn.Hidden = True

            End Select
        Next

        With e.Layout.Bands(0)
            Dim intVisiblePosition As Integer = 0

            .Columns("MASKENNAME").Header.VisiblePosition = intVisiblePosition
            intVisiblePosition = intVisiblePosition + 1

        End With
    End Sub

#End Region

    Private Sub ucboELO_MASKID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucboELO_MASKID.ValueChanged

        Try

            If KeineEvents = True Then Exit Sub

            ' Rows are cleared before the null check, so clearing the combo box also empties the
            ' field grid.
            Me.dtMaskenFelder.Rows.Clear()

            If ucboELO_MASKID.Value Is Nothing Then Exit Sub

            Dim strMaskenFelder As String = DMSELO.EloListeMaskenFelder(iBSInt(ucboELO_MASKID.Value))
            Dim arrFelder() As String = strMaskenFelder.Split("¿")

            For intloop = 0 To arrFelder.Length - 1 Step 1
                ' Stops at the first blank entry, so a trailing "¿" separator does not add an
                ' empty field row.
                If arrFelder(intloop).Trim = "" Then Exit For
                ' Each row receives only FeldName; SuchWert stays empty until the user types into
                ' it.
                Me.dtMaskenFelder.Rows.Add(arrFelder(intloop))

            Next

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)

        End Try

    End Sub

    Private Sub btnSuchen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSuchen.Click
        Try
            ' Passes the selected mask id, the field table and the name of the column that holds
            ' the search values. The search itself happens in DMSELO, and errors from it are
            ' reported through Fehlermeldung.
            Call DMSELO.EloDokumentSuchen(iBSInt(ucboELO_MASKID.Value), dtMaskenFelder, "SuchWert")

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        End Try

    End Sub


End Class
