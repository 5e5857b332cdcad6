' Shows the version history of one procedure, the current GLDLLVar.VERFAHREN, as a read-only grid
' and can export it to a spreadsheet file. Load opens cnnPGM and then calls InitPGM, which fills
' dtGLVERFHIST from GLVERFHIST joined with ADUSER and binds it to ugAnzeige. Binding raises the
' grid's InitializeLayout, which sorts by VERSION and shows only four columns in a fixed order.
' KeineEvents links Load to FormClosing: closing only notifies myPGMEnde and closes the connection
' once Load has run to its end.
Imports System.Data.Odbc

Partial Public Class GLVERFAHRENHISTORIE

#Region "Form- und Programm-Variable/Konstante"

#Region "ADO-Objekt(e)"

    ''' <summary>
    ''' Opened in Load, used by the command in InitPGM, and closed in FormClosing only when
    ''' KeineEvents is False.
    ''' </summary>
    Dim cnnPGM As New OdbcConnection
    ''' <summary>
    ''' Bound as the grid's data source, so its columns become the band columns that
    ''' InitializeLayout configures.
    ''' </summary>
    Dim dtGLVERFHIST As New DataTable

#End Region

    ''' <summary>
    ''' Stays True until the last step of Load, so if Load throws (for example when Open fails),
    ''' FormClosing exits early.
    ''' </summary>
    Dim KeineEvents As Boolean = True

#End Region

#Region "Form- und Programm-Funktion(en)"

    ''' <summary>
    ''' F7 and Escape both close the form through btnEnde; returning True marks the key as handled,
    ''' while any other key gets the default handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.F7 _
 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
        Return True
    End Function

    ''' <summary>
    ''' A Return whose LParam matches this exact value is swallowed and replaced by a Tab, so focus
    ''' moves to the next control; every other key follows the default path.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Needs cnnPGM to be open already; returns False after passing any exception to Fehlermeldung,
    ''' and Load ignores the result.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim oAdapter As OdbcDataAdapter = Nothing
        Dim oSelect As OdbcCommand = Nothing
        Try
            oSelect = New OdbcCommand
            oSelect.Connection = cnnPGM
            ' The LEFT JOIN keeps history rows with no matching user, leaving USER_ANL_NAME as
            ' DBNull; RTRIM lets padded BENUTZER values match USER_ANL.
            oSelect.CommandText = "SELECT GLVERFHIST.*, ADUSER.NAME AS USER_ANL_NAME " &
                                  "FROM GLVERFHIST LEFT JOIN ADUSER ON RTRIM(ADUSER.BENUTZER) = GLVERFHIST.USER_ANL " &
                                  "WHERE GLVERFHIST.VERFAHREN = ?"
            oSelect.CommandType = CommandType.Text
            ' ODBC binds the ? placeholder by position, so this single parameter supplies the
            ' procedure filter.
            oSelect.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.VERFAHREN

            oAdapter = New OdbcDataAdapter(oSelect)
            ' The table is not cleared first, so each call appends the fetched rows to any rows
            ' already present.
            oAdapter.Fill(dtGLVERFHIST)

            ugAnzeige.DataSource = dtGLVERFHIST
            Return True
        Catch ex As Exception
            Dim myStrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStrace, ex, False, "")
            Return False
        Finally
            ' The null-conditional calls cover the case where construction failed before an object
            ' was assigned.
            oAdapter?.Dispose()
            oSelect?.Dispose()
        End Try
    End Function

#End Region

#Region "Form-Event(s)"

    Private Sub GLVERFAHRENHISTORIE_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Only non-modal windows opened from the menu program move to StartPosX/StartPosY; modal
        ' dialogs keep their default position.
        If Not Me.Modal Then
            If iBSVariable.GLDLLVar.MitMenueProgramm Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
        End If
        Me.Text = Me.Text
        tipFTaste.SetToolTip(btnEnde, "F7")

        ' The connection must be open before InitPGM runs; an exception here leaves Load and keeps
        ' KeineEvents True.
        Me.cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        Me.cnnPGM.Open()
        Me.InitPGM()

        KeineEvents = False
    End Sub

    Private Sub GLVERFAHRENHISTORIE_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If KeineEvents Then Exit Sub
            ' Non-modal windows report their own name through myPGMEnde; the ?. means nothing
            ' happens when no handler is set.
            If Not Me.Modal Then GLModule.myPGMEnde?.Invoke(Me.Name)
            cnnPGM.Close()
        Catch ex As Exception
            Dim myStrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "Button-Event(s)"

    Private Sub tsmiHilfeInfo_Click(sender As Object, e As EventArgs) Handles tsmiHilfeInfo.Click

    End Sub

    Private Sub tsmiHilfeHilfe_Click(sender As Object, e As EventArgs) Handles tsmiHilfeHilfe.Click
        SendKeys.Send("{F1}")
    End Sub

    Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        Dim i As Integer

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro

        'Sortierung
        e.Layout.Bands(0).SortedColumns.Add("VERSION", True)

        With e.Layout.Bands(0)
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                ' Every cell is disabled, which keeps the grid read-only; the key is upper-cased
                ' so the matching does not depend on the driver's column casing.
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                Select Case col.Key.ToString.ToUpper
                    Case "VERSION"
                        col.Header.Caption = "Version"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "USER_ANL"
                        col.Header.Caption = "von"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "USER_ANL_NAME"
                        col.Header.Caption = ""
                        col.Width = 200
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "DAT_ANL"
                        col.Header.Caption = "am"
                        col.Width = 120
                        ' Shows day, month and year plus 24-hour time down to the second.
                        col.Format = "dd.MM.yyyy HH:mm:ss"
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    ' All other columns, including the remaining GLVERFHIST fields and VERFAHREN,
                    ' are hidden.
                    Case Else
                        col.Hidden = True
                End Select
            Next
        End With

        'Ausgabe der Band-Spalten anpassen
        With e.Layout.Bands(0)
            ' Sets visible positions 0 to 3 in this order. Columns(...) throws if the query no
            ' longer returns one of these keys.
            i = 0
            .Columns("VERSION").Header.VisiblePosition = i : i += 1
            .Columns("USER_ANL").Header.VisiblePosition = i : i += 1
            .Columns("USER_ANL_NAME").Header.VisiblePosition = i : i += 1
            .Columns("DAT_ANL").Header.VisiblePosition = i : i += 1
        End With
    End Sub

    Private Sub btnArbeitsliste_Click(sender As Object, e As EventArgs) Handles btnArbeitsliste.Click
        Try
            Cursor = Cursors.WaitCursor

            Dim NeuerName As String
            Dim tmpDatei As String
            ' GetTempFileName creates an empty .tmp file; its name is reused in the same folder
            ' with an .XLS extension, and the .tmp file is then deleted.
            tmpDatei = My.Computer.FileSystem.GetTempFileName
            NeuerName = System.IO.Path.GetDirectoryName(tmpDatei) & "\" & System.IO.Path.GetFileNameWithoutExtension(tmpDatei) & ".XLS"
            System.IO.File.Delete(tmpDatei)
            xlsAusgabe.Export(ugAnzeige, NeuerName)
            ' Opens the exported file with whatever application the shell associates with .XLS.
            Process.Start(NeuerName)
        Catch ex As Exception
            Dim myStrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStrace, ex, False, "")
        Finally
            ' The cursor is restored on both success and error.
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

End Class
