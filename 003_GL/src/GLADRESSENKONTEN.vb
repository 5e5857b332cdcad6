' Shows, read-only, the accounts that belong to one address. The caller sets EinIDENT, EinNAME1
' and EinMC before showing the form. Load then opens the ODBC connection and calls InitPGM, which
' fills the header fields, reads the companies the current user may work with, and builds and
' fills dtKonten through LeseKonten. Binding the table to the grid raises InitializeLayout and
' InitializeRow: the first sets captions and fixed widths, the second hides rows of companies
' outside that set. If the grid then reports no visible rows, a message is shown and the form
' closes; FormClosing closes the connection.
#Region "Imports"
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.Odbc
Imports System.Windows.Forms
#End Region

Partial Public Class GLADRESSENKONTEN
#Region "Deklarationen"
    ''' <summary>
    ''' Opened in Load and closed in FormClosing, so LeseKonten only works between those two events.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Inputs that the caller must set before the form loads; EinIDENT is the value bound to the
    ''' query parameter, and its default of 0 selects accounts with address ident 0.
    ''' </summary>
    Public EinIDENT As Long = 0
    Public EinNAME1 As String = ""
    Public EinMC As String = ""
    ''' <summary>
    ''' Gets its columns in InitPGM before the fill, so the adapter loads into these typed columns
    ''' by matching names.
    ''' </summary>
    Private dtKonten As New DataTable
    ''' <summary>
    ''' Filled in InitPGM and searched by FIRMA in InitializeRow; if it is empty, every account row
    ''' is hidden.
    ''' </summary>
    Private dtErlaubteFirmen As New DataTable
    ''' <summary>
    ''' Set to False only at the end of a successful Load, so it stays True when the form closes
    ''' early for lack of accounts.
    ''' </summary>
    Private KeineEvents As Boolean = True
#End Region

    ''' <summary>
    ''' F1 opens help for this form's name; F7 and Escape both act as the Ende button. Any other key
    ''' goes to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim ch As New telleRioGlobal
            ch.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub InitPGM()
#Region "InitPGM"
        ' Runs once per form: a second call would add duplicate columns, and the resulting error
        ' would be caught and reported below.
        Try
            uneIDENT.Value = EinIDENT
            uteNAME1.Text = EinNAME1
            uteMC.Text = EinMC
            '------------------------------------------------------------
            'Mit welchen Firmen darf der Benutzer arbeiten?
            '------------------------------------------------------------
            dtErlaubteFirmen = DBZugriff.FirmenAusADFAUSER("FI", iBSVariable.GLDLLVar.Benutzer)

            ' The Integer type of FIRMA and the Long type of KTO fix the types of the loaded
            ' values; FIRMA_KBEZ stays null when the LEFT JOIN finds no GLFIRMA row.
            dtKonten.Columns.Add("FIRMA", GetType(Integer))
            dtKonten.Columns.Add("FIRMA_KBEZ", GetType(String))
            dtKonten.Columns.Add("KTOA", GetType(String))
            dtKonten.Columns.Add("KTO", GetType(Long))
            dtKonten.Columns.Add("MC", GetType(String))
            LeseKonten()

            ' Binding raises the grid's layout and row events, which is why dtErlaubteFirmen must
            ' already be loaded at this point.
            ugKonten.DataSource = dtKonten

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
#End Region

    End Sub
    ''' <summary>
    ''' Appends to dtKonten without clearing it, and needs the form's connection to be open already.
    ''' </summary>
    Private Sub LeseKonten()
        Dim CMD As OdbcCommand = Nothing
        Dim DTA As OdbcDataAdapter = Nothing
        Try
            CMD = New OdbcCommand
            With CMD
                .Connection = cnnPGMDBIBS
                ' RTRIM on KTOA makes padded codes such as "D " match the keys of the Kontenart
                ' value list, so they show as display text. Rows are ordered by company, account
                ' type and account number.
                .CommandText = "SELECT FIPERS.FIRMA, " &
                                      "RTRIM(FIPERS.KTOA) AS KTOA, " &
                                      "FIPERS.KTO, " &
                                      "FIPERS.MC, " &
                                      "RTRIM(GLFIRMA.KBEZ) AS FIRMA_KBEZ " &
                               "FROM FIPERS " &
                               "LEFT JOIN GLFIRMA " &
                                      "ON GLFIRMA.FIRMA = FIPERS.FIRMA " &
                               "WHERE FIPERS.IDENT_ADRESSE = ? " &
                               "ORDER BY FIPERS.FIRMA ASC, " &
                                        "FIPERS.KTOA ASC, " &
                                        "FIPERS.KTO ASC"
                .CommandType = CommandType.Text
                ' ODBC binds "?" placeholders by position, so the name given here does not take
                ' part in matching.
                .Parameters.Add("IDENT_ADRESSE", OdbcType.Numeric).Value = EinIDENT
            End With
            DTA = New OdbcDataAdapter(CMD)
            DTA.Fill(dtKonten)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not DTA Is Nothing Then
                DTA.Dispose()
                DTA = Nothing
            End If
            If Not CMD Is Nothing Then
                CMD.Dispose()
                CMD = Nothing
            End If
        End Try
    End Sub

#Region "Form-Ereignisse"
    Private Sub EINSTGEEIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
#Region "EINSTGEEIN_Load"
        ' A modal call keeps the default position; a stand-alone start from the menu program is
        ' placed at StartPosX/StartPosY.
        If Me.Modal = True Then
            'Aufruf als Unterprogramm
        Else
            'Stand-Alone-Aufruf
            If iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                'Aufruf durch Startmenü
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
        End If
        tipFTaste.SetToolTip(btnEnde, "F7")

        '------------------------------------------------------------
        'DB-Verbindung DBIBS aufbauen
        '------------------------------------------------------------
        cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' This call is outside any Try, so a failure to connect is raised out of Load.
        cnnPGMDBIBS.Open()

        InitPGM()

        ' For example, an address with three accounts that all lie in companies the user may not
        ' use has three rows but none visible. It gets the message, and Exit Sub skips clearing
        ' KeineEvents.
        If ugKonten.Rows.VisibleRowCount = 0 Then
            MessageBox.Show("Der Adresse >" & EinIDENT.ToString & " " & EinNAME1.TrimEnd & "< sind keine Konten zugeordnet", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
            Exit Sub
        End If

        KeineEvents = False

#End Region
    End Sub
    ''' <summary>
    ''' Also runs after the early Me.Close in Load, so the connection opened there is closed on that
    ''' path as well.
    ''' </summary>
    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
#Region "EINSTGEEIN_FormClosing"
        '------------------------------------------------------------
        'DB-Verbindung DBIBS schliessen
        '------------------------------------------------------------
        cnnPGMDBIBS.Close()

#End Region
    End Sub
#End Region

#Region "Button-Ereignisse"
    Private Sub btnEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnde.Click
#Region "btnEnde_Click"
        Me.Close()
#End Region
    End Sub
#End Region

#Region "Grid-Ereignisse"
    ''' <summary>
    ''' Handles ugKonten even though its name refers to another grid. It runs when dtKonten is
    ''' bound.
    ''' </summary>
    Private Sub ugHinweise_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugKonten.InitializeLayout
        Dim intColVisPos As Int32
        e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

        e.Layout.EmptyRowSettings.ShowEmptyRows = True

        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = DefaultableBoolean.False
        e.Layout.Override.AllowColSizing = AllowColSizing.Free
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.None
        e.Layout.Override.HeaderClickAction = HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.ActiveRowAppearance.ForeColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.HighlightText)
        e.Layout.Override.ActiveRowAppearance.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Highlight)
        ' Maps the stored account-type codes to display text; a KTOA value of "DA" is shown as
        ' "Debitor Anz.".
        Dim KONTENART As New ValueList
        KONTENART.ValueListItems.Add("G", "GKK")
        KONTENART.ValueListItems.Add("D", "Debitor")
        KONTENART.ValueListItems.Add("DA", "Debitor Anz.")
        KONTENART.ValueListItems.Add("K", "Kreditor")
        KONTENART.ValueListItems.Add("KA", "Kreditor Anz.")

        ' Every column is made read-only and left out of tab order. Keys are compared in upper
        ' case, and any column not listed below is hidden.
        For Each ugc As UltraGridColumn In e.Layout.Bands(0).Columns
            ugc.CellActivation = Activation.NoEdit
            ugc.TabStop = False
            Select Case ugc.Key.ToUpper
                Case "FIRMA"
                    ugc.Header.Caption = "Firma"
                    ugc.Width = 50
                    ugc.MinWidth = ugc.Width
                    ugc.MaxWidth = ugc.Width
                    ' Pads company numbers to three digits; company 7 shows as "007".
                    ugc.Format = "000"
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

                Case "FIRMA_KBEZ"
                    ugc.Header.Caption = "Bezeichnung"
                    ugc.Width = 120
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "KTOA"
                    ugc.Header.Caption = "Kontenart"
                    ugc.Width = 80
                    ugc.MinWidth = ugc.Width
                    ugc.MaxWidth = ugc.Width
                    ugc.ValueList = KONTENART
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "KTO"
                    ugc.Header.Caption = "Konto"
                    ugc.Width = 80
                    ugc.MinWidth = ugc.Width
                    ugc.MaxWidth = ugc.Width
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right

                Case "MC"
                    ugc.Header.Caption = "Matchcode"
                    ugc.Width = 200
                    ugc.MinWidth = ugc.Width
                    ugc.MaxWidth = ugc.Width
                    ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    'Ausgeblendete Spalten
                Case Else
                    ugc.Hidden = True
            End Select
        Next

        ' intColVisPos starts at 0, so FIRMA, FIRMA_KBEZ, KTOA and KTO take positions 0 to 3. MC
        ' receives no explicit position.
        e.Layout.Bands(0).Columns("FIRMA").Header.VisiblePosition = intColVisPos
        intColVisPos += 1

        e.Layout.Bands(0).Columns("FIRMA_KBEZ").Header.VisiblePosition = intColVisPos
        intColVisPos += 1

        e.Layout.Bands(0).Columns("KTOA").Header.VisiblePosition = intColVisPos
        intColVisPos += 1

        e.Layout.Bands(0).Columns("KTO").Header.VisiblePosition = intColVisPos
        intColVisPos += 1
    End Sub
    Private Sub ugKonten_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles ugKonten.InitializeRow

        ' The FIRMA value, passed through iBSInt, is placed into a Select filter; company 12 with
        ' no row in dtErlaubteFirmen gives zero matches. If the filter fails, the error is
        ' reported and the row stays visible.
        Try
            ' Accounts of companies the user may not work with are hidden.
            If dtErlaubteFirmen.Select("FIRMA = " & iBSInt(e.Row.Cells("FIRMA").Value)).Length = 0 Then e.Row.Hidden = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub
#End Region


End Class
