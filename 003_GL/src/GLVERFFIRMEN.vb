' A selection dialog that lists the companies assigned to the current user and procedure, reads
' them over ODBC, and lets the user pick one. Load opens the connection and then calls InitPGM,
' which fills a DataTable and binds a filtered DataView to the grid. Binding triggers
' InitializeLayout, which formats the grid. The caller must set EinAktuelleFirmaAnzeigen and
' EinMitRueckgabe before the form loads, because InitPGM reads them only once. OK or a
' double-click stores the chosen number in RueckFirma and returns DialogResult.OK; F7, Escape and
' the end buttons cancel.
Imports GL.iBSVariable

Partial Public Class GLVERFFIRMEN

    ''' <summary>
    ''' Starts True and is cleared only at the very end of Load, after the grid has been filled and
    ''' bound.
    ''' </summary>
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' When False, InitPGM hides the row of the company currently held in GLDLLVar.Firma, so the
    ''' user cannot re-pick it.
    ''' </summary>
    Public EinAktuelleFirmaAnzeigen As Boolean = True
    ''' <summary>
    ''' Controls both whether btnOK is visible and whether OK or a double-click writes RueckFirma
    ''' and closes with OK.
    ''' </summary>
    Public EinMitRueckgabe As Boolean = True

    ''' <summary>
    ''' Keeps 0 unless a row is confirmed while EinMitRueckgabe is True, so callers should check
    ''' DialogResult before using it.
    ''' </summary>
    Public RueckFirma As Integer = 0

    ''' <summary>
    ''' Opened in Load and closed in FormClosing; the form owns it for its whole lifetime.
    ''' </summary>
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    Private dtFirmen As New DataTable
    Private dvFirmen As DataView

#Region " Windows-Code"

    ''' <summary>
    ''' Returning True for F1 stops the base class from handling it. F7 and Escape go through
    ''' btnEnde so every cancel path runs the same code.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.F1 Then
            Return True
        End If

        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            '------------------------------------------------
            btnEnde.PerformClick()

            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Returns True on success. On any exception it shows the error through Fehlermeldung and
    ''' returns False; Load ignores the result, so the grid may just stay empty.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmd As New Odbc.OdbcCommand
        Dim da As New Odbc.OdbcDataAdapter

        Try
            If EinMitRueckgabe = True Then
                btnOK.Visible = True
            Else
                btnOK.Visible = False
            End If

            cmd.Connection = cnnPGMDBIBS
            ' The LEFT OUTER JOIN keeps companies that have no GLFIRMA row, with a null FIRMA_BEZ.
            ' The ODBC ? placeholders are positional, so the order of the Parameters.Add calls
            ' must match them.
            cmd.CommandText = "SELECT ADFAUSER.FIRMA, GLFIRMA.BEZ1 AS FIRMA_BEZ " _
                & "FROM ADFAUSER LEFT OUTER JOIN GLFIRMA ON GLFIRMA.FIRMA = ADFAUSER.FIRMA " _
                & "WHERE ADFAUSER.BENUTZER = ?   AND ADFAUSER.VERFAHREN = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = GLDLLVar.Benutzer
            cmd.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = GLDLLVar.VERFAHREN
            da.SelectCommand = cmd
            ' If the earlier Open failed and the connection is closed, Fill opens it itself and
            ' closes it again afterwards.
            da.Fill(dtFirmen)
            dvFirmen = New DataView(dtFirmen)
            If Me.EinAktuelleFirmaAnzeigen = False Then
                ' The number is concatenated into the filter, e.g. Firma 5 gives "FIRMA<>5". Only
                ' the view is filtered; dtFirmen still holds every row.
                dvFirmen.RowFilter = "FIRMA<>" & GLDLLVar.Firma
            End If

            ' Setting the DataSource raises ugAnzeige_InitializeLayout, which relies on the FIRMA
            ' and FIRMA_BEZ columns from the query above.
            Me.ugAnzeige.DataSource = dvFirmen

            InitPGM = True
        Catch ex As Exception
            Dim MyFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            InitPGM = False
        Finally
            If Not da Is Nothing Then
                da.Dispose()
            End If

            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Function

#End Region

    Private Sub GLVERFFIRMEN_Load(sender As Object, e As EventArgs) Handles Me.Load
        '--------------------------------------------------------------------
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")

        ' An open failure is swallowed here; any resulting query error then surfaces through
        ' InitPGM's error handling instead.
        Try
            cnnPGMDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
        Catch ex As Exception
        End Try

        InitPGM()

        KeineEvents = False
    End Sub

    Private Sub GLVERFFIRMEN_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '-----------------------------------------------------------------------
        cnnPGMDBIBS.Close()
    End Sub

    Private Sub tsbEnde_Click(sender As Object, e As EventArgs) Handles tsbEnde.Click
        '-----------------------------------------------------------------------------
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

    End Sub

    ''' <summary>
    ''' Cancel leaves RueckFirma at whatever value it already had.
    ''' </summary>
    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        '------------------------------------------------------------
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub tsmiFZHilfe_Click(sender As Object, e As EventArgs) Handles tsmiFZHilfe.Click
        '----------------------------------------------------------------------------
        Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    ''' <summary>
    ''' Double-clicking a row reuses the OK logic, so it has no effect when EinMitRueckgabe is
    ''' False.
    ''' </summary>
    Private Sub ugAnzeige_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ugAnzeige.DoubleClickRow
        '---------------------------------------------------------------------------------------------------------------------
        Try

            btnOK.PerformClick()

        Catch ex As Exception
            Dim MyFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout

        With e.Layout
            '------------------------------
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill

            .UseFixedHeaders = True

            '----- Allow column sizing to all columns
            .Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

            '----- Automatic column fitting - Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

            .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            .Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand

            .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select

            .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver

            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

            '----- Activation of rowSelectors 
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

            '----- Style of a column header
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

            '----- change of Selection options
            .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard


            '----- sort of the grid according to field number:
            .Bands(0).SortedColumns.Add("FIRMA", False)


            ' Every column is made read-only. Only FIRMA and FIRMA_BEZ get a caption; any other
            ' column the query might return is hidden.
            Dim mycolumns As Infragistics.Win.UltraWinGrid.ColumnEnumerator = .Bands(0).Columns.GetEnumerator
            While mycolumns.MoveNext
                Dim mycolumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = mycolumns.Current

                mycolumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                Select Case mycolumn.Key.ToLower
                    Case "firma"
                        '---------------
                        mycolumn.Header.Caption = "Firma"
                        mycolumn.Width = 60
                        ' Pads the number to three digits, e.g. 7 is shown as 007.
                        mycolumn.Format = "000"
                        mycolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                    Case "firma_bez"
                        '---------------
                        mycolumn.Header.Caption = "Bezeichnung"
                        ' The width of 1 works together with ExtendLastColumn: FIRMA_BEZ is placed
                        ' last, so it stretches to fill whatever width remains.
                        mycolumn.Width = 1
                        mycolumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        mycolumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case Else
                        '------------------
                        mycolumn.Hidden = True
                End Select
            End While

REM  -------- die Spalten richtig positionieren -----------
            Dim Position As Integer = 0

            ' Columns("FIRMA") and Columns("FIRMA_BEZ") are looked up by key, so renaming either
            ' alias in the SELECT would break this positioning.
            .Bands(0).Columns("FIRMA").Header.VisiblePosition = Position
            Position = Position + 1

            .Bands(0).Columns("FIRMA_BEZ").Header.VisiblePosition = Position
            Position = Position + 1
        End With
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        '---------------------------------------------------------------
        Try
            ' If there is no active row, nothing happens and the dialog stays open. A null FIRMA
            ' would make CInt throw, and the Catch below would report it.
            If Me.EinMitRueckgabe = True Then
                If ugAnzeige.ActiveRow IsNot Nothing Then
                    '--------------------------------------------
                    Me.RueckFirma = CInt(ugAnzeige.ActiveRow.Cells("FIRMA").Value)

                    ' Setting DialogResult on a modally shown form closes it, so Close is not
                    ' needed here.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        Catch ex As Exception
            Dim MyFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

End Class
