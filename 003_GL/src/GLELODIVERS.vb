' Lists ELO masks in a read-only grid. On load the form opens an ODBC connection from the global
' connection string, gives the table two columns and binds it to the grid. Each OK press clears
' the table and refills it by parsing the string that EloListeMasken returns. Function keys, menu
' items and toolbar buttons all act through btnOK and btnEnde, so each route runs the same
' handlers. On closing, a non-modal form reports its name through myPGMEnde and the connection is
' closed.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class GLELODIVERS

    ''' <summary>
    ''' Opened in the Load handler after its connection string is set, and closed in FormClosing.
    ''' </summary>
    Private cnnPGM As New OdbcConnection()
    ''' <summary>
    ''' Columns are added once in InitPGM, and rows are cleared and refilled on each OK. It is bound
    ''' to ugVM, so row changes show in the grid at once.
    ''' </summary>
    Private dtVM As New DataTable
    ''' <summary>
    ''' Starts True and is set to False in the Finally block of Load, so it ends up False even when
    ''' loading fails.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' F1 opens help for this form's name. F7 or Escape closes through btnEnde, and F8 runs btnOK.
    ''' Focusing the button before PerformClick makes the control that had focus lose it, as a real
    ''' click would. Returning True marks the key as handled.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim GlobalFunktions As New telleRioGlobal
            GlobalFunktions.HilfeAufrufen(GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.Focus()
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            btnOK.Focus()
            btnOK.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Enter -> TAB()
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            If keyData = Keys.Enter Then
                ' Enter becomes Tab only when LParam matches this exact value. Every other Enter
                ' goes to the base handler.
                If CInt(msg.LParam) = 18612225 Then 'Return
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                    Return True
                End If
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch EX As Exception
            ' After an exception the function falls through to the default False, so the key
            ' counts as not processed.
            Dim FehlerObj As New Fehlermeldung(New System.Diagnostics.StackTrace, EX)
        End Try
    End Function

    Private Function AnzeigenVM() As Boolean
        Dim ElomaskListe As String = ""
        Try
            If EloListeMasken(ElomaskListe) <> True Then
                MessageBox.Show("Die ELO-Masken können nicht ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Entries are separated by "¿" and each one is "id=name". For example, "3=A¿7=B" gives
            ' the rows (3,"A") and (7,"B").
            Dim sb_i_iMaske As String() = ElomaskListe.Split(New Char() {"¿"c})
            For iMaske As Integer = 0 To sb_i_iMaske.Length - 1
                ' An entry without "=" has no index 1, so the next line throws. The Catch then
                ' returns False, and rows added earlier stay in the table.
                Dim sb_i_iMaskeDetail As String() = sb_i_iMaske(iMaske).Split(New Char() {"="c})
                ' The value order matches the column order set in InitPGM: ELO_MASKID, then
                ' MASKENNAME.
                dtVM.Rows.Add(iBSInt(sb_i_iMaskeDetail(0)), sb_i_iMaskeDetail(1))
            Next

            If dtVM.Rows.Count = 0 Then
                MessageBox.Show("Es können keine ELO-Masken ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            Return True

        Catch EX As Exception
            Dim FehlerObj As New Fehlermeldung(New System.Diagnostics.StackTrace, EX)
            Return False
        End Try
    End Function

    Private Sub ClearDaten()
        Try

            ' Only rows are removed, so the column schema from InitPGM stays for the next refill.
            dtVM.Rows.Clear()
        Catch EX As Exception
            Dim FehlerObj As New Fehlermeldung(New System.Diagnostics.StackTrace, EX)
        End Try
    End Sub

    ''' <summary>
    ''' Must run only once, because a second call would add duplicate column names and throw. The
    ''' column names must match the keys used in ugVM_InitializeLayout. Binding the DataSource is
    ''' what fires that layout handler.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Try
            utcPGM.Appearance.ThemedElementAlpha = Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel


            '''''''''''
            '   VM
            ''''''''''''
            dtVM.Columns.Add("ELO_MASKID", GetType(Int32))
            dtVM.Columns.Add("MASKENNAME", GetType(String))
            ugVM.DataSource = dtVM


            Return True
        Catch EX As Exception
            Dim FehlerObj As New Fehlermeldung(New System.Diagnostics.StackTrace, EX)
            Return False
        End Try
    End Function

#Region "Events"


#Region "Me"
    Private Sub GLELODIVERS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' A saved start position is applied only when the form is opened from the menu
            ' program.
            If GLDLLVar.MitMenueProgramm = True Then Me.SetDesktopLocation(StartPosX, StartPosY)
            ' The "000" format pads the firm number to three digits, so 5 becomes "005".
            Me.Text = "Firma " & Format(GLDLLVar.Firma, "000") & " : " & Me.Text

            'ToolTip zuweisen
            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")

            cnnPGM.ConnectionString = GLDLLVar.cnnStrgDBIBS
            ' If Open throws, InitPGM and the translation are skipped, but the form stays open.
            cnnPGM.Open()

            ' If the grid setup fails, the form closes and skips translating its controls.
            If InitPGM() = False Then
                Me.Close()
                Return
            End If

            iBSTranslateControl(Me)
        Catch EX As Exception
            Dim FehlerObj As New Fehlermeldung(New System.Diagnostics.StackTrace, EX)
        Finally
            KeineEvents = False
        End Try
    End Sub

    Private Sub GLELODIVERS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only non-modal instances report their end through the callback, passing the form
            ' name.
            If Me.Modal = False Then
                If Not myPGMEnde Is Nothing Then
                    myPGMEnde(Me.Name)
                End If
            End If
            ' Closing an ODBC connection that is already closed does not throw.
            cnnPGM.Close()
        Catch EX As Exception
            Dim FehlerObj As New Fehlermeldung(New System.Diagnostics.StackTrace, EX)
        End Try
    End Sub
#End Region

#Region "Mainmenü"

#Region "Hilfe/Info"
    Private Sub tsmiHilfeInfo_Click(sender As System.Object, e As System.EventArgs) Handles tsmiHilfeInfo.Click

    End Sub
#End Region
#Region "Datei"
    ''' <summary>
    ''' Menu and toolbar entries delegate to the buttons, so the logic lives only in btnOK_Click and
    ''' btnEnde_Click.
    ''' </summary>
    Private Sub tsmiMaskeSpeichern_Click(sender As Object, e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
        btnOK.PerformClick()
    End Sub


    Private Sub tsmiDateiBeenden_Click(sender As System.Object, e As System.EventArgs) Handles tsmiMaskeBeenden.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsmiHilfeHilfe_Click(sender As Object, e As System.EventArgs) Handles tsmiHilfeHilfe.Click
        ' Sending F1 as a keystroke routes help through ProcessDialogKey.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsbEnde_Click(sender As Object, e As System.EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub
    Private Sub tsbEnde_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbEnde.MouseEnter
        ' The tooltip is copied from the button text on each hover, so it follows any translation
        ' of that text.
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub

    Private Sub tsbSpeichern_Click(sender As Object, e As System.EventArgs) Handles tsbSpeichern.Click
        btnOK.PerformClick()
    End Sub
    Private Sub tsbSpeichern_MouseEnter(sender As Object, e As System.EventArgs) Handles tsbSpeichern.MouseEnter
        tsbSpeichern.ToolTipText = btnOK.Text
    End Sub
#End Region


#End Region

#Region "Grid Fibu"

    ''' <summary>
    ''' The grid is read-only, with no add, delete or update. A click selects a whole row, and only
    ''' one row or cell can be selected.
    ''' </summary>
    Private Sub ugVM_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugVM.InitializeLayout
        Try
            Dim ugSender As iBSuGrid = CType(sender, iBSuGrid)
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            e.Layout.Override.AllowAddNew = AllowAddNew.No
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.HeaderStyle = HeaderStyle.Default
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            e.Layout.Override.HeaderStyle = HeaderStyle.Standard

            Aus_telleRio_Fibu.Fibu_iBSuGrid_InitializeFarben(ugSender)


            ' Den Columns die Standardüberschrift zuweisen.
            Dim ColEnumu As Infragistics.Win.UltraWinGrid.ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator()

            ' Die Columns durchlaufen und deren Standardüberschrift zuweisen.
            While ColEnumu.MoveNext
                Dim col As UltraGridColumn = ColEnumu.Current
                ' Keys are lowercased, so the match ignores the case of the DataTable column
                ' names.
                Select Case col.Key.ToLower
                    Case "elo_maskid"
                        col.Header.Caption = "MaskId"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = HAlign.Right
                        col.Header.Appearance.TextHAlign = HAlign.Right
                    Case "maskenname"
                        col.Header.Caption = "Maskenname"
                        ' The width is only a minimum, because ExtendLastColumn stretches this
                        ' last column over the remaining width.
                        col.Width = 1
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        ' Any column besides the two known ones is hidden and left out of the
                        ' column chooser.
                        col.Hidden = True
                        col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            End While
            Dim Position As Int32 = 0
            ' The visible order is fixed as the id column first, then the name.
            e.Layout.Bands(0).Columns("ELO_MASKID").Header.VisiblePosition = Position : Position += 1
            e.Layout.Bands(0).Columns("MASKENNAME").Header.VisiblePosition = Position : Position += 1

            iBSTranslateGrid(ugSender)
        Catch EX As Exception
            Dim FehlerObj As New Fehlermeldung(New System.Diagnostics.StackTrace, EX)
        End Try
    End Sub
#End Region

#Region "Manuell"

    Private Sub btnEnde_Click(sender As System.Object, e As System.EventArgs) Handles btnEnde.Click
        Try
            Me.Close()
        Catch EX As Exception
            Dim FehlerObj As New Fehlermeldung(New System.Diagnostics.StackTrace, EX)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Try
            '''''''''''''
            '   Clear
            '''''''''''''''
            ClearDaten()

            ' Only the "VM" tab loads data. Any other tab leaves the grid empty after the clear.
            ' AnzeigenVM already shows its own error messages, so its result is ignored here.
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "VM" : AnzeigenVM()
            End Select

        Catch EX As Exception
            Dim FehlerObj As New Fehlermeldung(New System.Diagnostics.StackTrace, EX)
        End Try
    End Sub
#End Region

#End Region

End Class
