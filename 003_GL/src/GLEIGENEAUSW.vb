' Lists the GLAUSW entries whose VERFAHREN matches the current value in iBSVariable.GLDLLVar and
' starts the selected one. Load runs InitPGM, which calls LesenDaten to fill the shared dtGLAUSW
' table and bind it to ugAnzeige; ugAnzeige_InitializeLayout then shows only LISTE and TEXT1 as a
' read-only list. The OK button, F8 and a row double-click all lead to btnOK_Click, which reads
' PFAD and APP from the active row and hands EXCEL entries to StarteEXCEL. The maintenance menu
' opens GLEIGENEAUSWSTAMM modally and reloads the list afterwards. Exceptions are passed to
' Fehlermeldung and not rethrown.
Imports Infragistics.Win.UltraWinGrid
Partial Public Class GLEIGENEAUSW
    ''' <summary>
    ''' Stays True until Load has finished InitPGM, so a close that happens during loading skips the
    ''' program-end callback in FormClosing; nothing sets it back to True.
    ''' </summary>
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Reused across reloads: LesenDaten clears only its rows, so the columns from the first Fill
    ''' stay in place.
    ''' </summary>
    Private dtGLAUSW As New DataTable

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' F7 and Escape both go through btnEnde so that closing takes the same path as a click;
        ' returning True stops further key handling.
        If keyData = Keys.F7 Or keyData = Keys.Escape Then
            Me.btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            Me.btnOK.Focus()
            Me.btnOK.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Enter becomes a Tab only when LParam equals this exact value; any other Enter falls
            ' through to the base handling.
            If msg.LParam() = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Load ignores the returned flag; LesenDaten already catches its own exceptions.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Try
            LesenDaten()

            Return True
        Catch ex As Exception
            Dim myStack As New StackTrace : Dim myFehler As New Fehlermeldung(myStack, ex, False, "")
            Return False
        End Try
    End Function

    Private Sub LesenDaten()
        Dim myConnection As Odbc.OdbcConnection = Nothing
        Dim myCommand As Odbc.OdbcCommand = Nothing
        Dim myDataAdapter As Odbc.OdbcDataAdapter = Nothing

        Try
            ' The grid is unbound before the rows are cleared and rebound only after Fill, so it
            ' never shows a half-filled table.
            ugAnzeige.DataSource = Nothing
            dtGLAUSW.Rows.Clear()

            myConnection = New Odbc.OdbcConnection
            myConnection.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            myConnection.Open()

            myCommand = New Odbc.OdbcCommand
            myCommand.Connection = myConnection
            ' ODBC parameters are positional, so the single parameter added below fills the ?
            ' whatever its name.
            myCommand.CommandText = "SELECT * FROM GLAUSW WHERE VERFAHREN = ?"
            myCommand.CommandType = CommandType.Text
            myCommand.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = iBSVariable.GLDLLVar.VERFAHREN

            myDataAdapter = New Odbc.OdbcDataAdapter(myCommand)
            ' If the query throws, the catch leaves the grid unbound and the table empty.
            myDataAdapter.Fill(dtGLAUSW)

            ugAnzeige.DataSource = dtGLAUSW

        Catch ex As Exception
            Dim myStack As New StackTrace : Dim myFehler As New Fehlermeldung(myStack, ex, False, "")
        Finally
            ' Objects are disposed in reverse order of creation, and Close is called only when the
            ' connection is not already closed.
            If Not myDataAdapter Is Nothing Then myDataAdapter.Dispose()
            If Not myCommand Is Nothing Then myCommand.Dispose()
            If Not myConnection Is Nothing Then
                If Not myConnection.State = ConnectionState.Closed Then myConnection.Close()
                myConnection.Dispose()
            End If
        End Try
    End Sub

    Private Sub StarteEXCEL()
        Dim NextXLS As XLS_Aufrufe = Nothing
        Dim Firma As Integer = 0

        Try
            ' The firm number is passed only when the row's MIT_FIRMA flag is set, e.g. MIT_FIRMA
            ' true with Firma 12 passes 12; otherwise 0 is passed.
            If iBSBool(ugAnzeige.ActiveRow.Cells("MIT_FIRMA").Value) = True Then Firma = iBSVariable.GLDLLVar.Firma

            NextXLS = New XLS_Aufrufe
            ' Reads ActiveRow without a check; btnOK_Click, the only caller, ensures an active row
            ' with a non-blank PFAD first.
            NextXLS.XLS_EigeneAuswertungen(iBSStr(ugAnzeige.ActiveRow.Cells("PFAD").Value).TrimEnd, iBSStr(ugAnzeige.ActiveRow.Cells("STARTMAKRO").Value).TrimEnd, Firma)

        Catch ex As Exception
            Dim myStack As New StackTrace : Dim myFehler As New Fehlermeldung(myStack, ex, False, "")
        Finally
            If Not NextXLS Is Nothing Then NextXLS.Dispose()
        End Try

    End Sub

    Private Sub GLEIGENEAUSW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Modal instances keep their default position; non-modal ones opened from the menu program
        ' are placed at StartPosX/StartPosY.
        If Me.Modal = True Then
        ElseIf iBSVariable.GLDLLVar.MitMenueProgramm Then
            Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
        End If
        Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")
        Me.tipFTaste.SetToolTip(Me.btnOK, "F8")

        InitPGM()
        ' Set after InitPGM whether loading succeeded or not.
        KeineEvents = False
    End Sub

    Private Sub GLEIGENEAUSW_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If KeineEvents Then Exit Sub

            ' Only non-modal instances report their Name to the myPGMEnde delegate, and only if
            ' one is assigned.
            If Not Me.Modal = True AndAlso Not GLModule.myPGMEnde Is Nothing Then
                GLModule.myPGMEnde.Invoke(Me.Name)
            End If

        Catch ex As Exception
            Dim myStack As New StackTrace : Dim myFehler As New Fehlermeldung(myStack, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiHilfeInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeInfo.Click
    End Sub

    Private Sub tsmiHilfeHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeHilfe.Click
        ' Help is reached by sending F1 to the focused control rather than by opening it directly.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    Private Sub ugAnzeige_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles ugAnzeige.DoubleClickRow
        Try
            ' Reuses btnOK's handler, so a double-click is subject to the same PFAD and APP
            ' checks.
            Me.btnOK.PerformClick()
        Catch ex As Exception
            Dim myStack As New StackTrace : Dim myFehler As New Fehlermeldung(myStack, ex, False, "")
        End Try
    End Sub

    Private Sub ugAnzeige_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        Dim xCol As Integer = 0

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro

        For Each myColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            ' Disabled cells make the grid read-only; together with RowSelect, a click selects the
            ' whole row.
            myColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

            ' Keys are compared in upper case. Every other column, such as PFAD, APP, STARTMAKRO
            ' and MIT_FIRMA, is hidden but can still be read through Cells.
            Select Case myColumn.Key.ToString.ToUpper
                Case "LISTE"
                    myColumn.Header.Caption = "Liste"
                    myColumn.Width = 100
                    myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "TEXT1"
                    myColumn.Header.Caption = "Bezeichnung"
                    ' With ExtendLastColumn, TEXT1, the last visible column, is widened to fill
                    ' the grid, so this width acts only as a starting size.
                    myColumn.Width = 1
                    myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case Else
                    myColumn.Hidden = True

            End Select
        Next

        xCol = 0
        ' Both LISTE and TEXT1 must exist in the query result, or Item throws here.
        e.Layout.Bands(0).Columns.Item("LISTE").Header.VisiblePosition = xCol : xCol += 1
        e.Layout.Bands(0).Columns.Item("TEXT1").Header.VisiblePosition = xCol : xCol += 1
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim APP As String = ""

        Try
            ' Does nothing when there is no active row or when PFAD is blank after trimming.
            If ugAnzeige.ActiveRow Is Nothing OrElse iBSStr(ugAnzeige.ActiveRow.Cells("PFAD").Value).Trim = "" Then Exit Sub

            ' Upper-cased and right-trimmed, so a stored "excel " still matches EXCEL.
            APP = iBSStr(ugAnzeige.ActiveRow.Cells("APP").Value).ToUpper.TrimEnd

            Select Case APP
                Case "EXCEL"
                    StarteEXCEL()
                Case Else
                    ' Any other APP value only shows an information message and starts nothing.
                    MessageBox.Show("Programmtyp ist noch nicht implementiert. Bitte an Beispiel IT-Service melden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select

        Catch ex As Exception
            Dim myStack As New StackTrace : Dim myFehler As New Fehlermeldung(myStack, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiGLEigeneAuswStamm_Click(sender As Object, e As EventArgs) Handles tsmiGLEigeneAuswStamm.Click
        Dim frmX As GLEIGENEAUSWSTAMM = Nothing

        Try
            frmX = New GLEIGENEAUSWSTAMM
            frmX.ShowDialog()

            ' Reloaded after the dialog closes so that changes made in the maintenance form appear
            ' in the list.
            LesenDaten()

        Catch ex As Exception
            Dim myStack As New StackTrace : Dim myFehler As New Fehlermeldung(myStack, ex, False, "")
        Finally
            If Not frmX Is Nothing Then
                frmX.Close()
                frmX.Dispose()
            End If
        End Try
    End Sub
End Class
