' A search dialog for BIC/SWIFT bank entries. On load it opens an ODBC connection, reads the whole
' FISWIFT table into a DataTable and shows it in an Infragistics grid through a DataView. Typing
' in txtSuchen rebuilds the view's RowFilter so that every typed word must appear in the combined
' XALLES column. The caller sets EinSuchArt and EinSWIFT before showing the form and reads
' RueckdrFISWIFT afterwards. The connection opened in Load is closed again in FormClosing.
Partial Public Class GLSWIFTSuchen

    Private KeineEvents As Boolean = True

    ' Variablen
    Private cnnPGM As New Odbc.OdbcConnection
    Private dsPGM As New DataSet

    ''' <summary>
    ''' dtFISWIFT keeps every row of FISWIFT, and dvFISWIFT is the filtered view over it that the
    ''' grid is bound to.
    ''' </summary>
    Private dtFISWIFT As New DataTable
    Private dvFISWIFT As DataView = Nothing

    ''' <summary>
    ''' With "F2" the grid is always shown; with any other value InitPGM ends early on zero or one
    ''' match.
    ''' </summary>
    Public EinSuchArt As String = "F2"
    Public EinSWIFT As String = ""

    ''' <summary>
    ''' Result row handed back to the caller; it stays Nothing if nothing was taken over.
    ''' </summary>
    Public RueckdrFISWIFT As DataRow

    ' Tasten abfangen
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        'Hilfe
        If keyData = Keys.F1 Then
            ' Hilfe aufrufen
            Dim clsiBSGlb As New telleRioGlobal
            clsiBSGlb.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' A - Ende
            Me.btnEnde.PerformClick()
            ' F7 and Escape both go through btnEnde, so they cancel; returning True keeps the key
            ' from reaching the focused control.
            Return True
        ElseIf keyData = Keys.F8 Then
            ' Uebernahme
            btnOK.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    ''' <summary>
    ''' Only an Enter whose message LParam equals this exact value is turned into a Tab; any other
    ''' Enter goes on to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Select Case keyData
            Case Keys.Enter
                If CInt(msg.LParam) = 18612225 Then
                    'Falls Enter Button betätigt wurde
                    SendKeys.Send("{TAB}")
                    Return True
                End If

        End Select

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ' Programm initialisieren
    Private Function InitPGM() As Boolean

        Dim cmdConfig As Odbc.OdbcCommand = Nothing
        Dim odaConfig As Odbc.OdbcDataAdapter = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor

            cmdConfig = New Odbc.OdbcCommand
            cmdConfig.Connection = Me.cnnPGM

            ' XALLES, built by GLModule.selConcat from the listed columns, is the one column the
            ' search filter matches against; InitializeLayout hides it because it is not one of
            ' the named columns.
            cmdConfig.CommandText = "SELECT SWIFT, BANKBEZ1, BANKBEZ2, STR, LKZ, PLZ, ORT, " & _
                                    GLModule.selConcat(New String() {"SWIFT", " BANKBEZ1", " BANKBEZ2", " STR", " LKZ", " PLZ", " ORT"}, "XALLES") & _
                                    " FROM FISWIFT"

            cmdConfig.CommandType = CommandType.Text
            odaConfig = New Odbc.OdbcDataAdapter(cmdConfig)
            ' Fill appends to whatever dtFISWIFT already holds.
            odaConfig.Fill(Me.dtFISWIFT)

            Me.dvFISWIFT = New DataView(Me.dtFISWIFT)

            ' Setting the text fires txtSuchen_TextChanged, which filters dvFISWIFT, so the view
            ' must exist first and the counts below already reflect the prefilled term; e.g.
            ' EinSWIFT "ABC" with one match and EinSuchArt "X" returns that row without showing
            ' the grid.
            txtSuchen.Text = EinSWIFT

            ' The empty F2 branch skips the count checks, so the grid is always shown in this
            ' mode.
            If Me.EinSuchArt = "F2" Then
            ElseIf Me.dvFISWIFT.Count = 0 Then
                RueckdrFISWIFT = Nothing
                ' Returning False makes Load close the form with DialogResult.OK, so the caller
                ' has to tell "nothing found" apart from a match by RueckdrFISWIFT being Nothing.
                Return False

            ElseIf Me.dvFISWIFT.Count = 1 Then
                ' Genau ein Datensatz - rückmelden
                RueckdrFISWIFT = Me.dvFISWIFT(0).Row
                Return False

            End If

            Me.ugFISWIFT.DataSource = Me.dvFISWIFT

            If Me.ugFISWIFT.Rows.Count > 0 Then
                Me.ugFISWIFT.Rows(0).Activated = True
                Me.ugFISWIFT.Rows(0).Selected = True
            End If

            Return True

        Catch ex As Exception
            ' After the error is reported, False is returned, so Load closes the form as well.
            With New Fehlermeldung(New StackTrace, ex, False, "")
                Return False
            End With

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Function

#Region "Allgemeine Ereignisse"

    Private Sub GLSWIFTSuchen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor

            Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")
            Me.tipFTaste.SetToolTip(Me.btnOK, "F8")

            Me.cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            Me.cnnPGM.Open()

            ' Und los geht die Suche!
            If Not (Me.InitPGM()) Then
                ' OK is reported here even when no row was found.
                Me.DialogResult = DialogResult.OK
                Me.Close()
                ' A form shown non-modally is not disposed by Close, so it is disposed here.
                If Not Me.Modal Then Me.Dispose()
                Exit Sub
            End If

            ' Cursor an Ende der Suchbegriffsuche setzen
            Me.txtSuchen.Select()
            ' Moves the caret behind the prefilled term so that typing extends it.
            Me.txtSuchen.SelectionStart = Me.txtSuchen.Text.Length

        Catch ex As Exception
            With New Fehlermeldung(New StackTrace, ex, False, "")
            End With

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    Private Sub GLSWIFTSuchen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Cursor = Cursors.Default
        ' Pairs with the Open in Load.
        Me.cnnPGM.Close()
    End Sub

#End Region

#Region "F8 Buttons"

    ' OK
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Without an active row nothing is taken over and the dialog stays open.
        If Me.ugFISWIFT.ActiveRow Is Nothing Then
            Exit Sub
        End If
        ' Scans the full table, not the filtered view, comparing SWIFT without trailing blanks; if
        ' several rows share a SWIFT the last one wins, and if none match RueckdrFISWIFT keeps its
        ' earlier value.
        For Each drFISWIFT As DataRow In Me.dtFISWIFT.Rows
            If drFISWIFT("SWIFT").ToString.TrimEnd = Me.ugFISWIFT.ActiveRow.Cells("SWIFT").Value.ToString.TrimEnd Then
                Me.RueckdrFISWIFT = drFISWIFT
            End If
        Next

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ' ende
    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        ' Leaves RueckdrFISWIFT untouched.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region "UG_FISWIFT"

    ' Key
    Private Sub ugFISWIFT_AfterCellActivate(sender As Object, e As EventArgs) Handles ugFISWIFT.AfterCellActivate
    End Sub

    ''' <summary>
    ''' A double click acts like F8/OK on the row just activated.
    ''' </summary>
    Private Sub ugFISWIFT_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ugFISWIFT.DoubleClickRow
        Me.btnOK.PerformClick()
    End Sub

    ' UG Format
    Private Sub ugFISWIFT_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugFISWIFT.InitializeLayout
        Dim SpaltenPos As Integer

        With e.Layout
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
            .UseFixedHeaders = True
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
            .Override.RowAppearance.BorderColor = Color.Silver
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            .Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True

            ' Sortieren
            .Bands(0).SortedColumns.Add("SWIFT", False)
        End With

        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            ' Disabled cells can't be edited despite AllowUpdate; a click selects the whole row.
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            Select Case col.Key.ToString.ToUpper
                Case "SWIFT"
                    col.Header.Caption = "BIC / SWIFT"
                    col.Width = 100
                    col.MinWidth = col.Width
                    col.MaxWidth = col.Width
                    col.CharacterCasing = CharacterCasing.Upper
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "BANKBEZ1"
                    col.Header.Caption = "Name der Bank"
                    ' Width 1 with no minimum or maximum, unlike the fixed SWIFT, LKZ and PLZ
                    ' columns, leaves these columns to the ResizeAllColumns autofit.
                    col.Width = 1
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "BANKBEZ2"
                    col.Header.Caption = "Name der Bank"
                    col.Width = 1
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "STR"
                    col.Header.Caption = "Straße"
                    col.Width = 1
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "LKZ"
                    col.Header.Caption = "LKZ"
                    col.Width = 60
                    col.MinWidth = col.Width
                    col.MaxWidth = col.Width
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "PLZ"
                    col.Header.Caption = "PLZ"
                    col.Width = 60
                    col.MinWidth = col.Width
                    col.MaxWidth = col.Width
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "ORT"
                    col.Header.Caption = "Ort"
                    col.Width = 1
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case Else
                    ' XALLES and any other column not named above are hidden.
                    col.Hidden = True
            End Select

        Next

        ' Spaltenposition anpassen
        SpaltenPos = 0

        ' Fixes the display order; each named column has to exist in the band or this lookup
        ' throws.
        e.Layout.Bands(0).Columns("SWIFT").Header.VisiblePosition = SpaltenPos
        SpaltenPos += 1
        e.Layout.Bands(0).Columns("BANKBEZ1").Header.VisiblePosition = SpaltenPos
        SpaltenPos += 1
        e.Layout.Bands(0).Columns("BANKBEZ2").Header.VisiblePosition = SpaltenPos
        SpaltenPos += 1
        e.Layout.Bands(0).Columns("STR").Header.VisiblePosition = SpaltenPos
        SpaltenPos += 1
        e.Layout.Bands(0).Columns("LKZ").Header.VisiblePosition = SpaltenPos
        SpaltenPos += 1
        e.Layout.Bands(0).Columns("PLZ").Header.VisiblePosition = SpaltenPos
        SpaltenPos += 1
        e.Layout.Bands(0).Columns("ORT").Header.VisiblePosition = SpaltenPos
        SpaltenPos += 1

    End Sub

#End Region

#Region "txtSuchen"

    Private Sub txtSuchen_TextChanged(sender As Object, e As EventArgs) Handles txtSuchen.TextChanged
        Try
            Dim SQLStrg As String = ""
            Dim SuchBegr As String = ""

            ' Suchbegriff wandeln und in SQL-Stringbausteine konvertieren
            SuchBegr = Me.txtSuchen.Text.Trim
            If SuchBegr = "" Then
            Else
                ' Repeats until no double blank is left, e.g. "a    b" becomes "a b".
                Do
                    SuchBegr = SuchBegr.Replace("  ", " ")
                Loop While InStr(SuchBegr, "  ") <> 0

                Dim strings As String() = SuchBegr.Split(" ")

                For i As Integer = 0 To strings.Length - 1
                    ' Each word adds an AND-ed LIKE, e.g. "deut bank" yields " and XALLES like
                    ' '%deut%' and XALLES like '%bank%'".
                    SQLStrg &= " and XALLES like '%" & FilterWert(strings(i)) & "%'"
                Next
            End If

            ' Mid from position 6 drops the leading " and " (five characters); an empty search
            ' gives "", which clears the filter and shows all rows again.
            Me.dvFISWIFT.RowFilter = Mid(SQLStrg, 6)

        Catch ex As Exception
            With New Fehlermeldung(New StackTrace, ex, False, "")
            End With

        End Try

    End Sub

    ' Sonderzeichen für den Filterausdruck maskieren
    Private Function FilterWert(ByVal wert As String) As String
        ' Wraps [, ], * and % in brackets so that the DataView LIKE matches them literally, and
        ' doubles single quotes so they don't end the string literal; e.g. "50%" becomes "50[%]"
        ' and "O'B" becomes "O''B".
        Dim sb As New System.Text.StringBuilder
        For Each zeichen As Char In wert
            Select Case zeichen
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(zeichen).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(zeichen)
            End Select
        Next
        Return sb.ToString
    End Function

#End Region

End Class
