' Runs a dialog that shows per-user, per-company flags in an Infragistics grid backed by an
' in-memory DataTable, using an ODBC connection opened from a shared connection string. Load sets
' tooltips, opens the connection and then calls InitPGM, which builds the table's three columns
' and binds it to the grid. Binding raises the grid's InitializeLayout, where captions, widths,
' editability and column order are fixed by column key. Function keys are mapped onto the two
' dialog buttons, and the connection is closed again when the form closes.
Imports System.Data.Odbc
Imports system.windows.forms
Imports system.drawing
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLBENUTZERRECHTE
#Region "Member"

    ''' <summary>
    ''' Opened in Load and closed in FormClosing; if the connection string is wrong, Open throws
    ''' there and the rest of Load is skipped.
    ''' </summary>
    Private cnnPGM As New OdbcConnection
    ''' <summary>
    ''' Holds the rows the grid shows; its schema is created only in InitPGM and nothing in this
    ''' class fills it with rows.
    ''' </summary>
    Private dtBenutzerRechte As New DataTable
    ''' <summary>
    ''' Starts as True and is cleared in Load's Finally block, so it stays True until Load has
    ''' finished, even when Load failed.
    ''' </summary>
    Private KeineEvents As Boolean = True

#End Region

#Region "Allgemeine Steuerung des iBSForm"
#Region "Allgemeine Buttons im Dialog"
    ' Hier werden benötigte Methoden zu den einzelnen Buttons aufgerufen
    ' Kopiert aus Klasse VS.ENTW.iBS.iBSForm
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning True after the click marks the key as handled, so the base class never sees F7
        ' or Escape.
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        End If

        ' F5 and F8 both go through btnOK's Click handler rather than calling its code directly,
        ' so the key and the button behave the same.
        If keyData = Keys.F5 OrElse keyData = Keys.F8 Then
            btnOK.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
#End Region

    ''' <summary>
    ''' Enter is replaced by Tab only when the message's LParam equals this exact value; every other
    ''' Enter is passed on unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' LParam is an IntPtr, so CInt converts it to a 32-bit integer before the comparison.
            If CInt(msg.LParam) = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region

#Region "Allgemeine Steuerung des iBSForm"

    ''' <summary>
    ''' Must run only once per table, because adding a column with an existing name makes DataTable
    ''' throw; that exception lands in the Catch and the function returns False.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Try
            ' Spalten erzeugen
            dtBenutzerRechte.Columns.Add("BENUTZER", GetType(System.String))
            ' FIRMA and FI_AUSSCHLUSS_SPERRE are typed as Int32, so values put into the grid cells
            ' must convert to integers.
            dtBenutzerRechte.Columns.Add("FIRMA", GetType(System.Int32))
            dtBenutzerRechte.Columns.Add("FI_AUSSCHLUSS_SPERRE", GetType(System.Int32))
            ' Tabelle an Anzeige binden
            ugRechte.DataSource = dtBenutzerRechte

            ' Binding the DataSource is the last step, so the grid's InitializeLayout sees all
            ' three columns when it runs.
            Return True
        Catch ex As Exception
            ' The exception and the current stack trace are handed to Fehlermeldung; the same
            ' pattern is used in every handler of this form.
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function
#End Region

#Region "Form-Aktionen"
    Private Sub GLBENUTZERRECHTE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If Me.Modal = True Then
            Else
                ' mit Menue starten
                If iBSVariable.GLDLLVar.MitMenueProgramm Then

                End If
            End If
            ' The tooltips name the keys that ProcessDialogKey maps onto these buttons.
            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F5/F8")
            ' CObjekte verbinden
            cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' Verbindung öffnen
            cnnPGM.Open()

            ' InitPGM is reached only if the connection opened without an exception; its Boolean
            ' result is not checked here.
            InitPGM()
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' Runs whether Load succeeded or not.
            KeineEvents = False
        End Try
    End Sub

    Private Sub GLBENUTZERRECHTE_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Closing an OdbcConnection that is already closed, or was never opened, does nothing,
            ' so this is harmless after a failed Load.
            cnnPGM.Close()
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "Allgemeine Buttons im Dialog"
    Private Sub tsmiHilfeInfo_Click(sender As Object, e As EventArgs) Handles tsmiHilfeInfo.Click

    End Sub

    Private Sub tsmiHilfeHilfe_Click(sender As Object, e As EventArgs) Handles tsmiHilfeHilfe.Click
        ' Sends F1 to the control that has focus, so help is raised the same way as pressing the
        ' key.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Try
            ' Closing raises FormClosing, which closes the ODBC connection.
            Me.Close()
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region "private"
    ''' <summary>
    ''' Runs when the DataTable is bound in InitPGM; the settings depend on the column keys created
    ''' there.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugRechte.InitializeLayout
        Try
            ' Anzeige auf leere Zeile einstellen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            ' Ausdehnung des Grids begrenzen
            e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
            ' Kopfzeile für Scrollen einfrieren
            e.Layout.UseFixedHeaders = True

            ' Spaltengröße synchronisieren
            e.Layout.Override.AllowColSizing = Win.UltraWinGrid.AllowColSizing.Synchronized
            ' Sperren der Zeilengröße
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            ' Filtersymbol nicht anzeigen
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
            e.Layout.Override.RowFilterMode = Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            ' Einfrieren des Kopfes
            e.Layout.Override.HeaderClickAction = Win.UltraWinGrid.HeaderClickAction.Select
            e.Layout.Override.FixedHeaderIndicator = Win.UltraWinGrid.FixedHeaderIndicator.Button

            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver

            ' New rows, deletes and updates are switched off for the whole band, on top of the
            ' per-column settings below.
            e.Layout.Override.AllowAddNew = Win.UltraWinGrid.AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

            ' Auswahl und Editieren bei Klick
            e.Layout.Override.CellClickAction = Win.UltraWinGrid.CellClickAction.EditAndSelectText
            ' Spaltenkopf wie bei iBSOPEN
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex

            e.Layout.Override.HeaderStyle = HeaderStyle.Default
            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single
            ' This overrides the HeaderStyle.Default set a few lines above, so Standard is the
            ' value that takes effect.
            e.Layout.Override.HeaderStyle = HeaderStyle.Standard

            e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro

            ' ************************************
            ' Aussehen des Grids einstellen

            ' unsichtbare Spalten verbergen

            Dim col As UltraGridColumn
            Dim ColEnumerator As ColumnEnumerator
            Dim z As Integer

            ColEnumerator = e.Layout.Bands(0).Columns.GetEnumerator

            ' Each column first gets editable, tab-stop defaults; the Select Case then overrides
            ' them per key.
            While ColEnumerator.MoveNext = True
                col = ColEnumerator.Current
                ' Spalten einstellen
                col.CellActivation = Win.UltraWinGrid.Activation.AllowEdit
                col.CellClickAction = Win.UltraWinGrid.CellClickAction.CellSelect
                col.TabStop = True
                ' Spalten einstellen
                Select Case col.Key.ToUpper
                    Case "BENUTZER"
                        col.Header.Caption = "Benutzer"
                        col.Width = 100
                        ' Benutzer and Firma are display-only: disabled, skipped by Tab, and
                        ' clicking them selects the whole row.
                        col.CellActivation = Win.UltraWinGrid.Activation.Disabled
                        col.CellClickAction = Win.UltraWinGrid.CellClickAction.RowSelect
                        col.TabStop = False
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                    Case "FIRMA"
                        col.Header.Caption = "Firma"
                        col.Width = 100
                        col.CellActivation = Win.UltraWinGrid.Activation.Disabled
                        col.CellClickAction = Win.UltraWinGrid.CellClickAction.RowSelect
                        col.TabStop = False
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                    ' Only this column keeps the editable defaults from above the Select Case, at
                    ' 30 pixels wide with centred text.
                    Case "FI_AUSSCHLUSS_SPERRE"
                        col.Header.Caption = "Auss.Sperre"
                        col.Width = 30
                        col.CellAppearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.TextHAlign = HAlign.Center
                    Case Else
                        ' Any column not named above is hidden.
                        col.Hidden = True
                End Select
            End While
            ' Spaltenreihenfolge herstellen
            z = 0
            ' z counts up from 0, giving Benutzer position 0, Firma 1 and Auss.Sperre 2, left to
            ' right.
            e.Layout.Bands(0).Columns("BENUTZER").Header.VisiblePosition = z : z = z + 1
            e.Layout.Bands(0).Columns("FIRMA").Header.VisiblePosition = z : z = z + 1
            e.Layout.Bands(0).Columns("FI_AUSSCHLUSS_SPERRE").Header.VisiblePosition = z : z = z + 1
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

#End Region

End Class
