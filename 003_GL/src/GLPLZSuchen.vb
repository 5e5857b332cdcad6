' Shows a searchable list of postal-code rows (PLZ, NAME) from table GLPLZ for one LKZ and hands
' the chosen row back in RueckdrGLPLZ. Load opens the ODBC connection and calls InitPGM, which
' fills dtGLPLZ once and wraps it in the shared view dvGLPLZ that the grid displays. Each change
' of the search box rewrites the view's RowFilter over the hidden XALLES column, so the grid
' narrows live. OK, a row double-click or F8 copies the active row back; F7 or Escape cancels. The
' connection stays open until FormClosing.
#Region "Imports"
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
#End Region

Partial Public Class GLPLZSuchen
#Region "Declarations"

#Region "Globale Variablen"
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Opened in Load before InitPGM runs its query through it, and closed in FormClosing.
    ''' </summary>
    Private cnnPGM As New OdbcConnection
    Private dsPGM As New DataSet
    Private dtGLPLZ As New DataTable
    ''' <summary>
    ''' Stays Nothing until InitPGM builds it; the grid and the search filter both work on this one
    ''' view.
    ''' </summary>
    Private dvGLPLZ As DataView = Nothing
#End Region

#Region "Ein- Rückgabeparameter"
    ' Einsprungparameter
    Public EinSuchArt As String = "F2"
    ''' <summary>
    ''' InitPGM replaces an empty value with "D" before querying.
    ''' </summary>
    Public EinLKZ As String = "D"
    ''' <summary>
    ''' Preset into the search box, so it also becomes the first filter.
    ''' </summary>
    Public EinPLZ As String = ""
    ''' <summary>
    ''' When False, rows with ART '1' are left out of the query.
    ''' </summary>
    Public EinMitPF As Boolean = False
    ' Rückgabeparameter
    Public RueckdrGLPLZ As DataRow
#End Region

#End Region

#Region "ProcessDialogKey"
    ''' <summary>
    ''' Returning True marks F1, F7, Escape and F8 as handled; every other key goes to the base
    ''' class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        '******************************************************************
        ' Für die Ermöglichung der Tastatursteuerung OHNE JEGLICHE Buttons
        ' wird hier die Funktion ProcessDialogKey implementiert.
        ' Gerade für die schnelle Eingabe ohne Buttonklick wird
        ' zusätzlich noch ProcessCmdKey benötigt!
        ' Z.B. Enter auf Ankreuzfeldern wird als Doppelklick
        ' interpretiert...
        '******************************************************************
        ProcessDialogKey = True
        If (keyData = Keys.F1) Then
            ' Hilfetext aufrufen
            Dim oGlobal As New telleRioGlobal
            oGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
        ElseIf (keyData = Keys.F7) Or (keyData = Keys.Escape) Then
            btnEnde.PerformClick()
        ElseIf (keyData = Keys.F8) Then
            btnOK.PerformClick()
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        '******************************************************************
        ' Für die Ermöglichung der Tastatursteuerung OHNE JEGLICHE Buttons
        ' muss hier die Funktion ProcessCmdKey implementiert werden.
        ' Gerade für die schnelle Eingabe ohne Buttonklick wird
        ' zusätzlich noch ProcessDialogKey benötigt.
        '******************************************************************

        ' Enter ohne CTRL
        If (keyData = Keys.Enter) Then
            ' Only an Enter whose LParam equals this exact value becomes a Tab; any other Enter
            ' falls through to the base handling.
            If CInt(msg.LParam) = 18612225 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        ' All other keys pass to the base implementation.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region

#Region "Initialisierungsfunktion(en)"
    ''' <summary>
    ''' True means the dialog stays open with the grid. False means Load closes it at once: on an
    ''' error, or when EinSuchArt is not "F2" and the filtered view holds 0 rows (RueckdrGLPLZ =
    ''' Nothing) or exactly 1 row (that row is returned without showing the list).
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmdDB As OdbcCommand = Nothing
        Dim odpDB As OdbcDataAdapter = Nothing
        '
        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            '
            If EinLKZ = "" Then EinLKZ = "D"
            '
            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGM

            ' XALLES is the column the search box filters on; the ? placeholder is filled by the
            ' parameter added below.
            cmdDB.CommandText = "SELECT PLZ, NAME, " & selConcat(New String() {"PLZ", " NAME"}, "XALLES") & " FROM GLPLZ WHERE LKZ = ?"
            If EinMitPF = False Then
                cmdDB.CommandText &= " AND ART <> '1'"
            End If

            cmdDB.CommandType = CommandType.Text
            ' EinLKZ is bound as a parameter rather than pasted into the SQL text.
            cmdDB.Parameters.Add("LKZ", OdbcType.Char).Value = EinLKZ
            odpDB = New OdbcDataAdapter(cmdDB)
            odpDB.Fill(dtGLPLZ)

            ' The view must exist before the next line, because setting the text fires
            ' TextChanged, which filters dvGLPLZ.
            dvGLPLZ = New DataView(dtGLPLZ)

            txtSuchen.Text = EinPLZ

            ' "F2" always shows the list. Any other mode first checks how many rows survive the
            ' EinPLZ filter; e.g. a preset PLZ that leaves one row returns that row directly.
            If EinSuchArt = "F2" Then
                ugGLPLZ.DataSource = dvGLPLZ
                ' Activating the first row lets OK or F8 take it right away.
                If ugGLPLZ.Rows.Count > 0 Then
                    ugGLPLZ.Rows(0).Activated = True
                    ugGLPLZ.Rows(0).Selected = True
                End If
            Else
                If dvGLPLZ.Count = 0 Then
                    RueckdrGLPLZ = Nothing
                    Return False
                ElseIf dvGLPLZ.Count = 1 Then
                    RueckdrGLPLZ = dvGLPLZ(0).Row
                    Return False
                Else
                    ugGLPLZ.DataSource = dvGLPLZ
                    If ugGLPLZ.Rows.Count > 0 Then
                        ugGLPLZ.Rows(0).Activated = True
                        ugGLPLZ.Rows(0).Selected = True
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ' The error is reported, and returning False makes Load close the dialog.
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        Finally
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Function
#End Region

#Region "Load- und FormClosing Method(s)"
    Private Sub GLPLZSuchen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")

            cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            cnnPGM.Open()

            ' An early return still closes with DialogResult.OK, so the caller must check
            ' RueckdrGLPLZ to tell "none found" from "one found".
            If Not InitPGM() Then
                DialogResult = DialogResult.OK
                Me.Close()
                ' A form that was not shown modally is also disposed here.
                If Not Me.Modal Then Me.Dispose()
                Exit Sub
            End If

            txtSuchen.Select()
            ' Puts the caret after the preset text so typing extends the search.
            txtSuchen.SelectionStart = txtSuchen.Text.Length

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            DialogResult = DialogResult.OK
            Me.Close()
        Finally
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    Private Sub GLPLZSuchen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Cursor = System.Windows.Forms.Cursors.Default
        cnnPGM.Close()
    End Sub
#End Region


    Private Sub dgvBBKSTK_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        btnOK.PerformClick()
    End Sub

#Region "Click-Methoden"


    ''' <summary>
    ''' Does nothing while no row is active, so the dialog stays open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ugGLPLZ.ActiveRow Is Nothing Then Return

        ' Finds the source row by numeric PLZ and trimmed NAME, so PLZ values must convert with
        ' CLng. If several rows match, the last one wins.
        For Each dr As DataRow In dtGLPLZ.Rows
            If CLng(dr("PLZ")) = CLng(ugGLPLZ.ActiveRow.Cells("PLZ").Value) AndAlso dr("NAME").ToString.TrimEnd = ugGLPLZ.ActiveRow.Cells("NAME").Value.ToString.TrimEnd Then
                RueckdrGLPLZ = dr
            End If
        Next

        DialogResult = DialogResult.OK
        Me.Close()

    End Sub
    Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
#End Region


    ''' <summary>
    ''' A double-click acts exactly like the OK button.
    ''' </summary>
    Private Sub ugGLPLZ_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ugGLPLZ.DoubleClickRow
        btnOK.PerformClick()
    End Sub

    ''' <summary>
    ''' Grid cells are read-only and clicks select whole rows. Only PLZ and NAME are visible, sorted
    ''' ascending by PLZ and then NAME.
    ''' </summary>
    Private Sub ugGLPLZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugGLPLZ.InitializeLayout
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        e.Layout.UseFixedHeaders = True

        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle


        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti


        e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        ' The False argument means ascending, not descending.
        e.Layout.Bands(0).SortedColumns.Add("PLZ", False)
        e.Layout.Bands(0).SortedColumns.Add("NAME", False)

        For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            Select Case c.Key.ToString.ToUpper
                Case "PLZ"
                    c.Header.Caption = "PLZ"
                    c.Width = 80
                    c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                Case "NAME"
                    c.Header.Caption = "Name"
                    ' The width of 1 works together with ExtendLastColumn, which stretches NAME
                    ' over the remaining grid width.
                    c.Width = 1
                    c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case Else
                    ' XALLES and any other extra column are hidden but still usable in the
                    ' RowFilter.
                    c.Hidden = True
            End Select

        Next

        Dim i As Integer = 0
        e.Layout.Bands(0).Columns("PLZ").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("NAME").Header.VisiblePosition = i : i += 1
    End Sub

    ''' <summary>
    ''' Every word typed must occur somewhere in XALLES. For example, "  80  Mün " becomes "XALLES
    ''' like '%80%' and XALLES like '%Mün%'".
    ''' </summary>
    Private Sub txtSuchen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSuchen.TextChanged
        Try
            Dim sNeu As String = ""

            Dim sSuche As String = txtSuchen.Text.Trim
            If sSuche <> "" Then
                ' Collapses runs of spaces so that Split yields one entry per word.
                Do
                    sSuche = sSuche.Replace("  ", " ")
                Loop While InStr(sSuche, "  ") <> 0

                Dim sSuchA As String() = sSuche.Split(" "c)
                For ix As Integer = 0 To sSuchA.Length - 1
                    ' *, %, [ and ] are put in brackets so they match as themselves. Single quotes
                    ' are doubled so that the word stays inside the RowFilter string literal.
                    sNeu &= " and XALLES like '%" & System.Text.RegularExpressions.Regex.Replace(sSuchA(ix), "[\*%\[\]]", "[$0]").Replace("'", "''") & "%'"
                Next
            End If

            ' Mid from position 6 removes the leading " and " (5 characters). With empty input,
            ' sNeu is "", so the filter is cleared and all rows show again.
            dvGLPLZ.RowFilter = Mid(sNeu, 6)
        Catch ex As Exception
            ' Errors are reported, and the previous filter stays in effect.
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub
End Class
